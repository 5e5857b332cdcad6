' Event handlers for part of a form that guide input through a chain of fields and show extra
' information for them. When a field is entered, its handler hides the seven overlay controls
' MWANZ to BLANZ, highlights the field, sets the status text and stores the field name in
' AKT_FELD; F2_Click later reads that name to choose which overlay gets focus. KeyDown handlers
' move focus up and down the chain and map one key to F7. ValueChanged handlers on the three date
' fields show a calendar week computed by KalenderWoche. Menu and button handlers open the info
' window, toggle options and fetch a customer number, and StartMerker suppresses the option
' handlers while it is True.
Imports System.Data.Odbc
Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABAD111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Hiding every overlay first means none left open by an earlier field stays visible; KZI is
    ''' not one of the names F2_Click reacts to, so F2 does nothing while this field is current.
    ''' </summary>
    Private Sub KZI_Enter(sender As Object, e As EventArgs) Handles KZI.Enter
        MWANZ.Hide()
        ZBANZ.Hide()
        BAANZ.Hide()
        FIANZ.Hide()
        KSANZ.Hide()
        FSANZ.Hide()
        BLANZ.Hide()

        KZI.Appearance.ForeColor = FARBE_AKT_V
        KZI.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Internes Kennzeichen für Spezialauswertungen der Rechnungsschreibung.")
        Me.Refresh()
        AKT_FELD = "KZI"
    End Sub
    ''' <summary>
    ''' Up moves focus to LKZ, and both Down and Enter move it to AD_TEXT1; the Right, Left,
    ''' PageDown, Home and End cases do nothing here, so the control's own default handling applies
    ''' to them.
    ''' </summary>
    Private Sub KZI_KeyDown(sender As Object, e As KeyEventArgs) Handles KZI.KeyDown
        Select Case e.KeyValue
            Case Keys.Up                    'Up
                LKZ.Focus()
            Case Keys.Down                  'Down
                AD_TEXT1.Focus()
            Case Keys.Right                 'Right
            Case Keys.Left                  'Left
            Case Keys.PageDown              'Bild Runter
            Case Keys.Home                  'Pos1
            Case Keys.Enter                 'Enter
                AD_TEXT1.Focus()
            ' Key value 127 simulates a click on F7, the same mapping every KeyDown handler in
            ' this class uses.
            Case 127                        'Entf
                F7.PerformClick()
            Case Keys.End                   'Ende
        End Select
    End Sub
    ''' <summary>
    ''' Leave restores the display colours but does not clear AKT_FELD, so F2 still acts on the last
    ''' entered field until another Enter handler overwrites it.
    ''' </summary>
    Private Sub KZI_Leave(sender As Object, e As EventArgs) Handles KZI.Leave
        KZI.Appearance.ForeColor = FARBE_ANZ_V
        KZI.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' As well as the usual entry steps, this enables the B_AUFTRAGVOM button; none of the handlers
    ''' here disables it again.
    ''' </summary>
    Private Sub AUFTRAGVOM_Enter(sender As Object, e As EventArgs) Handles AUFTRAGVOM.Enter
        MWANZ.Hide()
        ZBANZ.Hide()
        BAANZ.Hide()
        FIANZ.Hide()
        KSANZ.Hide()
        FSANZ.Hide()
        BLANZ.Hide()
        AUFTRAGVOM.Appearance.ForeColor = FARBE_AKT_V
        AUFTRAGVOM.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Auftragsdatum vom")
        Me.Refresh()

        AKT_FELD = "AUFTRAGVOM"
        B_AUFTRAGVOM.Enabled = True
    End Sub
    ''' <summary>
    ''' The date fields form the chain SK_AB, AUFTRAGVOM, BAUBEGINN, BAUENDE, Leitlinien_ID, and
    ''' Enter always moves forward, like Down.
    ''' </summary>
    Private Sub AUFTRAGVOM_KeyDown(sender As Object, e As KeyEventArgs) Handles AUFTRAGVOM.KeyDown
        Select Case e.KeyValue
            Case Keys.Up                    'Up
                SK_AB.Focus()
            Case Keys.Down                  'Down
                BAUBEGINN.Focus()
            Case Keys.Right                 'Right
            Case Keys.Left                  'Left
            Case Keys.PageDown              'Bild Runter
            Case Keys.Home                  'Pos1
            Case Keys.Enter                 'Enter
                BAUBEGINN.Focus()
            Case 127                        'Entf
                F7.PerformClick()
            Case Keys.End                   'Ende
        End Select
    End Sub
    ''' <summary>
    ''' An empty value resets the label text and colour and hides the week label; otherwise the date
    ''' is formatted by iBSDate and split at fixed character positions to get the calendar week.
    ''' </summary>
    Private Sub AUFTRAGVOM_ValueChanged(sender As Object, e As EventArgs) Handles AUFTRAGVOM.ValueChanged
        If AUFTRAGVOM.Value = Nothing Then
            LB_AUFTRAGVOM.Text = "Auftrag vom"
            LB_AUFTRAGVOM.ForeColor = Color.Black
            LB_AUFTRAGVOM_KW.Visible = False
        Else
            Try
                Dim KW As Integer = 0
                ' Relies on the iBSDate text having the day at positions 0–1, the month at 3–4 and
                ' the year at 6–9; each substring is converted to Integer implicitly.
                Dim JJ As Integer = iBSDate(AUFTRAGVOM.Value).ToString.Substring(6, 4)
                Dim MM As Integer = iBSDate(AUFTRAGVOM.Value).ToString.Substring(3, 2)
                Dim TT As Integer = iBSDate(AUFTRAGVOM.Value).ToString.Substring(0, 2)

                ' If the text is too short, not numeric or not a valid date, the exception is
                ' swallowed, and the week label keeps whatever visibility and text it had before.
                KW = KalenderWoche(New DateTime(JJ, MM, TT))
                LB_AUFTRAGVOM_KW.Visible = True
                ' This field shows the week as "KW n", while BAUBEGINN and BAUENDE wrap it as "
                ' (KW n)".
                LB_AUFTRAGVOM_KW.Text = "KW " & KW
            Catch ex As Exception

            End Try

        End If
    End Sub
    Private Sub AUFTRAGVOM_Leave(sender As Object, e As EventArgs) Handles AUFTRAGVOM.Leave
        AUFTRAGVOM.Appearance.ForeColor = FARBE_ANZ_V
        AUFTRAGVOM.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub BAUBEGINN_Enter(sender As Object, e As EventArgs) Handles BAUBEGINN.Enter
        MWANZ.Hide()
        ZBANZ.Hide()
        BAANZ.Hide()
        FIANZ.Hide()
        KSANZ.Hide()
        FSANZ.Hide()
        BLANZ.Hide()
        BAUBEGINN.Appearance.ForeColor = FARBE_AKT_V
        BAUBEGINN.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()
        AKT_FELD = "BAUBEGINN"
        B_BAUBEGINN.Enabled = True
    End Sub
    Private Sub BAUBEGINN_KeyDown(sender As Object, e As KeyEventArgs) Handles BAUBEGINN.KeyDown
        Select Case e.KeyValue
            Case Keys.Up                    'Up
                AUFTRAGVOM.Focus()
            Case Keys.Down                  'Down
                BAUENDE.Focus()
            Case Keys.Right                 'Right
            Case Keys.Left                  'Left
            Case Keys.PageDown              'Bild Runter
            Case Keys.Home                  'Pos1
            Case Keys.Enter                 'Enter
                BAUENDE.Focus()
            Case 127                        'Entf
                F7.PerformClick()
            Case Keys.End                   'Ende
        End Select
    End Sub
    ''' <summary>
    ''' Same parsing as AUFTRAGVOM_ValueChanged; any failure leaves LB_BAUBEGINN_KW unchanged.
    ''' </summary>
    Private Sub BAUBEGINN_ValueChanged(sender As Object, e As EventArgs) Handles BAUBEGINN.ValueChanged
        If BAUBEGINN.Value = Nothing Then
            LB_BAUBEGINN.Text = "Baubeginn"
            LB_BAUBEGINN.ForeColor = Color.Black
            LB_BAUBEGINN_KW.Visible = False
        Else
            Try
                Dim KW As Integer = 0
                Dim JJ As Integer = iBSDate(BAUBEGINN.Value).ToString.Substring(6, 4)
                Dim MM As Integer = iBSDate(BAUBEGINN.Value).ToString.Substring(3, 2)
                Dim TT As Integer = iBSDate(BAUBEGINN.Value).ToString.Substring(0, 2)

                KW = KalenderWoche(New DateTime(JJ, MM, TT))
                LB_BAUBEGINN_KW.Visible = True
                LB_BAUBEGINN_KW.Text = " (KW " & KW & ")"
            Catch ex As Exception

            End Try

        End If
    End Sub
    Private Sub BAUBEGINN_Leave(sender As Object, e As EventArgs) Handles BAUBEGINN.Leave
        BAUBEGINN.Appearance.ForeColor = FARBE_ANZ_V
        BAUBEGINN.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub BAUENDE_Enter(sender As Object, e As EventArgs) Handles BAUENDE.Enter
        MWANZ.Hide()
        ZBANZ.Hide()
        BAANZ.Hide()
        FIANZ.Hide()
        KSANZ.Hide()
        FSANZ.Hide()
        BLANZ.Hide()
        BAUENDE.Appearance.ForeColor = FARBE_AKT_V
        BAUENDE.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()
        AKT_FELD = "BAUENDE"
        B_BAUENDE.Enabled = True
    End Sub
    Private Sub BAUENDE_KeyDown(sender As Object, e As KeyEventArgs) Handles BAUENDE.KeyDown
        Select Case e.KeyValue
            Case Keys.Up                    'Up
                BAUBEGINN.Focus()
            Case Keys.Down                  'Down
                Leitlinien_ID.Focus()
            Case Keys.Right                 'Right
            Case Keys.Left                  'Left
            Case Keys.PageDown              'Bild Runter
            Case Keys.Home                  'Pos1
            Case Keys.Enter                 'Enter
                Leitlinien_ID.Focus()
            Case 127                        'Entf
                F7.PerformClick()
            Case Keys.End                   'Ende
        End Select
    End Sub
    ''' <summary>
    ''' Same parsing as the other date fields; any failure leaves LB_BAUENDE_KW unchanged.
    ''' </summary>
    Private Sub BAUENDE_ValueChanged(sender As Object, e As EventArgs) Handles BAUENDE.ValueChanged
        If BAUENDE.Value = Nothing Then
            LB_BAUENDE.Text = "Bauende"
            LB_BAUENDE.ForeColor = Color.Black
            LB_BAUENDE_KW.Visible = False
        Else
            Try
                Dim KW As Integer = 0
                Dim JJ As Integer = iBSDate(BAUENDE.Value).ToString.Substring(6, 4)
                Dim MM As Integer = iBSDate(BAUENDE.Value).ToString.Substring(3, 2)
                Dim TT As Integer = iBSDate(BAUENDE.Value).ToString.Substring(0, 2)

                KW = KalenderWoche(New DateTime(JJ, MM, TT))
                LB_BAUENDE_KW.Visible = True
                LB_BAUENDE_KW.Text = " (KW " & KW & ")"
            Catch ex As Exception

            End Try

        End If
    End Sub
    Private Sub BAUENDE_Leave(sender As Object, e As EventArgs) Handles BAUENDE.Leave
        BAUENDE.Appearance.ForeColor = FARBE_ANZ_V
        BAUENDE.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Maps the last entered field to its overlay: USTNR to MWANZ, ZB to ZBANZ, and BANR, BANR2 and
    ''' BANR3 all to BAANZ; any other AKT_FELD value leaves focus unchanged.
    ''' </summary>
    Private Sub F2_Click(sender As Object, e As EventArgs) Handles F2.Click
        If AKT_FELD = "USTNR" Then
            MWANZ.Focus()
        ElseIf AKT_FELD = "ZB" Then
            ZBANZ.Focus()
        ElseIf AKT_FELD = "BANR" Then
            BAANZ.Focus()
        ElseIf AKT_FELD = "BANR2" Then
            BAANZ.Focus()
        ElseIf AKT_FELD = "BANR3" Then
            BAANZ.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Tooltips follow the menu item's checked state, and the Options dropdown is reopened so the
    ''' menu stays open after the click.
    ''' </summary>
    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Reads the global settings row (PROGRAMM GLOBAL, BENUTZER ALLE) from KAVOR, takes the INFO
    ''' entry from its DRVOR column and stores that path plus "\Auftragsdaten" in PROGRAMM_INFO
    ''' before opening ANZINFO.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        Dim MyCmdKAVOR As New OdbcCommand
        MyCmdKAVOR.Parameters.Clear()
        Try
            MyCmdKAVOR.Connection = cnnPGMKAIBS
            Dim InfoTEMP As String
            InfoTEMP = ""
            ' ODBC uses positional "?" markers, so the parameters must be added in the same order
            ' as the markers; their names do not bind them.
            MyCmdKAVOR.CommandText = "SELECT * FROM KAVOR " & _
                                     "WHERE PROGRAMM = ? and BENUTZER = ?"
            MyCmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            MyCmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            MyCmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = MyCmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            If dtKAVOR.Rows.Count = 0 Then
                ' The ASK dialog is driven by item IDs in ASKText: T0–T5 are text lines, B0–B5 are
                ' buttons and BI is the icon code. Unused slots are set to empty, and DollarStatus
                ' is reset before ASK, as in every ASK call in this class.
                ASKText = ""
                PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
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
                ' With no settings row, the handler returns here and the info window is not
                ' opened.
                Exit Sub
            Else
                ' Only the first matching row is used, even if there are duplicate settings rows.
                InfoTEMP = dtKAVOR.Rows(0).Item("DRVOR")
            End If
            ' Any exception in the query is swallowed, and execution continues to open the window
            ' with PROGRAMM_INFO unchanged.
            PROGRAMM_INFO = GL.iBSStr(GetItemID(InfoTEMP, "INFO")).Trim & "\Auftragsdaten"
        Catch ex As Exception

        Finally
            If Not MyCmdKAVOR Is Nothing Then
                MyCmdKAVOR.Dispose()
            End If
        End Try

        Dim dc As ANZINFO
        dc = New ANZINFO
        ' As an owned form, the info window stays in front of this form and is minimized and
        ' closed together with it; Show opens it without blocking.
        AddOwnedForm(dc)
        dc.ShowInTaskbar = True
        dc.Text = "Auftragsdaten"
        Try
            dc.Show()
            dc.Activate()
        Catch ex As Exception
            Dim mst As New StackTrace
            ' Creating GL.Fehlermeldung with the stack trace and the exception is the error
            ' reporting path used throughout this class.
            Dim Fehler As New GL.Fehlermeldung(mst, ex, False, "")
        End Try
    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111_FASTVIEWER_CLIENT()
    End Sub


    ''' <summary>
    ''' Outside the StartMerker phase, every change to the checkbox shows a reminder about the tax
    ''' key; the change itself is kept.
    ''' </summary>
    Private Sub CB_P13_CheckedChanged(sender As Object, e As EventArgs) Handles CB_P13.CheckedChanged
        If StartMerker = True Then Exit Sub
        ASKText = ""
        PutItemID(ASKText, "T0", "Sie haben die §13 Ausgabe geändert.")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "Achten Sie bitte auf den korrekten Steuerschlüssel!")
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
    End Sub

    ''' <summary>
    ''' Runs L_SCHRIST only when StartMerker is False, then reopens the Options dropdown so the menu
    ''' stays visible.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged

        If StartMerker = True Then Exit Sub
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Kundenummer über Auswahl Suche holen, sonst Pasuch
    ''' </summary>
    Private Sub B_KDNR_Click(sender As Object, e As EventArgs) Handles B_KDNR.Click
        ' When VerboteneVarianten contains "002", the PASUCH search opens instead of the address
        ' dialog; its result is not read here.
        If VerboteneVarianten.IndexOf("002") >= 0 Then

            Cursor.Current = Cursors.WaitCursor
            Dim dc As New PASUCH
            dc.ShowInTaskbar = False

            Try
                ' The form is disabled while the modal search is open, and Finally enables it
                ' again even if the dialog throws.
                Enabled = False
                dc.ShowDialog()
                dc.Dispose()
            Catch ex As Exception
                Dim mst As New StackTrace
                Dim Fehler As New GL.Fehlermeldung(mst, ex, False, "")
            Finally
                Enabled = True
            End Try

            DollarStatus = 0

        Else

            ' The address dialog is opened in return mode, starting from ident 0; on OK, the first
            ' column of the returned row is the address ident.
            Dim dc As GL.GLADRESSEN = Nothing
            Dim Adresse As Integer = 0
            Try
                dc = New GL.GLADRESSEN
                dc.EinMitRueckgabe = True
                dc.EinReiter = ""
                dc.EinRueckIDENT = Adresse

                If dc.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Adresse = GL.iBSInt(dc.RueckdrGLADRES.ItemArray(0))
                    Dim MyCmdFIPERS As New OdbcCommand
                    MyCmdFIPERS.Parameters.Clear()
                    Try

                        MyCmdFIPERS.Connection = cnnPGMDBIBS
                        ' Looks up debtor accounts (KTOA "D") of the current firm that are linked
                        ' to the chosen address; an address without a customer sets KDNR to 0.
                        MyCmdFIPERS.CommandText = "SELECT * FROM FIPERS WHERE FIRMA = ? AND KTOA = ? AND IDENT_ADRESSE = ?"
                        MyCmdFIPERS.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                        MyCmdFIPERS.Parameters.Add("KTOA", OdbcType.Char).Value = "D"
                        MyCmdFIPERS.Parameters.Add("IDENT_ADRESSE", OdbcType.Int).Value = Adresse
                        MyCmdFIPERS.CommandType = CommandType.Text
                        daFIPERS.SelectCommand = MyCmdFIPERS
                        ' dtFIPERS is replaced by a new table each time, so rows from an earlier
                        ' lookup never mix in.
                        dtFIPERS = New DataTable
                        dtFIPERS.Clear()
                        daFIPERS.Fill(dtFIPERS)

                        If dtFIPERS.Rows.Count = 0 Then
                            'Adresse ohne Kunden vorhanden
                            KDNR.Value = 0
                        Else
                            ' Only the first matching account is taken; the grid row in FIANZ with
                            ' the same KTO is then activated so that the grid shows that customer.
                            KDNR.Value = GL.iBSInt(dtFIPERS.Rows(0)("KTO"))
                            For Each r As UltraGridRow In FIANZ.Rows
                                ' Comparing the text forms avoids numeric type mismatches, so a
                                ' cell value of 10001 matches a KDNR value of 10001 whatever their
                                ' types.
                                If r.Cells("KTO").Value.ToString = KDNR.Value.ToString Then
                                    r.Activated = True
                                    Exit For
                                End If
                            Next
                        End If
                        KDNR.Focus()
                    Catch ex As Exception
                        Dim mst As New StackTrace
                        Dim Fehler As New GL.Fehlermeldung(mst, ex, False, "")
                    Finally
                        If Not MyCmdFIPERS Is Nothing Then
                            MyCmdFIPERS.Dispose()
                        End If
                    End Try
                End If

            Catch ex As Exception
                Dim mst As New StackTrace
                Dim Fehler As New GL.Fehlermeldung(mst, ex, False, "")
            Finally
                ' The address dialog is closed and disposed on every path: OK, cancel or an
                ' exception.
                If dc IsNot Nothing Then
                    dc.Close()
                    dc.Dispose()
                End If
            End Try

        End If

    End Sub

    ''' <summary>Week of the year: weeks start on Monday, week 1 is the first with at least four days in the new year.</summary>
    Private Shared Function KalenderWoche(ByVal Tag As Date) As Integer
        ' (DayOfWeek+6) Mod 7 maps Monday to 0 and Sunday to 6, and AddDays moves to the Thursday
        ' of that week; the week number comes from that Thursday's day of year. For example, a
        ' Wednesday on day 10 becomes a Thursday on day 11, and (11−1)\7+1 = 2. Early-January
        ' dates whose Thursday falls in the previous year get that year's week, such as
        ' (364−1)\7+1 = 52.
        Return (Tag.AddDays(3 - (CInt(Tag.DayOfWeek) + 6) Mod 7).DayOfYear - 1) \ 7 + 1
    End Function

End Class
