' Builds a two-level list of groups and their subgroups from the database, binds it to the grid
' DRANZ and then exports it to PDF, Excel or both in the temp directory and opens the result.
' Groups come from GLADTEXT rows with NR 1, and each group's subgroups come from GLADKLW rows
' whose NR_GLADTEXT equals the group's LFDNR. They are collected into the tables OGANZ and UGANZ,
' which a DataRelation links on I__ so the grid shows subgroups under their group. Every user
' message follows the same order: reset ASKText, fill it with PutItemID, set DollarStatus to 0,
' then call ASK. Form-level fields such as DRANZ_AUSGABE, DRANZ_MERKER, dtGLADTEXT, dtGLADKLW and
' nichts_machen are shared with the rest of the form.
Imports GL

Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Die Prozedur muss zum umschalten auf das normale Datagrid vorbereiten!
    Private Sub tsm_AD_GRU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_AD_GRU.Click
        'jetzt wird die Ausgabematrix aufgebaut!
        DRANZ_MERKER = False
        ' Marks the grid content as the group view ("GRU") for the rest of the form.
        DRANZ_AUSGABE = "GRU"

        ' A fresh DataSet is built on every click, so earlier grid content is replaced rather than
        ' extended.
        Dim dsDRANZ As New DataSet
        ' OGANZ holds one row per group, and its I__ is the key that the subgroup rows refer to.
        Dim dtOGANZ As New DataTable
        dtOGANZ.TableName = "OGANZ"
        dtOGANZ.Columns.Add("I__", GetType(Integer))
        dtOGANZ.Columns.Add("BEZ", GetType(String))
        dsDRANZ.Tables.Add(dtOGANZ)
        ' UGANZ holds one row per subgroup, and its I__ repeats the I__ of its parent group row.
        Dim dtUGANZ As New DataTable
        dtUGANZ.TableName = "UGANZ"
        dtUGANZ.Columns.Add("I__", GetType(Integer))
        dtUGANZ.Columns.Add("BEZ", GetType(String))
        dsDRANZ.Tables.Add(dtUGANZ)

        'lesen der Gruppierungen ...
        Dim odbcCMD As New Odbc.OdbcCommand
        Try
            odbcCMD.Parameters.Clear()
            odbcCMD.Connection = cnnPGMDBIBS
            ' Only GLADTEXT rows with NR 1 are read, sorted by their BEZ text, so the grid lists
            ' groups alphabetically.
            odbcCMD.CommandText = "SELECT * FROM GLADTEXT WHERE NR = ?" & _
                                  " ORDER BY BEZ"
            odbcCMD.Parameters.Add("NR", Odbc.OdbcType.Int).Value = CInt(1)
            odbcCMD.CommandType = CommandType.Text
            ' dtGLADTEXT is a form-level table, so it is cleared first to keep rows from an
            ' earlier call out of this result.
            dtGLADTEXT.Clear()
            daGLADTEXT.SelectCommand = odbcCMD
            daGLADTEXT.Fill(dtGLADTEXT)
            ' With no groups there is nothing to show, so the user gets a message and the grid is
            ' left unchanged.
            If dtGLADTEXT.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Es sind keine 'Ober'gruppen vorhanden!") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()
                Exit Sub
            End If
        Catch ex As Exception
            ' A failure while reading the groups is reported and ends the sub.
            Dim myST As New StackTrace()
            Dim myFM As New Fehlermeldung(myST, ex, False)
            Exit Sub
        Finally
            ' The command is disposed whether the read succeeded, found nothing or failed.
            If Not odbcCMD Is Nothing Then odbcCMD.Dispose()
        End Try
        'Ausgabe der Gruppierung
        L_PB_ANZ("EIN", dtGLADTEXT.Rows.Count)
        ' OGANZ_Index is a running number starting at 1, independent of LFDNR, and it only has to
        ' be unique within this DataSet.
        Dim OGANZ_Index As Integer = 0
        Dim mBEZ_GRU As String = ""
        Dim mBEZ_KOS As String = ""
        Dim iCount As Integer
        ' Each group costs one extra query for its subgroups, so the loop runs once per group row.
        For iCount = 0 To dtGLADTEXT.Rows.Count - 1
            ' One progress step per group matches the count passed to L_PB_ANZ just before the
            ' loop.
            UPB.PerformStep()
            Dim odbcCMD1 As New Odbc.OdbcCommand
            Try
                odbcCMD1.Parameters.Clear()
                odbcCMD1.Connection = cnnPGMDBIBS
                odbcCMD1.CommandText = "SELECT GLADKLW.BEZ FROM GLADKLW WHERE NR_GLADTEXT = ?" & _
                                       " ORDER BY BEZ"
                ' Subgroups are matched by the group's LFDNR, converted with iBSInt.
                odbcCMD1.Parameters.Add("NR_GLADTEXT", Odbc.OdbcType.Int).Value = iBSInt(dtGLADTEXT.Rows(iCount)("LFDNR"))
                odbcCMD1.CommandType = CommandType.Text
                ' dtGLADKLW is reused for every group and must be cleared, or earlier groups'
                ' subgroups would be attached again.
                dtGLADKLW.Clear()
                daGLADKLW.SelectCommand = odbcCMD1
                daGLADKLW.Fill(dtGLADKLW)
                mBEZ_GRU = iBSStr(dtGLADTEXT.Rows(iCount)("BEZ")).Trim
                ' iCount starts at 0, so with three groups the text reads "0 von 3" for the first
                ' one. Line breaks in the name are turned into spaces to keep the status on one
                ' line.
                iBS_SetStatusText(CStr(iCount) & " von " & dtGLADTEXT.Rows.Count & " : " & mBEZ_GRU.Replace(vbCrLf, " "))
                ' Repainting here keeps the form responsive-looking while the loop runs.
                Me.Refresh()

                'Über die GRUPPIERUNG und dazu über die UNTERGRUPPIERUNGEN laufen!
                OGANZ_Index += 1
                ' The group row is added before its subgroups, so every UGANZ row has a parent
                ' when the relation is created later.
                dtOGANZ.Rows.Add(OGANZ_Index, mBEZ_GRU)

                ' A group without subgroups still gets its OGANZ row and shows in the grid with no
                ' children. For example, group "A" with subgroups "x" and "y" gives OGANZ (1, "A")
                ' and UGANZ (1, "x"), (1, "y").
                If dtGLADKLW.Rows.Count > 0 Then
                    Dim uCount As Integer
                    For uCount = 0 To dtGLADKLW.Rows.Count - 1
                        mBEZ_KOS = iBSStr(dtGLADKLW.Rows(uCount)("BEZ")).Trim
                        dtUGANZ.Rows.Add(OGANZ_Index, mBEZ_KOS)
                    Next
                End If
            Catch ex As Exception
                Dim myST As New StackTrace()
                Dim myFM As New Fehlermeldung(myST, ex, False)
                ' A failure on any group ends the whole sub, so the grid is not bound and nothing
                ' is exported.
                Exit Sub
            Finally
                If Not odbcCMD1 Is Nothing Then odbcCMD1.Dispose()
            End Try
        Next iCount
        ' Closes the progress display opened with "EIN" before the loop.
        L_PB_ANZ("AUS", 0)
        Try
            Dim parentColumns() As DataColumn = {dsDRANZ.Tables("OGANZ").Columns("I__")} 'OG
            Dim childColumns() As DataColumn = {dsDRANZ.Tables("UGANZ").Columns("I__")} 'UG
            Dim drDRANZ As DataRelation
            ' The relation "S2_S1" links OGANZ.I__ to UGANZ.I__, which lets the grid show each
            ' group's subgroups as child rows.
            drDRANZ = New DataRelation("S2_S1", parentColumns, childColumns)
            dsDRANZ.Relations.Add(drDRANZ)
            ' Binding happens only after both tables and the relation are complete.
            DRANZ.DataSource = dsDRANZ

            ' With tsm_SW checked, each cell of the top-level rows is set to black text on white.
            If tsm_SW.Checked Then
                Dim mRow As Infragistics.Win.UltraWinGrid.UltraGridRow
                For Each mRow In DRANZ.Rows
                    Dim mCell As Infragistics.Win.UltraWinGrid.UltraGridCell
                    For Each mCell In mRow.Cells
                        mCell.Appearance.ForeColor = System.Drawing.Color.Black
                        mCell.Appearance.BackColor = System.Drawing.Color.White
                    Next
                Next mRow
            End If
        Catch ex As Exception
            Dim myST As New StackTrace()
            Dim myFM As New Fehlermeldung(myST, ex, False)
            Exit Sub
        Finally
        End Try

        ' When DRANZ_MERKER is True, the grid is shown for editing instead of exported. The
        ' splitter position is saved in RSplitter_VER before it is moved to 800.
        If DRANZ_MERKER = True Then
            RSplitter_VER = SPLITTER_VER.SplitterDistance
            SPLITTER_VER.SplitterDistance = 800
            Me.DRANZ_PANEL.Show()
            Me.DRANZ.Show()
            Me.Refresh()
            DRANZ_PANEL.Width = 800
            DRANZ_PANEL.Height = 419
            DRANZ_PANEL.Location = New Point(0, 0)

            'Texte für die ASK-Box festlegen
            ASKText = ""
            PutItemID(ASKText, "T0", "Bearbeiten Sie jetzt die Ausgabe, dann mit OK ausgeben.") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")
            'Abfrage stellen, da diese nur per 'Dollar2' beendet werden darf
            DollarStatus = 0

            ' Export is left to F8 after the prompt, which is why the sub ends here.
            ASK()
            F8.Enabled = True
            Exit Sub
        End If

        'Hier wird jetzt gemacht!
        If TMPDIR = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das 'TMP' Verzeichnis '" & TMPDIR & "' existiert nicht!") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "F")
            'Abfrage stellen, da diese nur per 'Dollar2' beendet werden darf
            DollarStatus = 0
            ASK()
            Exit Sub
        End If
        ' The user name is appended to TMPDIR with no separator, so TMPDIR must end with one. For
        ' example "C:\Tmp\" and "USER" give "C:\Tmp\USER.pdf" and "C:\Tmp\USER.xls".
        Dim sDateiName As String = TMPDIR & AppVar.BENUTZER

        Dim mFName_XLS As String = ""
        Dim mFName_PDF As String = ""

        ' The wait cursor stays on through both exports and is reset to the arrow at the end.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' The black-on-white setting is applied again right before export, so the exported output
        ' uses it.
        If tsm_SW.Checked Then
            Dim mRow As Infragistics.Win.UltraWinGrid.UltraGridRow
            For Each mRow In DRANZ.Rows
                Dim mCell As Infragistics.Win.UltraWinGrid.UltraGridCell
                For Each mCell In mRow.Cells
                    mCell.Appearance.ForeColor = System.Drawing.Color.Black
                    mCell.Appearance.BackColor = System.Drawing.Color.White
                Next
            Next mRow
        End If

        ' PDF runs before Excel, so with both options checked both files are written with the same
        ' base name.
        If tsm_EXART_PDF.Checked = True Then
            'Als PDF exportieren ...
            mFName_PDF = sDateiName & ".pdf"
            Try
                ' An old file is deleted first. If that fails, the user is told, but the export
                ' still continues.
                If System.IO.File.Exists(mFName_PDF) Then System.IO.File.Delete(mFName_PDF)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & mFName_PDF & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "F")
                'Abfrage stellen, da diese nur per 'Dollar2' beendet werden darf
                DollarStatus = 0
                ASK()
            End Try

            ' nichts_machen stays True during the PDF export and is reset once it finishes.
            nichts_machen = True
            iBS_SetStatusText("Export-->PDF aktiv...[-->" & mFName_PDF & "]")
            Me.Refresh()

            Dim R As New Infragistics.Documents.Reports.Report.Report
            Dim Sct As Infragistics.Documents.Reports.Report.Section.ISection = R.AddSection()
            With Sct.PageNumbering
                ' The footer shows the page number, the total page count and today's date,
                ' formatted with the current culture.
                .Template = "Tätigkeiten - Seite [Page #] von [TotalPages] - " & Date.Today
                .SkipFirst = False
                .Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Bottom
                .Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
                .First = 1
            End With

            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
            ' tsm_QUER chooses landscape A4; otherwise the page is portrait A4.
            If tsm_QUER.Checked = True Then UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape Else UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait

            ' The grid is written into the section, and the file is only created by Publish below.
            UltraGridDocumentExporter.Export(DRANZ, Sct)
            Try
                iBS_SetStatusText("Starten von PDF aktiv...[-->" & mFName_PDF & "]")
                Me.Refresh()

                ' If Publish, PDF_Anzeige or the Word prompt throws, the outer Catch tries to open
                ' the same file with AcroRd32.exe.
                R.Publish(mFName_PDF, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                PDF_Anzeige("A", mFName_PDF)
                If WORD_Aufruf = True Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "Nein") : PutItemID(ASKText, "B1", "Ja") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "?")
                    'Abfrage stellen, da diese nur per 'Dollar2' beendet werden darf
                    DollarStatus = 0
                    ASK()
                    ' Word is started only when ASK leaves DollarStatus at 2 after the "Nein"/"Ja"
                    ' prompt. The path is quoted so spaces survive.
                    If DollarStatus = 2 Then
                        Try
                            ' mFName_PDF was built with the ".pdf" suffix above, so the first
                            ' branch is the one taken here.
                            If mFName_PDF.ToLower.IndexOf(".pdf") >= 0 Then
                                Process.Start("WINWORD.EXE", """" & mFName_PDF & """")
                            Else
                                Process.Start("WINWORD.EXE", """" & mFName_PDF & ".pdf" & """")
                            End If
                        Catch ex As Exception
                            Dim myST As New StackTrace()
                            Dim myFM As New Fehlermeldung(myST, ex, False)
                        End Try
                    End If
                End If

            Catch ex As Exception
                Try
                    ' This path asks the same Word question as the main path, but after starting
                    ' AcroRd32.exe.
                    Process.Start("AcroRd32.exe", """" & mFName_PDF & """")
                    If WORD_Aufruf = True Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "Nein") : PutItemID(ASKText, "B1", "Ja") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "?")
                        'Abfrage stellen, da diese nur per 'Dollar2' beendet werden darf
                        DollarStatus = 0
                        ASK()
                        If DollarStatus = 2 Then
                            Try
                                If mFName_PDF.ToLower.IndexOf(".pdf") >= 0 Then
                                    Process.Start("WINWORD.EXE", """" & mFName_PDF & """")
                                Else
                                    Process.Start("WINWORD.EXE", """" & mFName_PDF & ".pdf" & """")
                                End If
                            Catch ex1 As Exception
                                Dim myST As New StackTrace()
                                Dim myFM As New Fehlermeldung(myST, ex1, False)
                            End Try
                        End If
                    End If
                Catch ex1 As Exception
                    ' If AcroRd32.exe cannot be started either, the message names the configured
                    ' PDFVIEWER.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & mFName_PDF & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & PDFVIEWER & vbCrLf & "eingestellt!") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "F")
                    'Abfrage stellen, da diese nur per 'Dollar2' beendet werden darf
                    DollarStatus = 0
                    ASK()
                    ' The sub ends here, so Excel is not exported and nichts_machen stays True.
                    Exit Sub
                End Try
            End Try

            nichts_machen = False
        End If

        ' If neither export type is checked, Excel is turned on, so an export always follows.
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
            tsm_EXART_EXCEL.Checked = True
        End If

        If tsm_EXART_EXCEL.Checked = True Then
            'Als Excel-Datei exportieren ...
            mFName_XLS = sDateiName & ".xls"
            Try
                ' Same deletion rule as for the PDF: a failure is reported, and the export is
                ' still attempted.
                If System.IO.File.Exists(mFName_XLS) Then System.IO.File.Delete(mFName_XLS)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & mFName_XLS & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "F")
                'Abfrage stellen, da diese nur per 'Dollar2' beendet werden darf
                DollarStatus = 0
                ASK()
            End Try
            Try
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & mFName_XLS & "]")
                Me.Refresh()

                ' The exporter writes the whole grid, including the related subgroup rows, to the
                ' .xls file.
                UltraGridExcelExporter.Export(DRANZ, mFName_XLS)
                ' Errors from the Excel export or from starting Excel are reported.
                Process.Start("excel.exe", """" & mFName_XLS & """")
            Catch ex As Exception
                Dim myST As New StackTrace()
                Dim myFM As New Fehlermeldung(myST, ex, False)
            End Try
        End If

        ' Clears the status text left by the export steps.
        iBS_SetStatusText("")
        Me.Refresh()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
    End Sub
End Class
