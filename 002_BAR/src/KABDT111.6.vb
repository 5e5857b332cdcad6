' Part of the KABDT111 form that imports a GAEB tender file into the GAEB_EIN table shown in the
' DTANZ grid, then lets the user write a meta level into marked grid rows and checks whether an OZ
' already exists in KABPOS. L_GAEB_EIN reads the first line of the file, detects GAEB90, GAEB2000
' or XML, hands the path to the matching reader, marks all rows and enables the meta controls.
' L_META_EIN then works on the rows the user left marked. All three methods share form state:
' dialogs are built in ASKText through PutItemID and shown by ASK, which leaves the choice in
' DollarStatus, and L_LESE_OZ logs overwrites into dtPROTO and keeps the ueberschreiben flag
' between calls.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors

Imports VS.Const.LNG
Imports System
Imports System.IO
Imports System.Drawing.Printing
Imports System.Text.Encoding
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW
Imports GL

Partial Friend Class KABDT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Looks up ozneu for the current company and project and, if it exists, decides with the user
    ''' whether it may be overwritten. The result is left in DollarStatus: 1 overwrite once, 2
    ''' overwrite now and later, 3 cancel. Each overwrite also adds a line to dtPROTO.
    ''' </summary>
    Private Sub L_LESE_OZ(ByRef ozneu As String)
        ' The value stays 0 for a new OZ and also when ueberschreiben is already True, so 0 alone
        ' does not tell those two cases apart.
        DollarStatus = 0
        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            ' ODBC placeholders are positional, so the three Parameters.Add calls must stay in the
            ' same order as the question marks.
            cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = ozneu
            cmd.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmd
            ' A fresh table for every call, so Rows.Count reflects only this lookup.
            dtKABPOS = New System.Data.DataTable()
            daKABPOS.Fill(dtKABPOS)
            If dtKABPOS.Rows.Count = 0 Then
                Exit Sub
            Else 'Position existiert bereits
                ' G_DROZ, passed along with the other G_ fields, is the OZ text used in the
                ' messages below.
                KAS113.KAS113_LSHIFT(ozneu, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                ' Once the user has chosen "Immer Überschreiben", later duplicates are logged
                ' without asking again.
                If ueberschreiben = True Then
                    drPROTO = dtPROTO.NewRow
                    drPROTO("TEXT") = "Die Position '" & G_DROZ & "' wurde überschrieben."
                    dtPROTO.Rows.Add(drPROTO)
                    ' nrPROTO counts the log lines added to dtPROTO.
                    nrPROTO = nrPROTO + 1

                Else
                    ASKText = ""
                    ' The dialog is described as ID/value pairs: T0 to T5 are text lines, B0 to B5
                    ' are buttons and BI is the icon. Unused slots are still set to an empty
                    ' string.
                    PutItemID(ASKText, "T0", "Die Position '" & G_DROZ & "' existiert bereits!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "Überschreiben")
                    PutItemID(ASKText, "B1", "Immer Überschreiben")
                    PutItemID(ASKText, "B2", "Abbrechen")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "?")
                    ASK()
                    ' DollarStatus 1 belongs to the first button, "Überschreiben".
                    If DollarStatus = 1 Then
                        drPROTO = dtPROTO.NewRow
                        drPROTO("TEXT") = "Die Position '" & G_DROZ & "' wurde überschrieben."
                        dtPROTO.Rows.Add(drPROTO)
                        nrPROTO = nrPROTO + 1
                    Else
                        If DollarStatus = 2 Then
                            ' Setting the form field here makes the branch above take over on
                            ' later calls, for as long as the flag stays True.
                            ueberschreiben = True
                            drPROTO = dtPROTO.NewRow
                            drPROTO("TEXT") = "Die Position '" & G_DROZ & "' wurde überschrieben."
                            dtPROTO.Rows.Add(drPROTO)
                            nrPROTO = nrPROTO + 1
                        Else
                            ' Cancel leaves DollarStatus at 3 and writes no log line.
                            If DollarStatus = 3 Then
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' The error is reported through GL.Fehlermeldung and is not rethrown, so DollarStatus
            ' keeps whatever value it had reached.
            Dim objError As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Writes the value of META_ST into one level column (S1 to S5) of every marked grid row whose
    ''' SA is above 10. It then appends a matching type "11" row carrying META_KT to GAEB_EIN,
    ''' rebinds the grid, clears all marks and resets the meta inputs.
    ''' </summary>
    Private Sub L_META_EIN()
        ' Without a meta value nothing can be written, so the user is told, focus returns to the
        ' field and the method stops.
        If META_ST.Value = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Metastufe (1,2,...) definiert!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbrechen")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            ASK()
            META_ST.Focus()
            Exit Sub
        End If
        'Überprüfung Nur H-Posten ab Metastufe markieren
        Dim Hpos As Integer = 0
        Dim S1ok As Boolean = False
        Dim S2ok As Boolean = False
        Dim S3ok As Boolean = False
        Dim S4ok As Boolean = False
        Dim S5ok As Boolean = False

        For Each DTANZ_NeueZeile As Infragistics.Win.UltraWinGrid.UltraGridRow In DTANZ.Rows
            ' Only marked rows with SA above 10 count. For example, SA "11" is counted and SA "10"
            ' is not.
            If DTANZ_NeueZeile.Cells("MA").Value = True And iBSInt(DTANZ_NeueZeile.Cells("SA").Value) > 10 Then
                Hpos = Hpos + 1
                ' Once any flag is set this condition fails, so only the first matching row is
                ' inspected. Its first empty column among S1 to S4 decides the flag, and S5ok is
                ' set if none of them is empty.
                If S1ok = False And S2ok = False And S3ok = False And S4ok = False And S5ok = False Then
                    If DTANZ_NeueZeile.Cells("S1").Value = "" Then
                        S1ok = True
                    ElseIf DTANZ_NeueZeile.Cells("S2").Value = "" Then
                        S2ok = True
                    ElseIf DTANZ_NeueZeile.Cells("S3").Value = "" Then
                        S3ok = True
                    ElseIf DTANZ_NeueZeile.Cells("S4").Value = "" Then
                        S4ok = True
                    Else
                        S5ok = True
                    End If
                End If
            End If
        Next
        ' Nothing is marked, so there is no confirmation dialog and no change.
        If Hpos = 0 Then
            MessageBox.Show("Sie haben keine Positionen für die Metastufe markiert.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Else
            ASKText = ""
            PutItemID(ASKText, "T0", "Soll die Metastufe jetzt in die'" & Hpos & "' markierten Positionen übernommen werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbrechen")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            ASK()
            ' Only DollarStatus 1, the OK button, continues. Any higher value is treated as
            ' cancel.
            If DollarStatus > 1 Then Exit Sub
            For Each DTANZ_NeueZeile As Infragistics.Win.UltraWinGrid.UltraGridRow In DTANZ.Rows
                If DTANZ_NeueZeile.Cells("MA").Value = True And iBSInt(DTANZ_NeueZeile.Cells("SA").Value) > 10 Then
                    ' Activating each row and refreshing lets the user follow the update row by
                    ' row in the grid.
                    DTANZ_NeueZeile.Activated = True
                    Me.Refresh()
                    ' The first checked box from 1 to 4 wins. If none of them is checked, S5 is
                    ' written even when CB_META_5 is also unchecked.
                    If CB_META_1.Checked Then
                        DTANZ_NeueZeile.Cells("S1").Value = META_ST.Value
                    Else
                        If CB_META_2.Checked Then
                            DTANZ_NeueZeile.Cells("S2").Value = META_ST.Value
                        Else
                            If CB_META_3.Checked Then
                                DTANZ_NeueZeile.Cells("S3").Value = META_ST.Value
                            Else
                                If CB_META_4.Checked Then
                                    DTANZ_NeueZeile.Cells("S4").Value = META_ST.Value
                                Else
                                    DTANZ_NeueZeile.Cells("S5").Value = META_ST.Value
                                End If
                            End If
                        End If
                    End If

                End If
            Next
            If CB_META_1.Checked Then
                ' The new row has 17 values and the level positions are mirrored: level 1 goes
                ' into the sixth value and level 5 into the second. G_OZSTn takes the length of
                ' the meta value, so "05" gives 2.
                GAEB_EIN.Rows.Add("11", "", "", "", "", META_ST.Value, "", "", "", "", "", "", "", "", "", "", True)
                G_OZST1 = META_ST.TextLength
            Else
                If CB_META_2.Checked Then
                    GAEB_EIN.Rows.Add("11", "", "", "", META_ST.Value, "", "", "", "", "", "", "", "", "", "", "", True)
                    G_OZST2 = META_ST.TextLength
                Else
                    If CB_META_3.Checked Then
                        GAEB_EIN.Rows.Add("11", "", "", META_ST.Value, "", "", "", "", "", "", "", "", "", "", "", "", True)
                        G_OZST3 = META_ST.TextLength
                    Else
                        If CB_META_4.Checked Then
                            GAEB_EIN.Rows.Add("11", "", META_ST.Value, "", "", "", "", "", "", "", "", "", "", "", "", "", True)
                            G_OZST4 = META_ST.TextLength
                        Else
                            GAEB_EIN.Rows.Add("11", META_ST.Value, "", "", "", "", "", "", "", "", "", "", "", "", "", "", True)
                            G_OZST5 = META_ST.TextLength
                        End If
                    End If

                End If
            End If
            ' The row just added is the last one, so KT is set on it.
            GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1)("KT") = META_KT.Value
            ' Rebinding makes the added row visible in DTANZ.
            DTANZ.DataSource = GAEB_EIN

            ' This clears MA on every row, including the new row that was added with True.
            For Each DTANZ_NeueZeile As Infragistics.Win.UltraWinGrid.UltraGridRow In DTANZ.Rows
                DTANZ_NeueZeile.Cells("MA").Value = False
            Next
            B_MARK.Text = "Alle Markieren"
            If CB_META_1.Checked Then
                ' Only the first grid row is checked. A "0" in the chosen level column is replaced
                ' by the meta length, so META_ST "123" with CB_META_3 turns S3 from "0" into 3.
                ' Here S5 is written only when CB_META_5 is checked.
                If DTANZ.Rows(0).Cells("S1").Value = "0" Then
                    DTANZ.Rows(0).Cells("S1").Value = META_ST.TextLength
                End If
            Else
                If CB_META_2.Checked Then
                    If DTANZ.Rows(0).Cells("S2").Value = "0" Then
                        DTANZ.Rows(0).Cells("S2").Value = META_ST.TextLength
                    End If
                Else
                    If CB_META_3.Checked Then
                        If DTANZ.Rows(0).Cells("S3").Value = "0" Then
                            DTANZ.Rows(0).Cells("S3").Value = META_ST.TextLength
                        End If
                    Else
                        If CB_META_4.Checked Then
                            If DTANZ.Rows(0).Cells("S4").Value = "0" Then
                                DTANZ.Rows(0).Cells("S4").Value = META_ST.TextLength
                            End If
                        Else
                            If CB_META_5.Checked Then
                                If DTANZ.Rows(0).Cells("S5").Value = "0" Then
                                    DTANZ.Rows(0).Cells("S5").Value = META_ST.TextLength
                                End If
                            End If
                        End If
                    End If

                End If
            End If
            ' The inputs are reset so the next meta level starts empty.
            META_ST.Value = ""
            META_KT.Value = ""
            CB_META_1.Checked = False
            CB_META_2.Checked = False
            CB_META_3.Checked = False
            CB_META_4.Checked = False
            CB_META_5.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Loads the file at path OFD into GAEB_EIN by looking at its first line. A "00" or "T" start
    ''' means GAEB90, "#begin[gaeb]" means GAEB2000, "&lt;?xml" means XML, and anything else is
    ''' rejected.
    ''' </summary>
    Private Sub L_GAEB_EIN(ByVal OFD As String)

        ' The grid is unbound before the table is cleared, so it does not show the table while it
        ' is emptied.
        DTANZ.DataSource = Nothing
        ' Clear removes the rows but keeps the columns, which is why the later attempt to add the
        ' MA column can fail on a second import.
        GAEB_EIN.Clear()

        Cursor.Current = Cursors.WaitCursor
        Dim Art As String
        ' The file is decoded with the code page held in Code_Page.
        Using reader As TextReader = New StreamReader(OFD, System.Text.Encoding.GetEncoding(Code_Page))
            SATZ_EIN = reader.ReadLine
            ' An empty file reads as Nothing. Using "" instead lets the length check below reject
            ' it.
            If SATZ_EIN Is Nothing Then SATZ_EIN = ""

            'Prüfen, ob Datei-Inhalt GAEB
            Dim x As String
            Dim xLen As Integer = SATZ_EIN.Length
            ' Every format needs at least 12 characters in the first line, because Substring(0,
            ' 12) below would throw on a shorter line.
            If xLen < 12 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die aufgerufene GAEB Datei ist nicht plausibel!")
                PutItemID(ASKText, "T1", "Sie besteht nur aus '" & SATZ_EIN.Length & "' Zeichen!?")
                PutItemID(ASKText, "T2", "Wählen Sie bitte eine andere Datei aus.")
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
                ASK()
                Exit Sub
            End If
            Art = SATZ_EIN.Substring(0, 12)
            x = Art.ToLower

            ' This test runs first, so a first line starting with "T" is always treated as GAEB90.
            If SATZ_EIN.Substring(0, 2) = "00" Or SATZ_EIN.Substring(0, 1) = "T" Then
                'GAEB90 gefunden

                L_GAEB90(OFD)
                ' The MA column exists after the first import, and the duplicate-column exception
                ' on later imports is ignored on purpose.
                Try
                    GAEB_EIN.Columns.Add("MA", GetType(Boolean))
                Catch exm As Exception

                End Try
                ' All rows start marked, so the meta step applies to everything until the user
                ' unmarks rows.
                For I As Integer = 0 To GAEB_EIN.Rows.Count - 1
                    GAEB_EIN.Rows(I)("MA") = True
                Next
                DTANZ.DataSource = GAEB_EIN
                B_MARK.Enabled = True
                META_ST.Enabled = True
                META_KT.Enabled = True
                CB_META_1.Enabled = True
                CB_META_2.Enabled = True
                CB_META_3.Enabled = True
                CB_META_4.Enabled = True
                CB_META_5.Enabled = True
                B_META.Enabled = True
            Else
                ' Lowercasing makes the match case-insensitive, so "#BEGIN[GAEB]" is also
                ' accepted.
                If x = "#begin[gaeb]" Then
                    'GAEB2000 gefunden

                    L_GAEB2000(OFD)
                    Try
                        GAEB_EIN.Columns.Add("MA", GetType(Boolean))
                    Catch exm As Exception

                    End Try

                    For I As Integer = 0 To GAEB_EIN.Rows.Count - 1
                        GAEB_EIN.Rows(I)("MA") = True
                    Next
                    DTANZ.DataSource = GAEB_EIN
                    B_MARK.Enabled = True
                    META_ST.Enabled = True
                    META_KT.Enabled = True
                    CB_META_1.Enabled = True
                    CB_META_2.Enabled = True
                    CB_META_3.Enabled = True
                    CB_META_4.Enabled = True
                    CB_META_5.Enabled = True
                    B_META.Enabled = True
                Else
                    ' "<?xml" may appear anywhere in the first line, not only at its start.
                    If SATZ_EIN.IndexOf("<?xml") >= 0 Then

                        ' This reader is closed before the path is handed to the XML readers.
                        reader.Close()

                        ' When PA11 is 0 the user is warned first. The first button, "Abbruch",
                        ' gives DollarStatus 1 and stops the import.
                        If PA11 = 0 Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Hinweis (XML-Dateien:")
                            PutItemID(ASKText, "T1", "In der Positionsartenersetzungsliste ist die Positionsart")
                            PutItemID(ASKText, "T2", "'Bedarfsposition ohne GP'")
                            PutItemID(ASKText, "T3", "nicht definiert!")
                            PutItemID(ASKText, "T4", "siehe 'Funktionen'-->'Positionsartenersetzungsliste'")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "Abbruch")
                            PutItemID(ASKText, "B1", "OK")
                            PutItemID(ASKText, "B2", "")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "!")
                            ASK()
                            If DollarStatus = 1 Then
                                Exit Sub
                            End If

                        End If

                        ' The menu items choose the XML reader. If neither tsm_XML_NEU nor
                        ' tsm_XML_ALT is checked, the branch at the end uses L_XML_EIN as well.
                        If tsm_XML_NEU.Checked = True Then
                            L_XML_EIN(OFD)
                            B_MARK.Enabled = True
                            META_ST.Enabled = True
                            META_KT.Enabled = True
                            CB_META_1.Enabled = True
                            CB_META_2.Enabled = True
                            CB_META_3.Enabled = True
                            CB_META_4.Enabled = True
                            CB_META_5.Enabled = True
                            B_META.Enabled = True
                            Exit Sub

                        Else
                            ' The older route may run L_XML_VB_HA first, then L_GAEB_XML_HA, and
                            ' then triggers F7. It does not enable the meta controls here.
                            If tsm_XML_ALT.Checked = True Then
                                If CB_VB.Checked Then
                                    L_XML_VB_HA(OFD)
                                End If
                                L_GAEB_XML_HA(OFD)
                                F7.PerformClick()
                                Exit Sub
                            Else
                                L_XML_EIN(OFD)
                                B_MARK.Enabled = True
                                META_ST.Enabled = True
                                META_KT.Enabled = True
                                CB_META_1.Enabled = True
                                CB_META_2.Enabled = True
                                CB_META_3.Enabled = True
                                CB_META_4.Enabled = True
                                CB_META_5.Enabled = True
                                B_META.Enabled = True
                                Exit Sub

                            End If
                        End If

                    Else
                        ' No known signature was found, so the file is rejected with a message.
                        Dim meldungText As String = "Bei der gewählten Datei wird das Datenformat nicht unterstützt."

                        MessageBox.Show(meldungText, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If
            End If
        End Using
        ' Only the GAEB90 and GAEB2000 paths reach this point. Every other path returns earlier
        ' and skips the cursor reset and the group box step.
        Cursor.Current = Cursors.Default
        ' GAEB_84 decides which of the two group boxes, GB_83 or GB_84, stays visible.
        If GAEB_84 = True Then
            GB_83.Visible = False
        Else
            GB_84.Visible = False
        End If
        CB_VB.Focus()
    End Sub
End Class
