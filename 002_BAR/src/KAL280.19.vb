' Event handlers for a form that checks an output file path, lists the positions of a chosen
' Gewerk and switches to a bidder view. Choosing a cell in the POS or BIE column of GWANZ marks
' that Gewerk's row in DRU. POS then fills GOANZ through L_HOLE_GO, and BIE calls L_HOLE_BI and
' shows the bidder controls. GOANZ rows carry a MAR mark that clicks, the space key and sorting on
' MAR change. The path in BA_ANZ becomes editable through CB_PFAD and is checked when the box is
' left, with missing directories created on request. Every dialog here goes through the shared
' ASKText, DollarStatus and ASK members.
Imports GL
Imports BAR.BAR_Subs
Imports BAR.BAR_Global
Partial Public Class KAL280
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Tarragona"

    ''' <summary>
    ''' Unlocks BA_ANZ for manual path entry before asking for confirmation. Any answer other than
    ''' DollarStatus 1 unticks the box, reloads the value through L_HOLE_BA and locks it again.
    ''' Unticking always reloads, locks and focuses the box.
    ''' </summary>
    Private Sub CB_PFAD_Click(sender As System.Object, e As System.EventArgs) Handles CB_PFAD.Click
        If CB_PFAD.Checked Then
            BA_ANZ.ReadOnly = False
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie können jetzt den Dateispeicherort manuell eingeben.")
            PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", Chr(33))
            ' DollarStatus is cleared before each ASK call, so a 1 read afterwards cannot be a
            ' leftover from an earlier dialog.
            DollarStatus = 0
            ASK()
            If DollarStatus = 1 Then
                BA_ANZ.Focus()
            Else
                CB_PFAD.Checked = False
                L_HOLE_BA()
                BA_ANZ.ReadOnly = True
            End If

        Else
            BA_ANZ.ReadOnly = True
            L_HOLE_BA()
            BA_ANZ.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Runs only the directory walk while CB_PFAD is checked. It then warns if Pfad plus ".pdf"
    ''' already exists and finally clears the status text.
    ''' </summary>
    Private Sub BA_ANZ_Leave(sender As System.Object, e As System.EventArgs) Handles BA_ANZ.Leave
        Dim Pfad As String = ""
        Dim Datei As String = ""
        Dim Anz As Integer = 0

        If CB_PFAD.Checked Then
            Try
                ' Example: "C:\Out\Lists\Report" splits into four pieces. Datei becomes "Report",
                ' the loop tests "C:", "C:\Out" and "C:\Out\Lists", and Pfad ends as
                ' "C:\Out\Lists\Report".
                Dim DateiBox() As String = BA_ANZ.Text.Split("\"c)
                Anz = DateiBox.Length
                ' With no backslash there is one piece, so Datei stays empty, the loop below does
                ' not run and Pfad becomes a lone backslash.
                If Anz > 1 Then
                    Datei = DateiBox(Anz - 1)
                End If
' Reached again after each directory is created, so the walk rebuilds Pfad from the first segment
' and rechecks every prefix.
PFAD_START:
                Pfad = ""
                ' Stops before the last piece, which is the file name, and extends Pfad by one
                ' segment per pass before testing that prefix.
                For I As Integer = 0 To DateiBox.Length - 2
                    If Pfad = "" Then
                        Pfad = DateiBox(I)
                    Else
                        Pfad = Pfad & "\" & DateiBox(I)
                    End If
                    If System.IO.Directory.Exists(Pfad) = False Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Das Verzeichnis '" & Pfad & "' ist nicht vorhanden!")
                        PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "Verzeichnis anlegen")
                        PutItemID(ASKText, "B1", "Abbruch")
                        PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", Chr(33))
                        DollarStatus = 0
                        ASK()
                        If DollarStatus = 1 Then
                            Try
                                System.IO.Directory.CreateDirectory(Pfad)
                                ' If CreateDirectory throws, the error is reported and control
                                ' falls through to the reload and exit below, the same as a
                                ' cancel.
                                GoTo PFAD_START
                            Catch ex As Exception
                                Dim Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                            End Try
                        End If
                        ' Both a cancelled and a failed creation restore BA_ANZ through L_HOLE_BA
                        ' and leave without the existing-file check.
                        L_HOLE_BA()
                        Exit Sub
                    End If
                Next
                ' Only the file name is appended here; the ".pdf" extension is added at the
                ' existence check.
                Pfad = Pfad & "\" & Datei
            Catch ex As Exception
                Dim Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

            End Try

        End If
        ' With CB_PFAD unchecked, Pfad is still empty here, so the test is against ".pdf" alone.
        If System.IO.File.Exists(Pfad & ".pdf") Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Ausgabedatei:")
            PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", Pfad & ".pdf") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "ist bereits vorhanden!") : PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", Chr(33))
            DollarStatus = 0
            ASK()
            ' Answer 1 starts Explorer with no arguments. Any other answer reloads BA_ANZ through
            ' L_HOLE_BA.
            If DollarStatus = 1 Then
                Dim myprg As New Process()
                Try
                    myprg.StartInfo.FileName = "C:\windows\Explorer.exe"
                    myprg.Start()
                Catch ex As Exception
                    Dim Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                End Try
            Else
                L_HOLE_BA()
            End If

        End If
        iBS_SetStatusText("")
        Refresh()

    End Sub

    ''' <summary>
    ''' Enter moves focus to F8. The End and Space cases do nothing and do not mark the key as
    ''' handled.
    ''' </summary>
    Private Sub BA_ANZ_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles BA_ANZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Enter
                F8.Focus()
            Case Keys.End
            Case Keys.Space
        End Select

    End Sub

#End Region

#Region "INFO (Toolsstrip)"

    ''' <summary>
    ''' PerformClick raises tsm_INFO's Click, so its handlers do the work.
    ''' </summary>
    Private Sub tsm_INFO_I_Click(sender As System.Object, e As System.EventArgs) Handles tsm_INFO_I.Click
        tsm_INFO.PerformClick()
    End Sub


    ''' <summary>
    ''' Each of these menu items passes the same web address to Process.Start, which opens it with
    ''' the shell's default handler.
    ''' </summary>
    Private Sub tsm_I_Valnolio_Click(sender As System.Object, e As System.EventArgs) Handles tsm_I_Valnolio.Click
        System.Diagnostics.Process.Start("http://www.softwarehaus.example/")
    End Sub

    Private Sub tsm_I_Miberen_Click(sender As System.Object, e As System.EventArgs) Handles tsm_I_Miberen.Click
        System.Diagnostics.Process.Start("http://www.softwarehaus.example/")
    End Sub

    Private Sub tsm_I_Fenrivia_Click(sender As System.Object, e As System.EventArgs) Handles tsm_I_Fenrivia.Click
        System.Diagnostics.Process.Start("http://www.softwarehaus.example/")
    End Sub

    Private Sub tsm_I_Beck_Click(sender As System.Object, e As System.EventArgs) Handles tsm_I_Beck.Click
        System.Diagnostics.Process.Start("http://www.softwarehaus.example/")
    End Sub
    Private Sub tsm_I_Breukel_Click(sender As Object, e As EventArgs) Handles tsm_I_Breukel.Click
        System.Diagnostics.Process.Start("http://www.softwarehaus.example/")
    End Sub
    Private Sub tsm_I_Bumb_Click(sender As Object, e As EventArgs) Handles tsm_I_Bumb.Click
        System.Diagnostics.Process.Start("http://www.softwarehaus.example/")
    End Sub
    Private Sub tsm_I_Höhne_Click(sender As Object, e As EventArgs) Handles tsm_I_Höhne.Click
        System.Diagnostics.Process.Start("http://www.softwarehaus.example/")
    End Sub
#End Region

    ''' <summary>
    ''' Reads the KABGOZ rows of one Gewerk, looks up each one's KABPOS record and binds the result
    ''' to GOANZ as a new table. Each row starts marked in MAR.
    ''' </summary>
    Private Sub L_HOLE_GO(_gnr As String)
        Dim anz As Integer = 0
        Dim GO As New DataTable
        GO.Clear()
        iBS_SetStatusText("Einlesen Gewerkepositionen...")
        ' The grid is cleared first, so an empty result or an error leaves GOANZ blank rather than
        ' showing the previous Gewerk.
        GOANZ.DataSource = Nothing
        Using cmdgokab As New Odbc.OdbcCommand
            Try
                With cmdgokab
                    .Connection = cnnPGMKAIBS
                    ' SUB is fixed at 0, so only those rows of the Gewerk are listed, in OZ order.
                    .CommandText = "SELECT * FROM KABGOZ WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ? AND SUB = ? ORDER BY OZ"
                    .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    .Parameters.Add("GEWERK", Odbc.OdbcType.Char).Value = _gnr
                    .Parameters.Add("SUB", Odbc.OdbcType.Int).Value = 0
                    .CommandType = CommandType.Text
                End With
                daKABGOZ.SelectCommand = cmdgokab
                dtKABGOZ = New DataTable
                daKABGOZ.Fill(dtKABGOZ)

                ' Exit Sub inside Using also skips L_PB_ANZ("AUS") at the end, which matches
                ' L_PB_ANZ("EIN") not having been called yet.
                If dtKABGOZ.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Es wurden keine Positionen in dem Gewerk '" & _gnr & "' gefunden!")
                    PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "I")
                    DollarStatus = 0
                    ASK()
                    Exit Sub
                End If

                ' Called with the row count before the loop, which steps UPB once per KABGOZ row.
                L_PB_ANZ("EIN", dtKABGOZ.Rows.Count)

                GO.Columns.Clear()
                ' MAR holds the mark; every row is added with True.
                GO.Columns.Add("MAR", GetType(Boolean))
                GO.Columns.Add("OZ_", GetType(String))
                GO.Columns.Add("DOZ", GetType(String))
                GO.Columns.Add("LVM", GetType(String))
                GO.Columns.Add("DIM", GetType(String))
                GO.Columns.Add("TEX", GetType(String))
                GO.Columns.Add("LTE", GetType(String))

                Dim cmdpos As New Odbc.OdbcCommand
                Dim _OZ As String = ""
                Dim _dOZ As String = ""
                Dim _lvm As String = ""
                Dim _dim As String = ""
                Dim _TxT As String = ""
                Dim _lTxT As String = ""
                For A As Integer = 0 To dtKABGOZ.Rows.Count - 1
                    UPB.PerformStep()
                    ' cmdpos is reused, so its three parameters are cleared on each pass to keep
                    ' them matched to the three placeholders. Without this, the second query would
                    ' carry six.
                    cmdpos.Parameters.Clear()
                    With cmdpos
                        .Connection = cnnPGMKAIBS
                        .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                        .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = dtKABGOZ.Rows(A).Item("OZ")
                        .CommandType = CommandType.Text
                    End With
                    daKABPOS.SelectCommand = cmdpos
                    dtKABPOS = New DataTable
                    daKABPOS.Fill(dtKABPOS)

                    _OZ = CStr(dtKABGOZ.Rows(A).Item("OZ"))
                    ' _OZ and the G_ values go to KAS113_LSHIFT, and the DOZ column takes whatever
                    ' _dOZ holds after the call.
                    KAS113_LSHIFT(_OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, _dOZ)
                    _lvm = ""
                    _dim = ""
                    _TxT = ""
                    _lTxT = ""
                    ' An OZ with no KABPOS record still gets a row, with a notice in TEX and the
                    ' other text columns empty.
                    If dtKABPOS.Rows.Count = 0 Then
                        _TxT = "Die Position ist nicht (mehr) vorhanden"
                    Else
                        ' The format uses the current culture's separators. For example, 1234.5
                        ' gives "1,234.500" with comma grouping and a point decimal.
                        _lvm = iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE")).ToString("###,###,##0.000")
                        _dim = iBSStr(dtKABPOS.Rows(0).Item("DIM")).Trim
                        ' TEX joins the short text, two line breaks and the long text. LTE keeps
                        ' the long text alone.
                        _TxT = iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim & vbCrLf & vbCrLf & iBSStr(dtKABPOS.Rows(0).Item("LANG")).Trim
                        _lTxT = iBSStr(dtKABPOS.Rows(0).Item("LANG")).Trim
                    End If
                    GO.Rows.Add(True, _OZ, _dOZ, _lvm, _dim, _TxT, _lTxT)

                Next
                GOANZ.DataSource = GO

                BIANZ.Hide()
                iBS_SetStatusText("")
                Refresh()
            Catch ex As Exception
                ' After the report, L_PB_ANZ("AUS") below still runs, because only the
                ' empty-result path exits early.
                Dim Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            End Try
        End Using

        L_PB_ANZ("AUS", 0)
    End Sub

    ''' <summary>
    ''' Reacts only to the POS and BIE columns of GWANZ; other columns fall into the empty Case
    ''' Else.
    ''' </summary>
    Private Sub GWANZ_AfterCellActivate(sender As System.Object, e As System.EventArgs) Handles GWANZ.AfterCellActivate
        ' No action while StartMerker is set.
        If StartMerker Then Exit Sub
        Try
            ' With no active cell, reading Column throws, and the catch leaves the handler.
            If GWANZ.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        Finally

        End Try
        Dim _gnr As String = ""
        Select Case GWANZ.ActiveCell.Column.Key
            Case "POS"
                ' DRU is cleared in every row first, so at most one row ends up marked.
                For t As Integer = 0 To GWANZ.Rows.Count - 1
                    GWANZ.Rows(t).Cells("DRU").Value = False
                Next
                Try
                    _gnr = iBSStr(GWANZ.ActiveRow.Cells("GNR").Value).Trim
                Catch ex As Exception
                    _gnr = ""
                End Try
                ' An empty GNR skips the positions load, but DRU has already been cleared in every
                ' row.
                If _gnr <> "" Then
                    For u As Integer = 0 To GWANZ.Rows.Count - 1
                        ' Only the first row with a matching GNR gets DRU; later rows sharing that
                        ' GNR stay unmarked.
                        If _gnr = iBSStr(GWANZ.Rows(u).Cells("GNR").Value).Trim Then
                            GWANZ.Rows(u).Cells("DRU").Value = True
                            Exit For
                        End If
                    Next
                    Call L_HOLE_GO(_gnr)
                    B_BIETER.Visible = False
                    LB_Bieter.Visible = False
                    B_LOE.Visible = False
                    B_BI.Visible = False
                End If

            Case "BIE"
                For t As Integer = 0 To GWANZ.Rows.Count - 1
                    GWANZ.Rows(t).Cells("DRU").Value = False
                Next
                Try
                    _gnr = iBSStr(GWANZ.ActiveRow.Cells("GNR").Value).Trim
                Catch ex As Exception
                    _gnr = ""
                End Try

                ' Unlike POS, there is no empty check here. The first row whose GNR matches, even
                ' an empty one, is marked and activated, and L_HOLE_BI runs in every case.
                For t As Integer = 0 To GWANZ.Rows.Count - 1
                    If _gnr = iBSStr(GWANZ.Rows(t).Cells("GNR").Value).Trim Then
                        GWANZ.Rows(t).Cells("DRU").Value = True
                        GWANZ.Rows(t).Activated = True
                        Exit For
                    End If
                Next

                Call L_HOLE_BI()
                ' Hides GOANZ and shows the bidder controls, which the POS branch hides again.
                GOANZ.Hide()
                B_BIETER.Visible = True
                LB_Bieter.Visible = True
                B_LOE.Visible = True
                B_BI.Visible = True
            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' Toggles MAR on the active row and keeps selection and colour in step: marked rows are Aqua
    ''' and unmarked rows POANZ_FARBE_H1. Any exception, such as when no row is active, is ignored.
    ''' </summary>
    Private Sub GOANZ_ClickCell(sender As System.Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles GOANZ.ClickCell
        Try
            If GOANZ.ActiveRow.Cells("MAR").Value = True Then
                GOANZ.ActiveRow.Cells("MAR").Value = False
                GOANZ.ActiveRow.Selected = False
                GOANZ.ActiveRow.Appearance.BackColor = POANZ_FARBE_H1
            Else
                GOANZ.ActiveRow.Cells("MAR").Value = True
                GOANZ.ActiveRow.Selected = True
                GOANZ.ActiveRow.Appearance.BackColor = Color.Aqua
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub GOANZ_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles GOANZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Enter
            Case Keys.Space
                ' Space changes the mark and colour the same way as a click. Enter does nothing.
                If GOANZ.ActiveRow.Cells("MAR").Value = True Then
                    GOANZ.ActiveRow.Cells("MAR").Value = False
                    GOANZ.ActiveRow.Appearance.BackColor = POANZ_FARBE_H1
                Else
                    GOANZ.ActiveRow.Cells("MAR").Value = True
                    GOANZ.ActiveRow.Appearance.BackColor = Color.Aqua
                End If
                ' Toggles the row selection together with the mark, as a click does. Handled stops
                ' the grid from acting on the space key itself.
                GOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ToggleRowSel, False, False)
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Acts only on band 0. Sorting on MAR inverts the marks instead of relying on a sort.
    ''' </summary>
    Private Sub GOANZ_BeforeSortChange(sender As System.Object, e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles GOANZ.BeforeSortChange
        Try
            If e.Band.Index <= 0 Then

                ' Der Grid-Zeiger holen
                Dim ugrid As Infragistics.Win.UltraWinGrid.UltraGrid = CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid)

                ' Ist eine Spalte "sortiert" worden (oder wieder zurückgestellt worden)?
                If (e.SortedColumns.Count > 0) Then
                    Dim Sortierung As String = ""

                    ' Die Handleingabe sortieren wir nun umgekehrt
                    If e.SortedColumns(0).Key.ToUpper = "MAR" Then

                        ' Only the MAR values flip; row colours and selection stay as the click or
                        ' space handlers left them, and the sort change itself is not cancelled.
                        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.GOANZ.Rows
                            If row.Cells("MAR").Value = True Then
                                row.Cells("MAR").Value = False
                            Else
                                row.Cells("MAR").Value = True
                            End If
                        Next

                    Else

                        Sortierung = Sortierung & e.SortedColumns(0).Key.ToUpper

                        If e.SortedColumns(0).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending Then
                            Sortierung = Sortierung & " desc"
                        Else
                            Sortierung = Sortierung & " asc"
                        End If
                    End If
                End If

            End If


        Catch ex As Exception
            Dim fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try

    End Sub

End Class
