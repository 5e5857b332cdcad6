' This form exports the master-data tables the user ticks into one text file, writing one line per
' record. B_MARK flips most of the table checkboxes at once. L_EXPORT checks that something is
' selected, then deletes and reopens the export file as the shared writer sw and creates a fresh
' protocol table dtPROTO. It then calls one reader per ticked box, each of which adds lines to the
' protocol. The material reader L_EXPORT_KASMAT writes its records through sw, so sw and dtPROTO
' must exist before any reader runs. The protocol is then saved under TMPDIR and opened in
' Notepad.
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Friend Class KABIE790
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents tsm_I_Beck As ToolStripMenuItem


    ''' <summary>
    ''' The button caption doubles as the toggle state. It is flipped first, and the new caption
    ''' then decides the checkbox values. For example, a click while it reads "Alle Aktivieren"
    ''' changes it to "Alle Deaktivieren" and ticks every box.
    ''' </summary>
    Private Sub B_MARK_Click(sender As Object, e As EventArgs) Handles B_MARK.Click

        If B_MARK.Text = "Alle Aktivieren" Then
            B_MARK.Text = "Alle Deaktivieren"
        Else
            B_MARK.Text = "Alle Aktivieren"
        End If

        ' Fifteen checkboxes are set here. CB_FIBUCH and CB_FNR are not touched, so they keep
        ' whatever state the user gave them.
        If B_MARK.Text = "Alle Aktivieren" Then

            CB_KASMAT.Checked = False
            CB_KASGER.Checked = False
            CB_KASLON.Checked = False
            CB_KASKOA.Checked = False
            CB_KASPOA.Checked = False
            CB_KASTL.Checked = False
            CB_KASFOR.Checked = False
            CB_KASGEW.Checked = False
            CB_KASSDA.Checked = False
            CB_KASPST.Checked = False
            CB_KASKAT.Checked = False
            CB_KASBKR.Checked = False
            CB_GLME.Checked = False
            CB_GLADRES.Checked = False
            CB_KAUSER.Checked = False

        Else

            CB_KASMAT.Checked = True
            CB_KASGER.Checked = True
            CB_KASLON.Checked = True
            CB_KASKOA.Checked = True
            CB_KASPOA.Checked = True
            CB_KASTL.Checked = True
            CB_KASFOR.Checked = True
            CB_KASGEW.Checked = True
            CB_KASSDA.Checked = True
            CB_KASPST.Checked = True
            CB_KASKAT.Checked = True
            CB_KASBKR.Checked = True
            CB_GLME.Checked = True
            CB_GLADRES.Checked = True
            CB_KAUSER.Checked = True

        End If

    End Sub

    Private Sub L_EXPORT()
        Dim anzExport As Integer = 0
        Dim fi As IO.FileInfo
        Dim ex As Exception
        Dim swProto As IO.StreamWriter
        Dim dr As DataRow

        ' anzExport counts the sixteen table boxes, CB_FIBUCH included, only to detect an empty
        ' selection. Its value is not used after the zero test.
        If CB_KASMAT.Checked = True Then
            anzExport = anzExport + 1
        End If

        If CB_KASLON.Checked = True Then
            anzExport = anzExport + 1
        End If


        If CB_KASGER.Checked = True Then
            anzExport = anzExport + 1
        End If

        If CB_KASKOA.Checked = True Then
            anzExport = anzExport + 1
        End If

        If CB_KASPOA.Checked = True Then
            anzExport = anzExport + 1
        End If

        If CB_KASTL.Checked = True Then
            anzExport = anzExport + 1
        End If

        If CB_KASFOR.Checked = True Then
            anzExport = anzExport + 1
        End If


        If CB_GLME.Checked = True Then
            anzExport = anzExport + 1
        End If

        If CB_GLADRES.Checked = True Then
            anzExport = anzExport + 1
        End If

        If CB_KASGEW.Checked = True Then
            anzExport = anzExport + 1
        End If

        If CB_KASSDA.Checked = True Then
            anzExport = anzExport + 1
        End If

        If CB_KASPST.Checked = True Then
            anzExport = anzExport + 1
        End If

        If CB_KASKAT.Checked = True Then
            anzExport = anzExport + 1
        End If

        If CB_KASBKR.Checked = True Then
            anzExport = anzExport + 1
        End If

        If CB_KAUSER.Checked = True Then
            anzExport = anzExport + 1
        End If

        If CB_FIBUCH.Checked = True Then
            anzExport = anzExport + 1
        End If


        ' With nothing ticked, no file is touched. The dialog text for ASK is built as keyed
        ' items: T0 to T5 hold text lines, B0 to B5 hold button captions, and BI holds a
        ' one-letter code. Focus then returns to the first checkbox.
        If anzExport = 0 Then

            ASKText = ""

            PutItemID(ASKText, "T0", "Sie haben keine Tabelle aktiviert!")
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

            PutItemID(ASKText, "BI", "I")

            DollarStatus = 0
            ASK()

            CB_KASMAT.Focus()

        Else

            ' The old file has to be deleted because the writer below opens in append mode.
            ' Without the delete, a new export would be added after the previous content. If the
            ' delete fails, the export stops before anything is written.
            fi = New IO.FileInfo(EXPORT.Value)
            Try
                If fi.Exists Then
                    fi.Delete()
                End If
            Catch ex
                ASKText = ""

                PutItemID(ASKText, "T0", "Fehler beim Löschen der Exportdatei: " & EXPORT.Value)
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
            End Try

            Try
                ' sw is a form-level field that the readers write through. It uses
                ' Encoding.Default. If it fails to open, focus moves to the EXPORT field so the
                ' path can be corrected.
                sw = New IO.StreamWriter(EXPORT.Value, True, System.Text.Encoding.Default)
            Catch ex
                ASKText = ""

                PutItemID(ASKText, "T0", "Fehler beim Öffnen der Exportdatei: " & EXPORT.Value)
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
                ASK()
                EXPORT.Focus()
                Exit Sub
            End Try

            ' dtPROTO is rebuilt on every run so that the protocol shows only this run's messages.
            dtPROTO = New DataTable("PROTO")
            dtPROTO.Columns.Add("TEXT", GetType(String))

            ' The readers run in this order, not in the counting order above, so records appear in
            ' the file in this order. For example, KASTL comes after KASBKR, and GLADRES comes
            ' before GLME.
            If CB_KASMAT.Checked = True Then
                L_EXPORT_KASMAT()
            End If

            If CB_KASLON.Checked = True Then
                L_EXPORT_KASLON()
            End If

            If CB_KASGER.Checked = True Then
                L_EXPORT_KASGER()
            End If

            If CB_KASKOA.Checked = True Then
                L_EXPORT_KASKOA()
            End If

            ' CB_KASKOA drives two readers, KASKOA and then KASKOE. No checkbox exists for KASKOE
            ' alone.
            If CB_KASKOA.Checked = True Then
                L_EXPORT_KASKOE()
            End If

            If CB_KASPOA.Checked = True Then
                L_EXPORT_KASPOA()
            End If

            If CB_KASFOR.Checked = True Then
                L_EXPORT_KASFOR()
            End If

            If CB_KASGEW.Checked = True Then
                L_EXPORT_KASGEW()
            End If

            If CB_KASSDA.Checked = True Then
                L_EXPORT_KASSDA()
            End If


            If CB_KASPST.Checked = True Then
                L_EXPORT_KASPST()
            End If

            If CB_KASKAT.Checked = True Then
                L_EXPORT_KASKAT()
            End If


            If CB_KASBKR.Checked = True Then
                L_EXPORT_KASBKR()
            End If

            If CB_KASTL.Checked = True Then
                L_EXPORT_KASTL()
            End If


            If CB_GLADRES.Checked = True Then
                L_EXPORT_GLADRES()
            End If

            If CB_GLME.Checked = True Then
                L_EXPORT_GLME()
            End If

            If CB_KAUSER.Checked = True Then
                L_EXPORT_KAUSER()
            End If

            If CB_FIBUCH.Checked = True Then
                L_EXPORT_FIBUCH()
            End If

            ' sw is closed only after all readers have finished, so the export file is flushed and
            ' complete before it can be offered to Notepad.
            sw.Close()

            ' The protocol file is named per user in TMPDIR. CreateText overwrites it on each run.
            Dim dateiname_PROTO As String = TMPDIR & "\EXPORT_" & AppVar.BENUTZER & ".txt"

            swProto = System.IO.File.CreateText(dateiname_PROTO)
            swProto.Write("Protokoll Export Stammdaten: " & System.DateTime.Now & " von: " & AppVar.BENUTZERNAME & vbCrLf)
            swProto.Write("Exportdatei: " & EXPORT.Value & vbCrLf & vbCrLf)

            For Each dr In dtPROTO.Rows
                swProto.Write(dr.Item("TEXT") & vbCrLf)
            Next
            swProto.Close()

            ' Process.Start does not wait for Notepad, so the closing dialog appears while the
            ' protocol is still open.
            Process.Start("notepad.exe", dateiname_PROTO)

            ASKText = ""

            PutItemID(ASKText, "T0", "Ende Stammdatenexport")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")

            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "OK und Exportdatei öffnen")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")

            PutItemID(ASKText, "BI", "I")

            DollarStatus = 0
            ASK()

            ' The code treats a DollarStatus of 2 after ASK as the choice of the second button,
            ' "OK und Exportdatei öffnen".
            If DollarStatus = 2 Then
                Process.Start("notepad.exe", EXPORT.Value)
            End If

            F7.PerformClick()
        End If

    End Sub


    ''' <summary>
    ''' Reads KASMAT into dtKASMAT through daKASMAT and writes one line per row to sw. It adds
    ''' exactly one protocol row for the outcome: no records, or the record count. A read error adds
    ''' an extra row before that.
    ''' </summary>
    Private Sub L_EXPORT_KASMAT()
        Cursor.Current = Cursors.WaitCursor
        iBS_SetStatusText("Datenbankabfrage Material aktiv...")
        Me.Refresh()

        Dim cmdDB As New Odbc.OdbcCommand
        Dim ex As Exception

        Try

            ' CB_FNR limits the query to the current firm, passed as the positional ODBC parameter
            ' "?". Otherwise all firms are read, sorted by FIRMA first.
            If CB_FNR.Checked = True Then
                cmdDB.Connection = cnnPGMKAIBS
                cmdDB.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? ORDER BY KATALOG, NUMMER"
                cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
                cmdDB.CommandType = CommandType.Text

                daKASMAT.SelectCommand = cmdDB
                daKASMAT.Fill(dtKASMAT)

            Else
                cmdDB.Connection = cnnPGMKAIBS
                cmdDB.CommandText = "SELECT * FROM KASMAT ORDER BY FIRMA, KATALOG, NUMMER"
                cmdDB.CommandType = CommandType.Text

                daKASMAT.SelectCommand = cmdDB
                daKASMAT.Fill(dtKASMAT)

            End If

        Catch ex
            ' After a read error, execution continues to the row-count check. If dtKASMAT stayed
            ' empty, the protocol therefore gets both the error line and the "Keine Datensätze"
            ' line.
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Export Material: Lesefehler beim Lesen!"
            dtPROTO.Rows.Add(drPROTO)
        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try

        If dtKASMAT.Rows.Count = 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Export Material: Keine Datensätze vorhanden."
            dtPROTO.Rows.Add(drPROTO)
        Else
            iBS_SetStatusText("Export Material aktiv...")
            Me.Refresh()

            ' L_PB_ANZ is called with "EIN" and the row count before the loop and with "AUS" and 0
            ' at the end. UPB.PerformStep advances once per row.
            L_PB_ANZ("EIN", dtKASMAT.Rows.Count)

            For ie As Integer = 0 To dtKASMAT.Rows.Count - 1
                ' liste, spalte and satz are form-level fields. liste is cleared for each row so
                ' that a line holds only that record's keyed items.
                liste = ""
                UPB.PerformStep()

                For Each kmw As DataColumn In dtKASMAT.Columns
                    ' The empty Catch skips a column that fails silently. The row is still
                    ' written, just without that item.
                    Try
                        spalte = kmw.ToString
                        ' FIRMA is stored under the key "IBS_KASMAT:FIRMA" and is not stripped of
                        ' line breaks. Every other column is keyed by its own name.
                        If spalte = "FIRMA" Then
                            PutItemID(liste, "IBS_KASMAT:FIRMA", iBSStr(dtKASMAT.Rows(ie).Item(kmw)).Trim)
                        Else
                            ' Line breaks become "|" so that each record stays on a single line of
                            ' the file. vbCrLf is replaced first, so "A" CR LF "B" gives "A|B"
                            ' rather than "A||B".
                            satz = iBSStr(dtKASMAT.Rows(ie).Item(kmw)).Trim.Replace(vbCrLf, "|").Replace(vbCr, "|").Replace(vbLf, "|")
                            PutItemID(liste, spalte, satz)
                        End If
                    Catch ex
                    End Try
                Next

                sw.WriteLine(liste)

            Next

            ' The count logged here is the number of rows in dtKASMAT, which equals the number of
            ' lines written.
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Export Material mit '" & dtKASMAT.Rows.Count & "' Datensätzen."
            dtPROTO.Rows.Add(drPROTO)

        End If

        iBS_SetStatusText("")
        Me.Refresh()
        ' The status text and cursor are reset on every path, including the empty-table and
        ' read-error paths.
        Cursor.Current = Cursors.Arrow

        L_PB_ANZ("AUS", 0)

    End Sub

End Class
