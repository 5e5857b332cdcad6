' Counts the source lines of the Visual Basic files in nine fixed folders under C:\DOTNET\BAR\BAR
' and shows the results on this form. It also sends two clicks to L_FTP_DOTNET. The counting
' handler reads the folders in a fixed order (ALF, AUS, DAT, DB, KAL, LVS, MAS, STA, TOOLS) and
' repeats the same read-and-count block for each one. Its counters cnt_src and cnt_file carry over
' from folder to folder, so the numbering and the totals run across the whole scan. Each file adds
' one entry to TEXT_ANZ, UPB steps forward as the folders are done, and the final figures go into
' ASKText for ASK to show.
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Public Class FTP999
    Inherits iBSForm

    ''' <summary>
    ''' Runs synchronously on the click, so the form stays busy until every folder has been read.
    ''' The Me.Refresh calls after each entry are what let TEXT_ANZ repaint while the scan is
    ''' running.
    ''' </summary>
    Private Sub tsm_QCZ_Click(sender As Object, e As EventArgs) Handles tsm_QCZ.Click
        ' The 9 passed here matches the number of UPB.PerformStep calls in this handler: one right
        ' below, then one after each of the first eight folders, and none after TOOLS.
        L_PB_ANZ("EIN", 9)
        UPB.PerformStep()

        Dim dta_read() As String
        ' GetFiles returns full paths from the top level of the folder only, so .vb files in
        ' subfolders are not counted.
        dta_read = System.IO.Directory.GetFiles("C:\DOTNET\BAR\BAR\ALF", "*.vb")
        Dim lline As String
        lline = ""
        ' cnt_line is reset for each file. cnt_file is the running line total over all files, and
        ' cnt_src numbers the files that are counted; neither of these two is reset between
        ' folders.
        Dim cnt_file As Integer
        Dim cnt_line As Integer
        cnt_line = 0
        cnt_file = 0
        Dim cnt_src As Integer
        cnt_src = 0
        For i As Integer = 0 To dta_read.Length - 1
            ' Lowercasing first makes this skip case-insensitive, so a file such as
            ' Form1.Designer.vb is left out. The test looks at the whole path, so a folder name
            ' containing designer would skip every file inside it.
            If dta_read(i).ToLower.IndexOf("designer") >= 0 Then
                Continue For
            End If
            cnt_src += 1
            cnt_line = 0
            Try
                ' Using closes the reader even when a read throws and control passes to Catch.
                Using sr = New System.IO.StreamReader(dta_read(i))
                    ' The first ReadLine primes the loop, and each pass reads the next line before
                    ' counting, so the count equals the number of lines. A three-line file counts
                    ' 1, 2, 3 and stops when the fourth read returns Nothing; an empty file stays
                    ' at 0.
                    lline = sr.ReadLine()
                    While lline IsNot Nothing
                        lline = sr.ReadLine()
                        cnt_line += 1
                        cnt_file += 1
                    End While
                End Using
            Catch ex As Exception
                ' If a file cannot be opened or read, its path is shown and the whole handler is
                ' left. The remaining files and folders, the closing L_PB_ANZ call and the totals
                ' dialog are then skipped, while entries already added stay in TEXT_ANZ.
                MessageBox.Show("Fehler beim Lesen der Datei: " & dta_read(i), "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Exit Sub
            End Try
            ' Only this first folder checks for an empty TEXT_ANZ, so the first entry gets no
            ' leading line break. Text already in the field is kept, and the new entries are
            ' appended after it.
            If TEXT_ANZ.Value = "" Then
                ' Each entry gives the number, folder tag, path, this file's line count and the
                ' running total. For example, files of 120 and 80 lines give 001. ALF:
                ' ...-->120-->120 and 002. ALF: ...-->80-->200.
                TEXT_ANZ.Value = cnt_src.ToString("000") & ". ALF: " & dta_read(i) & "-->" & cnt_line & "-->" & cnt_file
                Me.Refresh()
            Else
                TEXT_ANZ.Value = TEXT_ANZ.Value & Chr(13) & Chr(10) & cnt_src.ToString("000") & ". ALF: " & _
                                                       dta_read(i) & "-->" & cnt_line & "-->" & cnt_file
                Me.Refresh()
            End If
        Next i
        ' Together with the line break each later entry puts in front of itself, this leaves one
        ' blank line between folder groups.
        TEXT_ANZ.Value = TEXT_ANZ.Value & Chr(13) & Chr(10)
        Me.Refresh()
        UPB.PerformStep()
        '>
        dta_read = System.IO.Directory.GetFiles("C:\DOTNET\BAR\BAR\AUS", "*.vb")
        ' Same block as for ALF, with AUS as the tag. The text is never empty at this point
        ' because of the break added above, so every entry simply starts with a line break.
        For i As Integer = 0 To dta_read.Length - 1
            If dta_read(i).ToLower.IndexOf("designer") >= 0 Then
                Continue For
            End If
            cnt_src += 1
            cnt_line = 0
            Try
                Using sr = New System.IO.StreamReader(dta_read(i))
                    lline = sr.ReadLine()
                    While lline IsNot Nothing
                        lline = sr.ReadLine()
                        cnt_line += 1
                        cnt_file += 1
                    End While
                End Using
            Catch ex As Exception
                MessageBox.Show("Fehler beim Lesen der Datei: " & dta_read(i), "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Exit Sub
            End Try
            TEXT_ANZ.Value = TEXT_ANZ.Value & Chr(13) & Chr(10) & cnt_src.ToString("000") & ". AUS: " & _
                                                   dta_read(i) & "-->" & cnt_line & "-->" & cnt_file
            Me.Refresh()
        Next i
        TEXT_ANZ.Value = TEXT_ANZ.Value & Chr(13) & Chr(10)
        Me.Refresh()
        UPB.PerformStep()
        '>
        dta_read = System.IO.Directory.GetFiles("C:\DOTNET\BAR\BAR\DAT", "*.vb")
        For i As Integer = 0 To dta_read.Length - 1
            If dta_read(i).ToLower.IndexOf("designer") >= 0 Then
                Continue For
            End If
            cnt_src += 1
            cnt_line = 0
            Try
                Using sr = New System.IO.StreamReader(dta_read(i))
                    lline = sr.ReadLine()
                    While lline IsNot Nothing
                        lline = sr.ReadLine()
                        cnt_line += 1
                        cnt_file += 1
                    End While
                End Using
            Catch ex As Exception
                MessageBox.Show("Fehler beim Lesen der Datei: " & dta_read(i), "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Exit Sub
            End Try
            TEXT_ANZ.Value = TEXT_ANZ.Value & Chr(13) & Chr(10) & cnt_src.ToString("000") & ". DAT: " & _
                                                       dta_read(i) & "-->" & cnt_line & "-->" & cnt_file
            Me.Refresh()
        Next i
        TEXT_ANZ.Value = TEXT_ANZ.Value & Chr(13) & Chr(10)
        Me.Refresh()
        UPB.PerformStep()
        '>
        dta_read = System.IO.Directory.GetFiles("C:\DOTNET\BAR\BAR\DB", "*.vb")
        For i As Integer = 0 To dta_read.Length - 1
            If dta_read(i).ToLower.IndexOf("designer") >= 0 Then
                Continue For
            End If
            cnt_src += 1
            cnt_line = 0
            Try
                Using sr = New System.IO.StreamReader(dta_read(i))
                    lline = sr.ReadLine()
                    While lline IsNot Nothing
                        lline = sr.ReadLine()
                        cnt_line += 1
                        cnt_file += 1
                    End While
                End Using
            Catch ex As Exception
                MessageBox.Show("Fehler beim Lesen der Datei: " & dta_read(i), "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Exit Sub
            End Try
            ' The extra space in the DB tag lines it up with the three-letter tags of the other
            ' folders.
            TEXT_ANZ.Value = TEXT_ANZ.Value & Chr(13) & Chr(10) & cnt_src.ToString("000") & ". DB : " & _
                                                       dta_read(i) & "-->" & cnt_line & "-->" & cnt_file
            Me.Refresh()
        Next i
        TEXT_ANZ.Value = TEXT_ANZ.Value & Chr(13) & Chr(10)
        Me.Refresh()
        UPB.PerformStep()
        '>
        dta_read = System.IO.Directory.GetFiles("C:\DOTNET\BAR\BAR\KAL", "*.vb")
        For i As Integer = 0 To dta_read.Length - 1
            If dta_read(i).ToLower.IndexOf("designer") >= 0 Then
                Continue For
            End If
            cnt_src += 1
            cnt_line = 0
            Try
                Using sr = New System.IO.StreamReader(dta_read(i))
                    lline = sr.ReadLine()
                    While lline IsNot Nothing
                        lline = sr.ReadLine()
                        cnt_line += 1
                        cnt_file += 1
                    End While
                End Using
            Catch ex As Exception
                MessageBox.Show("Fehler beim Lesen der Datei: " & dta_read(i), "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Exit Sub
            End Try
            TEXT_ANZ.Value = TEXT_ANZ.Value & Chr(13) & Chr(10) & cnt_src.ToString("000") & ". KAL: " & _
                                                       dta_read(i) & "-->" & cnt_line & "-->" & cnt_file
            Me.Refresh()
        Next i
        TEXT_ANZ.Value = TEXT_ANZ.Value & Chr(13) & Chr(10)
        Me.Refresh()
        UPB.PerformStep()
        '>
        dta_read = System.IO.Directory.GetFiles("C:\DOTNET\BAR\BAR\LVS", "*.vb")
        For i As Integer = 0 To dta_read.Length - 1
            If dta_read(i).ToLower.IndexOf("designer") >= 0 Then
                Continue For
            End If
            cnt_src += 1
            cnt_line = 0
            Try
                Using sr = New System.IO.StreamReader(dta_read(i))
                    lline = sr.ReadLine()
                    While lline IsNot Nothing
                        lline = sr.ReadLine()
                        cnt_line += 1
                        cnt_file += 1
                    End While
                End Using
            Catch ex As Exception
                MessageBox.Show("Fehler beim Lesen der Datei: " & dta_read(i), "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Exit Sub
            End Try
            TEXT_ANZ.Value = TEXT_ANZ.Value & Chr(13) & Chr(10) & cnt_src.ToString("000") & ". LVS: " & _
                                                       dta_read(i) & "-->" & cnt_line & "-->" & cnt_file
            Me.Refresh()
        Next i
        TEXT_ANZ.Value = TEXT_ANZ.Value & Chr(13) & Chr(10)
        Me.Refresh()
        UPB.PerformStep()
        '>
        dta_read = System.IO.Directory.GetFiles("C:\DOTNET\BAR\BAR\MAS", "*.vb")
        For i As Integer = 0 To dta_read.Length - 1
            If dta_read(i).ToLower.IndexOf("designer") >= 0 Then
                Continue For
            End If
            cnt_src += 1
            cnt_line = 0
            Try
                Using sr = New System.IO.StreamReader(dta_read(i))
                    lline = sr.ReadLine()
                    While lline IsNot Nothing
                        lline = sr.ReadLine()
                        cnt_line += 1
                        cnt_file += 1
                    End While
                End Using
            Catch ex As Exception
                MessageBox.Show("Fehler beim Lesen der Datei: " & dta_read(i), "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Exit Sub
            End Try
            TEXT_ANZ.Value = TEXT_ANZ.Value & Chr(13) & Chr(10) & cnt_src.ToString("000") & ". MAS: " & _
                                                       dta_read(i) & "-->" & cnt_line & "-->" & cnt_file
            Me.Refresh()
        Next i
        TEXT_ANZ.Value = TEXT_ANZ.Value & Chr(13) & Chr(10)
        Me.Refresh()
        UPB.PerformStep()
        '>
        dta_read = System.IO.Directory.GetFiles("C:\DOTNET\BAR\BAR\STA", "*.vb")
        For i As Integer = 0 To dta_read.Length - 1
            If dta_read(i).ToLower.IndexOf("designer") >= 0 Then
                Continue For
            End If
            cnt_src += 1
            cnt_line = 0
            Try
                Using sr = New System.IO.StreamReader(dta_read(i))
                    lline = sr.ReadLine()
                    While lline IsNot Nothing
                        lline = sr.ReadLine()
                        cnt_line += 1
                        cnt_file += 1
                    End While
                End Using
            Catch ex As Exception
                MessageBox.Show("Fehler beim Lesen der Datei: " & dta_read(i), "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Exit Sub
            End Try
            TEXT_ANZ.Value = TEXT_ANZ.Value & Chr(13) & Chr(10) & cnt_src.ToString("000") & ". STA: " & _
                                                       dta_read(i) & "-->" & cnt_line & "-->" & cnt_file
            Me.Refresh()
        Next i
        TEXT_ANZ.Value = TEXT_ANZ.Value & Chr(13) & Chr(10)
        Me.Refresh()
        UPB.PerformStep()
        '>
        dta_read = System.IO.Directory.GetFiles("C:\DOTNET\BAR\BAR\TOOLS", "*.vb")
        For i As Integer = 0 To dta_read.Length - 1
            ' TOOLS has extra exclusions. Unlike the designer check, these matches are
            ' case-sensitive and test the full path, so only names with exactly this casing are
            ' skipped.
            If dta_read(i).ToLower.IndexOf("designer") >= 0 Then Continue For
            If dta_read(i).IndexOf("Cls_ibs_global") >= 0 Then Continue For
            If dta_read(i).IndexOf("DRLLVorlage") >= 0 Then Continue For
            If dta_read(i).IndexOf("rechenfunctionen") >= 0 Then Continue For
            If dta_read(i).IndexOf("rechnen") >= 0 Then Continue For

            cnt_src += 1
            cnt_line = 0
            Try
                Using sr = New System.IO.StreamReader(dta_read(i))
                    lline = sr.ReadLine()
                    While lline IsNot Nothing
                        lline = sr.ReadLine()
                        cnt_line += 1
                        cnt_file += 1
                    End While
                End Using
            Catch ex As Exception
                MessageBox.Show("Fehler beim Lesen der Datei: " & dta_read(i), "", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Exit Sub
            End Try
            ' No UPB step follows this last folder, because the nine steps announced at the start
            ' are already used up by the first call and the eight earlier folders.
            TEXT_ANZ.Value = TEXT_ANZ.Value & Chr(13) & Chr(10) & cnt_src.ToString("000") & ". TOOLS: " & _
                                                   dta_read(i) & "-->" & cnt_line & "-->" & cnt_file
            Me.Refresh()
        Next i
        '>
        L_PB_ANZ("AUS", 0)
        ' ASKText is rebuilt from empty so that no item from an earlier dialog carries over. Only
        ' T0 gets text: the number of programs counted and their total number of source lines.
        ASKText = ""
        PutItemID(ASKText, "T0", "'" & cnt_src & "' Programme mit insgesamt '" & cnt_file & "' QuellCodeZeilen!")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        ' B0 carries the single button caption OK, and every other button item is blanked.
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        ASK()
    End Sub

    ''' <summary>
    ''' The menu item and the toolbar button below make the same L_FTP_DOTNET call with J, so a
    ''' change to that call has to be made in both handlers.
    ''' </summary>
    Private Sub tsm_FTP_DOTNET_Click(sender As Object, e As EventArgs) Handles tsm_FTP_DOTNET.Click
        L_FTP_DOTNET("J")
    End Sub

    Private Sub tsb_FTP_DOTNET_Click(sender As Object, e As EventArgs) Handles tsb_FTP_DOTNET.Click
        L_FTP_DOTNET("J")
    End Sub

End Class 'FTP999
