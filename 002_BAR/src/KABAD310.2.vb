' Lets the user edit and delete measurement addresses of the current project in the grid ADANZ,
' writing the changes to table KABMED over cnnPGMKAIBS, keyed by PR_FIRMA, PROJEKT_NR and the
' address. L_UP_ADR loads one address row into dtKABMED. It then either stores a text in KOM or
' evaluates a term and stores the term and its result, and writes the row back through daKABMED.
' L_LOE_AD deletes every address marked in the grid's MAR column after a confirmation, in a loop
' the user can cancel, and then shows a protocol file and reloads the grid. Both routines append
' lines to the shared protocol table dtPROTO. They report problems through the ASK dialog, which
' is filled via PutItemID into ASKText and whose outcome is read from DollarStatus. The two
' handlers at the end set a status hint and start the KTR transfer.
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS

Partial Class KABAD310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Updates one address: _kz_ = "*" stores _tex as a plain text in KOM; any other value treats
    ''' _tex as a term to evaluate into TERM and ERG. When the address is not found or the term
    ''' fails to evaluate, it shows a message and leaves the database untouched.
    ''' </summary>
    Private Sub L_UP_ADR(ByVal _adr As String, ByVal _kz_ As String, ByVal _tex As String)
        Dim cmbSUCH As New Odbc.OdbcCommand
        cmbSUCH.Parameters.Clear()
        Try
            cmbSUCH.Connection = cnnPGMKAIBS
            ' Company, project and address together select the row; only Rows(0) of the result is
            ' used below.
            cmbSUCH.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
            cmbSUCH.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmbSUCH.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmbSUCH.Parameters.Add("ADRESSE", Odbc.OdbcType.Char).Value = _adr
            cmbSUCH.CommandType = System.Data.CommandType.Text
            daKABMED.SelectCommand = cmbSUCH
            ' A new table on each call keeps rows of an earlier address out of the Update at the
            ' end.
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)
        Catch ex As Exception
            ' On a read error the routine stops here, before any change; the Finally block still
            ' disposes the command.
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If cmbSUCH IsNot Nothing Then cmbSUCH.Dispose()
        End Try

        ' Zero rows means the address does not exist for this company and project, so there is
        ' nothing to change.
        If dtKABMED.Rows.Count = 0 Then
            ' Fehlermeldung in der ASK
            ASKText = ""
            PutItemID(ASKText, "T0", "Kann die Adresse '" & _adr & "' nicht lesen!")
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
        End If
        If _kz_ = "*" Then
            ' OVT kopieren
            dtKABMED.Rows(0).Item("KOM") = _tex
            ' Protokolleinstellung
            drPROTO = dtPROTO.NewRow
            ' Protocol line with the old term and the new text, e.g. "A12: <TermOrg>--><text>".
            drPROTO.Item("TEXT") = _adr & ": " & TermOrg & "-->" & _tex
            dtPROTO.Rows.Add(drPROTO)
            nrPROTO = nrPROTO + 1
        Else
            ' Term auswerten
            Dim erg As Decimal = 0
            rechner1 = New rechnen
            Try
                ' Ties at the fourth decimal go away from zero (1.2345 → 1.235, -1.2345 → -1.235),
                ' not to the even digit.
                erg = Math.Round(rechner1.Eval(_tex, GRADEINGABEN), 3, MidpointRounding.AwayFromZero)
            Catch ex As Exception
                ' Fehlermeldung in der ASK
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler bei der Auswertung von:")
                PutItemID(ASKText, "T1", _tex)
                PutItemID(ASKText, "T2", "Bitte überprüfen!")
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
            ' A term without "=" gets one appended, so "3*4" is stored as "3*4=" and its protocol
            ' line ends "3*4=12.000".
            If _tex.IndexOf("=") < 0 Then
                _tex = _tex & "="
            End If
            dtKABMED.Rows(0).Item("TERM") = _tex
            dtKABMED.Rows(0).Item("ERG") = erg

            ' Shows the result with group separators and three decimals, e.g. 1234.5 as 1,234.500
            ' (separators follow the current culture). ADANZ must have an active row here.
            ADANZ.ActiveRow.Cells("ERG").Value = erg.ToString("###,###,##0.000")
            ' Protokolleinstellung
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = _adr & ": " & TermOrg & "-->" & _tex & erg.ToString("###,###,##0.000")
            dtPROTO.Rows.Add(drPROTO)
            nrPROTO = nrPROTO + 1

        End If
        ' DB-Update durchführen
        Try
            ' Writes the changed row back; a failure is only reported, while the grid cell and the
            ' protocol line have already been changed.
            daKABMED.Update(dtKABMED)
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub
    ''' <summary>
    ''' Deletes all grid rows whose MAR cell is True, one DELETE per row. It counts the deleted
    ''' rows, logs each one to dtPROTO, and finishes by opening the protocol in Notepad and
    ''' reloading the current view.
    ''' </summary>
    Private Sub L_LOE_AD()
        ASKText = ""
        Dim i As Integer = 0
        ' First pass only counts the marks, so the confirmation can show the number.
        For Each dRow As UltraGridRow In ADANZ.Rows
            If dRow.Cells("MAR").Value = True Then
                i = i + 1
            End If
        Next
        If i = 0 Then
            'keine Adresse markiert
            ' Fehlermeldung in der ASK
            ASKText = ""
            PutItemID(ASKText, "T0", "Es sind keine Adressen zum Löschen markiert!")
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
        ASKText = ""
        PutItemID(ASKText, "T0", "Sollen die")
        PutItemID(ASKText, "T1", i)
        PutItemID(ASKText, "T2", "markierten Adressen wirklich gelöscht werden?")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "Hinweis: Die gelöschten Adressen werden protokolliert!")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch und markierte Adressen entfernen")
        PutItemID(ASKText, "B2", "Abbruch und markierte Adressen 'nicht' entfernen")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        Dim zl As Integer = 0
        ASK()
        ' Status 2 clears both the mark and the selection; status 3 only deselects the marked
        ' rows; any other result goes on to delete.
        If DollarStatus = 2 Then
            ' abbruch und markierte Adressen nicht entfernen
            For Each dRow As UltraGridRow In ADANZ.Rows
                If dRow.Cells("MAR").Value = True Then
                    dRow.Selected = False
                    dRow.Cells("MAR").Value = False
                End If
            Next
        ElseIf DollarStatus = 3 Then
            ' abbruch
            For Each dRow As UltraGridRow In ADANZ.Rows
                If dRow.Cells("MAR").Value = True Then
                    dRow.Selected = False
                End If
            Next
        Else
            ' The progress display gets the marked count, and UPB steps once per marked row in the
            ' loop, so both run over the same total.
            L_PB_ANZ("EIN", i)
            LoeschenAktiv = True
            iBS_SetStatusText("Löschen der Adressen aktiv...")
            Refresh()
            F7.Text = "F7: Abbrechen"
            ' From here i counts the marked rows deleted by the loop. A row whose delete fails is
            ' taken off the count again in the Catch block.
            i = 0
            For Each dRow As UltraGridRow In ADANZ.Rows
                ' Lets the form handle input during the loop, so a change of LoeschenAktiv made
                ' meanwhile is seen at the next row.
                Application.DoEvents()
                ' Cancelling stops before the next row; rows deleted so far stay deleted, and the
                ' protocol is still written below.
                If Not LoeschenAktiv = True Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Löschvorgang wurde vom Benutzer abgebrochen!")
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
                If dRow.Cells("MAR").Value = True Then
                    UPB.PerformStep()
                    i = i + 1
                    drPROTO = dtPROTO.NewRow
                    ' The protocol line names the address and its grid position from DOZ.
                    drPROTO.Item("TEXT") = iBSStr(dRow.Cells("ADR").Value).Trim & "<--Adresse an Position '" & dRow.Cells("DOZ").Value & "' wurde gelöscht."
                    dtPROTO.Rows.Add(drPROTO)
                    Dim cmbLOE_AD As New Odbc.OdbcCommand
                    Try
                        cmbLOE_AD.Connection = cnnPGMKAIBS
                        cmbLOE_AD.Parameters.Clear()
                        cmbLOE_AD.CommandText = "DELETE FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
                        cmbLOE_AD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        cmbLOE_AD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                        cmbLOE_AD.Parameters.Add("ADRESSE", Odbc.OdbcType.Char).Value = iBSStr(dRow.Cells("ADR").Value).Trim
                        cmbLOE_AD.CommandType = System.Data.CommandType.Text

                        cmbLOE_AD.ExecuteNonQuery()
                    Catch ex As Exception
                        i = i - 1
                        'Fehlermeldung in die PROTOKOLLdatei
                        drPROTO = dtPROTO.NewRow
                        drPROTO.Item("TEXT") = "Löschen der Adresse '" & iBSStr(dRow.Cells("ADR").Value).Trim & "' fehlgeschlagen !"
                        dtPROTO.Rows.Add(drPROTO)
                        ' Fehlermeldung in der ASK
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Löschen der Adresse '" & iBSStr(dRow.Cells("ADR").Value).Trim & "' fehlgeschlagen !")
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
                        ' Leaves the Catch; the Finally block still disposes the command, and the
                        ' loop carries on with the next marked row.
                        Exit Try
                    Finally
                        If cmbLOE_AD IsNot Nothing Then cmbLOE_AD.Dispose()
                    End Try
                End If
            Next
            ' The summary with the final count appears only if DollarStatus equals 1 here. Each
            ' ASK in the loop sets it to 0 before showing, so the value depends on what those
            ' dialogs leave behind.
            If DollarStatus = 1 Then
                ' ordnungsgemässes Ende
                ASKText = ""
                PutItemID(ASKText, "T0", "Es wurden '" & i & "' Adressen gelöscht!")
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
            L_PB_ANZ("AUS", 0)
            F7.Text = "F7: Ende"
            LoeschenAktiv = False
            ' One file per user name in TMPDIR; CreateText overwrites it on each run.
            Dim FileName As String = TMPDIR & "\Löschen_Adressen_" & AppVar.BENUTZER & ".txt"
            Dim sw1 As System.IO.StreamWriter = System.IO.File.CreateText(FileName)
            sw1.Write("Protokoll der gelöschten Adressen:  am " & System.DateTime.Now & " von: " & AppVar.BENUTZERNAME & vbCrLf & vbCrLf)
            ' Every row then in dtPROTO is written, including lines added earlier by L_UP_ADR,
            ' since nothing in this routine clears the table.
            For Each dRow As DataRow In dtPROTO.Rows
                sw1.Write(dRow("TEXT") & vbCrLf)
            Next
            sw1.Close()
            Process.Start("notepad.exe", FileName)
            ' aktuelles Bild auffrischen
            If CB_ADR.Checked Then
                ' Reloads the view whose checkbox is set, checked in the order A, B, P; with none
                ' checked the grid is not reloaded.
                L_HOLE_AD("A")
            ElseIf CB_BLA.Checked Then
                L_HOLE_AD("B")
            ElseIf CB_POS.Checked Then
                L_HOLE_AD("P")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Status hint shown when the KTR field gets focus.
    ''' </summary>
    Private Sub CB_KTR_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles CB_KTR.Enter
        iBS_SetStatusText("Kostenträgerverzeichnis zur Übernahme in die markierten Ansätze")
        Refresh()
    End Sub
    ''' <summary>
    ''' The button only starts the transfer in L_KTR_UEB.
    ''' </summary>
    Private Sub B_KTR_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles B_KTR.Click
        L_KTR_UEB()
    End Sub
End Class
