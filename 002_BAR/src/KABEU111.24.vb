' Imports position rows from an Excel worksheet into the KABPOS table, driving Excel through
' late-bound COM automation. The file path and sheet name come from Calvavel_OZ_EIN and
' Calvavel_OZ_WS. Each sheet row is matched to a project through dtREF by its column A key. For
' each matched row, the existing KABPOS row with the same OZ is deleted over ODBC, and a new row
' built from columns C to R is added to dtKABPOS and written through daKABPOS. Import_aktiv is
' checked on every row so the loop can stop between rows, and the Finally block closes the
' workbook and quits Excel on each exit once the outer Try has begun.
Partial Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_Calvavel_Ein_OZ()
        Dim DocNUach As Object = Nothing 'neues Document
        Dim excel As Object = Nothing
        Dim alt_OZ As String


        'Wait-Cursor einschalten
        Cursor.Current = Cursors.WaitCursor

        ' Me.Refresh repaints the form now, because the whole import runs on the UI thread and
        ' would otherwise leave the status text unpainted.
        iBS_SetStatusText("Öffnen des Excelsheets '" & Calvavel_OZ_EIN.Value & "' aktiv...")
        Me.Refresh()

        ' CreateObject sits outside the Try, so if Excel cannot be started the exception leaves
        ' the method before the Finally exists.
        excel = CreateObject("Excel.Application")
        Try
        ' The skipped second argument is UpdateLinks and True is ReadOnly, so the sheet file is
        ' never modified.
        DocNUach = excel.WorkBooks.Open(Calvavel_OZ_EIN.Value,,True)


        Dim ZLNr, ZLOZ, ZLGESMEZ, ZLBESMEZ, ZL_DM_MEEH, ZL_PRODPRM, ZL_STANDORT, ZL_LIEFSTAUSL, _
            ZL_AHLIEF, ZL_ABLIEF, ZL_KENNSPANZ, ZL_HANDELWAR, ZL_LIEFTERMIN, ZL_PDATUM, _
            ZL_AD_ART, ZL_AD_ITEM_PR, ZL_ITEM_CHANGE_DATE, ZL_ART_PR_EX As String
        Dim ZL As Integer
        Dim GPKAL, ZUPROZ, MEPRVQZI As Decimal

        'Variablenzuweisungen
        ZLNr = ""
        ZLOZ = ""
        ZLGESMEZ = ""
        ZLBESMEZ = ""
        ZL_DM_MEEH = ""
        ZL_PRODPRM = ""
        ZL_STANDORT = ""
        ZL_LIEFSTAUSL = ""
        ZL_AHLIEF = ""
        ZL_ABLIEF = ""
        ZL_KENNSPANZ = ""
        ZL_HANDELWAR = ""
        ZL_LIEFTERMIN = ""
        ZL_PDATUM = ""

        ZL_AD_ART = ""
        ZL_AD_ITEM_PR = ""
        ZL_ITEM_CHANGE_DATE = ""
        ZL_ART_PR_EX = ""
        alt_OZ = ""

        ZL = 2 'Erste Zeile in der Tabelle, bei Berechnung der OZ immer eins weniger, also 1. OZ = 1, da diese durch Incrementierung als erstes hochgehenden Wert die 2 haben soll.

        ' The loop only reads this flag, so a cancel has to come from other handlers that run
        ' during DoEvents.
        Import_aktiv = True


        'Excel Datei durchlesen
        Try
            'aus der Tabelle lesen
            Do While GL.GLModule.iBSStr(DocNUach.worksheets(GL.GLModule.iBSStr(Calvavel_OZ_WS.Value).Trim).range("A" & ZL).value).Trim <> ""
                ' DoEvents processes pending window messages between rows, which keeps the form
                ' responsive and lets a cancel clear Import_aktiv.
                Application.DoEvents()

                If Not Import_aktiv Then
                    'Falls Import abgebrochen wird...
                    ASKText = ""
                    GL.UFModule.PutItemID(ASKText, "T0", "Der Importvorgang wurde vom Benutzer '" & AppVar.BENUTZER & "' abgebrochen!")
                    GL.UFModule.PutItemID(ASKText, "T1", "")
                    GL.UFModule.PutItemID(ASKText, "T2", "")
                    GL.UFModule.PutItemID(ASKText, "T3", "")
                    GL.UFModule.PutItemID(ASKText, "T4", "")
                    GL.UFModule.PutItemID(ASKText, "T5", "")
                    GL.UFModule.PutItemID(ASKText, "B0", "OK")
                    GL.UFModule.PutItemID(ASKText, "B1", "")
                    GL.UFModule.PutItemID(ASKText, "B2", "")
                    GL.UFModule.PutItemID(ASKText, "B3", "")
                    GL.UFModule.PutItemID(ASKText, "B4", "")
                    GL.UFModule.PutItemID(ASKText, "B5", "")
                    GL.UFModule.PutItemID(ASKText, "BI", "I")
                    DollarStatus = 0
                    ASK()
                    ' Exit Sub still runs the Finally, closing Excel, but skips the summary
                    ' message below; rows already written stay in KABPOS.
                    Exit Sub
                End If

                B_Calvavel_OK.Text = "OK [OZ=" & ZL & "]"

                iBS_SetStatusText("Einlesen Zeile '" & ZL & "' aktiv...")
                Me.Refresh()

                'Ziellistenummer aus der Tabelle lesen
                ZLNr = GL.GLModule.iBSStr(DocNUach.worksheets(GL.GLModule.iBSStr(Calvavel_OZ_WS.Value).Trim).range("A" & ZL).value).Trim

                'Projekt suchen
                Dim PR As String = ""
                ' The first dtREF row whose KV matches wins. If none matches, PR stays empty and
                ' the row gets no delete or insert.
                For i As Integer = 0 To dtREF.Rows.Count - 1
                    If GL.GLModule.iBSStr(dtREF.Rows(i).Item("KV")).Trim = ZLNr Then
                        PR = GL.GLModule.iBSStr(dtREF.Rows(i).Item("PR")).Trim
                        ' A longer project key is cut to 10 characters, for example "ABCDEFGHIJKL"
                        ' becomes "ABCDEFGHIJ".
                        If PR.Length > 10 Then
                            PR = PR.Substring(0, 10)
                        End If
                        Exit For
                    End If
                Next

                'Ortszeile aus der Tabelle lesen
                ZLOZ = GL.GLModule.iBSStr(DocNUach.worksheets(GL.GLModule.iBSStr(Calvavel_OZ_WS.Value).Trim).range("B" & ZL).value).Trim
                ' Rows whose column B does not give a positive integer, or that found no project,
                ' are skipped but still advance ZL.
                If GL.GLModule.iBSInt(ZLOZ) > 0 AndAlso PR <> "" Then

                    'ALT-AK auflösen
                    Dim ALT_AK As String = ""
                    ' alt_OZ is passed first and ZLOZ eighth, and whatever alt_OZ holds after this
                    ' call becomes the OZ key for both the delete and the insert.
                    KAS113.KAS113_RSHIFT(alt_OZ, ALT_AK, "", "", "", "", "", ZLOZ, "")

                    'Vorher alle Positionsdaten löschen, damit die alten Daten nicht bestehen bleiben.
                    Using odcDEL As New Odbc.OdbcCommand
                        Try
                            odcDEL.Connection = cnnPGMKAIBS
                            odcDEL.Parameters.Clear()

                            ' Deleting first makes a repeated import replace the position instead
                            ' of duplicating it. ODBC binds ? markers by position, so parameters
                            ' must be added in FIRMA, PROJEKT, OZ order.
                            odcDEL.CommandText = "DELETE FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?" 'ALT-AK muss nicht ausgewertet werden, da dass mit EMO (AA_ALT=0) übernommen wird.

                            odcDEL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                            odcDEL.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PR

                            odcDEL.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = alt_OZ

                            odcDEL.CommandType = CommandType.Text

                            ' Any exception from the delete is caught here without action, and the
                            ' insert below is still attempted.
                            odcDEL.ExecuteNonQuery()
                        Catch ex As Exception

                        End Try
                    End Using

                    'Tabellen vorbereiten, Dataadapters
                    Try

                        'Insert
                        Dim drKABPOS As DataRow = dtKABPOS.NewRow
                        ' KAS113_INIPOS fills the new row first, so every column not assigned
                        ' below keeps the value it set.
                        KAS113.KAS113_INIPOS(drKABPOS)


                        'Zeile mit Werten belegen
                        drKABPOS.Item("FIRMA") = PR_FIRMA
                        drKABPOS.Item("PROJEKT") = PR
                        drKABPOS.Item("OZ") = alt_OZ
                        drKABPOS.Item("DRUCK_OZ") = GL.GLModule.iBSStr(DocNUach.worksheets(GL.GLModule.iBSStr(Calvavel_OZ_WS.Value).Trim).range("C" & ZL).value).Trim 'Optische OZ, Druck-OZ, heißt nun Abteilung = Saison/Modellabhängige Info
                        ' D is tested after Trim, so a cell of only spaces keeps the C value.
                        If GL.GLModule.iBSStr(DocNUach.worksheets(GL.GLModule.iBSStr(Calvavel_OZ_WS.Value).Trim).range("D" & ZL).value).Trim <> "" Then
                            drKABPOS.Item("DRUCK_OZ") = GL.GLModule.iBSStr(DocNUach.worksheets(GL.GLModule.iBSStr(Calvavel_OZ_WS.Value).Trim).range("D" & ZL).value).Trim 'Optische OZ, Druck-OZ, heißt nun Saismodell
                        End If
                        ' For a 300-character cell, TEXT gets the first 255 characters while LANG
                        ' gets all 300.
                        If GL.GLModule.iBSStr(DocNUach.worksheets(GL.GLModule.iBSStr(Calvavel_OZ_WS.Value).Trim).range("E" & ZL).value).Trim.Length > 255 Then
                            drKABPOS.Item("TEXT") = GL.GLModule.iBSStr(DocNUach.worksheets(GL.GLModule.iBSStr(Calvavel_OZ_WS.Value).Trim).range("E" & ZL).value).Trim.Substring(0, 255)
                        Else
                            drKABPOS.Item("TEXT") = GL.GLModule.iBSStr(DocNUach.worksheets(GL.GLModule.iBSStr(Calvavel_OZ_WS.Value).Trim).range("E" & ZL).value).Trim
                        End If
                        drKABPOS.Item("LANG") = GL.GLModule.iBSStr(DocNUach.worksheets(GL.GLModule.iBSStr(Calvavel_OZ_WS.Value).Trim).range("E" & ZL).value).Trim

                        ' The RichTextBox serves as a converter: the plain text goes in and its
                        ' Rtf markup comes out for RTF_LANG, replacing whatever the box showed.
                        RTB.Text = GL.GLModule.iBSStr(DocNUach.worksheets(GL.GLModule.iBSStr(Calvavel_OZ_WS.Value).Trim).range("E" & ZL).value).Trim
                        drKABPOS.Item("RTF_LANG") = RTB.Rtf
                        ' DIM keeps at most 4 characters, so "Stück" is stored as "Stüc".
                        If GL.GLModule.iBSStr(DocNUach.worksheets(GL.GLModule.iBSStr(Calvavel_OZ_WS.Value).Trim).range("F" & ZL).value).Trim.Length > 4 Then
                            drKABPOS.Item("DIM") = GL.GLModule.iBSStr(DocNUach.worksheets(GL.GLModule.iBSStr(Calvavel_OZ_WS.Value).Trim).range("F" & ZL).value).Trim.Substring(0, 4)
                        Else
                            drKABPOS.Item("DIM") = GL.GLModule.iBSStr(DocNUach.worksheets(GL.GLModule.iBSStr(Calvavel_OZ_WS.Value).Trim).range("F" & ZL).value).Trim
                        End If
                        drKABPOS.Item("LV_MENGE") = GL.GLModule.iBSDec(DocNUach.worksheets(GL.GLModule.iBSStr(Calvavel_OZ_WS.Value).Trim).range("I" & ZL).value)
                        drKABPOS.Item("EP_ZIEL") = GL.GLModule.iBSDec(DocNUach.worksheets(GL.GLModule.iBSStr(Calvavel_OZ_WS.Value).Trim).range("K" & ZL).value)
                        ' Column K feeds both EP_ZIEL and EP_FAK, so the two start equal.
                        drKABPOS.Item("EP_FAK") = GL.GLModule.iBSDec(DocNUach.worksheets(GL.GLModule.iBSStr(Calvavel_OZ_WS.Value).Trim).range("K" & ZL).value)
                        drKABPOS.Item("GP_KAL") = GL.GLModule.iBSDec(DocNUach.worksheets(GL.GLModule.iBSStr(Calvavel_OZ_WS.Value).Trim).range("L" & ZL).value)
                        drKABPOS.Item("PROZENT") = GL.GLModule.iBSDec(DocNUach.worksheets(GL.GLModule.iBSStr(Calvavel_OZ_WS.Value).Trim).range("M" & ZL).value)
                        ' CInt rounds halves to even (2.5 gives 2, 3.5 gives 4). A value outside
                        ' the Integer range throws, which the Catch below handles, so that row is
                        ' not saved.
                        drKABPOS.Item("NACH_KG") = CInt(GL.GLModule.iBSDec(DocNUach.worksheets(GL.GLModule.iBSStr(Calvavel_OZ_WS.Value).Trim).range("N" & ZL).value))
                        drKABPOS.Item("RAB_GRUPP") = CInt(GL.GLModule.iBSDec(DocNUach.worksheets(GL.GLModule.iBSStr(Calvavel_OZ_WS.Value).Trim).range("O" & ZL).value))
                        drKABPOS.Item("LADEGRUP") = CInt(GL.GLModule.iBSDec(DocNUach.worksheets(GL.GLModule.iBSStr(Calvavel_OZ_WS.Value).Trim).range("P" & ZL).value))
                        drKABPOS.Item("PALETTENPL") = GL.GLModule.iBSInt(DocNUach.worksheets(GL.GLModule.iBSStr(Calvavel_OZ_WS.Value).Trim).range("Q" & ZL).value)
                        drKABPOS.Item("PALETTEN") = GL.GLModule.iBSDec(DocNUach.worksheets(GL.GLModule.iBSStr(Calvavel_OZ_WS.Value).Trim).range("R" & ZL).value)
                        dtKABPOS.Rows.Add(drKABPOS)

                        'Update
                        daKABPOS.Update(dtKABPOS)

                    Catch exODBC As Exception
                        Dim Fehler As New GL.Fehlermeldung(New StackTrace, exODBC, False, "")
                        ' RejectChanges removes the still-added row so the next row's Update does
                        ' not resend it. The delete already done for this OZ is not undone.
                        dtKABPOS.RejectChanges()
                    End Try


                End If

                ' ZL advances for every row read, including skipped and failed ones.
                ZL = ZL + 1 'Neue OZ berechnen

            Loop


        Catch ex As Exception
            'Aktionen bei Fehler
            ASKText = ""
            ' Any exception escaping the loop shows this message, not only a missing sheet.
            ' Nothing after ASK reads a result, so the summary below follows either way.
            GL.UFModule.PutItemID(ASKText, "T0", "Das Arbeitsblatt '" & Calvavel_OZ_WS.Value & "' wurde in der Exceldatei nicht gefunden!?")
            GL.UFModule.PutItemID(ASKText, "T1", "")
            GL.UFModule.PutItemID(ASKText, "T2", "")
            GL.UFModule.PutItemID(ASKText, "T3", "")
            GL.UFModule.PutItemID(ASKText, "T4", "")
            GL.UFModule.PutItemID(ASKText, "T5", "")
            GL.UFModule.PutItemID(ASKText, "B0", "OK")
            GL.UFModule.PutItemID(ASKText, "B1", "Nicht abbrechen")
            GL.UFModule.PutItemID(ASKText, "B2", "")
            GL.UFModule.PutItemID(ASKText, "B3", "")
            GL.UFModule.PutItemID(ASKText, "B4", "")
            GL.UFModule.PutItemID(ASKText, "B5", "")
            GL.UFModule.PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
        End Try

        ' These buttons are hidden after a normal end or an error, but not after a cancel, since
        ' Exit Sub skips this.
        B_Calvavel_OZ_EIN1.Visible = False
        B_Calvavel_PR_EIN1.Visible = False
        B_Calvavel_AD_EIN1.Visible = False

        ASKText = ""
        ' ZL - 2 counts rows read, not rows saved: with data in rows 2 to 11 the loop stops at ZL
        ' = 12 and reports 10.
        GL.UFModule.PutItemID(ASKText, "T0", "Es wurden '" & ZL - 2 & "' Positionen eingelesen.")
        GL.UFModule.PutItemID(ASKText, "T1", "")
        GL.UFModule.PutItemID(ASKText, "T2", "")
        GL.UFModule.PutItemID(ASKText, "T3", "")
        GL.UFModule.PutItemID(ASKText, "T4", "")
        GL.UFModule.PutItemID(ASKText, "T5", "")
        GL.UFModule.PutItemID(ASKText, "B0", "OK")
        GL.UFModule.PutItemID(ASKText, "B1", "")
        GL.UFModule.PutItemID(ASKText, "B2", "")
        GL.UFModule.PutItemID(ASKText, "B3", "")
        GL.UFModule.PutItemID(ASKText, "B4", "")
        GL.UFModule.PutItemID(ASKText, "B5", "")
        GL.UFModule.PutItemID(ASKText, "BI", "I")
        DollarStatus = 0
        ASK()

        Finally
            ' DocNUach is Nothing if Open failed, leaving only Quit. Close(False) discards changes
            ' instead of prompting.
            If DocNUach IsNot Nothing Then DocNUach.Close(False)
            excel.Quit()
        End Try
    End Sub

End Class
