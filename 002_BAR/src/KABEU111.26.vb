' Imports quantities from an Excel worksheet into a measurement sheet of the current project when
' the OK item is clicked. The handler checks the input fields, opens the workbook through Excel
' automation and builds an in-memory table of the project's positions from KABPOS. It then walks
' the chosen row range and matches each row's position number against that table. For each match
' it stores either the full quantity or, with CB_ZUWACHS checked, the difference to the sum
' already recorded in KABMED. A protocol of the taken quantities is shown in Notepad, and after
' confirmation the sheet header is rewritten in KABMEK and one KABMED entry per matched position
' is added at consecutive addresses. Form-level state such as ASKText, DollarStatus, Import_aktiv,
' Start_Adr and the shared data tables and adapters carries values from one step to the next.
Imports System.Data.Odbc
Imports System.IO
Imports VB = Microsoft.VisualBasic

Partial Friend Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "*** Code, der von den diversen Teilklassen genutzt wird. ***"

#End Region 'Code, der von den diversen Teilklassen genutzt wird.

#Region "*** Ribbon-Buttons und Testroutinen ***"

#Region "LG"

#End Region 'LG

#Region "EU-DA"
#End Region 'EU-DA

#Region "DRUCKEN"

#End Region 'DRUCKEN

#Region "AUSLAGERN"

#End Region 'AUSLAGERN

#End Region '*** Ribbon-Buttons und Testroutinen ***

    ''' <summary>
    ''' Each validation failure below fills ASKText with a warning text and an "OK" button, calls
    ''' ASK, puts the focus on the offending field and returns before Excel is started, so nothing
    ''' is read or written.
    ''' </summary>
    Private Sub ITM_OK_Click(sender As System.Object, e As System.EventArgs) Handles ITM_OK.Click

        ' Name of the header table whose rows for the target sheet are deleted before the new
        ' header row is inserted.
        Const cTableName As String = "KABMEK"

        ' The whole import runs only when both the input path and the worksheet name are filled;
        ' with either one blank the click does nothing and shows no message.
        If GL.iBSStr(ITM_EIN.Value).Trim <> "" And GL.iBSStr(ITM_NR.Value).Trim <> "" Then
            ' A missing file ends the handler before any other field is checked.
            If System.IO.File.Exists(ITM_EIN.Value) = False Then
                ASKText = ""
                GL.PutItemID(ASKText, "T0", "Die Eingabedatei '" & ITM_EIN.Value & "' existiert nicht!")
                GL.PutItemID(ASKText, "T1", "")
                GL.PutItemID(ASKText, "T2", "")
                GL.PutItemID(ASKText, "T3", "")
                GL.PutItemID(ASKText, "T4", "")
                GL.PutItemID(ASKText, "T5", "")
                GL.PutItemID(ASKText, "B0", "OK")
                GL.PutItemID(ASKText, "B1", "")
                GL.PutItemID(ASKText, "B2", "")
                GL.PutItemID(ASKText, "B3", "")
                GL.PutItemID(ASKText, "B4", "")
                GL.PutItemID(ASKText, "B5", "")
                GL.PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                ITM_EIN.Focus()
                Exit Sub
            Else
                ' This substring test on the whole path text ignores letter case, so ".xls",
                ' ".xlsx" and ".xlsm" all pass.
                If ITM_EIN.Text.ToLower.IndexOf("xls") < 0 Then
                    ASKText = ""
                    GL.PutItemID(ASKText, "T0", "Die Eingabedatei '" & ITM_EIN.Value & "'  ist keine Exceldatei!")
                    GL.PutItemID(ASKText, "T1", "")
                    GL.PutItemID(ASKText, "T2", "")
                    GL.PutItemID(ASKText, "T3", "")
                    GL.PutItemID(ASKText, "T4", "")
                    GL.PutItemID(ASKText, "T5", "")
                    GL.PutItemID(ASKText, "B0", "OK")
                    GL.PutItemID(ASKText, "B1", "")
                    GL.PutItemID(ASKText, "B2", "")
                    GL.PutItemID(ASKText, "B3", "")
                    GL.PutItemID(ASKText, "B4", "")
                    GL.PutItemID(ASKText, "B5", "")
                    GL.PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0
                    ASK()
                    ITM_EIN.Focus()
                    Exit Sub
                End If
            End If
            ' The column letter is checked by string ordering against "A" and "Z" and is later
            ' joined with the row number to form a cell address, so column "C" and row 12 read
            ' cell "C12".
            If ITM_SP1.Value < "A" Or ITM_SP1.Value > "Z" Then
                ASKText = ""
                GL.PutItemID(ASKText, "T0", "Die Spalte der Ordnungszahl ist nicht plausibel (A,B,...,Z).")
                GL.PutItemID(ASKText, "T1", "")
                GL.PutItemID(ASKText, "T2", "")
                GL.PutItemID(ASKText, "T3", "")
                GL.PutItemID(ASKText, "T4", "")
                GL.PutItemID(ASKText, "T5", "")
                GL.PutItemID(ASKText, "B0", "OK")
                GL.PutItemID(ASKText, "B1", "")
                GL.PutItemID(ASKText, "B2", "")
                GL.PutItemID(ASKText, "B3", "")
                GL.PutItemID(ASKText, "B4", "")
                GL.PutItemID(ASKText, "B5", "")
                GL.PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                ITM_SP1.Focus()
                Exit Sub
            End If
            ' The same check for the column that holds the quantity.
            If ITM_SP4.Value < "A" Or ITM_SP4.Value > "Z" Then
                ASKText = ""
                GL.PutItemID(ASKText, "T0", "Die Spalte der Teilmenge ist nicht plausibel (A,B,...,Z).")
                GL.PutItemID(ASKText, "T1", "")
                GL.PutItemID(ASKText, "T2", "")
                GL.PutItemID(ASKText, "T3", "")
                GL.PutItemID(ASKText, "T4", "")
                GL.PutItemID(ASKText, "T5", "")
                GL.PutItemID(ASKText, "B0", "OK")
                GL.PutItemID(ASKText, "B1", "")
                GL.PutItemID(ASKText, "B2", "")
                GL.PutItemID(ASKText, "B3", "")
                GL.PutItemID(ASKText, "B4", "")
                GL.PutItemID(ASKText, "B5", "")
                GL.PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                ITM_SP4.Focus()
                Exit Sub
            End If

            Dim Excel As Object = Nothing
            Dim NewWB As Object = Nothing
            Dim Eingabefeld As String = ""
            Dim Ausgabefeld As String = ""
            Dim ZEILE As Integer
            Dim INS_OZ As String

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            iBS_SetStatusText("Öffnen des Excelsheets '" & ITM_EIN.Value & "' aktiv...")
            Me.Refresh()

            ' Excel is started through late-bound automation, and the third argument of Open opens
            ' the workbook read-only, so the import does not change the source file.
            Excel = CreateObject("Excel.Application")
            '(Sicherstellen, dass die Quelldatei existiert...)
            NewWB = Excel.WorkBooks.Open(ITM_EIN.Value,, True)

            Eingabefeld = ""
            Ausgabefeld = ""
            ' Reading starts one row above the entered first row and, by the loop condition below,
            ' runs up to and including the entered last row. With rows 5 to 10 entered, rows 4
            ' through 10 are read, seven in all.
            ZEILE = GL.iBSInt(ITM_ZVON.Value) - 1
            Dim ZEILE_START As Integer = ZEILE
            ' Import_aktiv is tested after every row; once it is cleared during the loop, the
            ' import is aborted.
            Import_aktiv = True

            iBS_SetStatusText("Aufbereiten der LV Positionen aktiv...")
            Me.Refresh()

            ' DOZ holds the display number built by KAS113_LSHIFT, OZ_ the stored OZ, OZD the
            ' print number, and TER and ERG the quantity that was taken. An empty ERG marks a
            ' position that gets no entry.
            dtPOS = New DataTable("POS")
            dtPOS.Columns.Add("DOZ", GetType(String))
            dtPOS.Columns.Add("OZ_", GetType(String))
            dtPOS.Columns.Add("OZD", GetType(String))
            dtPOS.Columns.Add("TER", GetType(String))
            dtPOS.Columns.Add("ERG", GetType(String))

            Using cmd As New OdbcCommand
                cmd.Parameters.Clear()
                Try
                    'Positionsdaten des Leistungsverzeichnisses lesen +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                    cmd.Connection = cnnPGMKAIBS
                    ' Only positions whose KZ_STUFE is false are loaded, ordered by OZ, so the
                    ' matching loop below tries them in that order and the first match wins.
                    cmd.CommandText = "SELECT OZ,DRUCK_OZ FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND KZ_STUFE = ? ORDER BY OZ"
                    cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    GL.DBZugriff.MacheCmdParameterBool(cmd, "KZ_STUFE", False)
                    cmd.CommandType = CommandType.Text
                    daKABPOS.SelectCommand = cmd
                    dtKABPOS = New DataTable
                    daKABPOS.Fill(dtKABPOS)
                    If dtKABPOS.Rows.Count > 0 Then
                        For i = 0 To dtKABPOS.Rows.Count - 1
                            ' KAS113_LSHIFT fills the shared G_ fields from the stored OZ. G_DROZ
                            ' becomes the DOZ value, and a non-empty G_IND enables the index-text
                            ' replacement on the next line.
                            KAS113_LSHIFT(dtKABPOS.Rows(i)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                            'Noch die Indextexte anhängen
                            If G_IND <> "" And ITM_TIN.Value <> "" Then G_DROZ = G_DROZ.Replace(" ", ITM_TIN.Value)
                            drPOS = dtPOS.NewRow
                            drPOS("DOZ") = GL.iBSStr(G_DROZ)
                            drPOS("OZ_") = GL.iBSStr(dtKABPOS.Rows(i)("OZ"))
                            drPOS("OZD") = GL.iBSStr(dtKABPOS.Rows(i)("DRUCK_OZ"))
                            drPOS("ERG") = ""
                            drPOS("TER") = ""
                            dtPOS.Rows.Add(drPOS)
                        Next
                    End If
                Catch ex As Exception
                    ' A failing position query is reported but does not stop the import. The loop
                    ' then runs with whatever rows dtPOS already holds, possibly none, in which
                    ' case no Excel row can match.
                    Dim st As New StackTrace()
                    Dim Fehler As New GL.Fehlermeldung(st, ex, False)
                End Try
            End Using

            dtPROTO = New DataTable("PROTO")
            dtPROTO.Columns.Add("TEXT", GetType(String))

            ' The first-row field is lowered in step with ZEILE and is overwritten with the
            ' current row after each pass, so the form shows the progress.
            ITM_ZVON.Value = GL.iBSInt(ITM_ZVON.Value) - 1
            Try
                Dim ExitFor As Boolean = False
                Dim INS_NR As String = ""

                ' The loop runs while ZEILE is at most the entered last row.
                Do While ZEILE < GL.iBSInt(ITM_ZBIS.Value) + 1
                    Try
                        ' Any failure while reading a cell, such as an unknown worksheet name,
                        ' goes to the catch below and ends the handler.
                        INS_OZ = GL.iBSStr(NewWB.worksheets(GL.iBSStr(ITM_NR.Value).Trim).range(GL.iBSStr(ITM_SP1.Value).Trim & ZEILE).value).Trim
                        ' Trailing periods and NUL characters are stripped, so "1.2.10." compares
                        ' equal to "1.2.10".
                        INS_OZ = INS_OZ.TrimEnd("."c, Chr(0))
                        INS_NR = GL.iBSStr(NewWB.worksheets(GL.iBSStr(ITM_NR.Value).Trim).range(GL.iBSStr(ITM_SP4.Value).Trim & ZEILE).value).Trim
                        ' Rows without a position number, or whose quantity reads as zero, are
                        ' skipped.
                        If INS_OZ <> "" And GL.iBSDec(INS_NR) <> 0 Then
                            ExitFor = False
                            For i = 0 To dtPOS.Rows.Count - 1
                                ' A row matches a position when its number equals either the
                                ' display number DOZ or the print number OZD; trailing blanks on
                                ' the stored values are ignored.
                                If GL.iBSStr(dtPOS.Rows(i)("DOZ")).TrimEnd <> GL.iBSStr(INS_OZ).Trim And GL.iBSStr(dtPOS.Rows(i)("OZD")).TrimEnd <> GL.iBSStr(INS_OZ).Trim Then Continue For
                                If CB_ZUWACHS.Checked = True Then
                                    'Zuwachs lesen
                                    Dim ZUWACHS As Decimal = 0.0
                                    Dim ALLMENGE As Decimal = 0.0
                                    Dim NEUMENGE As Decimal = 0.0
                                    'Bisherige Mengen aufsummieren
                                    Using cmd As New OdbcCommand
                                        cmd.Parameters.Clear()
                                        ' A failing query is reported and ends the import before
                                        ' anything is written.
                                        Try
                                            cmd.Connection = cnnPGMKAIBS
                                            ' The query filters by company, project and position
                                            ' but not by sheet, so existing entries of this
                                            ' position on every sheet of the project are summed.
                                            cmd.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY ADRESSE ASC"
                                            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                                            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                                            cmd.Parameters.Add("OZ", OdbcType.Char).Value = GL.iBSStr(dtPOS.Rows(i)("OZ_"))
                                            cmd.CommandType = CommandType.Text
                                            daKABMED.SelectCommand = cmd
                                            dtKABMED = New DataTable
                                            daKABMED.Fill(dtKABMED)
                                            If dtKABMED.Rows.Count > 0 Then
                                                'Die Summe der Aufmaßwerte bestimmen
                                                For x = 0 To dtKABMED.Rows.Count - 1
                                                    ' Entries marked "H" or "*" are left out of the sum.
                                                    If GL.iBSStr(dtKABMED.Rows(x)("KZ")).Trim = "H" Or GL.iBSStr(dtKABMED.Rows(x)("KZ")).Trim = "*" Then Continue For
                                                    ALLMENGE = ALLMENGE + GL.iBSDec(dtKABMED.Rows(x)("ERG"))
                                                Next
                                            End If
                                        Catch ex As Exception
                                            Dim st As New StackTrace()
                                            Dim Fehler As New GL.Fehlermeldung(st, ex, False)
                                            Exit Sub
                                        End Try
                                    End Using
                                    ' With 12.5 in Excel and existing entries of 4, 3.5 and an "H"
                                    ' entry of 2, ALLMENGE is 7.5 and NEUMENGE is 5. A quantity
                                    ' below the sum gives a negative NEUMENGE, which is stored
                                    ' like any other.
                                    NEUMENGE = GL.iBSDec(INS_NR) - ALLMENGE
                                    ' A zero difference stores nothing and does not leave the For,
                                    ' so the search goes on with the positions that follow.
                                    If NEUMENGE <> 0 Then
                                        drPROTO = dtPROTO.NewRow
                                        ' The protocol line shows new quantity, Excel quantity and
                                        ' existing sum, as in "5.000=12.500-7.500" under a culture
                                        ' with a point as decimal separator.
                                        drPROTO("TEXT") = "Position: " & GL.iBSStr(dtPOS.Rows(i)("DOZ")) & " / Neue Teilmenge: " & NEUMENGE.ToString("###,###,##0.000") & "=" & GL.iBSDec(INS_NR).ToString("###,###,##0.000") & "-" & ALLMENGE.ToString("###,###,##0.000")
                                        dtPROTO.Rows.Add(drPROTO)
                                        LB_SP1.Text = GL.iBSStr(dtPOS.Rows(i)("DOZ"))
                                        LB_SP4.Text = NEUMENGE.ToString("########0.000")
                                        ' TER keeps the number without group separators for the
                                        ' TERM column. ERG keeps the grouped form, which is turned
                                        ' back into a decimal with GL.iBSDec when the entry is
                                        ' written.
                                        dtPOS.Rows(i)("TER") = LB_SP4.Text
                                        dtPOS.Rows(i)("ERG") = NEUMENGE.ToString("###,###,##0.000")
                                        ' Only the first matching position takes the quantity. A
                                        ' later Excel row with the same number overwrites TER and
                                        ' ERG of that position again, while both rows stay in the
                                        ' protocol.
                                        Exit For
                                    End If
                                Else
                                    ' Without CB_ZUWACHS the Excel quantity is taken as it stands,
                                    ' ignoring what KABMED already holds.
                                    drPROTO = dtPROTO.NewRow
                                    drPROTO("TEXT") = "Position: " & GL.iBSStr(dtPOS.Rows(i)("DOZ")) & " / Menge=" & GL.iBSDec(INS_NR).ToString("###,###,##0.000")
                                    dtPROTO.Rows.Add(drPROTO)
                                    LB_SP1.Text = GL.iBSStr(dtPOS.Rows(i)("DOZ"))
                                    LB_SP4.Text = GL.iBSDec(INS_NR).ToString("########0.000")
                                    dtPOS.Rows(i)("TER") = LB_SP4.Text
                                    dtPOS.Rows(i)("ERG") = GL.iBSDec(INS_NR).ToString("###,###,##0.000")
                                    Exit For
                                End If
                            Next
                        End If
                    Catch ex As Exception
                        ' The message names a missing worksheet, but it is shown for any failure
                        ' within the row, after which the handler returns without writing.
                        ASKText = ""
                        GL.PutItemID(ASKText, "T0", "Fehler beim Lesen des Arbeitsblattes '" & ITM_NR.Value & "'!")
                        GL.PutItemID(ASKText, "T1", "Dieses Arbeitsblatt ist nicht vorhanden.")
                        GL.PutItemID(ASKText, "T2", "")
                        GL.PutItemID(ASKText, "T3", "")
                        GL.PutItemID(ASKText, "T4", "")
                        GL.PutItemID(ASKText, "T5", "")
                        GL.PutItemID(ASKText, "B0", "OK")
                        GL.PutItemID(ASKText, "B1", "")
                        GL.PutItemID(ASKText, "B2", "")
                        GL.PutItemID(ASKText, "B3", "")
                        GL.PutItemID(ASKText, "B4", "")
                        GL.PutItemID(ASKText, "B5", "")
                        GL.PutItemID(ASKText, "BI", "W")
                        DollarStatus = 0
                        ASK()
                        ITM_NR.Focus()
                        Exit Sub
                    End Try
                    'Haben von dem Hintergrundprozeß was ausgelöst? ==> Abbruchbedingung wird abgefragt.
                    Application.DoEvents()
                    ' An abort is confirmed to the user, ITM_AB is recoloured and the form is
                    ' closed without writing anything.
                    If Import_aktiv = False Then
                        ASKText = ""
                        GL.PutItemID(ASKText, "T0", "Der Einlesevorgang wurde vom Benutzer abgebrochen!")
                        GL.PutItemID(ASKText, "T1", "")
                        GL.PutItemID(ASKText, "T2", "")
                        GL.PutItemID(ASKText, "T3", "")
                        GL.PutItemID(ASKText, "T4", "")
                        GL.PutItemID(ASKText, "T5", "")
                        GL.PutItemID(ASKText, "B0", "OK")
                        GL.PutItemID(ASKText, "B1", "")
                        GL.PutItemID(ASKText, "B2", "")
                        GL.PutItemID(ASKText, "B3", "")
                        GL.PutItemID(ASKText, "B4", "")
                        GL.PutItemID(ASKText, "B5", "")
                        GL.PutItemID(ASKText, "BI", "I")
                        DollarStatus = 0
                        ASK()
                        ITM_AB.BackColor = F7Farbe
                        Me.Refresh()
                        System.Threading.Thread.Sleep(100)
                        Me.Close()
                        Exit Sub
                    End If
                    ' The row counter advances only after a row has been fully processed, so the
                    ' count shown afterwards includes every row read.
                    ZEILE = ZEILE + 1
                    ITM_ZVON.Value = ZEILE.ToString("###0")
                    iBS_SetStatusText("Einlesen aus Excel '" & ZEILE & "' aktiv...")
                    Me.Refresh()
                Loop
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim Fehler As New GL.Fehlermeldung(st, ex, False)
                Exit Sub
            End Try

            '*** Protokoll anzeigen ***
            ASKText = ""
            ' ZEILE - ZEILE_START is the number of rows read in the loop.
            GL.PutItemID(ASKText, "T0", "Es wurden '" & (ZEILE - ZEILE_START) & "' Excelzeilen gelesen.")
            GL.PutItemID(ASKText, "T1", "")
            GL.PutItemID(ASKText, "T2", "(Diese Ansätze werden anschließend im Protokoll angezeigt)")
            GL.PutItemID(ASKText, "T3", "")
            GL.PutItemID(ASKText, "T4", "")
            GL.PutItemID(ASKText, "T5", "")
            GL.PutItemID(ASKText, "B0", "OK")
            GL.PutItemID(ASKText, "B1", "")
            GL.PutItemID(ASKText, "B2", "")
            GL.PutItemID(ASKText, "B3", "")
            GL.PutItemID(ASKText, "B4", "")
            GL.PutItemID(ASKText, "B5", "")
            GL.PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            ' The protocol file is written only when at least one quantity was taken.
            ' File.CreateText replaces an earlier protocol of the same user in TMPDIR, and Notepad
            ' is started without waiting for it.
            If dtPROTO.Rows.Count > 0 Then
                Dim PROTO_NAME As String = TMPDIR & "\" & "Einlesen_Teilmengen_" & BENUTZER & ".txt"
                Dim srVERLAUF As StreamWriter = File.CreateText(PROTO_NAME)

                srVERLAUF.Write("Protokoll der eingelesenen Teilmengen: " & Date.Now & " von: " & BENUTZERNAME & vbCrLf & vbCrLf)
                For Each drPROTO As DataRow In dtPROTO.Rows
                    srVERLAUF.Write(drPROTO("TEXT") & vbCrLf)
                Next
                srVERLAUF.Close()

                System.Diagnostics.Process.Start("notepad.exe", PROTO_NAME)
            End If


            '*** Nachfragen, ob die Ansätze geschrieben werden sollen ***
            ASKText = ""
            ' The question names the target sheet from ITM_ANR, which is used unchanged as BLATT
            ' in the header and the entries.
            GL.PutItemID(ASKText, "T0", "Soll jetzt das Aufmaßblatt '" & GL.iBSStr(ITM_ANR.Value).Trim & "'  mit den Ansätzen erzeugt werden?")
            GL.PutItemID(ASKText, "T1", "")
            GL.PutItemID(ASKText, "T2", "")
            GL.PutItemID(ASKText, "T3", "")
            GL.PutItemID(ASKText, "T4", "")
            GL.PutItemID(ASKText, "T5", "")
            GL.PutItemID(ASKText, "B0", "OK")
            GL.PutItemID(ASKText, "B1", "Nein")
            GL.PutItemID(ASKText, "B2", "")
            GL.PutItemID(ASKText, "B3", "")
            GL.PutItemID(ASKText, "B4", "")
            GL.PutItemID(ASKText, "B5", "")
            GL.PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            ' Any answer that leaves DollarStatus above 1 stops here, before anything is deleted
            ' or written.
            If DollarStatus > 1 Then Exit Sub


            Using cmd As New OdbcCommand
                Try
                    'erst das Blatt löschen (sofls vorhanden!) ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                    cmd.Connection = cnnPGMKAIBS
                    cmd.Parameters.Clear()
                    ' Only the table name comes from the constant; company, project and sheet go
                    ' in as parameters. Any error of this delete is swallowed, and the import goes
                    ' on to insert the header.
                    cmd.CommandText = "DELETE FROM " & cTableName & " WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
                    cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    cmd.Parameters.Add("BLATT", OdbcType.Char).Value = GL.iBSStr(ITM_ANR.Value).Trim
                    cmd.CommandType = CommandType.Text
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                End Try
            End Using

            'Anlage verfügbar Kopfdaten schreiben +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            iBS_SetStatusText("Anlage Aufmaßblattkopf")
            Dim drKABMEK As DataRow
            ' The new header row takes its columns from dtKABMEK as it is loaded for this form,
            ' and daKABMEK.Update sends the added row to the database.
            drKABMEK = dtKABMEK.NewRow
            Try
                drKABMEK("FIRMA") = PR_FIRMA
                drKABMEK("PROJEKT") = PROJEKT_NR
                drKABMEK("BLATT") = GL.iBSStr(ITM_ANR.Value).Trim
                ' The sheet is written as type "M", active, and with only the FA_MENGE flag set
                ' among the quantity kinds.
                drKABMEK("BLATT_ART") = "M"
                drKABMEK("AKTIV_KZ") = GL.iBSDBBool(True)
                drKABMEK("TEXT_01") = ITM_BEZ.Value
                drKABMEK("DATUM_ERF") = Date.Today
                ' Of the six quantity flags, only FA_MENGE is set to true.
                drKABMEK("FA_MENGE") = GL.iBSDBBool(True)
                drKABMEK("LV_MENGE") = GL.iBSDBBool(False)
                drKABMEK("GS_MENGE") = GL.iBSDBBool(False)
                drKABMEK("VA_MENGE") = GL.iBSDBBool(False)
                drKABMEK("GL_MENGE") = GL.iBSDBBool(False)
                drKABMEK("AU_MENGE") = GL.iBSDBBool(False)
                dtKABMEK.Rows.Add(drKABMEK)
                Try
                    ' A failed header insert is reported and ends the handler before any entry is
                    ' created.
                    daKABMEK.Update(dtKABMEK)
                Catch ex As Exception
                    Dim st As New StackTrace()
                    Dim Fehler As New GL.Fehlermeldung(st, ex, False)
                    Exit Sub
                End Try
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim Fehler As New GL.Fehlermeldung(st, ex, False)
                Exit Sub
            Finally
            End Try

            'die Ansätze herstellen  ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            iBS_SetStatusText("Erzeugen der Ansätze...")
            Using cmd As New OdbcCommand
                cmd.Parameters.Clear()
                Try
                    cmd.Connection = cnnPGMKAIBS
                    ' All entries of the project are loaded in descending address order, so row 0
                    ' holds the highest address by the database's ordering. The same table later
                    ' receives the new rows.
                    cmd.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? ORDER BY ADRESSE DESC"
                    cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    cmd.CommandType = CommandType.Text
                    daKABMED.SelectCommand = cmd
                    dtKABMED = New DataTable
                    daKABMED.Fill(dtKABMED)
                    If dtKABMED.Rows.Count = 0 Then
                        ' A project without entries starts at this fixed first address.
                        Start_Adr = "0001A0"
                    Else
                        Start_Adr = GL.iBSStr(dtKABMED.Rows(0)("ADRESSE")).Trim
                        ' L_ADR_PLUS is called on the highest existing address before the first
                        ' write, the same call that follows every written entry below.
                        L_ADR_PLUS()
                    End If
                Catch ex As Exception
                    Dim st As New StackTrace()
                    Dim Fehler As New GL.Fehlermeldung(st, ex, False)
                    Exit Sub
                End Try
            End Using

            Dim ANZAHL As Integer = 0
            For i = 0 To dtPOS.Rows.Count - 1
                ' Positions without a taken quantity are skipped, so only matched rows create
                ' entries.
                If dtPOS.Rows(i)("ERG") = "" Then Continue For
                Dim drKABMED As DataRow
                ' New rows are appended to the freshly filled dtKABMED. Since DataAdapter.Update
                ' accepts the changes of rows it has sent, each Update call inserts only the row
                ' just added.
                drKABMED = dtKABMED.NewRow
                Try
                    drKABMED("FIRMA") = PR_FIRMA
                    drKABMED("PROJEKT") = PROJEKT_NR
                    drKABMED("BLATT") = ITM_ANR.Value
                    ' Each entry is written at the current Start_Adr, which L_ADR_PLUS moves on
                    ' after every successful write.
                    drKABMED("ADRESSE") = GL.iBSStr(Start_Adr).Trim
                    drKABMED("ADRNAE") = ""
                    drKABMED("ADRVOR") = ""
                    drKABMED("OZ") = dtPOS.Rows(i)("OZ_")
                    drKABMED("MKZ") = 3
                    drKABMED("FORMEL") = 91
                    drKABMED("TERM") = dtPOS.Rows(i)("TER")
                    ' ERG is parsed back from its grouped text form, while TERM keeps the
                    ' ungrouped text taken from TER.
                    drKABMED("ERG") = GL.iBSDec(dtPOS.Rows(i)("ERG"))
                    drKABMED("KZ") = ""
                    drKABMED("DATUM") = Date.Today
                    drKABMED("ERFASSER") = BENUTZER

                    dtKABMED.Rows.Add(drKABMED)
                    Try
                        ' Updating row by row means that entries written before a failure stay in
                        ' the database when the handler returns here.
                        daKABMED.Update(dtKABMED)
                    Catch ex As Exception
                        ASKText = ""
                        GL.PutItemID(ASKText, "T0", "Fehler beim Schreiben des Ansatzes an Adresse '" & drKABMED("ADRESSE") & "'!")
                        GL.PutItemID(ASKText, "T1", "")
                        GL.PutItemID(ASKText, "T2", "")
                        GL.PutItemID(ASKText, "T3", "")
                        GL.PutItemID(ASKText, "T4", "")
                        GL.PutItemID(ASKText, "T5", "")
                        GL.PutItemID(ASKText, "B0", "OK")
                        GL.PutItemID(ASKText, "B1", "")
                        GL.PutItemID(ASKText, "B2", "")
                        GL.PutItemID(ASKText, "B3", "")
                        GL.PutItemID(ASKText, "B4", "")
                        GL.PutItemID(ASKText, "B5", "")
                        GL.PutItemID(ASKText, "BI", "W")
                        DollarStatus = 0
                        ASK()
                        Dim st As New StackTrace()
                        Dim Fehler As New GL.Fehlermeldung(st, ex, False)
                        Exit Sub
                    End Try
                Catch ex As Exception
                    Dim st As New StackTrace()
                    Dim Fehler As New GL.Fehlermeldung(st, ex, False)
                    Exit Sub
                Finally
                End Try
                ' The address advances and the count rises only after a successful Update, so
                ' ANZAHL matches the entries actually inserted.
                L_ADR_PLUS()
                ANZAHL = ANZAHL + 1
            Next

            ASKText = ""
            ' ANZAHL holds the number of entries written.
            GL.PutItemID(ASKText, "T0", "Das Aufmaßblatt '" & ITM_ANR.Value & "' wurde mit '" & ANZAHL & "' Ansätzen erzeugt.")
            GL.PutItemID(ASKText, "T1", "")
            GL.PutItemID(ASKText, "T2", "")
            GL.PutItemID(ASKText, "T3", "")
            GL.PutItemID(ASKText, "T4", "")
            GL.PutItemID(ASKText, "T5", "")
            GL.PutItemID(ASKText, "B0", "OK")
            GL.PutItemID(ASKText, "B1", "")
            GL.PutItemID(ASKText, "B2", "")
            GL.PutItemID(ASKText, "B3", "")
            GL.PutItemID(ASKText, "B4", "")
            GL.PutItemID(ASKText, "B5", "")
            GL.PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            ' The form closes after the summary, ending the import.
            Me.Close()

            Exit Sub
        End If
    End Sub

End Class
