' Re-prices the current project's cost entries from a material catalog, and also handles a few
' small menu, grid and label events on the form. The main handler asks for confirmation twice and
' loads the catalog's material rows into dtKASMAT. For each material it loads the matching project
' entries into dtKABEKT, computes a discounted price, writes it to KOS and saves it. Every change
' is logged as a line in dtPROTO, which becomes a text file opened in Notepad. Each dialog uses
' the same steps: fill ASKText, reset DollarStatus to 0, call ASK(), then read DollarStatus.
Imports GL
Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub tsm_MAT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_MAT.Click

        ASKText = ""
        PutItemID(ASKText, "T0", "Sollen alle Ansätze des Projektes, welche einen Stoffanteil haben,")
        PutItemID(ASKText, "T1", "mit dem 'Stamm Material' aus Katalog '" & DD_KAT_MA.Text & "' abgeglichen werden?")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "Hinweis: Die geänderten EKT's werden protokolliert.")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "Sicherheitshinweis: Ggf. sollten Sie vorab das komplette Projekt archivieren!")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        ' Any answer above 1 cancels the run, so only a result of 0 or 1 goes on to the second
        ' confirmation.
        If DollarStatus > 1 Then Exit Sub

        ASKText = ""
        PutItemID(ASKText, "T0", "Wirklich sicher?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        If DollarStatus > 1 Then Exit Sub

        ' The catalog key is the text before the first "·" in the dropdown text; text without that
        ' separator is used whole.
        Dim KATALOG As String() = DD_KAT_MA.Text.Split(CChar("·"))

        Dim iBSDBCommand As New Odbc.OdbcCommand
        iBSDBCommand.Parameters.Clear()

        Try
            iBSDBCommand.Connection = cnnPGMKAIBS
            iBSDBCommand.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? " &
                                       "AND KATALOG = ? " &
                                       "AND NUMMER > ? " &
                                       "ORDER BY NUMMER"
            iBSDBCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
            iBSDBCommand.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = iBSStr(KATALOG(0)).Trim
            ' NUMMER is compared as text against "0", so only material numbers that sort after "0"
            ' are loaded, in NUMMER order.
            iBSDBCommand.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
            iBSDBCommand.CommandType = CommandType.Text

            daKASMAT.SelectCommand = iBSDBCommand
            dtKASMAT = New DataTable
            dtKASMAT.Clear()
            daKASMAT.Fill(dtKASMAT)

            ' With no material rows the user is told and the method ends; the Finally block still
            ' disposes the command.
            If dtKASMAT.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In dem Katalog ist kein Material vorhanden!")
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
                PutItemID(ASKText, "BI", "!")
                DollarStatus = 0
                ASK()
                Exit Sub
            End If

        Catch ex As Exception
            ' A failed catalog query is reported through Fehlermeldung and ends the method before
            ' any entry is changed.
            Dim objST As New StackTrace(True)

            Dim objFehler As New Fehlermeldung(objST, ex, False)
            Exit Sub
        Finally
            If Not iBSDBCommand Is Nothing Then
                iBSDBCommand.Dispose()
            End If
        End Try

        ' Holds one TEXT line per processed entry; it is written to the protocol file at the end.
        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("TEXT", GetType(String))

        Cursor.Current = Cursors.WaitCursor
        ' Called with the material count before the loop and with "AUS" after it, around one
        ' UPB.PerformStep per material row.
        L_PB_ANZ("EIN", dtKASMAT.Rows.Count)

        ' zz counts processed entries and feeds the status text, the final message and the
        ' decision to write a protocol file; STs holds the shortened description for the current
        ' entry.
        Dim zz As Integer = 0
        Dim STs As String = ""

        For i As Integer = 0 To dtKASMAT.Rows.Count - 1
            UPB.PerformStep()
            iBS_SetStatusText("Materialpreisaktualisierung '" & iBSStr(dtKASMAT.Rows(i)!NUMMER).Trim & " | " & CStr(zz) & "' aktiv...")
            Me.Refresh()

            Dim iBSDBCommand1 As New Odbc.OdbcCommand
            iBSDBCommand1.Parameters.Clear()

            iBSDBCommand1.Connection = cnnPGMKAIBS
            ' Runs one query per material row, selecting the project entries whose KA and STAMM
            ' match that material's KA and NUMMER.
            iBSDBCommand1.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? " &
                                        "AND PROJEKT = ? " &
                                        "AND KA = ? " &
                                        "AND STAMM = ? " &
                                        "ORDER BY KA ASC"

            iBSDBCommand1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            iBSDBCommand1.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            iBSDBCommand1.Parameters.Add("KA", Odbc.OdbcType.Char).Value = iBSStr(dtKASMAT.Rows(i)!KA).Trim
            iBSDBCommand1.Parameters.Add("STAMM", Odbc.OdbcType.Char).Value = iBSStr(dtKASMAT.Rows(i)!NUMMER).Trim

            iBSDBCommand1.CommandType = CommandType.Text

            daKABEKT.SelectCommand = iBSDBCommand1
            dtKABEKT = New DataTable
            If daKABEKT.Fill(dtKABEKT) > 0 Then
                For k As Integer = 0 To dtKABEKT.Rows.Count - 1

                    ' Fills the G_ fields from the entry's OZ; only G_DROZ is used here, as the
                    ' first part of the protocol line.
                    KAS113.KAS113_LSHIFT(dtKABEKT.Rows(k)!OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                    ' The description is cut to its first 20 characters to keep each protocol line
                    ' short.
                    If iBSStr(dtKABEKT.Rows(k)!BEZ).Trim.Length > 20 Then
                        STs = iBSStr(dtKABEKT.Rows(k)!BEZ).Trim.Substring(0, 20)
                    Else
                        STs = iBSStr(dtKABEKT.Rows(k)!BEZ).Trim
                    End If

                    ' An amount discount RAB_DM takes precedence over a percent discount RAB_PRO.
                    ' Example: KPREIS 12.50 with RAB_PRO 15 gives 12.50 − 1.875 = 10.625, which
                    ' rounds away from zero to 10.63. With RAB_DM 2.345, 10.00 becomes 7.655,
                    ' which rounds to 7.66. Without any discount KPREIS is used unrounded.
                    Dim KPREIS_NEU As Decimal = 0
                    If iBSDec(dtKASMAT.Rows(i)!RAB_DM) <> 0 Then
                        KPREIS_NEU = iBSDec(dtKASMAT.Rows(i)!KPREIS) - iBSDec(dtKASMAT.Rows(i)!RAB_DM)
                        KPREIS_NEU = Math.Round(KPREIS_NEU, 2, MidpointRounding.AwayFromZero)
                    Else
                        If iBSDec(dtKASMAT.Rows(i)!RAB_PRO) <> 0 Then
                            KPREIS_NEU = iBSDec(dtKASMAT.Rows(i)!KPREIS) - ((iBSDec(dtKASMAT.Rows(i)!KPREIS) * iBSDec(dtKASMAT.Rows(i)!RAB_PRO)) / 100)
                            KPREIS_NEU = Math.Round(KPREIS_NEU, 2, MidpointRounding.AwayFromZero)
                        Else
                            KPREIS_NEU = iBSDec(dtKASMAT.Rows(i)!KPREIS)
                        End If
                    End If

                    Try
                        drPROTO = dtPROTO.NewRow
                        ' Each line shows the old KOS and the new price in the form
                        ' "###,###,##0.00", using the current culture's separators. The line is
                        ' added before the save, so it also appears when the save fails.
                        drPROTO("TEXT") = G_DROZ & " " & iBSStr(dtKASMAT.Rows(i)!NUMMER).Trim & " " & STs & ":" & iBSDec(dtKABEKT.Rows(k)!KOS).ToString("###,###,##0.00") & "-->" & KPREIS_NEU.ToString("###,###,##0.00")
                        dtPROTO.Rows.Add(drPROTO)
                    Catch ex As Exception
                        Dim objSt3 As New StackTrace(True)

                        Dim objFehler As New Fehlermeldung(objSt3, ex, False)
                    End Try

                    dtKABEKT.Rows(k)!KOS = KPREIS_NEU

                    Try
                        ' Update sends every modified row of dtKABEKT. After a failure,
                        ' RejectChanges restores row k, so the next Update call does not send that
                        ' row again.
                        daKABEKT.Update(dtKABEKT)
                    Catch ex As Exception
                        dtKABEKT.Rows(k).RejectChanges()
                        Dim objst2 As New StackTrace(True)

                        Dim objFehler As New Fehlermeldung(objst2, ex, False)
                    End Try
                    ' zz increases for every visited entry, whether or not its save succeeded.
                    zz = zz + 1
                Next
            End If
            iBSDBCommand1.Dispose()
        Next

        L_PB_ANZ("AUS", Nothing)

        ASKText = ""
        PutItemID(ASKText, "T0", "Es wurden '" & zz & "' Einzelkosten aktualisiert!")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "Hinweis: Sie können jetzt das Projekt nachrechnen lassen!")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK und Nachrechnung")
        PutItemID(ASKText, "B1", "OK und Ende")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()

        ' A result of 1 (the "OK und Nachrechnung" choice) triggers the recalculation menu item
        ' before the protocol file is written.
        If DollarStatus = 1 Then
            tsm_KABZG220.PerformClick()
        End If

        Dim FILE As String
        Dim sw As IO.StreamWriter

        ' The file is written only when at least one entry was processed. Its name depends only on
        ' the user, so each run replaces the previous file. dtKABPRO must already hold the project
        ' row, because Rows(0) is read for the header.
        If zz > 0 Then
            FILE = TMPDIR & "\Materialpreisaktualisierung_" & AppVar.BENUTZER & ".txt"
            sw = IO.File.CreateText(FILE)
            sw.Write("Protokoll Materialpreisaktualisierung: " & DateTime.Now & " von: " & AppVar.BENUTZERNAME & vbNewLine)
            sw.Write("Projekt: " & iBSStr(PROJEKT_NR).Trim & " - " & iBSStr(dtKABPRO.Rows(0)!KUBEZ1).Trim & vbNewLine & vbNewLine)

            For Each row As DataRow In dtPROTO.Rows
                sw.Write(row!TEXT & vbNewLine)
            Next
            sw.Close()
            ' Notepad opens the file so the user sees the log right away.
            System.Diagnostics.Process.Start("notepad.exe", FILE)
        End If

        ' The OZ display is refreshed after the prices have changed.
        L_ANZ_OZ()

    End Sub

    ''' <summary>
    ''' Opens the print menu and then its KAL255 submenu, so the user can pick the actual entry from
    ''' there.
    ''' </summary>
    Private Sub tsm_KAL255_1OZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KAL255_1OZ.Click

        tsm_DRUCKEN.ShowDropDown()
        tsm_KAL255.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Inverts the MAR cell of every row in TLEKT: marked rows become unmarked and unmarked rows
    ''' become marked.
    ''' </summary>
    Private Sub tsm_F12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_F12.Click

        Dim oBZL As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each oBZL In TLEKT.Rows
            If oBZL.Cells("MAR").Value = False Then
                oBZL.Cells("MAR").Value = True
            Else
                oBZL.Cells("MAR").Value = False
            End If
        Next

    End Sub

    ''' <summary>
    ''' Caches one bold hover font, shared by every F-key label, so a new Font is not created on
    ''' each mouse-enter.
    ''' </summary>
    Private FTAfHover As System.Drawing.Font

    Private Function L_HoverFont() As System.Drawing.Font
        ' The font is built on the first call from FTAfx at 8 points bold and reused on every
        ' later call.
        If FTAfHover Is Nothing Then FTAfHover = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        Return FTAfHover
    End Function

    ''' <summary>
    ''' Every Fx label uses the same pair of handlers: mouse-enter sets colour FTAbs and the bold
    ''' hover font, and mouse-leave restores FTAbi and FTAf0.
    ''' </summary>
    Private Sub F1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F1.MouseEnter
        F1.ForeColor = FTAbs
        F1.Font = L_HoverFont()
        ' Hovering moves the keyboard focus to the label, not only its look.
        F1.Focus()
    End Sub
    Private Sub F1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F1.MouseLeave
        F1.ForeColor = FTAbi
        F1.Font = FTAf0
    End Sub
    Private Sub F2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F2.MouseEnter
        F2.ForeColor = FTAbs
        F2.Font = L_HoverFont()
        F2.Focus()
    End Sub
    Private Sub F2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F2.MouseLeave
        F2.ForeColor = FTAbi
        F2.Font = FTAf0
    End Sub

    Private Sub F5_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        F5.Font = L_HoverFont()
        F5.Focus()
    End Sub
    Private Sub F5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        F5.Font = FTAf0
    End Sub
    Private Sub F6_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F6.MouseEnter
        F6.ForeColor = FTAbs
        F6.Font = L_HoverFont()
        F6.Focus()
    End Sub
    Private Sub F6_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F6.MouseLeave
        F6.ForeColor = FTAbi
        F6.Font = FTAf0
    End Sub

    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = L_HoverFont()
        F7.Focus()
    End Sub
    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub
    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = L_HoverFont()
        F8.Focus()
    End Sub
    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub

    Private Sub F10_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F10.MouseEnter
        F10.ForeColor = FTAbs
        F10.Font = L_HoverFont()
        F10.Focus()
    End Sub
    Private Sub F10_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F10.MouseLeave
        F10.ForeColor = FTAbi
        F10.Font = FTAf0
    End Sub
    Private Sub F11_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F11.MouseEnter
        F11.ForeColor = FTAbs
        F11.Font = L_HoverFont()
        F11.Focus()
    End Sub
    Private Sub F11_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F11.MouseLeave
        F11.ForeColor = FTAbi
        F11.Font = FTAf0
    End Sub
    Private Sub F12_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.MouseEnter
        F12.ForeColor = FTAbs
        F12.Font = L_HoverFont()
        F12.Focus()
    End Sub
    Private Sub F12_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.MouseLeave
        F12.ForeColor = FTAbi
        F12.Font = FTAf0
    End Sub

    ''' <summary>
    ''' PROJEKT_AKT is set to the current project before the search dialog opens.
    ''' </summary>
    Private Sub tsf_KABZG111_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsf_KABZG111.Click

        PROJEKT_AKT = PROJEKT_NR

        Dim SucheKA As New KABZG111
        SucheKA.ShowInTaskbar = False
        Try
            ' The form is disabled while the modal dialog runs, and the Finally block enables it
            ' again even when an error occurs.
            Me.Enabled = False
            SucheKA.ShowDialog()
            SucheKA.Dispose()
        Catch ex As Exception
            Dim objST As New StackTrace(True)

            Dim objFehler As New Fehlermeldung(objST, ex, False)
            ' After an error the method ends here and the reload steps below are skipped.
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' After the dialog closes, KA, then PS, then the OZ display are reloaded in this order.
        L_HOLE_KA()
        L_HOLE_PS()
        L_ANZ_OZ()

    End Sub

    ''' <summary>
    ''' Opens the options menu and its VERDI submenu, then refreshes the TL display through
    ''' L_ANZ_TL.
    ''' </summary>
    Private Sub tsm_VERDI_KA1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_VERDI_KA1.Click

        tsm_OPTIONEN.ShowDropDown()
        tsm_VERDI.ShowDropDown()

        L_ANZ_TL()

    End Sub

End Class
