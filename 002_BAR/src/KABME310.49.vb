' Imports a DA11 text file into one sheet of the current project. The OK handler first checks the
' form input and makes sure the sheet row exists in KABMEK, offering to create it. It then reads
' the file line by line: each type-11 line is cut at fixed columns into an OZ and one line of
' values, checked against KABPOS, and written as a KABMED row. That row's address comes either
' from the line itself or is counted on from a start address the user typed. Every decision is
' appended to the in-memory dtPROTO table, which at the end is written to a per-user text file and
' opened in Notepad. The adapters daKABMEK, daKABPOS and daKABMED, the connection cnnPGMKAIBS and
' the ASKText/DollarStatus dialog pair are form-level state this handler shares with the rest of
' the class.
Imports System.IO
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Shared
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs the whole import in one pass. Every early Exit Sub keeps the rows already written in
    ''' the database but skips the summary dialog and the protocol file.
    ''' </summary>
    Private Sub DA11_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DA11_OK.Click

        ' Each ASK dialog is described by writing keys into ASKText: T0 to T5 are text lines, B0
        ' to B5 button captions and BI a one-letter kind. DollarStatus is zeroed before
        ' BAR_Subs.ASK so the value read afterwards comes from this dialog. Throughout the method,
        ' 1 is treated as the first button and 2 as the second.
        If System.IO.File.Exists(DA11_EIN.Value) = False Then
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Die Eingabedatei '" & DA11_EIN.Value & "' existiert nicht!.")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            BAR_Subs.ASK()
            DA11_EIN.Focus()
            Exit Sub
        End If


        If DA11_EIN.Value = "" Then
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Sie haben keine Eingabedatei eingegeben.")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            BAR_Subs.ASK()
            DA11_EIN.Focus()
            Exit Sub
        End If
        ' The sheet number is required because it is part of the KABMEK key and is copied into
        ' every KABMED row written below.
        If DA11_BNR.Value = "" Then
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Sie haben keine Blattnummer eingeben!")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            BAR_Subs.ASK()
            DA11_BNR.Focus()
            Exit Sub
        End If

        'PROJEKTNUMMER SELECT


        Dim odbSEL As New OdbcCommand

        Try

            ' Looks up the sheet by company, project and trimmed sheet number. The same trimmed
            ' value is used when creating the row and for KABMED.BLATT, so these must stay in
            ' step.
            With odbSEL
                .Connection = cnnPGMKAIBS
                .CommandText = "" _
            & "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("BLATT", OdbcType.Char).Value = GL.GLModule.iBSStr(DA11_BNR.Value).Trim
                .CommandType = CommandType.Text
            End With
            'SelectCommand zuweisen
            daKABMEK.SelectCommand = odbSEL
            'eine Datatable zuweisen
            dtKABMEK = New DataTable
            'Daten füllen
            daKABMEK.Fill(dtKABMEK)

            'Wenn Query Datensatz vorhanden
            If dtKABMEK.Rows.Count = 0 Then
                ' Sheet not found. The first button (DollarStatus 1) creates it and the import
                ' goes on; the other button returns to the mask through DA11_AB and ends the
                ' import.
                ASKText = ""
                UFModule.PutItemID(ASKText, "T0", "Das Aufmaßblatt '" & GL.GLModule.iBSStr(DA11_BNR.Value).Trim & "' ist noch nicht vorhanden.")
                UFModule.PutItemID(ASKText, "T1", "")
                UFModule.PutItemID(ASKText, "T2", "")
                UFModule.PutItemID(ASKText, "T3", "")
                UFModule.PutItemID(ASKText, "T4", "")
                UFModule.PutItemID(ASKText, "T5", "")
                UFModule.PutItemID(ASKText, "B0", "OK und Anlegen")
                UFModule.PutItemID(ASKText, "B1", "Abbruch")
                UFModule.PutItemID(ASKText, "B2", "")
                UFModule.PutItemID(ASKText, "B3", "")
                UFModule.PutItemID(ASKText, "B4", "")
                UFModule.PutItemID(ASKText, "B5", "")
                UFModule.PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                BAR_Subs.ASK()
                If DollarStatus = 1 Then
                    Dim drKABMEK As DataRow
                    ' NewRow works on the empty result because Fill has already given dtKABMEK the
                    ' column schema of KABMEK.
                    drKABMEK = dtKABMEK.NewRow
                    Try
                        drKABMEK("FIRMA") = PR_FIRMA
                        drKABMEK("PROJEKT") = PROJEKT_NR
                        drKABMEK("BLATT") = GL.GLModule.iBSStr(DA11_BNR.Value).Trim
                        drKABMEK("AKTIV_KZ") = GL.GLModule.iBSDBBool(True)
                        drKABMEK("TEXT_01") = ""
                        drKABMEK("DATUM_ERF") = DateTime.Today
                        ' A new sheet starts with only FA_MENGE set; the other five quantity flags
                        ' are stored as false through iBSDBBool.
                        drKABMEK("FA_MENGE") = GL.GLModule.iBSDBBool(True)
                        drKABMEK("LV_MENGE") = GL.GLModule.iBSDBBool(False)
                        drKABMEK("GS_MENGE") = GL.GLModule.iBSDBBool(False)
                        drKABMEK("VA_MENGE") = GL.GLModule.iBSDBBool(False)
                        drKABMEK("GL_MENGE") = GL.GLModule.iBSDBBool(False)
                        drKABMEK("AU_MENGE") = GL.GLModule.iBSDBBool(False)
                        Try
                            ' KTRA is filled only when the KTR menu item is checked and the
                            ' dropdown is visible. The value is the text before the first '·',
                            ' trimmed, so '4711 · Name' gives '4711'. Any error here is ignored
                            ' and the row is saved without KTRA.
                            If tsm_KTR.Checked = True And DD_KTR.Visible = True Then
                                Dim intStellen As String() = DD_KTR.Text.Split("·")
                                If GL.GLModule.iBSStr(intStellen(0)).Trim = "" Then
                                    drKABMEK("KTRA") = ""
                                Else
                                    drKABMEK("KTRA") = GL.GLModule.iBSStr(intStellen(0)).Trim
                                End If
                            End If
                        Catch ex As Exception
                        End Try

                        dtKABMEK.Rows.Add(drKABMEK)

                        Try
                            ' If saving the new sheet fails, the error is shown and the import
                            ' stops, so no KABMED rows are written for a sheet that was not
                            ' stored.
                            daKABMEK.Update(dtKABMEK)
                        Catch ex As Exception
                            Dim Fehler = New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
                            Exit Sub
                        End Try

                    Catch ex As Exception
                        Dim Fehler = New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
                        Exit Sub
                    Finally
                    End Try
                Else
                    'Zur Maske
                    DA11_AB.PerformClick()
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            ' An error in the sheet check is reported, but the method does not return here;
            ' execution continues with the address prompts and the import.
            Dim Fehler = New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
        Finally
            If Not (odbSEL Is Nothing) Then
                odbSEL.Dispose()
            End If
        End Try


        ' A start address in DA11_ADR switches the import into counting mode (adr_plus below). The
        ' user confirms it here, and the second button returns focus to the field.
        If DA11_ADR.Value = "" Then
        Else
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Einlesen der DA11 ab der neuen Zieladresse '" & DA11_ADR.Value & "'?")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "Abbruch")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            BAR_Subs.ASK()
            If DollarStatus = 2 Then
                DA11_ADR.Focus()
                Exit Sub
            End If

        End If


        ' Overwrite mode deletes existing KABMED rows that have the same address before writing.
        ' It is confirmed once for the whole run, not per address.
        If CB_ADR_UEB.Checked = True Then
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Eventuelle vorhandene Adressen werden überschrieben!?")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "Abbruch")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            BAR_Subs.ASK()
            If DollarStatus = 2 Then
                CB_ADR_UEB.Focus()
                Exit Sub
            End If
        End If

        ' dtPROTO collects one TEXT line per event during the import. It is only written to disk
        ' after the loop has finished without an early exit.
        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("TEXT", GetType(String))


        OFD.FileName = DA11_EIN.Value
        ' ZAE2 counts rows handed to daKABMED and is the number reported in the summary dialog.
        Dim ZAE1 As Integer = 0
        Dim ZAE2 As Integer = 0
        ' The OZ parts keep their values across lines: each type-11 line overwrites only the parts
        ' its layout branch reads, and ozst5 is never set from the line.
        Dim ozst5 As String = ""
        Dim ozst4 As String = ""
        Dim ozst3 As String = ""
        Dim ozst2 As String = ""
        Dim ozst1 As String = ""
        Dim ozpos As String = ""
        Dim ozind As String = ""
        Dim droz As String = ""
        ' saveoz is the per-line write flag. It is set True for each type-11 line, and any failed
        ' check below turns it False, so the line is logged but not written.
        Dim saveoz As Boolean = True
        ' kzextra only builds the value text for the protocol. adrextra holds the address of the
        ' previous formula-91 line that still waits to be linked to its successor.
        Dim kzextra As String = ""
        Dim adrextra As String = ""
        Dim posextra As Integer = 0
        Dim drucken As String = ""
        ' counter and menge carry the first factor of a formula-23 run forward to the later lines
        ' of that run.
        Dim counter As Integer = 0
        Dim menge As Decimal = 0
        Dim adr_plus As Boolean = False
        ' adr_plus is fixed once before the loop. True means addresses are counted on from the
        ' user's start address; False means each line supplies its own address from columns 69 to
        ' 74.
        If DA11_ADR.Value <> "" Then
            adr_plus = True
        End If

        ' The wait cursor covers the whole file loop, which runs on the form's thread inside this
        ' click handler.
        Cursor.Current = Cursors.WaitCursor

        Try

            ' The file named in DA11_EIN (copied into OFD.FileName just above) is decoded with the
            ' code page held in Code_Page.
            Using zRead As TextReader = New StreamReader(OFD.FileName, System.Text.Encoding.GetEncoding(Code_Page))
                SATZ_EIN = zRead.ReadLine

                Do While Not SATZ_EIN Is Nothing
                    Try
                        ' Each replacement swaps one character for exactly one character, so the
                        ' fixed column offsets used below still line up afterwards. Errors here
                        ' are ignored and the line is processed as read.
                        SATZ_EIN = SATZ_EIN.Replace("³", "ü")
                        SATZ_EIN = SATZ_EIN.Replace("õ", "ä")
                        SATZ_EIN = SATZ_EIN.Replace("▀", "ß")
                        SATZ_EIN = SATZ_EIN.Replace("á", "ß")
                        SATZ_EIN = SATZ_EIN.Replace("„", "ä")
                        SATZ_EIN = SATZ_EIN.Replace("�", "ß")

                    Catch ex As Exception
                    End Try

                    'Wenn die Zeile zu klein ist aufblasen
                    If SATZ_EIN.Length < 10 Then
                        ' A line shorter than 10 characters is replaced by ten blanks, so the
                        ' record-type tests cannot throw. Such a line matches no branch and is
                        ' skipped, whatever it contained.
                        SATZ_EIN = "          "
                    End If

                    ' Columns 0 and 1 hold the record type: '00' followed by a blank calls
                    ' L_OZMASKE, '99' is passed over, '11' is a data line, and any other non-blank
                    ' type asks whether to go on. A line starting '00' with something else in
                    ' column 2 falls through every branch and is skipped without notice.
                    If SATZ_EIN.Substring(0, 2) = "00" And SATZ_EIN.Substring(2, 1) = " " Then
                        'Blattkopf
                        L_OZMASKE()

                    ElseIf SATZ_EIN.Substring(0, 2) = "99" Then
                        'Blattende
                    ElseIf SATZ_EIN.Substring(0, 2) = "11" Then

                        ' The OZ parts are cut left to right starting at column 2, using the
                        ' widths G_OZST4 down to G_OZIND; the highest non-zero level decides the
                        ' branch. Example with G_OZST2=2, G_OZST1=2, G_OZPOS=4 and G_OZIND=1:
                        ' ozst2 is columns 2-3, ozst1 4-5, ozpos 6-9 and ozind column 10. Widths
                        ' that run past the line end make Substring throw, which ends the import
                        ' through the outer Catch.
                        If G_OZST4 > 0 Then
                            ozst4 = GL.GLModule.iBSStr(SATZ_EIN.Substring(2, G_OZST4)).Trim
                            ozst3 = GL.GLModule.iBSStr(SATZ_EIN.Substring(G_OZST4 + 2, G_OZST3)).Trim
                            ozst2 = GL.GLModule.iBSStr(SATZ_EIN.Substring(G_OZST4 + G_OZST3 + 2, G_OZST2)).Trim
                            ozst1 = GL.GLModule.iBSStr(SATZ_EIN.Substring(G_OZST4 + G_OZST3 + G_OZST2 + 2, G_OZST1)).Trim
                            ozpos = GL.GLModule.iBSStr(SATZ_EIN.Substring(G_OZST4 + G_OZST3 + G_OZST2 + G_OZST1 + 2,
                                                                          G_OZPOS)).Trim
                            ozind = GL.GLModule.iBSStr(SATZ_EIN.Substring(G_OZST4 + G_OZST3 + G_OZST2 + G_OZST1 + G_OZPOS +
                                                                          2,
                                                                          G_OZIND)).Trim
                        ElseIf G_OZST3 > 0 Then
                            ozst3 = GL.GLModule.iBSStr(SATZ_EIN.Substring(2, G_OZST3)).Trim
                            ozst2 = GL.GLModule.iBSStr(SATZ_EIN.Substring(G_OZST3 + 2, G_OZST2)).Trim
                            ozst1 = GL.GLModule.iBSStr(SATZ_EIN.Substring(G_OZST3 + G_OZST2 + 2, G_OZST1)).Trim
                            ozpos = GL.GLModule.iBSStr(SATZ_EIN.Substring(G_OZST3 + G_OZST2 + G_OZST1 + 2, G_OZPOS)).Trim
                            ozind = GL.GLModule.iBSStr(SATZ_EIN.Substring(G_OZST3 + G_OZST2 + G_OZST1 + G_OZPOS + 2,
                                                                          G_OZIND)).Trim

                        ElseIf G_OZST2 > 0 Then
                            ozst2 = GL.GLModule.iBSStr(SATZ_EIN.Substring(2, G_OZST2)).Trim
                            ozst1 = GL.GLModule.iBSStr(SATZ_EIN.Substring(G_OZST2 + 2, G_OZST1)).Trim
                            ozpos = GL.GLModule.iBSStr(SATZ_EIN.Substring(G_OZST2 + G_OZST1 + 2, G_OZPOS)).Trim
                            ozind = GL.GLModule.iBSStr(SATZ_EIN.Substring(G_OZST2 + G_OZST1 + G_OZPOS + 2, G_OZIND)).Trim
                        ElseIf G_OZST1 > 0 Then
                            ozst1 = GL.GLModule.iBSStr(SATZ_EIN.Substring(2, G_OZST1)).Trim
                            ozpos = GL.GLModule.iBSStr(SATZ_EIN.Substring(G_OZST1 + 2, G_OZPOS)).Trim
                            ozind = GL.GLModule.iBSStr(SATZ_EIN.Substring(G_OZST1 + G_OZPOS + 2, G_OZIND)).Trim
                        Else

                            ' With no level widths, the position is read from column 6 onward and
                            ' the index from the single column 10, independent of the widths
                            ' above.
                            ozpos = GL.GLModule.iBSStr(SATZ_EIN.Substring(6, G_OZPOS)).Trim
                            ozind = GL.GLModule.iBSStr(SATZ_EIN.Substring(10, 1)).Trim

                        End If
                        'OZ zusammfügen
                        KAS113.KAS113_RSHIFT(droz, "", ozst5, ozst4, ozst3, ozst2, ozst1, ozpos, ozind)
                        ' The two KAS113 calls combine the parts into droz. droz is the key used
                        ' for the KABPOS lookup and stored in KABMED.OZ; G_DROZ is the form shown
                        ' in the protocol and dialogs.
                        KAS113.KAS113_LSHIFT(droz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5,
                                             G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                        ' Reset for every data line so that a rejection of the previous line does
                        ' not carry over.
                        saveoz = True

                        'Existiert Position in der Datenbank icht ?
                        Dim odbKABPOS As New OdbcCommand
                        odbKABPOS.Parameters.Clear()
                        Try

                            With odbKABPOS

                                ' Checks that the OZ exists as a position of this project. A
                                ' missing position is logged and shown; the first button skips the
                                ' line and continues, while the second ends the whole import.
                                .Connection = cnnPGMKAIBS
                                .CommandText = "" _
                                               &
                                               "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                                .Parameters.Add("OZ", OdbcType.Char).Value = droz
                                .CommandType = CommandType.Text
                            End With
                            'SelectCommand zuweisen
                            daKABPOS.SelectCommand = odbKABPOS
                            'eine Datatable zuweisen
                            dtKABPOS = New DataTable
                            'Daten füllen
                            daKABPOS.Fill(dtKABPOS)

                            'Wenn Query Datensatz vorhanden
                            If dtKABPOS.Rows.Count = 0 Then
                                saveoz = False
                                drPROTO = dtPROTO.NewRow
                                drPROTO("TEXT") = "-------------------->Die Position: '" & G_DROZ & "' ist nicht vorhanden<--------------------"
                                dtPROTO.Rows.Add(drPROTO)
                                ASKText = ""
                                UFModule.PutItemID(ASKText, "T0", "Die Position: '" & G_DROZ & "' ist nicht vorhanden.")
                                UFModule.PutItemID(ASKText, "T1", "")
                                UFModule.PutItemID(ASKText, "T2", "")
                                UFModule.PutItemID(ASKText, "T3", "")
                                UFModule.PutItemID(ASKText, "T4", "")
                                UFModule.PutItemID(ASKText, "T5", "")
                                UFModule.PutItemID(ASKText, "B0", "OK")
                                UFModule.PutItemID(ASKText, "B1", "Abbruch")
                                UFModule.PutItemID(ASKText, "B2", "")
                                UFModule.PutItemID(ASKText, "B3", "")
                                UFModule.PutItemID(ASKText, "B4", "")
                                UFModule.PutItemID(ASKText, "B5", "")
                                UFModule.PutItemID(ASKText, "BI", "F")
                                DollarStatus = 0
                                BAR_Subs.ASK()
                                ' Leaving here keeps the rows already written but produces no
                                ' summary and no protocol file.
                                If DollarStatus > 1 Then
                                    Exit Sub
                                End If
                            End If
                            'Kz Mengenermittlung
                            If GL.GLModule.iBSStr(dtKABPOS.Rows(0).Item("KZ_MAS_AUS")).Trim = "T" Then
                                ' Positions with 'T' in KZ_MAS_AUS are excluded and only logged.
                                ' When no position was found, Rows(0) throws here and the empty
                                ' Catch below takes it, leaving saveoz False from the step above.
                                saveoz = False
                                drPROTO = dtPROTO.NewRow
                                drPROTO("TEXT") = "Die Position: '" & G_DROZ &
                                                  "' ist von der Mengenermittlung ausgeschlossen!"
                                dtPROTO.Rows.Add(drPROTO)
                            End If


                        Catch ex As Exception

                        Finally
                            If Not (odbKABPOS Is Nothing) Then
                                odbKABPOS.Dispose()
                            End If
                        End Try
                        Try
                            ' Columns 69 to 74 hold the line's address. A line too short for them
                            ' gets blanks instead, and those fail the check below.
                            drucken = SATZ_EIN.Substring(69, 6)
                        Catch ex As Exception
                            drucken = "          "
                        End Try
                        ' A valid address is four characters that iBSInt turns into a non-zero
                        ' number, then an uppercase letter A to Z, then a digit, for example
                        ' '0012B3'. Any other form marks the line as not to be written and logs
                        ' it.
                        If GL.GLModule.iBSInt(drucken.Substring(0, 4)) = 0 Or drucken.Substring(4, 1) < "A" _
                            Or drucken.Substring(4, 1) > "Z" Or drucken.Substring(5, 1) < "0" _
                            Or drucken.Substring(5, 1) > "9" Then
                            saveoz = False
                            drPROTO = dtPROTO.NewRow
                            drPROTO("TEXT") = "Fehlerhafte Adresse: '" & drucken & "' bei der Position: '" & G_DROZ &
                                              "'!"
                            dtPROTO.Rows.Add(drPROTO)
                        End If

                        'Adresse eintragen(eine pro OZ
                        If saveoz Then


                            ' Without a start address, the line's own address becomes the current
                            ' one. In counting mode DA11_ADR keeps the counted value, and columns
                            ' 69 to 74 serve only for the check above.
                            If adr_plus = False Then
                                DA11_ADR.Value = SATZ_EIN.Substring(69, 6)
                            End If

                            Dim odbKABMED As New OdbcCommand
                            odbKABMED.Parameters.Clear()
                            Try

                                With odbKABMED

                                    ' Looks for rows already stored under the current address in
                                    ' this project. The filled dtKABMED also supplies the schema
                                    ' from which the new row is created further down.
                                    .Connection = cnnPGMKAIBS
                                    .CommandText = "" _
                                                   &
                                                   "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
                                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                                    .Parameters.Add("ADRESSE", OdbcType.Char).Value = DA11_ADR.Value
                                    .CommandType = CommandType.Text
                                End With

                                'SelectCommand zuweisen
                                daKABMED.SelectCommand = odbKABMED
                                'eine Datatable zuweisen
                                dtKABMED = New DataTable()
                                dtKABMED.Clear()
                                'Daten füllen
                                daKABMED.Fill(dtKABMED)

                                'Wenn Query Datensatz vorhanden
                                If dtKABMED.Rows.Count > 0 Then
                                    'Adresse gefunden
                                    If CB_ADR_UEB.Checked = True Then
                                        ' With overwrite, every KABMED row with this address is
                                        ' removed by a direct DELETE and the line is then written
                                        ' afresh. Without overwrite, the stored rows stay and this
                                        ' line is only logged.
                                        drPROTO = dtPROTO.NewRow
                                        drPROTO("TEXT") = "Die Adresse : '" & DA11_ADR.Value & "' wurde überschrieben."
                                        dtPROTO.Rows.Add(drPROTO)

                                        Dim odbDEL As New OdbcCommand
                                        odbDEL.Parameters.Clear()
                                        odbDEL.Connection = cnnPGMKAIBS
                                        odbDEL.CommandText = "" _
                                                             &
                                                             "DELETE KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
                                        odbDEL.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                                        odbDEL.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                                        odbDEL.Parameters.Add("ADRESSE", OdbcType.Char).Value = DA11_ADR.Value
                                        odbDEL.CommandType = CommandType.Text
                                        odbDEL.ExecuteNonQuery()
                                        If Not (odbDEL Is Nothing) Then
                                            odbDEL.Dispose()
                                        End If
                                        saveoz = True
                                    Else
                                        drPROTO = dtPROTO.NewRow
                                        drPROTO("TEXT") = "Die Adresse : '" & DA11_ADR.Value & "' ist bereits vorhanden."
                                        dtPROTO.Rows.Add(drPROTO)
                                        saveoz = False

                                    End If

                                End If
                            Catch ex As Exception
                                ' A lookup or delete error is reported, and the method continues
                                ' with whatever value saveoz had at that point.
                                Dim Fehler = New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
                            Finally
                                If Not (odbKABMED Is Nothing) Then
                                    odbKABMED.Dispose()
                                End If
                            End Try

                            'Write Adresse aktiv
                            If saveoz Then

                                ' Shows the address being written while the loop runs; Refresh
                                ' repaints the form between lines.
                                iBS_SetStatusText("Schreibe Adresse aktiv...[-->" & DA11_ADR.Value & "]")
                                Me.Refresh()

                                Dim drKABMED As DataRow

                                drKABMED = dtKABMED.NewRow

                                Try
                                    drKABMED("FIRMA") = PR_FIRMA
                                    drKABMED("PROJEKT") = PROJEKT_NR
                                    drKABMED("ADRESSE") = DA11_ADR.Value
                                    drKABMED("KTR") = DA11_KTR.Value
                                    drKABMED("BLATT") = GL.GLModule.iBSStr(DA11_BNR.Value).Trim
                                    drKABMED("OZ") = droz
                                    ' Every row written by this import carries MKZ '3'.
                                    drKABMED("MKZ") = "3"
                                    ' Column 12 is the line kind. A '*' marks a comment line whose
                                    ' text in columns 13 to 68 goes to KOM; such a line also ends
                                    ' any running formula-23 run.
                                    If SATZ_EIN.Substring(12, 1) = "*" Then
                                        counter = 0
                                        menge = 0
                                        drKABMED("KZ") = "*"
                                        drKABMED("KOM") = SATZ_EIN.Substring(13, 56)
                                        drPROTO = dtPROTO.NewRow
                                        drPROTO("TEXT") = drKABMED("ADRESSE") & " Kommentar : '" & drKABMED("KOM")
                                        dtPROTO.Rows.Add(drPROTO)

                                    Else
                                        ' For other lines, KZ is column 12, KOMMENTAR columns
                                        ' 13-21, VZ column 22 and FORMEL columns 29-30. FAKTOR
                                        ' comes from columns 23-28 in thousandths: if iBSDec reads
                                        ' '001500' as 1500, FAKTOR is 1.5.
                                        drKABMED("KZ") = SATZ_EIN.Substring(12, 1)
                                        drKABMED("KOMMENTAR") = SATZ_EIN.Substring(13, 9)
                                        drKABMED("VZ") = SATZ_EIN.Substring(22, 1)
                                        drKABMED("FAKTOR") = GL.GLModule.iBSDec(SATZ_EIN.Substring(23, 6)) / 1000
                                        drKABMED("FORMEL") = SATZ_EIN.Substring(29, 2)
                                        ' Formula 91 carries a free term in columns 31 to 68
                                        ' instead of value slots. Consecutive lines are chained
                                        ' through ADRVOR (previous) and ADRNAE (next). Example
                                        ' with addresses A, B and C, where only C's term contains
                                        ' '=': A gets no ADRVOR and adrextra becomes A. B gets
                                        ' ADRVOR=A, A is updated to ADRNAE=B, and adrextra becomes
                                        ' B. C gets ADRVOR=B, B is updated to ADRNAE=C, and C
                                        ' closes the chain with an empty ADRNAE and a cleared
                                        ' adrextra.
                                        If SATZ_EIN.Substring(29, 2) = "91" Then
                                            counter = 0
                                            menge = 0
                                            drKABMED("TERM") = SATZ_EIN.Substring(31, 38)
                                            If SATZ_EIN.Substring(31, 38).IndexOf("=") >= 0 Then
                                                drKABMED("ADRNAE") = ""
                                                If adrextra <> "" Then
                                                    drKABMED("ADRVOR") = adrextra
                                                    Dim odbUPD As New OdbcCommand
                                                    Try
                                                        With odbUPD
                                                            .Connection = cnnPGMKAIBS
                                                            .Parameters.Clear()
                                                            .CommandText = "" _
                                                                           &
                                                                           "UPDATE KABMED SET ADRNAE = ? WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
                                                            ' The predecessor row is already in the database, so
                                                            ' its ADRNAE is set by a direct UPDATE keyed on
                                                            ' adrextra. Errors are ignored, and then only that
                                                            ' link is left unset.
                                                            .Parameters.Add("ADRNAE", OdbcType.Char).Value = drKABMED("ADRESSE")
                                                            .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                                                            .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                                                            .Parameters.Add("ADRESSE", OdbcType.Char).Value = adrextra
                                                            .CommandType = CommandType.Text
                                                            .ExecuteNonQuery()
                                                        End With
                                                    Catch ex As Exception
                                                    Finally
                                                        odbUPD.Dispose()
                                                    End Try


                                                End If
                                                adrextra = ""

                                            Else
                                                If adrextra <> "" Then
                                                    drKABMED("ADRVOR") = adrextra
                                                    Dim odbUPD As New OdbcCommand
                                                    Try
                                                        With odbUPD
                                                            .Connection = cnnPGMKAIBS
                                                            .Parameters.Clear()
                                                            .CommandText = "" _
                                                                           &
                                                                           "UPDATE KABMED SET ADRNAE = ? WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
                                                            .Parameters.Add("ADRNAE", OdbcType.Char).Value = drKABMED("ADRESSE")
                                                            .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                                                            .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                                                            .Parameters.Add("ADRESSE", OdbcType.Char).Value = adrextra
                                                            .CommandType = CommandType.Text
                                                            .ExecuteNonQuery()
                                                        End With
                                                    Catch ex As Exception
                                                    Finally
                                                        odbUPD.Dispose()
                                                    End Try

                                                End If
                                                ' Remembered so that the next formula-91 line can
                                                ' link back to this one.
                                                adrextra = drKABMED("ADRESSE")


                                            End If
                                            drPROTO = dtPROTO.NewRow
                                            drPROTO("TEXT") = drKABMED("ADRESSE") & " Ansatz : '" & drKABMED("TERM")
                                            dtPROTO.Rows.Add(drPROTO)
                                        Else
                                            drKABMED("KZ") = SATZ_EIN.Substring(12, 1)
                                            drKABMED("KOMMENTAR") = SATZ_EIN.Substring(13, 9)
                                            drKABMED("VZ") = SATZ_EIN.Substring(22, 1)
                                            drKABMED("FAKTOR") = GL.GLModule.iBSDec(SATZ_EIN.Substring(23, 6)) / 1000
                                            drKABMED("FORMEL") = SATZ_EIN.Substring(29, 2)
                                            ' Every formula other than 91 uses value slots.
                                            ' kzextra is restarted here to build this line's
                                            ' protocol text.
                                            kzextra = ""
                                            ' Lines of a formula-23 run share one factor. The
                                            ' first line of a run (counter 0) stores its factor in
                                            ' menge, and later lines whose own factor is 0 take
                                            ' menge instead. Example: a first line with '002000'
                                            ' gives menge 2, so a following line with '000000' is
                                            ' written with FAKTOR 2. Any other formula, a comment
                                            ' line or a formula-91 line resets the run.
                                            If GL.GLModule.iBSStr(drKABMED("FORMEL")).Trim = "23" Then
                                                'Teilaufmaß
                                                If counter = 0 Then
                                                    menge = GL.GLModule.iBSDec(SATZ_EIN.Substring(23, 6)) / 1000
                                                    counter = counter + 1
                                                Else
                                                    If menge <> 0 And drKABMED("FAKTOR") = 0 Then
                                                        drKABMED("FAKTOR") = menge
                                                    End If
                                                End If
                                            Else
                                                counter = 0
                                                menge = 0
                                            End If


                                            ' Slot 1 spans columns 32 to 39. If column 38 is a
                                            ' letter, the slot is an address read from columns
                                            ' 34-39 into ADR1; otherwise all eight columns are a
                                            ' number in thousandths stored in WERT1. A blank slot
                                            ' leaves both fields unset.
                                            If SATZ_EIN.Substring(32, 8) <> "        " Then
                                                If SATZ_EIN.Substring(38, 1) >= "A" And SATZ_EIN.Substring(38, 1) <= "Z" Then
                                                    drKABMED("ADR1") = SATZ_EIN.Substring(34, 6)
                                                    kzextra = drKABMED("ADR1")
                                                Else
                                                    drKABMED("WERT1") = GL.GLModule.iBSDec(SATZ_EIN.Substring(32, 8)) /
                                                                        1000
                                                    kzextra = CType(GL.GLModule.iBSDec(SATZ_EIN.Substring(32, 8)),
                                                                    Double) /
                                                              CType(1000.ToString("##0.000"), Double)
                                                End If
                                            End If
                                            ' Slots 2 to 5 are six columns each, starting at 41,
                                            ' 48, 55 and 62. Slot 2 is an address when its fifth
                                            ' column is a letter; slots 3 to 5 count as an address
                                            ' when iBSDec turns their text into 0, so a slot of
                                            ' zeros is stored as an address as well.
                                            If SATZ_EIN.Substring(41, 6) <> "      " Then
                                                If SATZ_EIN.Substring(45, 1) >= "A" And SATZ_EIN.Substring(45, 1) <= "Z" Then
                                                    drKABMED("ADR2") = SATZ_EIN.Substring(41, 6)
                                                    kzextra = kzextra & "-" & drKABMED("ADR2")
                                                Else
                                                    drKABMED("WERT2") = GL.GLModule.iBSDec(SATZ_EIN.Substring(41, 6)) /
                                                                        1000
                                                    ' kzextra joins the slots with '-' for the protocol
                                                    ' line. When slot 1 is blank, the text starts with
                                                    ' '-'.
                                                    kzextra = kzextra & "-" &
                                                              CType(GL.GLModule.iBSDec(SATZ_EIN.Substring(41, 6)),
                                                                    Double) /
                                                              CType(1000.ToString("##0.000"), Double)
                                                End If
                                            End If

                                            If SATZ_EIN.Substring(48, 6) <> "      " Then
                                                If GL.GLModule.iBSDec(SATZ_EIN.Substring(48, 6)) = 0 Then
                                                    drKABMED("ADR3") = SATZ_EIN.Substring(48, 6)
                                                    kzextra = kzextra & "-" & drKABMED("ADR3")
                                                Else
                                                    drKABMED("WERT3") = GL.GLModule.iBSDec(SATZ_EIN.Substring(48, 6)) /
                                                                        1000
                                                    kzextra = kzextra & "-" &
                                                              CType(GL.GLModule.iBSDec(SATZ_EIN.Substring(48, 6)),
                                                                    Double) /
                                                              CType(1000.ToString("##0.000"), Double)
                                                End If
                                            End If

                                            If SATZ_EIN.Substring(55, 6) <> "      " Then
                                                If GL.GLModule.iBSDec(SATZ_EIN.Substring(55, 6)) = 0 Then
                                                    drKABMED("ADR4") = SATZ_EIN.Substring(55, 6)
                                                    kzextra = kzextra & "-" & drKABMED("ADR4")
                                                Else
                                                    drKABMED("WERT4") = GL.GLModule.iBSDec(SATZ_EIN.Substring(55, 6)) /
                                                                        1000
                                                    kzextra = kzextra & "-" &
                                                              CType(GL.GLModule.iBSDec(SATZ_EIN.Substring(55, 6)),
                                                                    Double) /
                                                              CType(1000.ToString("##0.000"), Double)
                                                End If
                                            End If

                                            If SATZ_EIN.Substring(62, 6) <> "      " Then
                                                If GL.GLModule.iBSDec(SATZ_EIN.Substring(62, 6)) = 0 Then
                                                    drKABMED("ADR5") = SATZ_EIN.Substring(62, 6)
                                                    kzextra = kzextra & "-" & drKABMED("ADR5")
                                                Else
                                                    drKABMED("WERT5") = GL.GLModule.iBSDec(SATZ_EIN.Substring(62, 6)) /
                                                                        1000
                                                    kzextra = kzextra & "-" &
                                                              CType(GL.GLModule.iBSDec(SATZ_EIN.Substring(62, 6)),
                                                                    Double) /
                                                              CType(1000.ToString("##0.000"), Double)
                                                End If
                                            End If

                                            ' RZ1 to RZ5 are the single characters at columns 40,
                                            ' 47, 54, 61 and 68, each directly after its value
                                            ' slot.
                                            drKABMED("RZ1") = SATZ_EIN.Substring(40, 1)
                                            drKABMED("RZ2") = SATZ_EIN.Substring(47, 1)
                                            drKABMED("RZ3") = SATZ_EIN.Substring(54, 1)
                                            drKABMED("RZ4") = SATZ_EIN.Substring(61, 1)
                                            drKABMED("RZ5") = SATZ_EIN.Substring(68, 1)

                                            ' An '=' in any RZ column marks the last line of a
                                            ' formula-23 run, so the carried factor is dropped
                                            ' before the next line.
                                            If GL.GLModule.iBSStr(drKABMED("FORMEL")).Trim = "23" Then
                                                If drKABMED("RZ1") = "=" Or drKABMED("RZ2") = "=" Or drKABMED("RZ3") =
                                                    "=" _
                                                    Or drKABMED("RZ4") = "=" Or drKABMED("RZ5") = "=" Then
                                                    'Wenn letzer Datensatz vom Teilaufmaß dann zurücksetzen
                                                    counter = 0
                                                    menge = 0
                                                End If
                                            End If

                                            ' Each written value line gets one protocol entry with
                                            ' its address, formula and the joined slot text.
                                            drPROTO = dtPROTO.NewRow
                                            drPROTO("TEXT") = drKABMED("ADRESSE") & " Formel : '" & drKABMED("FORMEL") &
                                                              "' Werte: " & kzextra
                                            dtPROTO.Rows.Add(drPROTO)


                                        End If

                                    End If

                                    ' ZAE2 is raised before Update, so a row whose write fails is
                                    ' still counted. The failure itself only appears in the
                                    ' protocol.
                                    If saveoz Then
                                        'Write KABMED
                                        ZAE2 = ZAE2 + 1
                                        dtKABMED.Rows.Add(drKABMED)
                                        Try
                                            ' Each line is written at once. dtKABMED is recreated
                                            ' by the lookup for the next line, so nothing unsaved
                                            ' carries over.
                                            daKABMED.Update(dtKABMED)
                                        Catch ex As Exception
                                            drPROTO = dtPROTO.NewRow
                                            drPROTO("TEXT") = drKABMED("ADRESSE") &
                                                              " Fehler beim Schreiben des Ansatzes!"
                                            dtPROTO.Rows.Add(drPROTO)
                                        End Try

                                        'letzte Adresse wieder setzen
                                        If adr_plus = True Then

                                            ' In counting mode, L_ADR_PLUS receives the current
                                            ' address through ADRESSE and AdressePlus1, and
                                            ' whatever it leaves in ADRESSE becomes DA11_ADR for
                                            ' the next line. The address only moves on after a row
                                            ' was handed to the adapter, so rejected lines do not
                                            ' use one up.
                                            ADRESSE.Value = DA11_ADR.Value
                                            AdressePlus1 = DA11_ADR.Value

                                            L_ADR_PLUS()

                                            DA11_ADR.Value = ADRESSE.Value

                                        End If

                                    End If

                                Catch ex As Exception
                                    ' An error while building or writing the row ends the whole
                                    ' import at this line, without summary or protocol.
                                    Dim Fehler = New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
                                    Exit Sub
                                Finally

                                End Try
                            End If

                        End If
                    ElseIf SATZ_EIN.Substring(0, 2) <> "00" And SATZ_EIN.Substring(0, 2).Trim <> "" Then
                        ' An unknown record type shows the raw line in T2. The first button skips
                        ' the line and continues; the second closes the reader and ends the
                        ' import.
                        ASKText = ""
                        UFModule.PutItemID(ASKText, "T0", "Unbekannte Datenart gefunden: " & SATZ_EIN.Substring(0, 2))
                        UFModule.PutItemID(ASKText, "T1", "")
                        UFModule.PutItemID(ASKText, "T2", SATZ_EIN)
                        UFModule.PutItemID(ASKText, "T3", "")
                        UFModule.PutItemID(ASKText, "T4", "")
                        UFModule.PutItemID(ASKText, "T5", "")
                        UFModule.PutItemID(ASKText, "B0", "OK")
                        UFModule.PutItemID(ASKText, "B1", "Abbruch")
                        UFModule.PutItemID(ASKText, "B2", "")
                        UFModule.PutItemID(ASKText, "B3", "")
                        UFModule.PutItemID(ASKText, "B4", "")
                        UFModule.PutItemID(ASKText, "B5", "")
                        UFModule.PutItemID(ASKText, "BI", "W")
                        DollarStatus = 0
                        BAR_Subs.ASK()
                        If DollarStatus = 2 Then
                            zRead.Close()
                            Exit Sub
                        End If

                    End If




                    'read next line
                    SATZ_EIN = zRead.ReadLine()
                Loop
            End Using
        Catch ex As Exception
            ' File and slicing errors, such as an OZ width running past a short line, are reported
            ' and end the import before the summary.
            Dim Fehler = New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
            Exit Sub
        End Try

        ' Reached only after the whole file has been read. The count is ZAE2, the number of rows
        ' handed to the adapter.
        ASKText = ""
        UFModule.PutItemID(ASKText, "T0", "Es wurden '" & ZAE2 & "' Datensätze eingelesen.")
        UFModule.PutItemID(ASKText, "T1", "")
        UFModule.PutItemID(ASKText, "T2", "")
        UFModule.PutItemID(ASKText, "T3", "")
        UFModule.PutItemID(ASKText, "T4", "")
        UFModule.PutItemID(ASKText, "T5", "")
        UFModule.PutItemID(ASKText, "B0", "OK")
        UFModule.PutItemID(ASKText, "B1", "")
        UFModule.PutItemID(ASKText, "B2", "")
        UFModule.PutItemID(ASKText, "B3", "")
        UFModule.PutItemID(ASKText, "B4", "")
        UFModule.PutItemID(ASKText, "B5", "")
        UFModule.PutItemID(ASKText, "BI", "I")
        DollarStatus = 0
        BAR_Subs.ASK()

        ' L_HOLE_BL runs after the summary, and the mask is then shown again through DA11_AB.
        L_HOLE_BL()


        'Zur Maske
        DA11_AB.PerformClick()

        ' The protocol file in TMPDIR is named after the user, so each run by the same user
        ' replaces the previous file. It starts with a header naming the sheet, the time and the
        ' user name, followed by one line per dtPROTO row in the order the rows were added.
        Dim FILENAME = TMPDIR & "\DA11_" & AppVar.BENUTZER & ".txt"

        Dim objWriter As System.IO.StreamWriter = System.IO.File.CreateText(FILENAME)
        objWriter.Write("Protokoll Einlesen DA11 in Aufmaßblatt: " & DA11_BNR.Value & " am " & DateTime.Now & " von: " & AppVar.BENUTZERNAME & vbCrLf & vbCrLf)

        Dim rowLoop As DataRow

        For Each rowLoop In dtPROTO.Rows
            objWriter.Write(rowLoop.Item("TEXT") & vbCrLf)
        Next rowLoop

        objWriter.Close()
        ' Notepad is started only after the writer is closed, so the complete protocol is on disk
        ' when it opens. The tsm_KABNR310 menu action is triggered last.
        System.Diagnostics.Process.Start("notepad.exe", (FILENAME))

        tsm_KABNR310.PerformClick()
    End Sub
End Class
