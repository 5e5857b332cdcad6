' Works on the marked rows (MAR checked) of the ADANZ grid. L_AD_SUM totals their ERG values, each
' weighted by a factor. L_BNR_UEN writes a chosen sheet number from CB_BNR into KABMED for each
' marked address, logs each step in dtPROTO and shows that log in Notepad. L_HOLE_BL fills CB_BNR
' from KABMEK in the "BLATT | TEXT_01" form that L_BNR_UEN later splits at the bar. Every message
' rebuilds ASKText through PutItemID, with T0–T5 for text lines, B0–B5 for buttons and BI, before
' ASK is called; L_BNR_UEN then reads the answer from DollarStatus.
Imports INTERFACE_AbisZ
Imports INTERFACE_ZUSUB
Imports System.IO
Imports System.Data.Odbc
Imports Aloaha_ZUGFeRD.ContielZugFerdFunctions
Imports GL

Partial Class KABAD310
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Subs"

    ''' <summary>
    ''' Counts the marked rows first so that an empty selection is reported before any work starts,
    ''' then walks them a second time with the progress bar sized to that count. Rows whose KZ_ is
    ''' "*" or "H" are counted in the total shown in the message but add nothing to the sum. All
    ''' marks are cleared once the result has been shown.
    ''' </summary>
    Private Sub L_AD_SUM()

        ASKText = ""

        ' Markierte zählen
        Dim A As Integer = 0
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each Row In ADANZ.Rows
            If Row.Cells("MAR").Value = True Then A += 1
        Next

        If A = 0 Then
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Es sind keine Adressen für die Summenbildung markiert!")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")

            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "!")

            DollarStatus = 0
            ASK()
            Exit Sub
        Else
            L_PB_ANZ("EIN", A)
            Me.iBS_SetStatusText("Summenbildung aktiv...")
            Me.Refresh()

            A = 0
            Dim Summe As Decimal = 0
            Dim Faktor As Decimal = 0
            For Each Row In ADANZ.Rows
                If Row.Cells("MAR").Value = True Then
                    UPB.PerformStep()
                    A += 1
                    '  Wenn KZ_ "*" oder "H" dann NIX
                    If Row.Cells("KZ_").Value = "*" Or Row.Cells("KZ_").Value = "H" Then
                    Else
                        Dim CEL As Infragistics.Win.UltraWinGrid.UltraGridCell
                        CEL = Row.Cells("OZ_")
                        Dim LFD_NR As String = CEL.Value
                        Dim LfdNR As String = ""
                        Dim ARB_OZ As String = ""
                        Dim OZNeu As String = ""
                        ' LFD_NR and Faktor are passed to L_LESE_OZ, and the values they hold
                        ' afterwards are used: LFD_NR is written back into the OZ_ cell, and
                        ' Faktor weights this row's ERG. Faktor is declared once before the loop,
                        ' so each row starts with the value the previous row left in it.
                        L_LESE_OZ(LFD_NR, LfdNR, ARB_OZ, OZNeu, Faktor)
                        CEL.Value = LFD_NR
                        ' Each product is rounded to cents before it is added, with halves rounded
                        ' away from zero. For example, ERG 12.345 with Faktor 1 gives 12.35, where
                        ' the default banker's rounding would give 12.34. iBSDec converts the cell
                        ' value before CDec is applied.
                        Summe += Math.Round(CDec(GLModule.iBSDec(Row.Cells("ERG").Value)) * Faktor, 2, MidpointRounding.AwayFromZero)
                    End If
                End If
            Next
            L_PB_ANZ("AUS", 0)

            ASKText = ""
            ' The format groups thousands and always keeps two decimals, so a sum of 1234567.5 is
            ' shown as 1,234,567.50, with the separators taken from the current culture.
            UFModule.PutItemID(ASKText, "T0", "Die Summe der '" & A & "' markierten Adressen beträgt '" & Summe.ToString("###,###,##0.00") & " €'.")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")

            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "I")

            DollarStatus = 0
            ASK()
            ' Marks are cleared only after the user has closed the result dialog, so a second sum
            ' needs a fresh selection.
            For Each Row In ADANZ.Rows
                If Row.Cells("MAR").Value = True Then Row.Cells("MAR").Value = False
            Next
            Me.iBS_SetStatusText("")
            Me.Refresh()
        End If
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Replaces dtKABMEK with a new DataTable holding the sheets of the current firm and project,
    ''' ordered by BLATT, and appends one combo entry per row. The Exit Sub taken on zero rows and
    ''' on an error both still run the Finally that disposes the command, and both leave the combo's
    ''' entries and width unchanged.
    ''' </summary>
    Private Sub L_HOLE_BL()
        Dim cmdDB As New OdbcCommand

        Try
            cmdDB.Connection = cnnPGMKAIBS

            cmdDB.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? ORDER BY BLATT ASC"
            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR

            cmdDB.CommandType = CommandType.Text
            daKABMEK.SelectCommand = cmdDB
            dtKABMEK = New DataTable
            daKABMEK.Fill(dtKABMEK)

            If dtKABMEK.Rows.Count = 0 Then
                Exit Sub
            End If

        Catch myException As Exception
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Die Aufmaßblätter konnten nicht geladen werden!")
            UFModule.PutItemID(ASKText, "T1", myException.Message)
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")

            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "F")

            DollarStatus = 0
            ASK()
            Exit Sub
        Finally
            If Not (cmdDB Is Nothing) Then
                cmdDB.Dispose()
            End If
        End Try

        For Index As Integer = 0 To dtKABMEK.Rows.Count - 1 Step 1
            ' L_BNR_UEN relies on this "BLATT | TEXT_01" form, because it takes the text before
            ' the bar as the sheet number.
            CB_BNR.Items.Add(GLModule.iBSStr(dtKABMEK.Rows(Index)("BLATT")).Trim & " | " & GLModule.iBSStr(dtKABMEK.Rows(Index)("TEXT_01")).Trim)
        Next

        ' The combo width steps with the form width, checked from the widest case down: a form
        ' 1150 wide gets 400, and a form 1000 wide or less keeps the current combo width.
        If Me.Width > 1200 Then
            CB_BNR.Width = 600
        ElseIf Me.Width > 1100 Then
            CB_BNR.Width = 400
        ElseIf Me.Width > 1000 Then
            CB_BNR.Width = 250
        End If

    End Sub

    ''' <summary>
    ''' Sets only the status bar hint; Refresh makes it appear at once.
    ''' </summary>
    Private Sub CB_BNR_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles CB_BNR.Enter
        Me.iBS_SetStatusText("Eingabe eines Aufmaßblattes zur Übernahme in die markierten Ansätze")
        Me.Refresh()
    End Sub

    Private Sub B_BNR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles B_BNR.Click
        L_BNR_UEN()
    End Sub

    ''' <summary>
    ''' Checks, in this order, that a sheet was chosen, that rows are marked and that the user
    ''' confirms, and only then updates KABMED row by row. Afterwards it writes the dtPROTO log to a
    ''' file, opens it in Notepad and reloads the grid in the view selected by the check boxes.
    ''' </summary>
    Private Sub L_BNR_UEN()

        ASKText = ""

        If CB_BNR.Text = "" Then
            UFModule.PutItemID(ASKText, "T0", "Sie haben kein Aufmaßblatt gewählt!")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")

            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "?")

            ' Focus returns to the combo so a sheet can be picked straight away.
            ASK()
            CB_BNR.Focus()
            Exit Sub
        End If

        '  Markierte Zählen
        Dim MarAdr As Integer = 0
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each Row In ADANZ.Rows
            If Row.Cells("MAR").Value = True Then MarAdr += 1
        Next

        If MarAdr = 0 Then
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Es sind keine Ansätze zur Aufmaßblattübernahme markiert!")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")

            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "W")

            DollarStatus = 0
            ASK()
            Exit Sub
        Else
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Soll das Aufmaßblatt:")
            UFModule.PutItemID(ASKText, "T1", CB_BNR.Text)
            UFModule.PutItemID(ASKText, "T2", "in die '" & MarAdr & "' markierten Adressen übernommen werden?")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")

            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "Abbruch und markierte Adressen entfernen")
            UFModule.PutItemID(ASKText, "B2", "Abbruch und markierte Adressen 'nicht' entfernen")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "?")

            ASK()

            ' After the confirmation, 2 unmarks and deselects the marked rows, 3 deselects them
            ' but keeps their marks, and any other value goes on with the transfer. The value also
            ' carries through to the success check after the loop.
            If DollarStatus = 2 Then
                Dim LRow As Infragistics.Win.UltraWinGrid.UltraGridRow
                For Each LRow In ADANZ.Rows
                    If LRow.Cells("MAR").Value = True Then
                        LRow.Selected = False
                        LRow.Cells("MAR").Value = False
                    End If
                Next
                Exit Sub

            ElseIf DollarStatus = 3 Then
                Dim LRow As Infragistics.Win.UltraWinGrid.UltraGridRow
                For Each LRow In ADANZ.Rows
                    If LRow.Cells("MAR").Value = True Then
                        LRow.Selected = False
                    End If
                Next
                Exit Sub
            End If
        End If

        Dim PosA As Integer = 0

        L_PB_ANZ("EIN", MarAdr)

        ' LoeschenAktiv and the F7 caption "F7: Abbrechen" stay set for the whole loop; the end of
        ' the method sets them back to False and "F7: Ende".
        LoeschenAktiv = True

        Me.iBS_SetStatusText("Aufmaßblattübernahme aktiv...")
        Me.Refresh()

        F7.Text = "F7: Abbrechen"

        '  Aufmaßblatt Ident suchen
        Dim pPos As Integer = CB_BNR.Text.IndexOf("|")
        Dim mNeueBNR As String = ""
        If pPos < 0 Then
            mNeueBNR = GLModule.iBSStr(CB_BNR.Text).Trim
        Else
            mNeueBNR = GLModule.iBSStr(CB_BNR.Text.Substring(0, pPos - 1)).Trim
        End If

        PosA = 0
        For Each Row In ADANZ.Rows
            ' DoEvents lets pending UI events run between rows. Anything that sets LoeschenAktiv
            ' to False in the meantime ends the loop with a message at the next row, and the
            ' updates already made stay in place.
            System.Windows.Forms.Application.DoEvents()
            If LoeschenAktiv = False Then
                ASKText = ""
                UFModule.PutItemID(ASKText, "T0", "Die Übernahme wurde vom Benutzer abgebrochen!")
                UFModule.PutItemID(ASKText, "T1", "")
                UFModule.PutItemID(ASKText, "T2", "")
                UFModule.PutItemID(ASKText, "T3", "")
                UFModule.PutItemID(ASKText, "T4", "")
                UFModule.PutItemID(ASKText, "T5", "")


                UFModule.PutItemID(ASKText, "B0", "OK")
                UFModule.PutItemID(ASKText, "B1", "")
                UFModule.PutItemID(ASKText, "B2", "")
                UFModule.PutItemID(ASKText, "B3", "")
                UFModule.PutItemID(ASKText, "B4", "")
                UFModule.PutItemID(ASKText, "B5", "")
                UFModule.PutItemID(ASKText, "BI", "I")

                DollarStatus = 0
                ASK()
                Exit For
            End If
            If Row.Cells("MAR").Value = True Then

                UPB.PerformStep()
                PosA += 1

                ' One log line per marked address is appended to dtPROTO before the update. The
                ' log therefore lists the address even when the update then fails and a failure
                ' line is added as well.
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = "Adresse: " & GLModule.iBSStr(Row.Cells("ADR").Value).Trim & "-->Neue Aufmaßblattnummer: " & mNeueBNR
                dtPROTO.Rows.Add(drPROTO)

                ' A new command is created for each row and disposed in Finally. A failed update
                ' is logged and reported, and the loop then continues with the next address.
                Dim cmdDB2 As New OdbcCommand
                Try
                    cmdDB2.Connection = cnnPGMKAIBS
                    cmdDB2.Parameters.Clear()
                    ' The update changes every KABMED record that matches this firm, project and
                    ' address, so an address with several records has all of them set to the new
                    ' BLATT.
                    cmdDB2.CommandText = "UPDATE KABMED SET BLATT = ? WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
                    cmdDB2.Parameters.Add("BLATT", OdbcType.Char).Value = mNeueBNR
                    cmdDB2.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    cmdDB2.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    cmdDB2.Parameters.Add("ADRESSE", OdbcType.Char).Value = GLModule.iBSStr(Row.Cells("ADR").Value).Trim

                    cmdDB2.CommandType = CommandType.Text
                    cmdDB2.ExecuteNonQuery()

                Catch myException As Exception
                    drPROTO = dtPROTO.NewRow
                    drPROTO("TEXT") = GLModule.iBSStr(Row.Cells("ADR").Value).Trim & "-->Übernahme von '" & GLModule.iBSStr(Row.Cells("ADR").Value).Trim & "' fehlgeschlagen !"
                    dtPROTO.Rows.Add(drPROTO)
                    ASKText = ""
                    UFModule.PutItemID(ASKText, "T0", "Übernahme von '" & GLModule.iBSStr(Row.Cells("ADR").Value).Trim & "' fehlgeschlagen!")
                    UFModule.PutItemID(ASKText, "T1", "")
                    UFModule.PutItemID(ASKText, "T2", "")
                    UFModule.PutItemID(ASKText, "T3", "")
                    UFModule.PutItemID(ASKText, "T4", "")
                    UFModule.PutItemID(ASKText, "T5", "")

                    UFModule.PutItemID(ASKText, "B0", "OK")
                    UFModule.PutItemID(ASKText, "B1", "")
                    UFModule.PutItemID(ASKText, "B2", "")
                    UFModule.PutItemID(ASKText, "B3", "")
                    UFModule.PutItemID(ASKText, "B4", "")
                    UFModule.PutItemID(ASKText, "B5", "")
                    UFModule.PutItemID(ASKText, "BI", "F")

                    DollarStatus = 0
                    ASK()
                Finally
                    If Not (cmdDB2 Is Nothing) Then
                        cmdDB2.Dispose()
                    End If
                End Try
            End If
        Next
        ' The success summary appears only if DollarStatus is still 1 at this point. The cancel
        ' and failure branches set it to 0 before calling ASK, so whether the summary follows them
        ' depends on what ASK stores. PosA counts every marked row that was reached, including the
        ' ones that failed.
        If DollarStatus = 1 Then
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Das Aufmaßblatt '" & mNeueBNR & "' wurde in '" & PosA & "' Ansätze übernommen!")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")

            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "I")

            DollarStatus = 0
            ASK()
        End If

        L_PB_ANZ("AUS", 0)

        ' The log file name contains the user, and File.CreateText replaces any earlier file with
        ' that name, so each run overwrites that user's previous log in TMPDIR.
        Dim DateiName As String = TMPDIR & "\Aufmaßblattübernahme_" & AppVar.BENUTZER & ".txt"
        Dim DATEI As StreamWriter = File.CreateText(DateiName)

        DATEI.Write("Protokoll der Aufmaßblattübernahme: " & " am " & Date.Now & " von: " & AppVar.BENUTZERNAME & vbNewLine & vbNewLine)

        For Each PRow As DataRow In dtPROTO.Rows
            DATEI.Write(PRow("TEXT") & vbNewLine)
        Next

        DATEI.Close()

        ' Notepad is started with the log file, and the code carries on without waiting for it to
        ' close.
        Call System.Diagnostics.Process.Start("notepad.exe", DateiName)

        F7.Text = "F7: Ende"
        LoeschenAktiv = False

        ' Reloads the grid using the mode letter of the first checked view option. If none is
        ' checked, the grid is not reloaded, and the transferred rows keep their marks because the
        ' success path does not clear them.
        If CB_ADR.Checked = True Then
            L_HOLE_AD("A")
        ElseIf CB_BLA.Checked = True Then
            L_HOLE_AD("B")
        ElseIf CB_POS.Checked = True Then
            L_HOLE_AD("P")
        End If

    End Sub

    ''' <summary>
    ''' Sets only the status bar hint; the transfer of the entered mark is done by L_KZ_UEB, which
    ''' the tsm_KZ menu item calls.
    ''' </summary>
    Private Sub tstb_KZ_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstb_KZ.GotFocus
        Me.iBS_SetStatusText("In diese markierten Ansätze wird das eingegebene Kennzeichen übernommen.")
        Me.Refresh()
    End Sub

    Private Sub tsm_KZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KZ.Click
        L_KZ_UEB()
    End Sub

#End Region

End Class
