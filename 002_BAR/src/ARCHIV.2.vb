' Writes one project and its dependent tables into a temporary text file, then packs that file
' into a zip archive. L_ARCHIV reads the project header from KABPRO and clears any leftover file
' or folder at TMP_DAT. It then opens the shared writer sw, writes a title line and one header
' line built with PutItemID, and calls the per-table routines such as L_ARCHIV_KABPOA, which
' append their rows to the same writer. The optional groups are switched by CB_KAL, CB_MAS and
' CB_AUS, and the progress bar is sized to the steps actually taken. After closing the writer it
' builds the archive name in AR_DAT, zips the file and deletes it, reporting failures through ASK
' and DollarStatus = -1.
Imports GL

Partial Friend Class ARCHIV
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_ARCHIV()

        Using cmd As New Odbc.OdbcCommand
            Try
                cmd.Connection = cnnPGMKAIBS
                ' ODBC parameters are positional question marks, so the Add calls below must stay
                ' in the order FIRMA, then NUMMER.
                cmd.CommandText = "SELECT * FROM KABPRO WHERE " & _
                                        "FIRMA = ? AND " & _
                                        "NUMMER = ?"
                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PRO_NR
                cmd.CommandType = CommandType.Text
                daKABPRO.SelectCommand = cmd
                daKABPRO.Fill(dtKABPRO)
                ' An empty result is shown in a message with one OK button. ASKText is rebuilt
                ' from empty with every key, and only T0 and B0 carry text.
                If dtKABPRO.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Projekt '" & PRO_NR & "' nicht gefunden !")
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
                End If
            Catch ex As Exception
                ' Query errors are passed to Fehlermeldung together with the current stack trace
                ' and are not rethrown.
                Dim st As New StackTrace(True)
                Dim F As New Fehlermeldung(st, ex)
            End Try
        End Using

        Dim fiTMP_DAT As New IO.FileInfo(TMP_DAT)
        Try
            ' A folder of the same name is removed recursively. A failure here is ignored; only
            ' the file deletion below reports an error.
            If IO.Directory.Exists(TMP_DAT) Then IO.Directory.Delete(TMP_DAT, True)
        Catch ex As Exception

        End Try
        Try
            ' The old file must go first because the writer below opens in append mode and would
            ' otherwise add to stale content.
            If fiTMP_DAT.Exists Then
                fiTMP_DAT.Delete()
            End If
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Löschen der Temporärdatei | Verzeichnis: " & TMP_DAT)
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Hinweis:")
            PutItemID(ASKText, "T3", "Löschen Sie dieses Verzeichnis im Explorer und versuchen Sie es dann erneut!")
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
            ' DollarStatus is 0 while the dialog is shown and is set to -1 before leaving, so -1
            ' remains after the method returns.
            DollarStatus = -1
            Exit Sub
        End Try

        Try
            ' Encoding.Default is the system ANSI code page, and every WriteLine ends in CRLF.
            sw = New IO.StreamWriter(TMP_DAT, True, System.Text.Encoding.Default) With {.NewLine = vbCrLf} ' Datei anlegen und öffnen
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Öffnen der Temporärdatei: " & TMP_DAT)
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
            DollarStatus = -1
            Exit Sub
        End Try

        Try
        ' The first line is a readable title made of the project number and KUBEZ1, joined by " |
        ' ".
        liste = iBSStr(dtKABPRO.Rows(0)("NUMMER")).Trim & " | " & iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
        sw.WriteLine(liste)

        Cursor.Current = Cursors.WaitCursor
        liste = ""
        iBS_SetStatusText("Archivierung Projektkopf aktiv...")
        Refresh()

        For Each spalte_ As DataColumn In dtKABPRO.Columns
            ' An error in any single column is swallowed, and that column is left out of the line.
            Try
                spalte = spalte_.ToString.ToUpper
                If spalte = "FIRMA" Then
                    ' FIRMA is keyed as IBS_PRO:FIRMA, which marks this line as the project header
                    ' record. Every other column keeps its upper-cased name as key.
                    PutItemID(liste, "IBS_PRO:FIRMA", iBSStr(dtKABPRO.Rows(0)(spalte_)).Trim)
                ElseIf spalte = "AUFTRAGVOM" Or
                        spalte = "BAUBEGINN" Or
                        spalte = "BAUENDE" Or
                        spalte = "DAT_ANL" Or
                        spalte = "DAT_AEN" Or
                        spalte = "SUBMISSION" Then
                    ' The date text is reordered to yyyyMMdd by position, taking day, month and
                    ' year from offsets 0, 3 and 6. For example, "05.03.2021 00:00:00" gives
                    ' "20210305". Text of 8 characters or fewer is written as an empty value.
                    datum_ = iBSStr(dtKABPRO.Rows(0)(spalte_)).Trim
                    l = datum_.Length
                    If l > 8 Then
                        PutItemID(liste, spalte & "", datum_.Substring(6, 4) & datum_.Substring(3, 2) & datum_.Substring(0, 2))
                    Else
                        PutItemID(liste, spalte & "", "")
                    End If
                ElseIf spalte = "UHRZEIT" Then
                    ' Only hour and minute are kept, read from offsets 11 and 14. For example,
                    ' "01.01.1900 14:35:00" becomes "0000000014350000". Shorter text throws, and
                    ' the catch below drops the column.
                    uhrzei = iBSStr(dtKABPRO.Rows(0)(spalte_)).Trim
                    PutItemID(liste, spalte & "", "00000000" & uhrzei.Substring(11, 2) & uhrzei.Substring(14, 2) & "0000")
                ElseIf spalte = "KALKULIERT" Or
                        spalte = "SOLLKOSTEN" Or
                        spalte = "ISTKOSTEN" Or
                        spalte = "NL_PRO01" Or
                        spalte = "NL_PRO02" Or
                        spalte = "NL_PRO03" Or
                        spalte = "NL_PRO04" Or
                        spalte = "NL_PRO05" Or
                        spalte = "NL_PRO06" Or
                        spalte = "NL_PRO07" Or
                        spalte = "NL_PRO08" Or
                        spalte = "NL_PRO09" Or
                        spalte = "NL_PRO10" Or
                        spalte = "ANZ_STD" Then
                    ' Amounts get two fixed decimals, the culture's comma becomes a dot, and
                    ' leading zeros are cut. For example, 12.5 gives "12.50" and 0 gives ".00".
                    betrag = iBSDec(dtKABPRO.Rows(0)(spalte_)).ToString("0000000000.00").Replace(",", ".").TrimStart("0")
                    PutItemID(liste, spalte & "", betrag)
                ElseIf spalte = "KURS_FWE" Or
                         spalte = "FAK_AFA" Or
                         spalte = "FAK_ZINS" Or
                         spalte = "FAK_REP" Or
                         spalte = "FAK_VERSI" Or
                         spalte = "FAK_STEUER" Or
                         spalte = "FAK_REIFEN" Or
                         spalte = "LGK_FAK" Or
                         spalte = "LGK_SEL" Then
                    ' Factors get four decimals, handled the same way. For example, 1.25 gives
                    ' "000001.2500" and then "1.2500".
                    betrag = iBSDec(dtKABPRO.Rows(0)(spalte_)).ToString("000000.0000").Replace(",", ".").TrimStart("0")
                    PutItemID(liste, spalte & "", betrag)
                ElseIf spalte = "FAK_AFA" Then
                    betrag = iBSDec(dtKABPRO.Rows(0)(spalte_)).ToString("00.00000000").Replace(",", ".").TrimStart("0")
                    PutItemID(liste, spalte & "", betrag)
                Else
                    ' CRLF inside a text value is replaced by "|" so each record stays on a single
                    ' line of the file.
                    satz = iBSStr(dtKABPRO.Rows(0)(spalte_)).Trim.Replace(Chr(13) & Chr(10), "|")
                    PutItemID(liste, spalte & "", satz)
                End If
            Catch ex As Exception
            End Try
        Next spalte_
        sw.WriteLine(liste)

        ' The total of 24 is 14 unconditional steps plus 2, 5 and 3 for the KAL, MAS and AUS
        ' groups. Each unchecked group therefore removes exactly its own steps.
        Dim anz_pb As Integer = 24
        If Not CB_KAL Then
            anz_pb -= 2
        End If
        If Not CB_MAS Then
            anz_pb -= 5
        End If
        If Not CB_AUS Then
            anz_pb -= 3
        End If
        L_PB_ANZ("EIN", anz_pb)

        UPB.PerformStep()
        L_ARCHIV_KABPOA()
        UPB.PerformStep()
        L_ARCHIV_KABKOA()
        UPB.PerformStep()
        L_ARCHIV_KABKTR()
        UPB.PerformStep()
        L_ARCHIV_KABULV()
        UPB.PerformStep()
        L_ARCHIV_KABPRA()
        UPB.PerformStep()
        L_ARCHIV_KABPRB()
        UPB.PerformStep()
        L_ARCHIV_KABPRI()
        UPB.PerformStep()
        L_ARCHIV_KABPRN()
        UPB.PerformStep()
        L_ARCHIV_KABPRT()
        UPB.PerformStep()
        L_ARCHIV_KABPRZ()
        UPB.PerformStep()
        L_ARCHIV_KABPOS()
        ' L_ARCHIV_OKABPOS shares the progress step of L_ARCHIV_KABPOS.
        L_ARCHIV_OKABPOS()
        UPB.PerformStep()
        L_ARCHIV_KABPON()
        UPB.PerformStep()
        L_ARCHIV_KABPOT()
        UPB.PerformStep()
        L_ARCHIV_KABPOV()
        If CB_KAL Then
            UPB.PerformStep()
            L_ARCHIV_KABTL()
            UPB.PerformStep()
            L_ARCHIV_KABEKT()
        End If
        If CB_MAS Then
            UPB.PerformStep()
            L_ARCHIV_KABMEK()
            UPB.PerformStep()
            L_ARCHIV_KABMET()
            UPB.PerformStep()
            L_ARCHIV_KABMED()
            UPB.PerformStep()
            L_ARCHIV_KABME4()
            UPB.PerformStep()
            L_ARCHIV_KABKTM()
        End If
        If CB_AUS Then
            UPB.PerformStep()
            L_ARCHIV_KABAUS()
            UPB.PerformStep()
            L_ARCHIV_KABGOZ()
            UPB.PerformStep()
            L_ARCHIV_KABBIE()
        End If
        If CB_ADR Then
        End If
        ' L_ARCHIV_FIBUCH runs for every archive and advances no progress step.
        L_ARCHIV_FIBUCH()

        Catch
            ' On any error the writer is closed, releasing TMP_DAT, before the exception is passed
            ' on.
            sw.Close()
            Throw
        End Try
        sw.Close()

        If AR_ART = "A" Then
            If ZeitStempel Then
                ' Colons become dots and spaces become underscores, so the time stamp can be part
                ' of a file name.
                Dim marke As String = ZeitMarke()
                marke = marke.Replace(":", ".")
                marke = marke.Replace(" ", "_")
                AR_DAT &= IIf(ZeitStempel, "_" & marke, "")
            End If
        End If
        ' Archives of kind A also get the user name in parentheses. The final name is copied to
        ' VerbindungsOffizier.
        If AR_ART = "A" Then AR_DAT &= "_(" & AppVar.BENUTZER & ")"
        VerbindungsOffizier = AR_DAT
        ' jetzt zippen !!!!
        Try
            Using zip As New Ionic.Zip.ZipFile
                ' The zip holds only the temporary file. The ".zip" extension is added here and is
                ' not stored in AR_DAT.
                zip.AddFile(TMP_DAT)
                zip.Save(AR_DAT & ".zip")
            End Using
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Packen der Temporärdatei: " & TMP_DAT)
            PutItemID(ASKText, "T1", "Archivdatei: " & AR_DAT)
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
            ASK()
            ' A packing failure does not stop the cleanup below; only DollarStatus records it.
            DollarStatus = -1
        End Try
        Cursor.Current = Cursors.Arrow
        L_PB_ANZ("AUS", 0)
        Try
            ' The temporary file is removed whether zipping succeeded or failed.
            sw.Dispose()
            If fiTMP_DAT.Exists Then
                fiTMP_DAT.Delete()
            End If
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Löschen der Temporärdatei: " & TMP_DAT)
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Hinweis:")
            PutItemID(ASKText, "T3", "Löschen Sie dieses Verzeichnis im Explorer und versuchen Sie es dann erneut!")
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
            ' If the temporary file cannot be removed, the form is closed after the message.
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Appends every KABPOA row of the project to the open writer sw, one line per row, in NUMMER
    ''' order. It must therefore run while L_ARCHIV has sw open.
    ''' </summary>
    Private Sub L_ARCHIV_KABPOA()

        ' When kabpoa_fehlt is set, the table is skipped without any status message.
        If kabpoa_fehlt Then Exit Sub

        iBS_SetStatusText("Archivierung Positionsarten aktiv...")
        Refresh()

        Using cmd As New Odbc.OdbcCommand
            Try
                cmd.Connection = cnnPGMKAIBS
                cmd.CommandText = "SELECT * FROM KABPOA WHERE " & _
                                        "FIRMA = ? AND " & _
                                        "PROJEKT = ? " & _
                                        "ORDER BY NUMMER"
                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PRO_NR
                cmd.CommandType = CommandType.Text
                daKABPOA.SelectCommand = cmd
                daKABPOA.Fill(dtKABPOA)
                ' With no rows nothing is written. Leaving here still disposes the command through
                ' Using.
                If dtKABPOA.Rows.Count = 0 Then Exit Sub
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim F As New Fehlermeldung(st, ex)
            End Try
        End Using

        For m As Integer = 0 To dtKABPOA.Rows.Count - 1
            ' liste is cleared for each row so every row produces its own line.
            liste = ""
            For Each spalte_ As DataColumn In dtKABPOA.Columns
                Try
                    spalte = spalte_.ToString.ToUpper
                    If spalte = "FIRMA" Then
                        ' IBS_POA:FIRMA marks the line as a KABPOA record, in the same way
                        ' IBS_PRO:FIRMA marks the header.
                        PutItemID(liste, "IBS_POA:FIRMA", iBSStr(dtKABPOA.Rows(m)(spalte_)).Trim)
                    Else
                        satz = iBSStr(dtKABPOA.Rows(m)(spalte_)).Trim.Replace(Chr(13) & Chr(10), "|")
                        PutItemID(liste, spalte & "", satz)
                    End If
                Catch ex As Exception
                End Try
            Next spalte_
            sw.WriteLine(liste)
        Next m

    End Sub

End Class
