' Saves the marked rows of the import grid DTANZ into the project's position tables, then can
' attach graphics from a per-user temp folder, and leads the user to follow-up dialogs.
' L_SPEICHERN first deletes existing KABPOS and OKABPOS rows for the company and project below a
' fixed OZ bound. It then walks the grid and hands each marked row to L_SPEICHERN_VB,
' L_SPEICHERN_PR or L_SPEICHERN_OZ by its record type, counting stages, positions and text
' positions along the way. The graphics import matches each JPG's file name to a KABPOS OZ and
' stores the position's long text together with the image as RTF. The einlesen_aktiv flag and the
' F7 caption are shared with the rest of the form so a save can be cancelled, and DollarStatus,
' read after each OZ save and each ASK dialog, decides whether the form closes, opens another form
' or resets for another import.
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Windows
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports System.IO
Imports System.Threading
Imports System.Net.Mail
Imports GL
Partial Friend Class KABDT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_SPEICHERN()
        ' Setting einlesen_aktiv marks the save as running and the F7 caption switches to
        ' cancelling; the row loop stops as soon as the flag is found False.
        einlesen_aktiv = True
        nrPROTO = 0
        iBS_SetStatusText("Einlesen der Position aktiv...")
        Refresh()
        F7.Text = "F7: Abbrechen"
        Dim anz_zeilen As Integer = 0
        L_PB_ANZ("EIN", HITS)
        Cursor.Current = Cursors.WaitCursor
        ' dtPROTO collects one TEXT line per log entry and is rebuilt on each call, so only this
        ' run's entries can reach the log file.
        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("TEXT", GetType(System.String))

        Dim cmd1 As New System.Data.Odbc.OdbcCommand
        Try
            '==============================================================================
            Dim OZ_BIS As String = "   :   :   :   :   :        :zzz"
            cmd1.Connection = cnnPGMKAIBS
            cmd1.Parameters.Clear()
            cmd1.CommandText = "DELETE FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ < ?"
            cmd1.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd1.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_AKT
            cmd1.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = OZ_BIS
            cmd1.CommandType = CommandType.Text
            cmd1.ExecuteNonQuery()
            '==============================================================================
        Catch ex As Exception
        Finally
            If cmd1 IsNot Nothing Then
                cmd1.Dispose()
            End If
        End Try

        Dim cmd2 As New System.Data.Odbc.OdbcCommand
        Try
            '==============================================================================
            Dim OZ_BIS As String = "   :   :   :   :   :        :zzz"
            cmd2.Connection = cnnPGMKAIBS
            cmd2.Parameters.Clear()
            cmd2.CommandText = "DELETE FROM OKABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ < ?"
            cmd2.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd2.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_AKT
            cmd2.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = OZ_BIS
            cmd2.CommandType = CommandType.Text
            If cmd2.ExecuteNonQuery = 0 Then
            End If
            '==============================================================================
        Catch ex As Exception
        Finally
            If cmd2 IsNot Nothing Then
                cmd2.Dispose()
            End If
        End Try
        '==============================================================================
        'Speichern
        '==============================================================================
        Dim ANZ_ST As Integer = 0
        Dim ANZ_POS As Integer = 0
        Dim ANZ_TX As Integer = 0
        Dim zeile As UltraGridRow
        ' Only rows whose MA cell is True are processed, and each of them advances the progress
        ' bar by one step.
        For Each zeile In DTANZ.Rows
            If zeile.Cells("MA").Value = True Then
                ' With tsm_SA checked, each marked row's Activated state is flipped as the loop
                ' reaches it.
                If tsm_SA.Checked Then
                    If zeile.Activated Then
                        zeile.Activated = False
                    Else
                        zeile.Activated = True
                    End If
                End If
                PB_OZ.PerformStep()
                ' DoEvents lets pending UI events run. If einlesen_aktiv was cleared meanwhile,
                ' the loop stops here, resets the caption, progress bar and cursor, and leaves
                ' without reading graphics, writing a log or showing a summary.
                Application.DoEvents()
                If einlesen_aktiv = False Then
                    MessageBox.Show("Der Speichervorgang wurde vom Benutzer abgebrochen!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    F7.Text = "F7: Ende"
                    einlesen_aktiv = False
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
                Try
                    SATZ_ART = zeile.Cells("SA").Value
                Catch ex As Exception
                    SATZ_ART = ""
                End Try
                ' Padding to two characters keeps the Substring(0, 2) checks below from throwing.
                ' An empty or unreadable SA becomes two spaces and matches no branch, while "T"
                ' becomes "T " and is still caught by the first-character test.
                SATZ_ART = (SATZ_ART & "").PadRight(2)

                If SATZ_ART.Substring(0, 1) = "T" Then
                    L_SPEICHERN_VB(zeile)
                ElseIf SATZ_ART.Substring(0, 2) = "00" Then
                    ' A "00" record whose LT text reads Eröffnungssatz is skipped; every other
                    ' "00" record goes through L_SPEICHERN_VB like the T records.
                    If iBSStr(zeile.Cells("LT").Value).Trim.ToLower = "eröffnungssatz" Then
                    Else
                        L_SPEICHERN_VB(zeile)
                    End If
                ElseIf SATZ_ART.Substring(0, 2) = "01" Then
                    L_SPEICHERN_PR(zeile)
                ElseIf SATZ_ART.Substring(0, 2) = "02" Then
                    L_SPEICHERN_PR(zeile)
                ElseIf SATZ_ART.Substring(0, 2) = "03" Then
                    L_SPEICHERN_PR(zeile)
                ElseIf SATZ_ART.Substring(0, 2) = "11" Then
                    ' Records "11" count as stages and records "21" as positions, and both add to
                    ' anz_zeilen. After either OZ save, a DollarStatus of 3 closes the form at
                    ' once and skips the rest of this method.
                    anz_zeilen = anz_zeilen + 1
                    ANZ_ST = ANZ_ST + 1
                    L_SPEICHERN_OZ(zeile)
                    If DollarStatus = 3 Then
                        Close()
                        Exit Sub
                    End If
                ElseIf SATZ_ART.Substring(0, 2) = "21" Then
                    anz_zeilen = anz_zeilen + 1
                    ANZ_POS = ANZ_POS + 1
                    ' A "21" row with IX "HT", or with a PA equal to HTPositionsart_Nr, is moved
                    ' from the position count to the text count. For example, two "11" rows and
                    ' five "21" rows, one of them HT, give anz_zeilen 7, ANZ_ST 2, ANZ_POS 4 and
                    ' ANZ_TX 1.
                    If iBSStr(zeile.Cells("IX").Value).Trim = "HT" Or iBSStr(zeile.Cells("PA").Value).Trim = HTPositionsart_Nr Then
                        ANZ_TX = ANZ_TX + 1
                        ANZ_POS = ANZ_POS - 1
                    End If
                    L_SPEICHERN_OZ(zeile)
                    If DollarStatus = 3 Then
                        Close()
                        Exit Sub
                    End If
                End If
                iBS_SetStatusText("Einlesen der Positionen '" & anz_zeilen & "' aktiv...")
            End If
        Next

        '==============================================================================
        'Grafikeinlesen
        '==============================================================================
        If CB_GR.Checked = True And GAEB_84 = False Then

            ' Graphics are read only when CB_GR is checked and GAEB_84 is False.
            iBS_SetStatusText("Einlesen der Grafiken...")
            Refresh()
            Dim g_name As String = ""
            Dim g_nr As Integer = 0
            Dim g_anz As Integer = 0
            Dim g_txt As String = ""
            Dim g_klbr As String = ""
            Dim PICPFAD As String = TMPDIR & AppVar.BENUTZER
            ' The first pass only counts the JPG files, so that the status text can show "n von m"
            ' during the second pass.
            Try
                For Each File As String In My.Computer.FileSystem.GetFiles(PICPFAD, FileIO.SearchOption.SearchTopLevelOnly, "*.jpg")
                    g_name = File
                    Try
                        g_anz = g_anz + 1
                    Catch ex As Exception
                        Exit For
                    End Try
                Next
            Catch ex As Exception
            End Try

            Try
                For Each File As String In My.Computer.FileSystem.GetFiles(PICPFAD, FileIO.SearchOption.SearchTopLevelOnly, "*.jpg")
                    g_name = File
                    Try
                        g_nr = g_nr + 1
                        iBS_SetStatusText("Einlesen der Grafiken (" & g_nr.ToString("###0") & " von " & g_anz.ToString("###0") & ")")
                        Refresh()

                        ' The OZ is the first 32 characters of the file name, with each "·" turned
                        ' into ":". A shorter name throws, and like any error inside this loop it
                        ' ends the whole graphics import, leaving the later files unread.
                        Dim wort() As String = g_name.Split("\")
                        g_txt = wort(wort.Length - 1).Substring(0, 32)
                        g_txt = g_txt.Replace("·", ":")

                        Dim cmd As New Odbc.OdbcCommand
                        With cmd
                            .Parameters.Clear()
                            .Connection = cnnPGMKAIBS
                            .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                            .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                            .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                            .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = g_txt
                            .CommandType = CommandType.Text
                        End With
                        daKABPOS.SelectCommand = cmd
                        dtKABPOS = New DataTable

                        daKABPOS.Fill(dtKABPOS)
                        ' The graphic is attached only when exactly one KABPOS row matches; no
                        ' match, or several matches, skips the file silently.
                        If dtKABPOS.Rows.Count = 1 Then

                            Try
                                ' The RTF is assembled through the clipboard: the row's LANG text
                                ' plus three line breaks is pasted first, then the image below it.
                                ' The clipboard's previous content is therefore lost, and the
                                ' clipboard is cleared afterwards.
                                RichTextBox.Clear()
                                g_klbr = iBSStr(dtKABPOS.Rows(0)("LANG")).Trim & vbCrLf & vbCrLf & vbCrLf
                                Clipboard.SetText(g_klbr, TextDataFormat.Text)
                                RichTextBox.Paste()
                                Dim gpic As Image = Image.FromFile(g_name)
                                Try
                                    Clipboard.SetImage(gpic)
                                Catch ex As Exception
                                End Try
                                RichTextBox.Paste()
                                ' Image.FromFile keeps the file locked until the image is
                                ' disposed, which has to happen before the folder can be deleted
                                ' below.
                                gpic.Dispose()
                                RTF_TEXTE.Content = Nothing
                                RTF_TEXTE.Content = RichTextBox.Rtf
                                Try
                                    ' The combined RTF replaces RTF_LANG and is written back
                                    ' through daKABPOS, whose SelectCommand is the per-file query
                                    ' above.
                                    dtKABPOS.Rows(0)("RTF_LANG") = RichTextBox.Rtf
                                    daKABPOS.Update(dtKABPOS)

                                    ' KAS113_LSHIFT receives the OZ text and fills G_DROZ, which
                                    ' is the value the log line shows.
                                    KAS113.KAS113_LSHIFT(g_txt, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                                    drPROTO = dtPROTO.NewRow()
                                    drPROTO("TEXT") = "Grafik erzeugt bei '" & G_DROZ & "'!"
                                    dtPROTO.Rows.Add(drPROTO)

                                Catch ex As Exception
                                    Exit For
                                End Try
                            Catch ex As Exception
                                Exit For
                            End Try
                        End If
                    Catch ex As Exception
                        Exit For
                    End Try

                Next
            Catch ex As Exception
            End Try
            Thread.Sleep(1000)
            RichTextBox.Clear()
            Clipboard.Clear()
            ' The per-user temp folder and everything in it are removed after the graphics pass. A
            ' failed delete is ignored, which also affects which summary branch runs further down.
            If Directory.Exists(TMPDIR & AppVar.BENUTZER) Then
                Try
                    Directory.Delete(TMPDIR & AppVar.BENUTZER, True)
                Catch ex As Exception
                End Try
            End If
        End If
        '==============================================================================

        iBS_SetStatusText("Einlesen der Positionen beendet.")
        Refresh()
        Cursor.Current = Cursors.Arrow
        L_PB_ANZ("AUS", 0)
        F7.Text = "F7: Ende"
        einlesen_aktiv = False
        ' The log is written to a per-user text file in TMPDIR and opened in Notepad only when
        ' nrPROTO is above zero; nrPROTO was reset to 0 at the start.
        If nrPROTO > 0 Then
            Dim PROTO_DATEI As String = TMPDIR & "\DAxx_" & AppVar.BENUTZER & ".txt"
            Dim strStreamWriter As StreamWriter = File.CreateText(PROTO_DATEI)
            strStreamWriter.Write("Protokoll der eingelesenen Positionen: " & Date.Now & " von: " & AppVar.BENUTZERNAME & vbCrLf & vbCrLf)
            For Each row As DataRow In dtPROTO.Rows
                strStreamWriter.Write(row("TEXT") & vbCrLf)
            Next
            strStreamWriter.Close()
            Process.Start("notepad.exe", PROTO_DATEI)
        End If

        ' A non-empty META_ST means a meta stage was defined, so the user is told and KABOZ111 is
        ' shown modally with this form disabled. If that throws, the error is reported and the
        ' method ends before the remaining steps.
        If ((META_ST.Value) <> "") Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben eine Metastufe definiert.")
            PutItemID(ASKText, "T1", "Passen Sie jetzt bitte die OZ Maske an diese Metastufe an!")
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
            PutItemID(ASKText, "BI", "!")
            ASK()
            Dim objLogin As New KABOZ111()
            objLogin.ShowInTaskbar = False
            Try
                Me.Enabled = False
                objLogin.ShowDialog()
                objLogin.Dispose()
            Catch ex As Exception
                Dim MyStackTrace As StackTrace = New StackTrace()
                Dim MyErrorHandler As Fehlermeldung = New Fehlermeldung(MyStackTrace, ex, False, "")
                Exit Sub
            Finally
                Me.Enabled = True
            End Try
        End If

        ' When the KOS sum in KABEKT for this company and project is above zero, KABNR220 is shown
        ' modally. Errors from the dialog are reported but do not stop the method, and query
        ' errors are swallowed.
        Dim SUMCOM As System.Data.Odbc.OdbcCommand
        SUMCOM = New Odbc.OdbcCommand
        Try
            '==============================================================
            SUMCOM.Connection = cnnPGMKAIBS
            SUMCOM.CommandText = "SELECT SUM (KOS) FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ?"
            SUMCOM.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
            SUMCOM.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_AKT
            SUMCOM.CommandType = CommandType.Text
            If iBSDec(SUMCOM.ExecuteScalar) > 0 Then
                Dim objLogin As New KABNR220()
                objLogin.ShowInTaskbar = False
                Try
                    Me.Enabled = False
                    objLogin.ShowDialog()
                    objLogin.Dispose()
                Catch ex As Exception
                    Dim MyStackTrace As StackTrace = New StackTrace()
                    Dim MyErrorHandler As Fehlermeldung = New Fehlermeldung(MyStackTrace, ex, False, "")
                Finally
                    Me.Enabled = True
                End Try
            End If
            '==============================================================
        Catch ex As Exception
        Finally
            SUMCOM.Dispose()
        End Try

        ' If the per-user temp folder still exists, because graphics were not read or its deletion
        ' failed, only an OK summary is shown and the form closes.
        If Directory.Exists(TMPDIR & AppVar.BENUTZER) Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurden '" & anz_zeilen & "' Stufen | Positionen eingelesen.")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Anzahl Stufen = " & ANZ_ST.ToString("####0"))
            PutItemID(ASKText, "T3", "Anzahl Positionen (ohne Textpositionen) = " & ANZ_POS.ToString("####0"))
            PutItemID(ASKText, "T4", "Anzahl Textpositionen = " & ANZ_TX.ToString("####0"))
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")
            ASK()
            Close()
            Exit Sub
        End If

        ' Otherwise the summary offers three buttons, and DollarStatus read afterwards picks the
        ' follow-up.
        ASKText = ""
        PutItemID(ASKText, "T0", "Es wurden '" & anz_zeilen & "' Stufen | Positionen eingelesen.")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "Anzahl Stufen = " & ANZ_ST.ToString("####0"))
        PutItemID(ASKText, "T3", "Anzahl Positionen (ohne Textpositionen) = " & ANZ_POS.ToString("####0"))
        PutItemID(ASKText, "T4", "Anzahl Textpositionen = " & ANZ_TX.ToString("####0"))
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Positionen anzeigen/verwalten")
        PutItemID(ASKText, "B1", "Ende")
        PutItemID(ASKText, "B2", "Weitere GAEB Daten einlesen")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "!")
        ASK()

        ' Status 1 opens KABPO113 modally and then closes this form; status 2 closes it directly.
        If DollarStatus = 1 Then
            Dim objLogin As New KABPO113()
            Try
                Me.Enabled = False
                objLogin.AutoScroll = True
                objLogin.ShowInTaskbar = False
                objLogin.ShowDialog()
                objLogin.Dispose()
            Catch ex As Exception
                Dim MyStackTrace As StackTrace = New StackTrace()
                Dim MyErrorHandler As Fehlermeldung = New Fehlermeldung(MyStackTrace, ex, False, "")
                Exit Sub
            Finally
                Me.Enabled = True
            End Try
            Close()
        End If
        If DollarStatus = 2 Then
            Close()
        End If
        ' Status 3 keeps the form open for another import: the marking and meta controls and F3
        ' are disabled, the grid is unbound, and F5 is clicked.
        If DollarStatus = 3 Then
            B_MARK.Enabled = False
            META_ST.Enabled = False
            META_KT.Enabled = False
            CB_META_1.Enabled = False
            CB_META_2.Enabled = False
            CB_META_3.Enabled = False
            CB_META_4.Enabled = False
            CB_META_5.Enabled = False
            B_META.Enabled = False

            F3.Enabled = False
            DTANZ.DataSource = Nothing
            F5.PerformClick()
            Exit Sub
        End If
    End Sub
End Class
