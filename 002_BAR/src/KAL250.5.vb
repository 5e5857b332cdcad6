Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports GL
Imports GL.iBSVariable

Partial Public Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Runs the whole print in one pass, and most dialog outcomes end it early with Exit Sub and
    ''' produce no output. The spreadsheet and designer paths return before the final L_BILI call.
    ''' L_BILI is reached only when the output stage finishes without an exception.
    ''' </summary>
    Private Sub L_DRUCKEN()


        Dim strDruckvorlage As String
        Dim strLoeschen As String
        ' The template is looked up as DRUCKVORLAGEN\<DruckVorlage(0)>.LST. If the file is
        ' missing, the user gets a message and the method returns before any state below is
        ' touched.
        strDruckvorlage = DRUCKVORLAGEN & "\" & DruckVorlage(0) & ".LST"
        If Not IO.File.Exists(strDruckvorlage) Then
            ' Dialog pattern used throughout: ASKText is emptied and filled key by key, with T0 to
            ' T5 as text lines, B0 to B5 as button captions and BI as a one-character code.
            ' DollarStatus is set to 0 before ASK. The branches in this method read a result of 1
            ' as button B0, 2 as B1 and 3 as B2.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Druckvorlagendatei '" & DruckVorlage(0) & "' ist nicht vorhanden!")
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
        End If


        Cursor.Current = Cursors.WaitCursor
        iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
        Refresh()


        ' L_NR runs only for a normal print, not when the report designer is opened, and only when
        ' AnzahlAusdrucke is 1.
        If Not LLDesignerAufrufen Then
            If AnzahlAusdrucke = 1 Then
                Call L_NR()
            End If
        End If
        ' blnEP defaults to True, so with a factor of exactly 1 no question is asked and L_GR300
        ' receives True. With another factor, B0 'Nein' (DollarStatus 1) gives False and B1 'Ja'
        ' (2) gives True. Any other result ends the print before any table is written.
        Dim blnEP As Boolean
        blnEP = True

        'Nachfrage ob der EP Faktura überschrieben werden soll.
        If H_FAK.Value <> 1 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben einen Faktor ungleich '1' eingegeben!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Soll der mit diesem Faktor multiplizierte 'EP' auch in den EP-Faktura übernommen werden?")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "Achtung: Falls 'Ja' wird der EP Faktura auch bei Projektstatus='Auftrag' überschrieben!")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Nein")
            PutItemID(ASKText, "B1", "Ja")
            PutItemID(ASKText, "B2", "Abbruch")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            Call ASK()
            If DollarStatus = 1 Then 'Button 1 gedrückt = Nein
                blnEP = False
            ElseIf DollarStatus = 2 Then 'Button 2 gedrückt = Ja
                blnEP = True
            Else
                Exit Sub
            End If
        End If

        ' With CB_SS checked, the checkboxes CB_EPAUF and CB_EPEFB on the form are cleared, so
        ' they stay cleared after the print as well.
        If CB_SS.Checked Then
            CB_EPAUF.Checked = False
            CB_EPEFB.Checked = False
        End If


        ' The loop below treats DruckenAktiv = False as a cancel request, so it must be True
        ' before the loop starts. AnzahlHinweise also counts the notes added to dtPROTO just
        ' below, and later decides whether L_ANZHW runs.
        DruckenAktiv = True
        AnzahlHinweise = 0
        AnzahlEP0 = 0
        AnzahlLV0 = 0
        iBS_SetStatusText("Drucken der Position aktiv...")
        Refresh()
        ' While the loop runs, the F7 caption reads 'Abbrechen'. It is set back to 'Ende' when a
        ' cancel is confirmed and after the loop.
        F7.Text = "F7: Abbrechen"
        ' L_DEF_TAB and L_DEF_VB run before this method writes any protocol row or position row.
        Call L_DEF_TAB()
        Call L_DEF_VB()

        '-------------------------------------------------------------------------------------------------------------------------------
        If tsm_MH_VA.Checked Then
            ' Only one quantity source is noted, and VA wins if both menu items are checked. Each
            ' note raises AnzahlHinweise by one, so with every option on, three notes are written.
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Mengenherkunft der Mengen: VA Mengen!"
            dtPROTO.Rows.Add(drPROTO)
            AnzahlHinweise = AnzahlHinweise + 1
        ElseIf tsm_MH_FA.Checked Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Mengenherkunft der Mengen: Aufmaß!"
            dtPROTO.Rows.Add(drPROTO)
            AnzahlHinweise = AnzahlHinweise + 1
        End If

        If tsm_EP0.Checked Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Die Option 'EP = 0 überlesen' ist aktiviert!"
            dtPROTO.Rows.Add(drPROTO)
            AnzahlHinweise = AnzahlHinweise + 1
        End If

        If tsm_LV0.Checked Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Die Option 'Menge = 0 überlesen' ist aktiviert!"
            dtPROTO.Rows.Add(drPROTO)
            AnzahlHinweise = AnzahlHinweise + 1
        End If


        ' Running totals and level markers start empty for each print. start_s1 to start_s5 are
        ' compared with each row's level parts further down, so after this reset a non-empty part
        ' at some level differs from its marker.
        gp1 = 0
        gp2 = 0
        gp3 = 0
        gp4 = 0
        gp5 = 0
        gpg = 0
        anzpo = 0
        SummeZulage = 0
        ZwiSum = 0

        st5_akt = ""
        st4_akt = ""
        st3_akt = ""
        st2_akt = ""
        st1_akt = ""
        pos_akt = ""
        ind_akt = ""
        start_s5 = ""
        start_t5 = ""
        start_s4 = ""
        start_t4 = ""
        start_s3 = ""
        start_t3 = ""
        start_s2 = ""
        start_t2 = ""
        start_s1 = ""
        start_t1 = ""
        Dim strVon As String
        Dim strBis As String
        Dim strRest As String

        ' strVon and strBis are built from the From and To fields of the seven OZ parts, from
        ' level 5 down to the index. Each call gets a freshly emptied strRest.
        strVon = ""
        strBis = ""
        strRest = ""
        KAS113_RSHIFT(strVon, strRest, ST5_VON.Value, ST4_VON.Value, ST3_VON.Value, ST2_VON.Value, ST1_VON.Value, POS_VON.Value, IND_VON.Value)
        strRest = ""
        KAS113_RSHIFT(strBis, strRest, ST5_BIS.Value, ST4_BIS.Value, ST3_BIS.Value, ST2_BIS.Value, ST1_BIS.Value, POS_BIS.Value, IND_BIS.Value)

        ' An empty lower bound becomes the lowest key: seven colon-separated fields of widths 3,
        ' 3, 3, 3, 3, 8 and 3, all blank except 'zzz' in the last field.
        If strVon = "" Then
            strVon = "   :   :   :   :   :        :zzz"
        End If
        ' An upper bound that is empty, or has only blank fields, becomes 'z' in every position.
        ' With no input the query then covers every OZ made of blanks, digits and capital letters
        ' in ordinary character order.
        If strBis = "" Or strBis = "   :   :   :   :   :        :   " Then
            strBis = "zzz:zzz:zzz:zzz:zzz:zzzzzzzz:zzz"
        End If

        ' Only the lower bound is trimmed, losing its trailing colons and blanks. For example, '
        ' 1:  2:   :   :   :        :   ' becomes '  1:  2', which sorts before every OZ starting
        ' with '  1:  2', so that whole group is included. The default lower bound ends in 'zzz'
        ' and is unchanged.
        strVon = strVon.TrimEnd(":"c, " "c)

        ' One command object serves all possible queries. The '?' markers are positional in ODBC,
        ' so values bind in the order they are added, and the repeated names 'OZ' and 'NACH_NR' do
        ' not clash.
        Dim odefinition As Odbc.OdbcCommand = New Odbc.OdbcCommand

        ' Type 'N' additionally limits rows to NACH_NR from SB_NRVON to SB_NRBIS, both ends
        ' included. Every other type selects by OZ range only.
        If DD_ART.Value = "N" Then
            Try
                odefinition.Parameters.Clear()
                odefinition.Connection = cnnPGMKAIBS
                odefinition.CommandText = "SELECT * FROM KABPOS WHERE " _
                                        & "FIRMA = ? AND " _
                                        & "PROJEKT = ? AND " _
                                        & "OZ >= ? AND " _
                                        & "OZ <= ? AND " _
                                        & "NACH_NR >= ? AND " _
                                        & "NACH_NR <= ? " _
                                        & "ORDER BY OZ"

                ' OZ is compared as a character string, so the padding in strVon and strBis
                ' decides which rows fall inside the range.
                odefinition.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                odefinition.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                odefinition.Parameters.Add("OZ", OdbcType.Char).Value = strVon
                odefinition.Parameters.Add("OZ", OdbcType.Char).Value = strBis
                odefinition.Parameters.Add("NACH_NR", OdbcType.Int).Value = SB_NRVON.Value
                odefinition.Parameters.Add("NACH_NR", OdbcType.Int).Value = SB_NRBIS.Value
                odefinition.CommandType = CommandType.Text
                daKABPOS.SelectCommand = odefinition

                ' A fresh DataTable is filled each run, so rows from an earlier print are not
                ' mixed in. Rows arrive sorted by OZ, which is the order in which the loop
                ' compares level parts.
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
                ' Under type 'N' an empty result only informs the user and returns focus to
                ' DD_ART. Unlike the other branch, it does not offer to redetermine the OZ mask.
                If dtKABPOS.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Positionen im Von/Bis Bereich gefunden oder falsche Nachtragsnummer?")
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
                    DD_ART.Focus()
                    Exit Sub
                End If
            Catch ex As Exception
                ' Any exception while querying, including one raised in the empty-result dialogs,
                ' ends here with a generic message. The Finally disposes the command on every exit
                ' from the Try, Exit Sub included.
                ASKText = ""
                PutItemID(ASKText, "T0", "Execption im SQL Script!")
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
            Finally
                If Not odefinition Is Nothing Then odefinition.Dispose()
            End Try

        Else
            Try
                odefinition.Parameters.Clear()
                odefinition.Connection = cnnPGMKAIBS
                odefinition.CommandText = "SELECT * FROM KABPOS WHERE " _
                                        & "FIRMA = ? AND " _
                                        & "PROJEKT = ? AND " _
                                        & "OZ >= ? AND " _
                                        & "OZ <= ? " _
                                        & "ORDER BY OZ"

                odefinition.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                odefinition.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                odefinition.Parameters.Add("OZ", OdbcType.Char).Value = strVon
                odefinition.Parameters.Add("OZ", OdbcType.Char).Value = strBis
                odefinition.CommandType = CommandType.Text
                daKABPOS.SelectCommand = odefinition

                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)


                ' With no rows in range, the user can have the mask redetermined. B0 (DollarStatus
                ' 1) reloads the project's rows, and any other answer returns focus to DD_ART and
                ' ends the print.
                If dtKABPOS.Rows.Count = 0 Then
                    PutItemID(ASKText, "T0", "Keine Positionen im eingegebenen Von/Bis Bereich gefunden!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Grund: Eventuell ist die OZ Maske des Projektes nicht korrekt!?")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OZ Maske neu bestimmen")
                    PutItemID(ASKText, "B1", "Abbrechen")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "?")
                    DollarStatus = 0
                    Call ASK()
                    If DollarStatus = 1 Then 'Einen neuen OZ Masken suchen
                        strVon = "   :   :   :   :   :        :zzz"
                        strBis = "zzz:zzz:zzz:zzz:zzz:zzzzzzzz:zzz"
                        odefinition.Parameters.Clear()
                        odefinition.Connection = cnnPGMKAIBS
                        odefinition.CommandText = "SELECT * FROM KABPOS WHERE " _
                                                & "FIRMA = ? AND " _
                                                & "PROJEKT = ? AND " _
                                                & "KZ_STUFE = ? " _
                                                & "ORDER BY OZ"

                        odefinition.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        odefinition.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                        ' The KZ_STUFE marker gets the value False through
                        ' DBZugriff.MacheCmdParameterBool. It is added after FIRMA and PROJEKT,
                        ' matching the marker order in the text.
                        DBZugriff.MacheCmdParameterBool(odefinition, "KZ_STUFE", False)
                        odefinition.CommandType = CommandType.Text
                        daKABPOS.SelectCommand = odefinition

                        ' From here on, dtKABPOS holds every project row matching KZ_STUFE = False
                        ' rather than the requested range, and the loop prints those rows.
                        dtKABPOS = New DataTable
                        daKABPOS.Fill(dtKABPOS)
                        If dtKABPOS.Rows.Count = 0 Then
                            PutItemID(ASKText, "T0", "Es wurden keine Positionen im Projekt gefunden!")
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
                            PutItemID(ASKText, "BI", "?")
                            DollarStatus = 0
                            Call ASK()
                            DD_ART.Focus()
                            Exit Sub
                        Else
                            ' The rows come ordered by OZ, so the OZ passed to L_OZMASKE is the
                            ' lowest of the project.
                            Call L_OZMASKE(dtKABPOS.Rows(0).Item("OZ"))
                        End If
                    Else
                        DD_ART.Focus()
                        Exit Sub
                    End If
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Execption im SQL Script!")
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
            Finally
                If Not odefinition Is Nothing Then odefinition.Dispose()
            End Try
        End If

        ' The progress display is sized to the number of marked positions when any are marked in
        ' OZANZ, otherwise to all loaded rows.
        If AnzahlMarkierterPositionen = 0 Then
            Call L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
        Else
            Call L_PB_ANZ("EIN", AnzahlMarkierterPositionen)
        End If


        Cursor.Current = Cursors.WaitCursor

        Dim ind As Boolean
        Dim pa As Integer
        Dim strOZ() As String
        Dim strOZMerker As String
        Dim blnOZ As Boolean

        ' ind decides per row whether it is printed, pa drives the progress step test, and blnOZ
        ' set to True silences the OZ mask warnings for the rest of the run.
        ind = True
        pa = 0
        poanz_merker = 1
        MerkerZulage = True
        strOZMerker = ""
        blnOZ = False
        Try
            For merker As Integer = 0 To dtKABPOS.Rows.Count - 1

                ' The step interval grows with the row count. Below 50 rows every row after the
                ' first steps the bar. With 250 rows it steps every 50, at rows 50, 100, 150 and
                ' 200. From 5000 rows on it steps every 1000. The merker > 0 test keeps row 0 from
                ' stepping.
                If dtKABPOS.Rows.Count < 50 Then
                    pa = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    pa = merker Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    pa = merker Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    pa = merker Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    pa = merker Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    pa = merker Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    pa = merker Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    pa = merker Mod 500
                Else
                    pa = merker Mod 1000
                End If

                If pa = 0 And merker > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & merker & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Refresh()
                End If
                Try
                    ' The mask check compares each of the first five OZ parts with its width
                    ' G_OZST5 to G_OZST1, and a width of 0 with a non-blank part raises a warning
                    ' for that level. The ElseIf chain reports only the highest offending level
                    ' per row. B1 (DollarStatus 2) sets blnOZ so no later row is checked, B2 (3)
                    ' closes the form, and B0 warns again on the next offending row.
                    If blnOZ = False Then
                        ' Split on ':' yields the parts from level 5 down. An OZ with fewer than
                        ' five parts raises an index error that the empty Catch swallows, so that
                        ' row skips the check and is still processed.
                        strOZ = dtKABPOS.Rows(merker).Item("OZ").Split(":"c)
                        If G_OZST5 = 0 And strOZ(0) <> "   " Then
                            ' The OZ in the message has its blanks replaced by '·', so the padding
                            ' of each part is visible.
                            strOZMerker = iBSStr(dtKABPOS.Rows(merker).Item("OZ")).Replace(" ", "·")
                            ASKText = ""
                            PutItemID(ASKText, "T0", "In der OZ Maske ist die 'Stufe 5' mit '0' Stellen definiert!")
                            PutItemID(ASKText, "T1", "")
                            PutItemID(ASKText, "T2", "Die aktuelle Position '" & strOZMerker & "' hat aber in der 'Stufe 5' einen Wert '" & strOZ(0) & "'!")
                            PutItemID(ASKText, "T3", "Bitte die aktuelle 'OZ Maske' anschließend manuell bearbeiten und in der 'Stufe 5' die benötigte")
                            PutItemID(ASKText, "T4", "Stellenanzahl eintragen!")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "OK")
                            PutItemID(ASKText, "B1", "OK und nicht mehr warnen")
                            PutItemID(ASKText, "B2", "Abbruch")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "W")
                            DollarStatus = 0
                            Call ASK()
                            If DollarStatus = 2 Then
                                blnOZ = True
                            ElseIf DollarStatus = 3 Then
                                ' Abbruch closes the form at once, and nothing collected so far is
                                ' output.
                                Me.Close()
                                Exit Sub
                            End If
                        ElseIf G_OZST4 = 0 And strOZ(1) <> "   " Then
                            strOZMerker = iBSStr(dtKABPOS.Rows(merker).Item("OZ")).Replace(" ", "·")
                            ASKText = ""
                            PutItemID(ASKText, "T0", "In der OZ Maske ist die 'Stufe 4' mit '0' Stellen definiert!")
                            PutItemID(ASKText, "T1", "")
                            PutItemID(ASKText, "T2", "Die aktuelle Position '" & strOZMerker & "' hat aber in der 'Stufe 4' einen Wert '" & strOZ(1) & "'!")
                            PutItemID(ASKText, "T3", "Bitte die aktuelle 'OZ Maske' anschließend manuell bearbeiten und in der 'Stufe 4' die benötigte")
                            PutItemID(ASKText, "T4", "Stellenanzahl eintragen!")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "OK")
                            PutItemID(ASKText, "B1", "OK und nicht mehr warnen")
                            PutItemID(ASKText, "B2", "Abbruch")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "W")
                            DollarStatus = 0
                            Call ASK()
                            If DollarStatus = 2 Then
                                blnOZ = True
                            ElseIf DollarStatus = 3 Then
                                Me.Close()
                                Exit Sub
                            End If
                        ElseIf G_OZST3 = 0 And strOZ(2) <> "   " Then
                            strOZMerker = iBSStr(dtKABPOS.Rows(merker).Item("OZ")).Replace(" ", "·")
                            ASKText = ""
                            PutItemID(ASKText, "T0", "In der OZ Maske ist die 'Stufe 3' mit '0' Stellen definiert!")
                            PutItemID(ASKText, "T1", "")
                            PutItemID(ASKText, "T2", "Die aktuelle Position '" & strOZMerker & "' hat aber in der 'Stufe 3' einen Wert '" & strOZ(2) & "'!")
                            PutItemID(ASKText, "T3", "Bitte die aktuelle 'OZ Maske' anschließend manuell bearbeiten und in der 'Stufe 3' die benötigte")
                            PutItemID(ASKText, "T4", "Stellenanzahl eintragen!")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "OK")
                            PutItemID(ASKText, "B1", "OK und nicht mehr warnen")
                            PutItemID(ASKText, "B2", "Abbruch")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "W")
                            DollarStatus = 0
                            Call ASK()
                            If DollarStatus = 2 Then
                                blnOZ = True
                            ElseIf DollarStatus = 3 Then
                                Me.Close()
                                Exit Sub
                            End If
                        ElseIf G_OZST2 = 0 And strOZ(3) <> "   " Then
                            strOZMerker = iBSStr(dtKABPOS.Rows(merker).Item("OZ")).Replace(" ", "·")
                            ASKText = ""
                            PutItemID(ASKText, "T0", "In der OZ Maske ist die 'Stufe 2' mit '0' Stellen definiert!")
                            PutItemID(ASKText, "T1", "")
                            PutItemID(ASKText, "T2", "Die aktuelle Position '" & strOZMerker & "' hat aber in der 'Stufe 2' einen Wert '" & strOZ(3) & "'!")
                            PutItemID(ASKText, "T3", "Bitte die aktuelle 'OZ Maske' anschließend manuell bearbeiten und in der 'Stufe 2' die benötigte")
                            PutItemID(ASKText, "T4", "Stellenanzahl eintragen!")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "OK")
                            PutItemID(ASKText, "B1", "OK und nicht mehr warnen")
                            PutItemID(ASKText, "B2", "Abbruch")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "W")
                            DollarStatus = 0
                            Call ASK()
                            If DollarStatus = 2 Then
                                blnOZ = True
                            ElseIf DollarStatus = 3 Then
                                Me.Close()
                                Exit Sub
                            End If
                        ElseIf G_OZST1 = 0 And strOZ(4) <> "   " Then
                            strOZMerker = iBSStr(dtKABPOS.Rows(merker).Item("OZ")).Replace(" ", "·")
                            ASKText = ""
                            PutItemID(ASKText, "T0", "In der OZ Maske ist die 'Stufe 1' mit '0' Stellen definiert!")
                            PutItemID(ASKText, "T1", "")
                            PutItemID(ASKText, "T2", "Die aktuelle Position '" & strOZMerker & "' hat aber in der 'Stufe 1' einen Wert '" & strOZ(4) & "'!")
                            PutItemID(ASKText, "T3", "Bitte die aktuelle 'OZ Maske' anschließend manuell bearbeiten und in der 'Stufe 1' die benötigte")
                            PutItemID(ASKText, "T4", "Stellenanzahl eintragen!")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "OK")
                            PutItemID(ASKText, "B1", "OK und nicht mehr warnen")
                            PutItemID(ASKText, "B2", "Abbruch")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "W")
                            DollarStatus = 0
                            Call ASK()
                            If DollarStatus = 2 Then
                                blnOZ = True
                            ElseIf DollarStatus = 3 Then
                                Me.Close()
                                Exit Sub
                            End If
                        End If
                    End If
                Catch ex As Exception
                End Try


                ' DoEvents lets pending input run inside the loop, and this is the only place
                ' where a cancel request takes effect. After 'Nicht abbrechen', DruckenAktiv is set
                ' back to True and the run goes on.
                Application.DoEvents()
                If DruckenAktiv = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Druckvorgang wird vom Benutzer abgebrochen!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "Nicht abbrechen")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "I")
                    DollarStatus = 0
                    Call ASK()
                    ' Confirming the cancel switches the progress display off, restores the cursor
                    ' and closes the form, so none of the collected rows is printed.
                    If DollarStatus = 1 Then
                        F7.Text = "F7: Ende"
                        DruckenAktiv = False
                        Call L_PB_ANZ("AUS", 0)

                        Cursor.Current = Cursors.Default
                        Me.Close()
                        Exit Sub
                    Else
                        DruckenAktiv = True
                    End If
                End If

                ' KAS113_LSHIFT receives the row's OZ, the mask widths G_OZST5 to G_OZIND and the
                ' level globals. The code after it reads G_ST5 to G_ST1 and G_POS as this row's
                ' parts and G_DROZ as its displayed OZ.
                KAS113_LSHIFT(dtKABPOS.Rows(merker).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                ' With tsm_OZANZ checked, F8 and the status bar show the zero-based row index and
                ' G_DROZ for every row, with a refresh each time.
                If tsm_OZANZ.Checked Then
                    F8.Text = "F8: OK [" & merker & "]"
                    iBS_SetStatusText("Aktuelle Position: " & G_DROZ)
                    Refresh()
                End If

                ' Without marks every row is printed. With marks, a row is printed only if an
                ' OZANZ grid row has MARK True and a DROZ equal to G_DROZ. The grid is scanned
                ' from the top for each row, so the work grows with rows times grid rows. An
                ' exception reading a cell stops the scan and leaves ind False, so that row is
                ' skipped.
                If AnzahlMarkierterPositionen = 0 Then
                    ind = True
                Else
                    ind = False
                    For Each ug As UltraGridRow In OZANZ.Rows
                        Try
                            If ug.Cells("MARK").Value = True Then
                                If ug.Cells("DROZ").Value = G_DROZ Then
                                    ind = True
                                    Exit For
                                End If
                            End If
                        Catch ex As Exception
                            Exit For
                        End Try
                    Next
                End If


                ' For a marked row that is printed, L_MACHE_GW receives the raw OZ only when
                ' GWNR(0) holds non-blank text. Exceptions there are ignored and the row is still
                ' printed.
                If AnzahlMarkierterPositionen > 0 And ind Then
                    Try
                        If iBSStr(GWNR(0)).Trim <> "" Then
                            Call L_MACHE_GW(dtKABPOS.Rows(merker).Item("OZ"))
                        End If
                    Catch ex As Exception
                    End Try
                End If

                ' Level changes are handled from level 5 down. When a part differs from its
                ' start_s value, the L_GR2x0 routines run from 210 up to the changed level, then
                ' the L_GR1x0 routines from that level down to 110. For a level 3 change this
                ' means L_GR210, L_GR220, L_GR230, then L_GR130, L_GR120, L_GR110. Level 5 also
                ' calls L_GR150 after L_GR250.
                If ind Then
                    If G_ST5 = start_s5 Then
                    Else
                        'GR210 Drucken
                        Call L_GR210()
                        Call L_GR220()
                        Call L_GR230()
                        Call L_GR240()
                        Call L_GR250()
                        Call L_GR150()

                        ' Before each header routine after the first, the same OZ is split again,
                        ' so G_ST5 to G_DROZ hold this row's values whatever the previous routine
                        ' left in them.
                        KAS113_LSHIFT(dtKABPOS.Rows(merker).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                        Call L_GR140()

                        KAS113_LSHIFT(dtKABPOS.Rows(merker).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                        Call L_GR130()

                        KAS113_LSHIFT(dtKABPOS.Rows(merker).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                        Call L_GR120()

                        KAS113_LSHIFT(dtKABPOS.Rows(merker).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                        Call L_GR110()

                    End If
                    ' Each level block is tested on its own against its start_s value. A row whose
                    ' parts differ at levels 4 and 2 runs both blocks, level 4 first.
                    If G_ST4 = start_s4 Then
                    Else
                        'GR210 Drucken
                        Call L_GR210()
                        Call L_GR220()
                        Call L_GR230()
                        Call L_GR240()

                        Call L_GR140()
                        KAS113_LSHIFT(dtKABPOS.Rows(merker).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                        Call L_GR130()

                        KAS113_LSHIFT(dtKABPOS.Rows(merker).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                        Call L_GR120()

                        KAS113_LSHIFT(dtKABPOS.Rows(merker).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                        Call L_GR110()

                    End If
                    If G_ST3 = start_s3 Then
                    Else
                        'GR210 Drucken
                        Call L_GR210()
                        Call L_GR220()
                        Call L_GR230()

                        Call L_GR130()
                        KAS113_LSHIFT(dtKABPOS.Rows(merker).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                        Call L_GR120()

                        KAS113_LSHIFT(dtKABPOS.Rows(merker).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                        Call L_GR110()

                    End If
                    If G_ST2 = start_s2 Then
                    Else
                        'GR210 Drucken
                        Call L_GR210()
                        Call L_GR220()

                        Call L_GR120()
                        KAS113_LSHIFT(dtKABPOS.Rows(merker).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                        Call L_GR110()

                    End If
                    ' A change at level 1 only closes with L_GR210 and opens with L_GR110.
                    If G_ST1 = start_s1 Then
                    Else
                        'GR210 Drucken
                        Call L_GR210()
                        Call L_GR110()

                    End If

                    ' After a final split, the row goes to L_GR300 together with blnEP only when
                    ' G_POS is non-empty. A row without a position part contributes only through
                    ' the level routines above.
                    Dim drMERKER As DataRow
                    drMERKER = dtKABPOS.Rows(merker)

                    KAS113_LSHIFT(dtKABPOS.Rows(merker).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    If G_POS <> "" Then
                        Call L_GR300(drMERKER, blnEP)
                    End If
                End If
            Next

        Catch ex As Exception
            ' An exception in the loop is reported through Fehlermeldung but does not end the
            ' method. The closing routines and the output below still run with whatever was
            ' collected up to that row.
            Dim StackTrace As New StackTrace()

            Dim ex2 As Exception, II As Boolean, strV As String
            ex2 = ex : II = False : strV = ""
            Dim fm As New Fehlermeldung(StackTrace, ex2, II, strV)
        End Try

        'Abschliessende Druckteile

        Call L_GR210()
        ' After the last row, the closing sequence runs for all five levels, from the L_GR210 call
        ' just above through L_GR250, followed by L_GRGES. It runs even when the loop stopped
        ' early on an exception.
        Call L_GR220()
        Call L_GR230()
        Call L_GR240()
        Call L_GR250()


        Call L_GRGES()
        If CB_BIETER.Checked Then
            'GRBIE: Bieter konkurrieren Summen
            Call L_GRBIE()
        End If

        'Ende Druckteile------------------------------------------
        F8.Text = "F8: OK"
        ' Once the loop is over, F7 and F8 get their idle captions back, DruckenAktiv is False
        ' again, and the progress display is off before output starts.
        F7.Text = "F7: Ende"
        DruckenAktiv = False
        Call L_PB_ANZ("AUS", 0)

        Cursor.Current = Cursors.Default
        ' With a cover letter, Verbindung is set to 'Anschreiben' before L_DEF_KOP and L_DEF_ANS,
        ' and relation V1 ties dtANSCH to dtKOPF on the Verbindung column. L_DEF_KOP then runs a
        ' second time below, with 'Position'.
        If CB_ANSCH.Checked Then
            Verbindung = "Anschreiben"
            Call L_DEF_KOP()
            Call L_DEF_ANS()
            Try
                ' Relations.Add throws if LLDRUCK already has a relation of that name or the
                ' columns cannot be related. The error is reported and the print ends without
                ' output.
                LLDRUCK.Relations.Add(New DataRelation("V1", dtKOPF.Columns("Verbindung"), dtANSCH.Columns("Verbindung")))
            Catch ex As Exception
                Dim StackTrace As New StackTrace()

                Dim ex2 As Exception, II As Boolean, strV As String
                ex2 = ex : II = False : strV = ""
                Dim fm As New Fehlermeldung(StackTrace, ex2, II, strV)
                Exit Sub
            End Try
        End If
        Verbindung = "Position"
        Call L_DEF_KOP()

        Try
            ' V0 links dtKOPF to dtPOSITION on Verbindung. The reporting engine is started further
            ' down with 'KOPF' as the master table name.
            LLDRUCK.Relations.Add(New DataRelation("V0", dtKOPF.Columns("Verbindung"), dtPOSITION.Columns("Verbindung")))
        Catch ex As Exception
            Dim StackTrace As New StackTrace()

            Dim ex2 As Exception, II As Boolean, strV As String
            ex2 = ex : II = False : strV = ""
            Dim fm As New Fehlermeldung(StackTrace, ex2, II, strV)
            Exit Sub
        End Try

        ' L_ANZHW runs only when notes were collected, CB_EP is checked, PAUSU converts to 0 and
        ' AnzahlAusdrucke is 1.
        If AnzahlHinweise > 0 And CB_EP.Checked = True And iBSDec(PAUSU.Value) = 0 Then
            If AnzahlAusdrucke = 1 Then
                Call L_ANZHW()
            End If
        End If

        ' Outside spreadsheet mode strPDFDatei always receives a path below, for preview and
        ' printer output too, and is handed to the reporting engine with the format.
        Dim strPDFDatei As String
        strPDFDatei = ""
        Try
            Dim strFormat As LLAufruf.CLSAusgabeFormat
            strFormat = LLAufruf.CLSAusgabeFormat.StandardDrucker
            ' The first checked option wins: PDF, then CB_VOR, then CB_EXL, then CB_DRW. The
            ' initial StandardDrucker value is left in place only for Excel, whose branch ends before
            ' the report engine runs.
            If CB_PDF.Checked Then
                strFormat = LLAufruf.CLSAusgabeFormat.PDF
            ElseIf CB_VOR.Checked Then
                strFormat = LLAufruf.CLSAusgabeFormat.Vorschau
            ElseIf CB_EXL.Checked Then
            ElseIf CB_DRW.Checked Then
                strFormat = LLAufruf.CLSAusgabeFormat.DruckerAuswahlDialog
            Else
                strFormat = LLAufruf.CLSAusgabeFormat.StandardDrucker
            End If

            GLDLLVar.PfadLLVorlagen = DRUCKVORLAGEN
            ' The template path is rebuilt from the same parts that were checked at the start.
            strDruckvorlage = DRUCKVORLAGEN & "\" & DruckVorlage(0) & ".LST"

            'Anzeigen -----------------------------------------------------------------------------------------------------------------
            If Not CB_EXL.Checked Then
                ' When BAUAKTE_PROJEKT is empty or CB_BA is off, output goes to a fixed per-user
                ' file in TMPDIR, which has to be deleted first. Otherwise a time-stamped file in
                ' BAUAKTE_PROJEKT is used, so earlier outputs there are kept.
                If BAUAKTE_PROJEKT = "" Or Not CB_BA.Checked Then
                    strPDFDatei = TMPDIR & "KAL250_" & AppVar.BENUTZER & ".PDF"
                    If IO.File.Exists(strPDFDatei) Then
                        Try
                            IO.File.Delete(strPDFDatei)
                        Catch ex As Exception
                            ' If the delete fails, processes with a main window are searched for
                            ' one whose name contains 'acrord32' or appears inside PDFVIEWER or
                            ' PDFVIEWER_USER; for example, process 'viewer' matches a setting
                            ' 'c:\tools\viewer.exe'. Only the first match is offered. B0 kills it
                            ' and waits half a second before the second delete, and B1 ends the
                            ' print.
                            For Each pro As System.Diagnostics.Process In System.Diagnostics.Process.GetProcesses()
                                If pro.MainWindowHandle <> IntPtr.Zero Then
                                    If pro.ProcessName.ToLower.IndexOf("acrord32") >= 0 Or PDFVIEWER.ToLower.IndexOf(pro.ProcessName.ToLower) >= 0 Or PDFVIEWER_USER.ToLower.IndexOf(pro.ProcessName.ToLower) >= 0 Then
                                        ASKText = ""
                                        PutItemID(ASKText, "T0", "Eine Anzeige dieser Liste ist momentan noch aktiv, kann jetzt aber beendet werden!")
                                        PutItemID(ASKText, "T1", "")
                                        PutItemID(ASKText, "T2", "")
                                        PutItemID(ASKText, "T3", "")
                                        PutItemID(ASKText, "T4", "")
                                        PutItemID(ASKText, "T5", "")
                                        PutItemID(ASKText, "B0", "OK, Anzeige beenden")
                                        PutItemID(ASKText, "B1", "Abbruch")
                                        PutItemID(ASKText, "B2", "")
                                        PutItemID(ASKText, "B3", "")
                                        PutItemID(ASKText, "B4", "")
                                        PutItemID(ASKText, "B5", "")
                                        PutItemID(ASKText, "BI", "?")
                                        DollarStatus = 0
                                        Call ASK()
                                        If DollarStatus = 1 Then
                                            pro.Kill()
                                            System.Threading.Thread.Sleep(500)
                                            Exit For
                                        Else
                                            Exit Sub
                                        End If
                                    End If
                                End If
                            Next
                        End Try
                        ' The second delete is attempted even when no matching process was found.
                        ' If the file is still locked, the print stops with a message.
                        Try
                            IO.File.Delete(strPDFDatei)
                        Catch ex As Exception
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Die Anzeige der Liste ist immer noch aktiv, Abbruch!")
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
                Else
                    ' Month, day, hour, minute and second are padded to two digits by prefixing
                    ' '0' to a one-character value, so a month of 3 becomes '03'. Each part reads
                    ' the clock separately.
                    Dim intLen As Integer
                    intLen = 0
                    Dim strM As String
                    strM = System.DateTime.Now.Month
                    intLen = strM.Length
                    If intLen = 1 Then
                        strM = 0 & strM
                    End If

                    Dim strT As String
                    strT = System.DateTime.Now.Day
                    intLen = strT.Length
                    If intLen = 1 Then
                        strT = 0 & strT
                    End If


                    Dim strH As String
                    strH = System.DateTime.Now.Hour
                    intLen = strH.Length
                    If intLen = 1 Then
                        strH = 0 & strH
                    End If

                    Dim strMI As String
                    strMI = System.DateTime.Now.Minute
                    intLen = strMI.Length
                    If intLen = 1 Then
                        strMI = 0 & strMI
                    End If

                    Dim strS As String
                    strS = System.DateTime.Now.Second
                    intLen = strS.Length
                    If intLen = 1 Then
                        strS = 0 & strS
                    End If
                    Dim strDateiname As String

                    ' The stamp has the form year_MM_dd__HH_mm_ss, with a double underscore
                    ' between date and time. Because every part has a fixed width, file names sort
                    ' by creation time.
                    strDateiname = System.DateTime.Now.Year & "_" & strM & "_" & strT & "__" & strH & "_" & strMI & "_" & strS

                    Dim strBA_AG As String
                    ' With tsm_BA_AG checked, bh_name1 is added in brackets, with blanks, '/', ':'
                    ' and '.' turned into '_'. For example, 'A. B/C' becomes 'A__B_C'.
                    If tsm_BA_AG.Checked = True Then
                        strBA_AG = bh_name1.Replace(" ", "_")
                        strBA_AG = strBA_AG.Replace("/", "_")
                        strBA_AG = strBA_AG.Replace(":", "_")
                        strBA_AG = strBA_AG.Replace(".", "_")
                        strPDFDatei = BAUAKTE_PROJEKT & "\" & strDateiname & "_Angebot_[250]_[" & strBA_AG & "][" & AppVar.BENUTZER & "]"
                    Else

                        strPDFDatei = BAUAKTE_PROJEKT & "\" & strDateiname & "_Angebot_[250]_[" & AppVar.BENUTZER & "]"
                    End If
                    ' For type 'N' the name is rebuilt from H_TEXT instead, with '. ' turned into
                    ' '_' and a trailing '_', replacing the bh_name1 variant. No extension is set
                    ' here; the WINWORD.EXE and DMSELO steps below add '.pdf' where it is missing.
                    If DD_ART.Value = "N" Then
                        'Zusatz nachtrag
                        Dim nText As String
                        nText = Me.H_TEXT.Text.Replace(". ", "_") & "_"
                        strPDFDatei = BAUAKTE_PROJEKT & "\" & strDateiname & "_Angebot_[250]_" & nText & "[" & AppVar.BENUTZER & "]"

                    End If
                    ' The target folder is created when it is absent, before the reporting engine
                    ' writes into it.
                    If Not IO.Directory.Exists(BAUAKTE_PROJEKT) Then
                        IO.Directory.CreateDirectory(BAUAKTE_PROJEKT)
                    End If
                End If
            End If

            'EXCEL Untersuchen und ggf. öffnen
            If CB_EXL.Checked Then
                'Anzeigen in EXCEL
                iBS_SetStatusText("Tabellenaufbereitung für Excel aktiv...")
                Refresh()
                ' Spreadsheet mode builds its own table from the POSITION table of LLDRUCK that
                ' the group routines filled. Columns left unset stay DBNull, so header and sum
                ' rows carry no quantity or unit price.
                dtPOS = New DataTable("POS")
                dtPOS.Columns.Add("GRU", GetType(String))
                dtPOS.Columns.Add("DOZ", GetType(String))
                dtPOS.Columns.Add("LVM", GetType(Decimal))
                dtPOS.Columns.Add("ME_", GetType(String))
                dtPOS.Columns.Add("BEZ", GetType(String))
                dtPOS.Columns.Add("ART", GetType(String))
                dtPOS.Columns.Add("EP_", GetType(Decimal))
                dtPOS.Columns.Add("GP_", GetType(Decimal))
                dtPOS.Columns.Add("LT_", GetType(String))

                Dim dateiTMP As String
                Dim dateiXLS As String

                ' The export name is fixed per user: TMPDIR, then the user name, then '.xls'. A
                ' failure to write it, for example while the previous export is still open, lands
                ' in the catch below.
                dateiTMP = TMPDIR & AppVar.BENUTZER

                dateiXLS = dateiTMP & ".xls"
                DRANZ.DataSource = Nothing


                ' The first row carries group '110' with the project number, KUBEZ1 of the first
                ' dtKABPRO row and today's date as dd.MM.yyyy.
                drPOS = dtPOS.NewRow
                drPOS.Item("GRU") = "110"
                drPOS.Item("BEZ") = iBSStr(PROJEKT_NR).Trim & " / " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim & " / " & Date.Today.ToString("dd.MM.yyyy")
                dtPOS.Rows.Add(drPOS)


                ' Rows are copied by their trimmed GRUPPE value. 110 to 150 take OZ and short
                ' text, and 210 to 250 add GP. 300 adds quantity, unit, POSART, EP and GP. 410,
                ' 430, 435, 440 and 450 carry GP, with 435 and 440 having no OZ and NL appended to
                ' the text. Rows with any other GRUPPE value are left out.
                For i As Integer = 0 To LLDRUCK.Tables("POSITION").Rows.Count - 1
                    If iBSStr(LLDRUCK.Tables("POSITION").Rows(i).Item("GRUPPE")).Trim = "110" Or
                        iBSStr(LLDRUCK.Tables("POSITION").Rows(i).Item("GRUPPE")).Trim = "120" Or
                        iBSStr(LLDRUCK.Tables("POSITION").Rows(i).Item("GRUPPE")).Trim = "130" Or
                        iBSStr(LLDRUCK.Tables("POSITION").Rows(i).Item("GRUPPE")).Trim = "140" Or
                        iBSStr(LLDRUCK.Tables("POSITION").Rows(i).Item("GRUPPE")).Trim = "150" Then
                        'GRUPPE, DOZ, LVM, ME_, BEZ, ART, EP_, GP_
                        drPOS = dtPOS.NewRow
                        drPOS.Item("GRU") = iBSStr(LLDRUCK.Tables("POSITION").Rows(i).Item("GRUPPE")).Trim
                        drPOS.Item("DOZ") = LLDRUCK.Tables("POSITION").Rows(i).Item("OZ")


                        drPOS.Item("BEZ") = LLDRUCK.Tables("POSITION").Rows(i).Item("KURZTEXT")
                        If CB_LT.Checked Then

                            Try
                                ' The long text is held as RTF; loading it into RTB and reading
                                ' Text gives plain text. Invalid RTF or a DBNull value raises an
                                ' exception, and LT_ is left empty.
                                RTB.Rtf = LLDRUCK.Tables("POSITION").Rows(i).Item("LANGTEXT")
                                drPOS.Item("LT_") = RTB.Text
                            Catch ex As Exception
                                drPOS.Item("LT_") = Nothing
                            End Try
                        End If

                        drPOS.Item("BEZ") = LLDRUCK.Tables("POSITION").Rows(i).Item("KURZTEXT")
                        drPOS.Item("ART") = "  "
                        dtPOS.Rows.Add(drPOS)


                    ElseIf iBSStr(LLDRUCK.Tables("POSITION").Rows(i).Item("GRUPPE")).Trim = "210" Or
                        iBSStr(LLDRUCK.Tables("POSITION").Rows(i).Item("GRUPPE")).Trim = "220" Or
                        iBSStr(LLDRUCK.Tables("POSITION").Rows(i).Item("GRUPPE")).Trim = "230" Or
                        iBSStr(LLDRUCK.Tables("POSITION").Rows(i).Item("GRUPPE")).Trim = "240" Or
                        iBSStr(LLDRUCK.Tables("POSITION").Rows(i).Item("GRUPPE")).Trim = "250" Then

                        drPOS = dtPOS.NewRow
                        drPOS.Item("GRU") = iBSStr(LLDRUCK.Tables("POSITION").Rows(i).Item("GRUPPE")).Trim
                        drPOS.Item("DOZ") = LLDRUCK.Tables("POSITION").Rows(i).Item("OZ")

                        drPOS.Item("BEZ") = LLDRUCK.Tables("POSITION").Rows(i).Item("KURZTEXT")
                        If CB_LT.Checked Then

                            Try
                                RTB.Rtf = LLDRUCK.Tables("POSITION").Rows(i).Item("LANGTEXT")
                                drPOS.Item("LT_") = RTB.Text
                            Catch ex As Exception
                                drPOS.Item("LT_") = Nothing
                            End Try
                        End If

                        drPOS.Item("ART") = "  "
                        drPOS.Item("GP_") = iBSDec(LLDRUCK.Tables("POSITION").Rows(i).Item("GP"))
                        dtPOS.Rows.Add(drPOS)


                    ElseIf iBSStr(LLDRUCK.Tables("POSITION").Rows(i).Item("GRUPPE")).Trim = "300" Then
                        drPOS = dtPOS.NewRow
                        drPOS.Item("GRU") = "300"
                        drPOS.Item("DOZ") = LLDRUCK.Tables("POSITION").Rows(i).Item("OZ")
                        drPOS.Item("LVM") = iBSDec(LLDRUCK.Tables("POSITION").Rows(i).Item("LV_MENGE"))
                        drPOS.Item("ME_") = LLDRUCK.Tables("POSITION").Rows(i).Item("ME")
                        drPOS.Item("BEZ") = LLDRUCK.Tables("POSITION").Rows(i).Item("KURZTEXT")
                        If CB_LT.Checked Then

                            Try
                                RTB.Rtf = LLDRUCK.Tables("POSITION").Rows(i).Item("LANGTEXT")
                                drPOS.Item("LT_") = RTB.Text
                            Catch ex As Exception
                                drPOS.Item("LT_") = Nothing
                            End Try
                        End If

                        drPOS.Item("ART") = LLDRUCK.Tables("POSITION").Rows(i).Item("POSART")
                        drPOS.Item("EP_") = iBSDec(LLDRUCK.Tables("POSITION").Rows(i).Item("EP"))
                        drPOS.Item("GP_") = iBSDec(LLDRUCK.Tables("POSITION").Rows(i).Item("GP"))
                        dtPOS.Rows.Add(drPOS)

                    ElseIf iBSStr(LLDRUCK.Tables("POSITION").Rows(i).Item("GRUPPE")).Trim = "410" Then
                        drPOS = dtPOS.NewRow
                        drPOS.Item("GRU") = iBSStr(LLDRUCK.Tables("POSITION").Rows(i).Item("GRUPPE")).Trim
                        drPOS.Item("DOZ") = LLDRUCK.Tables("POSITION").Rows(i).Item("OZ")

                        drPOS.Item("BEZ") = LLDRUCK.Tables("POSITION").Rows(i).Item("KURZTEXT")
                        drPOS.Item("ART") = "  "
                        drPOS.Item("GP_") = iBSDec(LLDRUCK.Tables("POSITION").Rows(i).Item("GP"))
                        dtPOS.Rows.Add(drPOS)
                    ElseIf iBSStr(LLDRUCK.Tables("POSITION").Rows(i).Item("GRUPPE")).Trim = "430" Then
                        drPOS = dtPOS.NewRow
                        drPOS.Item("GRU") = iBSStr(LLDRUCK.Tables("POSITION").Rows(i).Item("GRUPPE")).Trim
                        drPOS.Item("DOZ") = LLDRUCK.Tables("POSITION").Rows(i).Item("OZ")

                        drPOS.Item("BEZ") = LLDRUCK.Tables("POSITION").Rows(i).Item("KURZTEXT")
                        drPOS.Item("ART") = "  "
                        drPOS.Item("GP_") = iBSDec(LLDRUCK.Tables("POSITION").Rows(i).Item("GP"))
                        dtPOS.Rows.Add(drPOS)
                    ElseIf iBSStr(LLDRUCK.Tables("POSITION").Rows(i).Item("GRUPPE")).Trim = "435" Then
                        drPOS = dtPOS.NewRow
                        drPOS.Item("GRU") = iBSStr(LLDRUCK.Tables("POSITION").Rows(i).Item("GRUPPE")).Trim
                        drPOS.Item("BEZ") = LLDRUCK.Tables("POSITION").Rows(i).Item("KURZTEXT") & " " & LLDRUCK.Tables("POSITION").Rows(i).Item("NL")
                        drPOS.Item("ART") = "  "
                        drPOS.Item("GP_") = iBSDec(LLDRUCK.Tables("POSITION").Rows(i).Item("GP"))
                        dtPOS.Rows.Add(drPOS)
                    ElseIf iBSStr(LLDRUCK.Tables("POSITION").Rows(i).Item("GRUPPE")).Trim = "440" Then
                        drPOS = dtPOS.NewRow
                        drPOS.Item("GRU") = iBSStr(LLDRUCK.Tables("POSITION").Rows(i).Item("GRUPPE")).Trim
                        drPOS.Item("BEZ") = LLDRUCK.Tables("POSITION").Rows(i).Item("KURZTEXT") & " " & LLDRUCK.Tables("POSITION").Rows(i).Item("NL")
                        drPOS.Item("ART") = "  "
                        drPOS.Item("GP_") = iBSDec(LLDRUCK.Tables("POSITION").Rows(i).Item("GP"))
                        dtPOS.Rows.Add(drPOS)
                    ElseIf iBSStr(LLDRUCK.Tables("POSITION").Rows(i).Item("GRUPPE")).Trim = "450" Then
                        drPOS = dtPOS.NewRow
                        drPOS.Item("GRU") = iBSStr(LLDRUCK.Tables("POSITION").Rows(i).Item("GRUPPE")).Trim
                        drPOS.Item("DOZ") = LLDRUCK.Tables("POSITION").Rows(i).Item("OZ")
                        drPOS.Item("BEZ") = LLDRUCK.Tables("POSITION").Rows(i).Item("KURZTEXT")
                        drPOS.Item("ART") = "  "
                        drPOS.Item("GP_") = iBSDec(LLDRUCK.Tables("POSITION").Rows(i).Item("GP"))
                        dtPOS.Rows.Add(drPOS)
                    End If
                Next
                ' DRANZ is bound to dtPOS so that UltraGridExcelExporter writes these rows.
                DRANZ.DataSource = dtPOS

                Try
                    iBS_SetStatusText("Starten von Excel aktiv...[-->" & dateiXLS & "]")
                    Refresh()
                    UltraGridExcelExporter.Export(DRANZ, dateiXLS)
                    ' excel.exe gets the path in quotes, so a path with blanks stays one argument.
                    Process.Start("excel.exe", Chr(34) & dateiXLS & Chr(34))

                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & dateiXLS & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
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

                ' Spreadsheet mode ends here. No report, file, DMSELO or mail step follows, and
                ' L_BILI is not called.
                Exit Sub


            ElseIf CB_PFAD.Checked = True And BA_ANZ.Value <> "" Then
                ' With CB_PFAD and a BA_ANZ value, the output name becomes BA_ANZ plus '.PDF',
                ' replacing the name chosen above. An existing file is deleted first, and a failed
                ' delete stops the print. Windows file names ignore case, so '.pdf' and '.PDF'
                ' name the same file.
                If IO.File.Exists(BA_ANZ.Value & ".pdf") Then
                    Try
                        IO.File.Delete(BA_ANZ.Value & ".pdf")
                    Catch ex As Exception
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Ausgabendatei existiert bereits und konnte nicht gelöscht werden (Anzeige aktiv?).")
                        PutItemID(ASKText, "T1", "Löschen Sie die Datei bitte manuell oder beenden Sie die Anzeige.")
                        PutItemID(ASKText, "T2", "")
                        PutItemID(ASKText, "T3", "Dateiname: " & BA_ANZ.Value & ".PDF")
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
                        Exit Sub
                    End Try
                End If
                strPDFDatei = BA_ANZ.Value & ".PDF"
            End If

            If CB_NUZ.Checked Then
                Try
                    ' With CB_NUZ, rows with GRUPPE below 400 or equal to 999 are removed from
                    ' dtPOSITION. The loop runs from the last row down because Delete removes a
                    ' newly added row from the collection at once, which would shift the rows
                    ' after it. An exception stops the removal and keeps the remaining rows.
                    For z4 As Integer = iBSInt(dtPOSITION.Rows.Count - 1) To 0 Step -1
                        If iBSInt(dtPOSITION.Rows(z4).Item("GRUPPE")) < 400 Or iBSInt(dtPOSITION.Rows(z4).Item("GRUPPE")) = 999 Then dtPOSITION.Rows(z4).Delete()
                    Next
                Catch ex As Exception
                End Try
            End If
            Cursor.Current = Cursors.WaitCursor
            iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
            Refresh()

            ' In designer mode the template is opened in the designer with the prepared data. The
            ' tables are then disposed and the method returns without printing or calling L_BILI.
            If LLDesignerAufrufen Then
                Call L_LLDESIGNER("", strDruckvorlage)
                dtKOPF.Dispose()
                dtPOSITION.Dispose()
                LLDRUCK.Dispose()
                Exit Sub
            End If


            iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
            Refresh()

            Dim LL_Aufruf As New LLAufruf

            ' LLAufruf.Starten hands LLDRUCK to the reporting engine as a list project, with
            ' 'KOPF' as the master table and master mode AsFields, in the chosen format with
            ' strPDFDatei as target. On failure a message names likely causes, and the DMSELO and
            ' mail steps below still run.
            If Not LL_Aufruf.Starten(GLDLLVar.LL_LicensingInfo, GLDLLVar.Benutzer, strDruckvorlage, LLDRUCK, "KOPF", combit.Reporting.LlProject.List, combit.Reporting.LlAutoMasterMode.AsFields, strFormat, strPDFDatei) Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Erzeugen der Druckdatei (Vorhandensein des Verzeichnisses?/Dateizugriff?/Berechtigung?)")
                PutItemID(ASKText, "T1", "(Eventuell ist auch kein Standarddrucker definiert!?) Then")
                PutItemID(ASKText, "T2", strPDFDatei)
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
            Else
                ' After success, PDF_Anzeige is called with mode 'A' and the quoted output path.
                Call PDF_Anzeige("A", Chr(34) & strPDFDatei & Chr(34))
                If CB_PDF.Checked And WORD_Aufruf = True Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt In 'WORD' weiter bearbeitet werden?")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "Nein")
                    PutItemID(ASKText, "B1", "Ja")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "?")
                    DollarStatus = 0
                    Call ASK()

                    ' WINWORD.EXE is offered only for PDF output with WORD_Aufruf set, and only B1
                    ' (DollarStatus 2) starts it. A name without '.pdf', such as the time-stamped
                    ' one, gets the extension appended.
                    If DollarStatus = 2 Then
                        Try
                            If strPDFDatei.ToLower.IndexOf(".pdf") >= 0 Then
                                Process.Start("WINWORD.EXE", Chr(34) & strPDFDatei & Chr(34))
                            Else
                                Process.Start("WINWORD.EXE", Chr(34) & strPDFDatei & ".pdf" & Chr(34))
                            End If
                        Catch ex As Exception
                            Dim StackTrace As New StackTrace()

                            Dim ex2 As Exception, II As Boolean, strV As String
                            ex2 = ex : II = False : strV = ""
                            Dim fm As New Fehlermeldung(StackTrace, ex2, II, strV)
                        End Try
                    End If
                End If
            End If

            If CB_ELO.Checked Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Soll das Angebot jetzt an ELO übergeben werden?")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "Nein")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                Call ASK()
                If DollarStatus = 1 Then
                    Try
                        Dim DMS_Daten As New DMSELO.structELOOAT_Angebot
                        ' The stored ELO_ID is reused only when ELO_KUBEZ1 equals ELO_KUBEZR and
                        ' both ELO_KUBEZR and ELO_ID are non-empty. Otherwise an empty ObjectId is
                        ' passed.
                        If ELO_KUBEZ1 <> ELO_KUBEZR Or ELO_KUBEZR = "" Or ELO_ID = "" Then
                            DMS_Daten.ObjectId = ""
                        Else
                            DMS_Daten.ObjectId = ELO_ID
                        End If
                        DMS_Daten.Kurzbezeichnung = ELO_KUBEZ1
                        DMS_Daten.Angebotsnummer = PROJEKT_NR
                        DMS_Daten.Angebotsdatum = H_DATUM.Value
                        DMS_Daten.Empfaenger = BAUHERR.Value
                        ' This test looks for 'pdf' without the dot, and the corrected name stays
                        ' in strPDFDatei for the mail step below.
                        If strPDFDatei.ToLower.IndexOf("pdf") < 0 Then
                            strPDFDatei = strPDFDatei & ".pdf"
                        End If
                        If DMSELO.ELOOAT_Angebot(DMS_Daten, strPDFDatei) Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Der Angebotsdruck wurde an ELO übergeben.")
                            PutItemID(ASKText, "T1", "")
                            PutItemID(ASKText, "T2", strPDFDatei)
                            PutItemID(ASKText, "T3", "")
                            PutItemID(ASKText, "T4", "")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "OK")
                            PutItemID(ASKText, "B1", "")
                            PutItemID(ASKText, "B2", "")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "!")
                            DollarStatus = 0
                            Call ASK()
                        End If
                        ' ELO_ID takes the ObjectId held in DMS_Daten after the call, whatever
                        ' ELOOAT_Angebot returned.
                        ELO_ID = DMS_Daten.ObjectId
                    Catch ex As Exception
                        Dim StackTrace As New StackTrace()

                        Dim ex2 As Exception, II As Boolean, strV As String
                        ex2 = ex : II = False : strV = ""
                        Dim fm As New Fehlermeldung(StackTrace, ex2, II, strV)

                    End Try
                End If
            End If

            If CB_EM.Checked Then
                Dim mailatt As String
                mailatt = ""
                ' KASOUT.OUTMAIL reports problems through DollarStatus. The branches below read -1
                ' as a missing letter file PfadnameMail, -2 as a missing attachment and -3 as a
                ' missing extra file PfadnameAnhang, and any other value shows nothing. mailatt is
                ' passed empty.
                Call KASOUT.OUTMAIL(mail_an, strPDFDatei, PfadnameMail, PfadnameAnhang, "Angebot: " & iBSStr(PROJEKT_NR).Trim & " - " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim & " - " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim, mailatt)
                If DollarStatus = -1 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Anschreibendatei '" & PfadnameMail & "' ist nicht vorhanden!")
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
                ElseIf DollarStatus = -2 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Kann den Mailanhang:" & vbCrLf & strPDFDatei & ".PDF" & vbCrLf & "nicht finden!")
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
                ElseIf DollarStatus = -3 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Zusatzdatei für den eMailanhang '" & PfadnameAnhang & "' ist nicht vorhanden!")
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

            End If
        Catch ex As Exception
            ' An exception anywhere in the output stage is reported and ends the method before
            ' L_BILI.
            Dim StackTrace As New StackTrace()

            Dim ex2 As Exception, II As Boolean, strV As String
            ex2 = ex : II = False : strV = ""
            Dim fm As New Fehlermeldung(StackTrace, ex2, II, strV)
            Exit Sub
        End Try
        ' L_BILI runs last, after output and any DMSELO or mail step, and also after the reporting
        ' engine has reported failure.
        Call L_BILI()
    End Sub
End Class
