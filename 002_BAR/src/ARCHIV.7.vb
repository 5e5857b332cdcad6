' Writes a project's FIBUCH bookings into an archive as one "IBS_FIB" line each, and restores a
' project from a zipped archive. L_REARCHIV extracts the zip named by PRO_NR into TMP_DAT and
' reads one extracted text file. It cuts that text into blocks that each start with a 7-character
' "IBS_" tag and passes every block to L_REARCHIV_X, which sends it to the restore routine for
' that tag. The routines share class state: sw, dtKABPRO and GewerkeNummer on the archive side,
' and DollarStatus, Satzart_Alt, dtPROTO and AnzahlHinweise on the restore side. DollarStatus is
' how a restore routine can stop the rest of the run.
Imports System.Text
Imports System.IO
Imports Ionic.Zip
Imports System.IO.File
Imports GL

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinProgressBar

Partial Friend Class ARCHIV
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Variablen-Deklarationen"

#End Region


#Region "Subs"


#Region "Archivierung: FIBUCH"

    ''' <summary>
    ''' Appends the bookings that belong to the project in the first row of dtKABPRO to the open
    ''' writer sw. Each booking becomes one line, so L_REARCHIV finds its "IBS_FIB" tag at the start
    ''' of a line.
    ''' </summary>
    Private Sub L_ARCHIV_FIBUCH()

        ' There is no archive output unless the project row has both a nonzero KOSTENSTELLE and a
        ' nonzero KDNR. A GewerkeNummer of 0 is queried as trade 1.
        If iBSInt(dtKABPRO.Rows(0)("KOSTENSTELLE")) = 0 Then Exit Sub
        If iBSInt(dtKABPRO.Rows(0)("KDNR")) = 0 Then Exit Sub
        If GewerkeNummer = 0 Then GewerkeNummer = 1

        Dim cmd As New odbc.OdbcCommand()

        Try

            Try
                With cmd
                    .Connection = cnnPGMDBIBS
                    ' ODBC binds "?" placeholders by position, not by name, so the Parameters.Add
                    ' calls below must stay in the same order as the placeholders.
                    .CommandText = "SELECT * FROM FIBUCH " &
                                   " WHERE FIRMA = ? AND " &
                                         "KOSTENSTELLE = ? AND " &
                                         "KTO = ? AND " &
                                         "GEWERK = ? AND " &
                                         "SA IN ('D','DA') AND " &
                                         "KZ_ANZV_E != 'T' AND " &
                                         "ANF_NR > ? " &
                                   "ORDER BY ANF_NR ASC, ANZ_NR ASC"
                    .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
                    .Parameters.Add("KOSTENSTELLE", Odbc.OdbcType.Int).Value = iBSInt(dtKABPRO.Rows(0)("KOSTENSTELLE"))
                    .Parameters.Add("KTO", Odbc.OdbcType.Int).Value = iBSInt(dtKABPRO.Rows(0)("KDNR"))
                    .Parameters.Add("GEWERK", Odbc.OdbcType.Int).Value = GewerkeNummer
                    ' ANF_NR > 0 drops bookings that have no request number. The ORDER BY keeps
                    ' the archived lines in request and then ANZ_NR order.
                    .Parameters.Add("ANF_NR", Odbc.OdbcType.Int).Value = 0

                    .CommandType = CommandType.Text
                    daFIBUCH.SelectCommand = cmd
                    ' The table is replaced before Fill, so a failed query, whose exception is
                    ' swallowed, leaves an empty table and the loop below writes nothing.
                    dtFIBUCH = New DataTable
                    daFIBUCH.Fill(dtFIBUCH)
                    ' Leaving here still runs the Finally block, so the command is disposed on
                    ' every path.
                    If dtFIBUCH.Rows.Count = 0 Then Exit Sub
                End With
            Catch ex As Exception
            End Try

        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

        ' Every line starts again at "IBS_FIB" and gets one item for each column, keyed by the
        ' upper-case column name and holding the trimmed value. A column that throws is skipped
        ' and the rest of the row is still written.
        For ziz As Integer = 0 To dtFIBUCH.Rows.Count - 1
            liste = "IBS_FIB"
            For Each clm As DataColumn In dtFIBUCH.Columns
                Try
                    spalte = clm.ToString.ToUpper
                    satz = iBSStr(dtFIBUCH.Rows(ziz)(clm)).Trim
                    PutItemID(liste, spalte, satz)
                Catch ex As Exception
                End Try
            Next
            sw.WriteLine(liste)
        Next

    End Sub

#End Region

#Region "Rearchivierung"

    ''' <summary>
    ''' Restores the archive named by PRO_NR through the temporary location TMP_DAT. It stops early,
    ''' with a dialog, when cleanup fails or no extracted file is found.
    ''' </summary>
    Private Sub L_REARCHIV()

        ' A plain file at the TMP_DAT path would block the extraction directory. If it cannot be
        ' deleted, the user is told and the form closes.
        Dim fiTMP As New System.IO.FileInfo(TMP_DAT)
        Try
            If fiTMP.Exists Then fiTMP.Delete()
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
            Me.Close()
            Exit Sub
        End Try

        Me.iBS_SetStatusText("Entpacken aktiv...")
        Me.Refresh()

        ' An old extraction is removed first, so a file left from an earlier run cannot be picked
        ' up by the search below.
        If System.IO.Directory.Exists(TMP_DAT) Then
            Try
                System.IO.Directory.Delete(TMP_DAT, True)
            Catch ex As Exception
                Dim st As New System.Diagnostics.StackTrace
                Dim ErrorMessage As New Fehlermeldung(st, ex, False)
                Exit Sub
            End Try
        End If

        Me.iBS_SetStatusText("Dateien entpacken aktiv...")
        Me.Refresh()

        Using Zip As ZipFile = ZipFile.Read(PRO_NR)
            Dim entry As ZipEntry
            For Each entry In Zip

                ' Entries whose path would resolve outside TMP_DAT, such as "..\x.txt" or an
                ' absolute path, are skipped rather than extracted.
                If Not L_LIEGT_IM_VERZEICHNIS(TMP_DAT, entry.FileName) Then Continue For
                entry.Extract(TMP_DAT, ExtractExistingFileAction.OverwriteSilently)

            Next
        End Using

        Me.iBS_SetStatusText("Suchen nach den entpackten Dateien aktiv...")
        Me.Refresh()

        Dim fs As FileSearcher
        fs = New FileSearcher("*.*")

        Dim tmp_file As String = ""

        ' The loop keeps only the last file found, so an archive is expected to hold a single data
        ' file.
        fs.Search(TMP_DAT, True)
        For Each fi As FileInfo In fs.Matches
            tmp_file = fi.FullName
        Next

        If tmp_file = "" Then
            Me.iBS_SetStatusText("Verzeichnis rekursiv durchsuchen aktiv...")
            Me.Refresh()

            ' The fallback searches TMP_DAT again, this time with the current user name as the
            ' file pattern.
            Dim tmp_file1 As FileSearcher
            tmp_file1 = New FileSearcher(AppVar.BENUTZER)

            Dim file_tmp1 As String = ""

            tmp_file1.Search(TMP_DAT, True)
            For Each fi As FileInfo In tmp_file1.Matches
                file_tmp1 = fi.FullName
            Next

            If file_tmp1 = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Archivdatei in '" & TMP_DAT & "' nicht gefunden!")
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
            Else
                tmp_file = file_tmp1
            End If
        End If


        Me.iBS_SetStatusText("Archivdatei einlesen aktiv ")
        Me.Refresh()

        ' Encoding.Default is the system ANSI code page, so the archive must have been written
        ' with that same code page for umlauts to survive.
        Dim sr As New System.IO.StreamReader(tmp_file, System.Text.Encoding.Default)
        Dim alles As String = sr.ReadToEnd()
        sr.Close()

        DollarStatus = 0

        Me.iBS_SetStatusText("Rearchivierung aktiv ")
        Me.Refresh()

        L_PB_ANZ("EIN", 25)

        ' The notes table and its counter start empty on every run. Whatever they hold at the end
        ' is copied to dtRA710 below.
        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("TEXT", GetType(System.String))
        AnzahlHinweise = 0

        Dim i As Integer = alles.IndexOf("IBS_PRO")
        Dim sa As Integer = 0
        Dim le As Integer = alles.Length
        Dim sb, sc As String
        Dim sd As Boolean = False

        ' Split the text into blocks at each "IBS_" marker that starts a line, not at one inside a
        ' value or column name (IBS_ZBV01 in a booking). A block is the 7-character tag plus
        ' everything up to the next marker. Text before the first "IBS_PRO" is ignored. If
        ' "IBS_PRO" is missing, i is -1, the first Substring throws and nothing is restored.
        Do While i < le

            ' While a block is open, every character is appended to sb before the marker test. At
            ' a new marker, sb therefore already ends with the line break and the "I" of "IBS_".
            If sd = True Then sb = sb + alles.Substring(i, 1)

            Try
                If alles.Substring(i, 4) = "IBS_" AndAlso (i = 0 OrElse alles.Substring(i - 1, 1) = vbLf) Then
                    If sd = True Then
                        sa = sb.Length
                        ' Cutting 3 characters removes the line break and that "I". For example,
                        ' "IBS_FIBabc" plus CR, LF and "I" is 13 characters, and keeping 10 leaves
                        ' "IBS_FIBabc".
                        sb = sb.Substring(0, sa - 3)
                        L_REARCHIV_X(sc, sb)
                        ' A negative DollarStatus from L_REARCHIV_X stops the restore at once.
                        ' TMP_DAT is then left in place and is removed at the start of the next
                        ' run.
                        If DollarStatus < 0 Then Exit Sub
                        sc = alles.Substring(i, 7)
                        sb = sc
                        sd = True
                        ' Together with the i += 1 below, this moves i past all 7 tag characters,
                        ' which are already in sb through sc.
                        i += 6
                    Else
                        sc = alles.Substring(i, 7)
                        sb = sc
                        sd = True
                        i += 6
                    End If
                End If
                i += 1
            Catch ex As Exception
                ' Substring(i, 4) throws once fewer than 4 characters remain, which ends the scan.
                ' The character at le - 3 has already been appended, but the last two characters,
                ' normally the final line break, are not.
                Exit Do
            End Try

        Loop

        ' The last block has no following marker, so it is passed on here without the 3-character
        ' trim.
        If sb <> "" Then L_REARCHIV_X(sc, sb)

        Try
            ' Removing the extraction directory after a successful parse is required. If that
            ' fails, the user is told and the form closes before the notes are transferred.
            System.IO.Directory.Delete(TMP_DAT, True)
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Löschen des Temporärverzeichnisses: " & TMP_DAT)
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
            Me.Close()
            Exit Sub
        End Try

        If ADDIDENT > 0 Then
            L_ADDI()
        End If

        ' Only when notes were counted are the dtPROTO texts appended to dtRA710 and the count
        ' added to H_RA710.
        If AnzahlHinweise = 0 Then Exit Sub
        H_RA710 += AnzahlHinweise
        For Each pro_x As DataRow In dtPROTO.Rows
            drRA710 = dtRA710.NewRow
            drRA710("TEXT") = pro_x("TEXT")
            dtRA710.Rows.Add(drRA710)
        Next

    End Sub

    ''' <summary>
    ''' Returns True only when name, combined with basis, resolves to a path inside basis. An empty
    ''' basis means the current directory, and any path error gives False, so the entry is skipped.
    ''' </summary>
    Private Function L_LIEGT_IM_VERZEICHNIS(ByVal basis As String, ByVal name As String) As Boolean
        Try
            Dim basisVerz As String = If(String.IsNullOrEmpty(basis), ".", basis)
            ' The base gets exactly one trailing separator, so a sibling such as "C:\tmp2\x"
            ' cannot pass the prefix test for base "C:\tmp". The base directory itself also fails
            ' the test.
            Dim basisPfad As String = Path.GetFullPath(basisVerz).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
            Dim zielPfad As String = Path.GetFullPath(Path.Combine(basisVerz, name))
            Return zielPfad.StartsWith(basisPfad, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Receives a 7-character tag in _sw and the block text in _sa. It updates the status only when
    ''' the tag differs from the previous block, then calls the restore routine for the tag. An
    ''' unknown tag is silently ignored.
    ''' </summary>
    Private Sub L_REARCHIV_X(ByRef _sw As String, ByRef _sa As String)

        ' UPB takes one step for each change of tag, including tags without a status text below,
        ' which keep the previous text.
        If _sw <> Satzart_Alt Then
            Satzart_Alt = _sw
            UPB.PerformStep()
            If _sw.Substring(0, 7) = "IBS_PRO" Then
                Me.iBS_SetStatusText("Rearchivierung 'Projektdaten' aktiv...")
            ElseIf _sw.Substring(0, 7) = "IBS_POA" Then
                Me.iBS_SetStatusText("Rearchivierung 'Positionsarten' aktiv...")
            ElseIf _sw.Substring(0, 7) = "IBS_KOA" Then
                Me.iBS_SetStatusText("Rearchivierung 'Kostenarten' aktiv...")
            ElseIf _sw.Substring(0, 7) = "IBS_KTR" Then
                Me.iBS_SetStatusText("Rearchivierung 'Kostenträger' aktiv...")
            ElseIf _sw.Substring(0, 7) = "IBS_ULV" Then
                Me.iBS_SetStatusText("Rearchivierung 'Umlageverfahren' aktiv...")
            ElseIf _sw.Substring(0, 7) = "IBS_POS" Then
                Me.iBS_SetStatusText("Rearchivierung 'Positionen' aktiv...")
            ElseIf _sw.Substring(0, 6) = "IBS_TL" Then
                Me.iBS_SetStatusText("Rearchivierung 'Teilleistungen' aktiv...")
            ElseIf _sw.Substring(0, 7) = "IBS_EKT" Then
                Me.iBS_SetStatusText("Rearchivierung 'Einzelkosten' aktiv...")
            ElseIf _sw.Substring(0, 7) = "IBS_MEK" Then
                Me.iBS_SetStatusText("Rearchivierung 'Aufmaßblattkopf' aktiv...")
            ElseIf _sw.Substring(0, 7) = "IBS_MED" Then
                Me.iBS_SetStatusText("Rearchivierung 'Aufmaße' aktiv...")
            ElseIf _sw.Substring(0, 7) = "IBS_AUS" Then
                Me.iBS_SetStatusText("Rearchivierung 'Ausschreibungen' aktiv...")
            ElseIf _sw.Substring(0, 7) = "IBS_GOZ" Then
                Me.iBS_SetStatusText("Rearchivierung 'Gewerkepositionen' aktiv...")
            ElseIf _sw.Substring(0, 7) = "IBS_BIE" Then
                Me.iBS_SetStatusText("Rearchivierung 'Bieter' aktiv...")
            End If
            Me.Refresh()
        End If

        If _sw = "IBS_PRO" Then
            L_REARCHIV_KABPRO(_sa)
            ' A result of 2 from the project-header restore is turned into -1, which makes
            ' L_REARCHIV stop before any further block is processed.
            If DollarStatus = 2 Then
                DollarStatus = -1
                Exit Sub
            End If

        ElseIf _sw = "IBS_PRA" Then
            L_REARCHIV_KABPRA(_sa)

        ElseIf _sw = "IBS_PRB" Then
            L_REARCHIV_KABPRB(_sa)

        ElseIf _sw = "IBS_PRI" Then
            L_REARCHIV_KABPRI(_sa)

        ElseIf _sw = "IBS_PRN" Then
            L_REARCHIV_KABPRN(_sa)

        ElseIf _sw = "IBS_PRT" Then
            L_REARCHIV_KABPRT(_sa)

        ElseIf _sw = "IBS_PRZ" Then
            L_REARCHIV_KABPRZ(_sa)

        ElseIf _sw = "IBS_POA" Then
            L_REARCHIV_KABPOA(_sa)

        ElseIf _sw = "IBS_KOA" Then
            L_REARCHIV_KABKOA(_sa)

        ElseIf _sw = "IBS_KTR" Then
            L_REARCHIV_KABKTR(_sa)

        ElseIf _sw = "IBS_ULV" Then
            L_REARCHIV_KABULV(_sa)

        ElseIf _sw = "IBS_POS" Then
            L_REARCHIV_KABPOS(_sa)

        ElseIf _sw = "IBS_OPO" Then
            L_REARCHIV_OKABPOS(_sa)

        ElseIf _sw = "IBS_PON" Then
            L_REARCHIV_KABPON(_sa)

        ElseIf _sw = "IBS_POT" Then
            L_REARCHIV_KABPOT(_sa)

        ElseIf _sw = "IBS_POV" Then
            L_REARCHIV_KABPOV(_sa)

        ElseIf _sw = "IBS_TL " Then
            L_REARCHIV_KABTL(_sa)

        ElseIf _sw = "IBS_EKT" Then
            L_REARCHIV_KABEKT(_sa)

        ElseIf _sw = "IBS_MEK" Then
            L_REARCHIV_KABMEK(_sa)

        ElseIf _sw = "IBS_MET" Then
            L_REARCHIV_KABMET(_sa)

        ElseIf _sw = "IBS_MED" Then
            L_REARCHIV_KABMED(_sa)

        ElseIf _sw = "IBS_ME4" Then
            L_REARCHIV_KABME4(_sa)

        ElseIf _sw = "IBS_KTM" Then
            L_REARCHIV_KABKTM(_sa)

        ElseIf _sw = "IBS_AUS" Then
            L_REARCHIV_KABAUS(_sa)

        ElseIf _sw = "IBS_GOZ" Then
            L_REARCHIV_KABGOZ(_sa)

        ElseIf _sw = "IBS_BIE" Then
            L_REARCHIV_KABBIE(_sa)

        ElseIf _sw = "IBS_FIB" Then
            L_REARCHIV_FIBUCH(_sa)


        End If

    End Sub


#End Region


#End Region

End Class
