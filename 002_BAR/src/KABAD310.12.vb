' Transfers a measurement-sheet number from the tstb_BNR box to every address row marked in the
' ADANZ grid, and also reads position data by OZ, switches the grid to position sorting, styles
' buttons on hover and keeps three menu items mutually exclusive. L_BNR_UEB checks the input and
' the marks, then finds or creates the KABMEK sheet header. After the user confirms, it updates
' KABMED for each marked address, logs every step in dtPROTO, writes that log to a text file and
' reloads the grid. Dialogs share one protocol: ASKText is filled with keys T0–T5 (text lines),
' B0–B5 (buttons) and BI (icon), then ASK() runs and DollarStatus holds the choice. LoeschenAktiv
' is the shared flag that lets the transfer loop be cancelled.
Imports System.IO
Imports System.Data.Odbc
Imports BAR.BA3_Modul
Imports BAR.KAS113
Imports BAR.KAS114
Imports BAR.CL_KA
Imports GL
Imports System.Drawing.Text
Imports BAR.KA_ANS_Modul
Imports BAR.KAS108

Partial Class KABAD310
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Declarations"

#Region "kaufm. Angebote"

#End Region

#End Region

#Region "Aufmaßblatt - Übernahme"
    ''' <summary>
    ''' Runs the whole transfer in order: validate input, count marks, ensure the sheet header
    ''' exists, confirm, update each marked address, summarise, write the log and reload. Every
    ''' early Exit Sub leaves the database untouched, except when the header was just created, which
    ''' has already been written by then.
    ''' </summary>
    Private Sub L_BNR_UEB()
        ASKText = ""

        ' With no sheet number it shows a message, then reopens the Funktion and BLATT menus and
        ' focuses the box so the user can type one straight away.
        If tstb_BNR.Text = "" Then
            PutItemID(ASKText, "T0", "Sie haben keine Aufmaßblattnummer eingegeben!")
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
            ASK()

            tsm_Funktion.ShowDropDown()
            tsm_BLATT.ShowDropDown()
            tstb_BNR.Focus()
            Exit Sub
        End If

        ' Counts the marked rows first, so the confirmation can show the number and the progress
        ' bar knows how many steps to take.
        Dim intNRM As Integer = 0

        'hat er überhaut Ansätze zum markieren 
        For Each linkrow As Infragistics.Win.UltraWinGrid.UltraGridRow In ADANZ.Rows
            'Anzahl Markierungen abfragen
            If linkrow.Cells("MAR").Value = True Then
                intNRM = intNRM + 1
            End If
        Next

        ' With nothing marked there is nothing to transfer, so it stops before any database
        ' access.
        If intNRM = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es sind keine Ansätze zur Übernahme markiert!")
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

            Exit Sub
        End If

        Dim cmdKABMEK As New OdbcCommand

        ' ODBC parameters are positional, so the Add calls must stay in the same order as the ?
        ' marks in the SQL.
        Try
            'Abfrage ob Aufmaß - Blattnummer bereits vorhanden ist !!
            With cmdKABMEK
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("BLATT", OdbcType.Char).Value = iBSStr(tstb_BNR.Text).Trim

                .CommandType = CommandType.Text
            End With

            ' The query goes through daKABMEK so that the same adapter can later write a new row
            ' back from dtKABMEK.
            daKABMEK.SelectCommand = cmdKABMEK

            dtKABMEK = New DataTable
            daKABMEK.Fill(dtKABMEK)

            ' No header exists for this firm, project and sheet, so the user may create it or
            ' cancel the whole transfer.
            If dtKABMEK.Rows.Count = 0 Then
                'Aufmaßblatt neu anlegen und dann entsprechend die Ansätze verbuchen
                ASKText = ""
                PutItemID(ASKText, "T0", "Das Aufmaßblatt '" & iBSStr(tstb_BNR.Text).Trim & "' ist nicht vorhanden.")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK und Anlegen")
                PutItemID(ASKText, "B1", "Abbruch")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                ASK()

                ' DollarStatus 1 is the first button, here "OK und Anlegen"; any other answer ends
                ' the method.
                If DollarStatus = 1 Then
                    'Neuanlage Aufmaßblattnummer

                    Dim drKABMEK = dtKABMEK.NewRow

                    Try
                        ' The new header is active, has an empty description and today's date, and
                        ' only FA_MENGE is true among the quantity flags.
                        With drKABMEK
                            .Item("FIRMA") = PR_FIRMA                                   'Firma
                            .Item("PROJEKT") = PROJEKT_NR                               'Projektnummer
                            .Item("BLATT") = iBSStr(tstb_BNR.Text).Trim                 'Aufmaßblattnummer
                            .Item("AKTIV_KZ") = iBSDBBool(True)                         'Aktivkennzeichen 
                            .Item("TEXT_01") = ""                                       'Bezeichnung
                            .Item("DATUM_ERF") = Date.Today                             'Erfassungsdatum
                            .Item("FA_MENGE") = iBSDBBool(True)
                            .Item("LV_MENGE") = iBSDBBool(False)                        'lt. Ausschreibung
                            .Item("GS_MENGE") = iBSDBBool(False)
                            .Item("VA_MENGE") = iBSDBBool(False)                        'lt. Angebot
                            .Item("GL_MENGE") = iBSDBBool(False)
                            .Item("AU_MENGE") = iBSDBBool(False)                        'lt. Auftrag
                        End With

                        'zur Datatable hinzufügen
                        dtKABMEK.Rows.Add(drKABMEK)

                        ' If the header cannot be saved, the error is reported through
                        ' Fehlermeldung and the transfer stops, so no address points to a sheet
                        ' that does not exist.
                        Try
                            daKABMEK.Update(dtKABMEK)

                        Catch ex As Exception
                            Dim CL_ERR As Fehlermeldung
                            Dim errtxt As String = ""
                            CL_ERR = New Fehlermeldung(New StackTrace, ex, False, errtxt)

                            Exit Sub
                        End Try


                    Catch ex As Exception
                        Dim CL_ERR As Fehlermeldung
                        Dim errtxt As String = ""
                        CL_ERR = New Fehlermeldung(New StackTrace, ex, False, errtxt)

                        Exit Sub
                    End Try
                Else
                    'Abbruch
                    Exit Sub
                End If
            End If
        Catch EX As Exception
            Dim CL_ERR As Fehlermeldung
            Dim errtxt As String = ""
            CL_ERR = New Fehlermeldung(New StackTrace, EX, False, errtxt)

            Exit Sub
        Finally
            ' The Finally block also runs on each Exit Sub inside the Try, so the command is
            ' disposed on every path.
            If Not cmdKABMEK Is Nothing Then cmdKABMEK.Dispose()
        End Try

        ' This confirmation has three answers: 1 continues, 2 cancels and clears the marks, and 3
        ' cancels but keeps the marks.
        ASKText = ""
        PutItemID(ASKText, "T0", "Soll die Aufmaßblattnummer:")
        PutItemID(ASKText, "T1", tstb_BNR.Text)
        PutItemID(ASKText, "T2", "in die '" & CStr(intNRM) & "' markierten Adressen übernommen werden?")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch und markierte Adressen entfernen")
        PutItemID(ASKText, "B2", "Abbruch und markierte Adressen 'nicht' entfernen")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        Dim intNRB As Integer = 0

        ASK()

        ' Answer 2 unticks MAR and deselects each marked row; answer 3 below only deselects, so
        ' the same rows can be transferred later.
        If DollarStatus = 2 Then
            For Each linkrow As Infragistics.Win.UltraWinGrid.UltraGridRow In ADANZ.Rows
                'Anzahl Markierungen abfragen
                If linkrow.Cells("MAR").Value = True Then
                    linkrow.Selected = False
                    linkrow.Cells("MAR").Value = False
                End If
            Next

            Exit Sub
        ElseIf DollarStatus = 3 Then
            For Each linkrow As Infragistics.Win.UltraWinGrid.UltraGridRow In ADANZ.Rows
                'Anzahl Markierungen abfragen
                If linkrow.Cells("MAR").Value = True Then
                    linkrow.Selected = False
                End If
            Next

            Exit Sub
        End If

        'Progressbar aktivieren
        L_PB_ANZ("EIN", intNRM)

        ' LoeschenAktiv is set to true here; the loop stops as soon as it reads false. F7 is
        ' relabelled so the user can see that a cancel is possible.
        LoeschenAktiv = True
        MyBase.iBS_SetStatusText("Aufmaßblattübernahme aktiv...")
        Me.Refresh()

        'Abbruch möglich!
        F7.Text = "F7: Abbrechen"

        ' intNRM is reused as the count of rows processed. It goes up before the UPDATE runs, so a
        ' row whose update fails is still counted in the summary.
        intNRM = 0

        'Job fortsetzen
        For Each linkrow As Infragistics.Win.UltraWinGrid.UltraGridRow In ADANZ.Rows

            ' DoEvents lets pending UI events run between rows, which is the only way a handler
            ' can clear LoeschenAktiv while this loop is running.
            Application.DoEvents()

            'Anzeigen  beendet wenn gewollt
            If LoeschenAktiv = False Then
                '"Die Übernahme wurde vom Benutzer abgebrochen!
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Übernahme wurde vom Benutzer abgebrochen!")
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

                Exit For
            End If

            'hat er aktuelle eine Markierung
            If linkrow.Cells("MAR").Value = True Then

                'Fortschritt weiter nach unten
                Me.UPB.PerformStep()
                intNRM = intNRM + 1

                'PROTOKOLLIEREN
                drPROTO = dtPROTO.NewRow
                ' The log line is added before the update, so a failed address ends up with two
                ' lines: this one and the failure line from the Catch.
                drPROTO.Item("TEXT") = "Adresse: " & iBSStr(linkrow.Cells("ADR").Value).Trim & "-->Neue Aufmaßblattnummer: " & tstb_BNR.Text
                dtPROTO.Rows.Add(drPROTO)

                Dim cmdKABPOS As New OdbcCommand

                Try
                    With cmdKABPOS
                        .Connection = cnnPGMKAIBS
                        .Parameters.Clear()
                        ' The WHERE clause matches on firm, project and address, so every KABMED
                        ' row of that address gets the new sheet number. For example, three rows
                        ' with the same address in the project all change.
                        .CommandText = "UPDATE KABMED SET BLATT = ? WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
                        .Parameters.Add("BLATT", OdbcType.Char).Value = iBSStr(tstb_BNR.Text).Trim
                        .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                        .Parameters.Add("ADRESSE", OdbcType.Char).Value = iBSStr(linkrow.Cells("ADR").Value).Trim

                        .CommandType = CommandType.Text
                    End With

                    cmdKABPOS.ExecuteNonQuery()

                Catch ea As Exception
                    drPROTO = dtPROTO.NewRow
                    drPROTO.Item("TEXT") = iBSStr(linkrow.Cells("ADR").Value).Trim & "-->Übernahme von '" & iBSStr(linkrow.Cells("ADR").Value).Trim & "' fehlgeschlagen !"
                    dtPROTO.Rows.Add(drPROTO)

                    ASKText = ""
                    PutItemID(ASKText, "T0", "Übernahme von '" & iBSStr(linkrow.Cells("ADR").Value).Trim & "' fehlgeschlagen!")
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
                Finally
                    If Not cmdKABPOS Is Nothing Then cmdKABPOS.Dispose()
                End Try
            End If
        Next

        ' The summary appears only if DollarStatus is still 1. The cancel and error dialogs in the
        ' loop reset it to 0 before ASK, so whether the summary shows depends on how the last
        ' dialog was closed.
        If DollarStatus = 1 Then
            '"Die Aufmaßblattnummer 'XXXXXX' wurde in '####' Ansätze übernommen!
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Aufmaßblattnummer '" & tstb_BNR.Text & "' wurde in '" & CStr(intNRM) & "' Ansätze übernommen!")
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
        End If

        'Progressbar deaktivieren
        L_PB_ANZ("AUS", Nothing)

        'Protokoll ausgeben
        Dim TextDatei As String = TMPDIR & "\Aufmaßblattübernahme_" & AppVar.BENUTZER & ".txt"

        Dim strWriter As StreamWriter
        strWriter = File.CreateText(TextDatei)
        strWriter.Write("Protokoll der Aufmaßblattübernahme: " & " am " & Date.Now & " von: " & AppVar.BENUTZERNAME & vbNewLine & vbNewLine)
        For Each drZeile As DataRow In dtPROTO.Rows
            strWriter.Write(drZeile("TEXT") & vbNewLine)
        Next
        strWriter.Close()

        ' Opens the log in Notepad as a separate process; this method does not wait for it.
        Process.Start("notepad.exe", TextDatei)

        'Abbruch nicht mehr möglich!
        F7.Text = "F7: Ende"

        LoeschenAktiv = False

        ' Reloads the grid with the sort mode that is ticked, A for address, B for sheet or P for
        ' position; if none is ticked, there is no reload.
        If CB_ADR.Checked = True Then
            L_HOLE_AD("A")
        ElseIf CB_BLA.Checked = True Then
            L_HOLE_AD("B")
        ElseIf CB_POS.Checked = True Then
            L_HOLE_AD("P")
        End If
    End Sub
#End Region

#Region "Lesen der Dimension"

    ''' <summary>
    ''' Looks up one position by OZ in KABPOS and returns its data through the ByRef arguments: _doz
    ''' from KAS113_LSHIFT, _dim, _tex and the formatted _epf.
    ''' </summary>
    Private Sub L_LESE_OZ(ByRef _oz As String, ByRef _doz As String, ByRef _dim As String, ByRef _tex As String, ByRef _epf As String)

        Dim cmdKABPOS As New OdbcCommand
        cmdKABPOS.Parameters.Clear()

        Try
            With cmdKABPOS
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPOS " & "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", OdbcType.Char).Value = _oz

                .CommandType = CommandType.Text
            End With

            daKABPOS.SelectCommand = cmdKABPOS

            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

            ' For an unknown OZ, only _tex (a notice) and _dim (empty) are set; _doz and _epf keep
            ' the caller's values.
            If dtKABPOS.Rows.Count = 0 Then
                _tex = "Die Position ist nicht mehr vorhanden!"
                _dim = ""
                Exit Sub
            End If

            ' KAS113_LSHIFT gets the stored OZ and fills the shared G_ fields together with _doz,
            ' so those fields change as a side effect of every successful lookup.
            Call KAS113_LSHIFT(dtKABPOS.Rows(0).Item("OZ"), _
                                G_OZST5, _
                                G_OZST4, _
                                G_OZST3, _
                                G_OZST2, _
                                G_OZST1, _
                                G_OZPOS, _
                                G_OZIND, _
                                G_ST5, _
                                G_ST4, _
                                G_ST3, _
                                G_ST2, _
                                G_ST1, _
                                G_POS, _
                                G_IND, _
                                _doz)

            _dim = iBSStr(dtKABPOS.Rows(0).Item("DIM")).Trim()
            _tex = iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim
            ' The format gives two decimals with group separators. For example, 1234.5 becomes
            ' "1,234.50" under an English culture and "1.234,50" under a German one.
            _epf = iBSDec(dtKABPOS.Rows(0).Item("EP_FAK")).ToString("###,###,##0.00")

        Catch EX As Exception
            Dim CL_ERR As Fehlermeldung
            Dim errtxt As String = ""
            CL_ERR = New Fehlermeldung(New StackTrace, EX, False, errtxt)

        Finally
            If Not cmdKABPOS Is Nothing Then cmdKABPOS.Dispose()
        End Try

    End Sub

#End Region

#Region "Sortierung nach Position - nur CB"
    ''' <summary>
    ''' Unticking while position sort is active reloads by position. Unticking in any other state
    ''' does nothing. Ticking makes position sort the only sort mode, syncing both the menu items
    ''' and the checkboxes, and then reloads.
    ''' </summary>
    Private Sub CB_GP_Click(ByVal sender As System.Object,
                          ByVal e As System.EventArgs) Handles CB_GP.Click

        If CB_GP.Checked = False And CB_POS.Checked = True Then
            L_HOLE_AD("P")
        ElseIf CB_GP.Checked = False Then
            Exit Sub
        Else
            'nach Position
            tsm_SORT_ADR.Checked = False
            CB_ADR.Checked = False
            tsm_SORT_BLA.Checked = False
            CB_BLA.Checked = False
            tsm_SORT_POS.Checked = True
            CB_POS.Checked = True
            L_HOLE_AD("P")
        End If
    End Sub
#End Region

#Region "Button-Aktionen und Specials einzelnen Buttons bearbeiten"
    ''' <summary>
    ''' On hover the button turns bold in FTAfx at size 8 with colour FTAbs and takes focus.
    ''' MouseLeave restores FTAbi and FTAf0. A new Font is created on each enter.
    ''' </summary>
    Private Sub B_MARK_MouseEnter(sender As Object, e As EventArgs) Handles B_MARK.MouseEnter
        B_MARK.ForeColor = FTAbs
        B_MARK.Font = New Font(FTAfx, 8, FontStyle.Bold)

        B_MARK.Focus()
    End Sub

    Private Sub B_MARK_MouseLeave(sender As Object, e As EventArgs) Handles B_MARK.MouseLeave
        B_MARK.ForeColor = FTAbi
        B_MARK.Font = FTAf0
    End Sub

    ''' <summary>
    ''' F7, F8 and F12 use the same hover pattern as B_MARK.
    ''' </summary>
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)

        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New Font(FTAfx, 8, FontStyle.Bold)

        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub

    Private Sub F12_MouseEnter(sender As Object, e As EventArgs) Handles F12.MouseEnter
        F12.ForeColor = FTAbs
        F12.Font = New Font(FTAfx, 8, FontStyle.Bold)

        F12.Focus()
    End Sub

    Private Sub F12_MouseLeave(sender As Object, e As EventArgs) Handles F12.MouseLeave
        F12.ForeColor = FTAbi
        F12.Font = FTAf0
    End Sub

#End Region

#Region "Sortierung Menüpunkte Funktionsmenü"
    ''' <summary>
    ''' The three MKZ items act like radio buttons: clicking one always leaves it ticked and unticks
    ''' the other two. The menus are reopened so the choice can be seen without navigating again.
    ''' </summary>
    Private Sub tsm_MKZ_1_Click(sender As Object, e As EventArgs) Handles tsm_MKZ_1.Click
        If tsm_MKZ_1.Checked = True Then
        Else
            tsm_MKZ_1.Checked = True
        End If

        tsm_MKZ_2.Checked = False
        tsm_MKZ_3.Checked = False

        tsm_Funktion.ShowDropDown()
        tsm_MKZ.ShowDropDown()
    End Sub
    Private Sub tsm_MKZ_2_Click(sender As Object, e As EventArgs) Handles tsm_MKZ_2.Click
        If tsm_MKZ_2.Checked = True Then
        Else
            tsm_MKZ_2.Checked = True
        End If

        tsm_MKZ_1.Checked = False
        tsm_MKZ_3.Checked = False

        tsm_Funktion.ShowDropDown()
        tsm_MKZ.ShowDropDown()
    End Sub

    Private Sub tsm_MKZ_3_Click(sender As Object, e As EventArgs) Handles tsm_MKZ_3.Click
        If tsm_MKZ_3.Checked = True Then
        Else
            tsm_MKZ_3.Checked = True
        End If

        tsm_MKZ_1.Checked = False
        tsm_MKZ_2.Checked = False

        tsm_Funktion.ShowDropDown()
        tsm_MKZ.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The menu item and the toolbar button both run the same sum routine, L_AD_SUM.
    ''' </summary>
    Private Sub tsm_SUMME_Click(sender As Object, e As EventArgs) Handles tsm_SUMME.Click
        L_AD_SUM()
    End Sub

    Private Sub tsb_SUMME_Click(sender As Object, e As EventArgs) Handles tsb_SUMME.Click
        L_AD_SUM()
    End Sub
#End Region

End Class
