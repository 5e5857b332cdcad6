' Handles part of an invoice form. Several contact input fields get focus colouring, status-bar
' text and arrow/Enter navigation along a fixed chain that ends at XR_OK. A button checks the
' invoice header and then L_HOLE_FB reads matching down payments from the FIBUCH table into
' dtFIBUCH. Each qualifying payment is then written as a negative line into the first empty row of
' the RDANZ grid, using the MWANZ grid to look up tax keys. Prompts share ASKText and
' DollarStatus, which are filled before ASK is called and read after it returns.
Imports System.Data.Odbc
Imports iBSGlobals = GL
Imports iBSInterface = GL
Imports iBSModule = GL.GLModule
Imports iBsStringModule = GL.UFModule
Imports iBsSystemModule = GL.SYSModule
Imports GL.GLModule
Imports iBSWindowsControls2.iBSWindowsControl2Module
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinDataSource
Imports Infragistics.Win.UltraWinToolbars
Imports CYLARIA.ENTW.iBS

Partial Public Class KABRK300

    Inherits iBSForm


    ''' <summary>
    ''' On entry the field takes the active colour pair and a status text; the matching Leave
    ''' handler restores the display colours and clears the text, so every Enter is balanced by a
    ''' Leave.
    ''' </summary>
    Private Sub Telefon_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Telefon.Enter
        Telefon.Appearance.ForeColor = FARBE_AKT_V
        Telefon.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("AN Telefon")
        ' Refresh repaints at once, so the colour change is visible before any further processing.
        Refresh()
    End Sub

    ''' <summary>
    ''' Up, Down and Enter move along the chain Ansprechpartner, Telefon, eMail. Enter acts like
    ''' Down so the user can step forward with either key. The other listed keys and any unlisted
    ''' key leave focus where it is.
    ''' </summary>
    Private Sub Telefon_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Telefon.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : Ansprechpartner.Focus()
            Case Keys.Down : eMail.Focus()
            Case Keys.Right 'keine weitere Reaktion
            Case Keys.Left 'keine weitere Reaktion
            Case Keys.PageDown  'keine weitere Reaktion
            Case Keys.Home  'keine weitere Reaktion
            Case Keys.F16  'keine weitere Reaktion
            Case Keys.End  'keine weitere Reaktion
            Case Keys.Enter : eMail.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Resets to the display colour pair set by every Leave handler in this file, so only the
    ''' focused field looks active.
    ''' </summary>
    Private Sub Telefon_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Telefon.Leave
        Telefon.Appearance.ForeColor = FARBE_ANZ_V
        Telefon.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub


    ''' <summary>
    ''' Same pattern as Telefon_Enter, with its own status text.
    ''' </summary>
    Private Sub eMail_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles eMail.Enter
        eMail.Appearance.ForeColor = FARBE_AKT_V
        eMail.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("AN eMail")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to Telefon; Down and Enter go on to Ansprechpartner_AG, linking the first group
    ''' of fields to the AG group.
    ''' </summary>
    Private Sub eMail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles eMail.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : Telefon.Focus()
            Case Keys.Down : Ansprechpartner_AG.Focus()
            Case Keys.Right 'keine weitere Reaktion
            Case Keys.Left 'keine weitere Reaktion
            Case Keys.PageDown  'keine weitere Reaktion
            Case Keys.Home  'keine weitere Reaktion
            Case Keys.F16  'keine weitere Reaktion
            Case Keys.End  'keine weitere Reaktion
            Case Keys.Enter : Ansprechpartner_AG.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Restores display colours and clears the status text set in eMail_Enter.
    ''' </summary>
    Private Sub eMail_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles eMail.Leave
        eMail.Appearance.ForeColor = FARBE_ANZ_V
        eMail.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Same pattern as the other Enter handlers; the status text marks the field as part of the AG
    ''' group.
    ''' </summary>
    Private Sub Ansprechpartner_AG_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ansprechpartner_AG.Enter
        Ansprechpartner_AG.Appearance.ForeColor = FARBE_AKT_V
        Ansprechpartner_AG.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("AG Ansprechpartner")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up returns to eMail, which crosses back into the first group; Down and Enter go on to
    ''' Telefon_AG.
    ''' </summary>
    Private Sub Ansprechpartner_AG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Ansprechpartner_AG.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : eMail.Focus()
            Case Keys.Down : Telefon_AG.Focus()
            Case Keys.Right 'keine weitere Reaktion
            Case Keys.Left 'keine weitere Reaktion
            Case Keys.PageDown  'keine weitere Reaktion
            Case Keys.Home  'keine weitere Reaktion
            Case Keys.F16  'keine weitere Reaktion
            Case Keys.End  'keine weitere Reaktion
            Case Keys.Enter : Telefon_AG.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Restores display colours and clears the status text set on entry.
    ''' </summary>
    Private Sub Ansprechpartner_AG_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ansprechpartner_AG.Leave
        Ansprechpartner_AG.Appearance.ForeColor = FARBE_ANZ_V
        Ansprechpartner_AG.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Same pattern as the other Enter handlers; the status text marks the field as part of the AG
    ''' group.
    ''' </summary>
    Private Sub Telefon_AG_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Telefon_AG.Enter
        Telefon_AG.Appearance.ForeColor = FARBE_AKT_V
        Telefon_AG.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("AG Telefon")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up goes to Ansprechpartner_AG; Down and Enter go to eMail_AG.
    ''' </summary>
    Private Sub Telefon_AG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Telefon_AG.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : Ansprechpartner_AG.Focus()
            Case Keys.Down : eMail_AG.Focus()
            Case Keys.Right 'keine weitere Reaktion
            Case Keys.Left 'keine weitere Reaktion
            Case Keys.PageDown  'keine weitere Reaktion
            Case Keys.Home  'keine weitere Reaktion
            Case Keys.F16  'keine weitere Reaktion
            Case Keys.End  'keine weitere Reaktion
            Case Keys.Enter : eMail_AG.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Restores display colours and clears the status text set on entry.
    ''' </summary>
    Private Sub Telefon_AG_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Telefon_AG.Leave
        Telefon_AG.Appearance.ForeColor = FARBE_ANZ_V
        Telefon_AG.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Last field in the chain before the XR_OK control.
    ''' </summary>
    Private Sub eMail_AG_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles eMail_AG.Enter
        eMail_AG.Appearance.ForeColor = FARBE_AKT_V
        eMail_AG.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("AG eMail")
        Refresh()
    End Sub

    ''' <summary>
    ''' Down or Enter leaves the input fields and focuses XR_OK, so the user can confirm straight
    ''' from the last field.
    ''' </summary>
    Private Sub eMail_AG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles eMail_AG.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : Telefon_AG.Focus()
            Case Keys.Down : XR_OK.Focus()
            Case Keys.Right 'keine weitere Reaktion
            Case Keys.Left 'keine weitere Reaktion
            Case Keys.PageDown  'keine weitere Reaktion
            Case Keys.Home  'keine weitere Reaktion
            Case Keys.F16  'keine weitere Reaktion
            Case Keys.End  'keine weitere Reaktion
            Case Keys.Enter : XR_OK.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Restores display colours and clears the status text set on entry.
    ''' </summary>
    Private Sub eMail_AG_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles eMail_AG.Leave
        eMail_AG.Appearance.ForeColor = FARBE_ANZ_V
        eMail_AG.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub


    ''' <summary>
    ''' First asks for confirmation, then checks invoice type, AZNR, KD and KOST in that order. Each
    ''' failed check shows a message, focuses the field at fault and returns, so L_HOLE_FB only runs
    ''' when all checks pass.
    ''' </summary>
    Private Sub B_FIBU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_FIBU.Click
        ' ASKText is cleared and every T and B key is written before each ASK call. DollarStatus
        ' is set to 0 before ASK and read after it returns.
        ASKText = ""
        iBsStringModule.PutItemID(ASKText, "T0", "Sollen jetzt die erhaltenen Anzahlungen aus der FiBu übernommen werden?")
        iBsStringModule.PutItemID(ASKText, "T1", "")
        iBsStringModule.PutItemID(ASKText, "T2", "")
        iBsStringModule.PutItemID(ASKText, "T3", "")
        iBsStringModule.PutItemID(ASKText, "T4", "")
        iBsStringModule.PutItemID(ASKText, "T5", "")
        iBsStringModule.PutItemID(ASKText, "B0", "OK")
        iBsStringModule.PutItemID(ASKText, "B1", "Abbruch")
        iBsStringModule.PutItemID(ASKText, "B2", "")
        iBsStringModule.PutItemID(ASKText, "B3", "")
        iBsStringModule.PutItemID(ASKText, "B4", "")
        iBsStringModule.PutItemID(ASKText, "B5", "")
        iBsStringModule.PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        ' A DollarStatus of 2 after the prompt ends the handler without reading any data.
        If (DollarStatus = 2) Then
            Exit Sub
        End If

        ' Only types A and S are accepted, because the fill loop in L_HOLE_FB writes text for
        ' exactly these two cases.
        If DD_ART.Value <> "A" And DD_ART.Value <> "S" Then
            ASKText = ""
            iBsStringModule.PutItemID(ASKText, "T0", "Die Rechnung ist weder eine Abschlags- noch eine Schlußrechnung!")
            iBsStringModule.PutItemID(ASKText, "T1", "")
            iBsStringModule.PutItemID(ASKText, "T2", "")
            iBsStringModule.PutItemID(ASKText, "T3", "")
            iBsStringModule.PutItemID(ASKText, "T4", "")
            iBsStringModule.PutItemID(ASKText, "T5", "")
            iBsStringModule.PutItemID(ASKText, "B0", "OK")
            iBsStringModule.PutItemID(ASKText, "B1", "")
            iBsStringModule.PutItemID(ASKText, "B2", "")
            iBsStringModule.PutItemID(ASKText, "B3", "")
            iBsStringModule.PutItemID(ASKText, "B4", "")
            iBsStringModule.PutItemID(ASKText, "B5", "")
            iBsStringModule.PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            DD_ART.Focus()
            Exit Sub
        End If

        ' For type A, AZNR must be at least 2. The fill loop takes only payments with ANZ_NR below
        ' AZNR, and the query already drops ANZ_NR 0, so AZNR 1 could never match a row.
        If DD_ART.Value = "A" And iBSInt(AZNR.Value) < 2 Then
            ASKText = ""
            iBsStringModule.PutItemID(ASKText, "T0", "Bei Abschlagsrechnungen muß die Abschlagsnummer > 1 sein!")
            iBsStringModule.PutItemID(ASKText, "T1", "")
            iBsStringModule.PutItemID(ASKText, "T2", "")
            iBsStringModule.PutItemID(ASKText, "T3", "")
            iBsStringModule.PutItemID(ASKText, "T4", "")
            iBsStringModule.PutItemID(ASKText, "T5", "")
            iBsStringModule.PutItemID(ASKText, "B0", "OK")
            iBsStringModule.PutItemID(ASKText, "B1", "")
            iBsStringModule.PutItemID(ASKText, "B2", "")
            iBsStringModule.PutItemID(ASKText, "B3", "")
            iBsStringModule.PutItemID(ASKText, "B4", "")
            iBsStringModule.PutItemID(ASKText, "B5", "")
            iBsStringModule.PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            AZNR.Focus()
            Exit Sub
        End If

        ' KD is used as the KTO filter in the query, so 0 would select nothing useful.
        If iBSInt(KD.Value) = 0 Then
            ASKText = ""
            iBsStringModule.PutItemID(ASKText, "T0", "In der Rechnung fehlt die Kundennummer!")
            iBsStringModule.PutItemID(ASKText, "T1", "")
            iBsStringModule.PutItemID(ASKText, "T2", "")
            iBsStringModule.PutItemID(ASKText, "T3", "")
            iBsStringModule.PutItemID(ASKText, "T4", "")
            iBsStringModule.PutItemID(ASKText, "T5", "")
            iBsStringModule.PutItemID(ASKText, "B0", "OK")
            iBsStringModule.PutItemID(ASKText, "B1", "")
            iBsStringModule.PutItemID(ASKText, "B2", "")
            iBsStringModule.PutItemID(ASKText, "B3", "")
            iBsStringModule.PutItemID(ASKText, "B4", "")
            iBsStringModule.PutItemID(ASKText, "B5", "")
            iBsStringModule.PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            KD.Focus()
            Exit Sub
        End If

        ' KOST is also a query filter and must not be 0. GEWERK_NR is not checked here and goes
        ' into the query as it stands.
        If iBSInt(KOST.Value) = 0 Then
            ASKText = ""
            iBsStringModule.PutItemID(ASKText, "T0", "In der Rechnung fehlt die Kostenstelle!")
            iBsStringModule.PutItemID(ASKText, "T1", "")
            iBsStringModule.PutItemID(ASKText, "T2", "")
            iBsStringModule.PutItemID(ASKText, "T3", "")
            iBsStringModule.PutItemID(ASKText, "T4", "")
            iBsStringModule.PutItemID(ASKText, "T5", "")
            iBsStringModule.PutItemID(ASKText, "B0", "OK")
            iBsStringModule.PutItemID(ASKText, "B1", "")
            iBsStringModule.PutItemID(ASKText, "B2", "")
            iBsStringModule.PutItemID(ASKText, "B3", "")
            iBsStringModule.PutItemID(ASKText, "B4", "")
            iBsStringModule.PutItemID(ASKText, "B5", "")
            iBsStringModule.PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            KOST.Focus()
            Exit Sub
        End If
        ' Reached only when every check above has passed.
        L_HOLE_FB()

    End Sub

    ''' <summary>
    ''' Works in two phases. First it queries FIBUCH into a new dtFIBUCH and returns early if no
    ''' rows come back. It then walks the rows in ANF_NR order, turning each qualifying payment into
    ''' a negative line in the RDANZ grid.
    ''' </summary>
    Private Sub L_HOLE_FB()
        Dim Betrag, Automat_KTO, Automat_KTO_Bez, Automat_BEL_NR, Automat_DAT As String
        Dim Satz As System.Decimal
        Dim Automat_SL As Integer

        DollarStatus = 0
        ' The wait cursor is shown while the query and the grid fill run.
        Cursor.Current = Cursors.WaitCursor

        Dim myCommand As New OdbcCommand()

        Try
            Try
                myCommand.Connection = cnnPGMDBIBS

                ' ODBC uses positional ? markers, so the Parameters.Add calls below must stay in
                ' the same order as the placeholders. The ANF_NR ordering decides the order in
                ' which payments take up empty grid rows.
                myCommand.CommandText = "SELECT * FROM FIBUCH " & _
                             " WHERE FIRMA = ?" & _
                             " AND KOSTENSTELLE = ?" & _
                             " AND GEWERK = ?" & _
                             " AND KTO = ?" & _
                             " AND SA IN ('D','DA')" & _
                             " AND ANZ_NR > ?" & _
                             " ORDER BY ANF_NR ASC"

                myCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                myCommand.Parameters.Add("KOSTENSTELLE", OdbcType.Int).Value = iBSInt(KOST.Value)
                myCommand.Parameters.Add("GEWERK", OdbcType.Int).Value = iBSInt(GEWERK_NR.Value)
                myCommand.Parameters.Add("KTO", OdbcType.Int).Value = iBSInt(KD.Value)
                ' ANZ_NR > 0 drops rows without a payment number; the upper limit is applied later
                ' in the loop.
                myCommand.Parameters.Add("ANZ_NR", OdbcType.Int).Value = 0

                myCommand.CommandType = CommandType.Text

                daFIBUCH.SelectCommand = myCommand

                ' A fresh DataTable is used on each call, so rows from an earlier run do not add
                ' up.
                dtFIBUCH = New DataTable()
                daFIBUCH.Fill(dtFIBUCH)

                ' With no hits, the message lists the filter values used and the method returns;
                ' the Finally block still disposes the command.
                If dtFIBUCH.Rows.Count = 0 Then
                    ASKText = ""
                    iBsStringModule.PutItemID(ASKText, "T0", "Keine Anzahlungen in der 'FIBUCH' gefunden!")
                    iBsStringModule.PutItemID(ASKText, "T1", "")
                    iBsStringModule.PutItemID(ASKText, "T2", "Firma: " & AppVar.FIRMA)
                    iBsStringModule.PutItemID(ASKText, "T3", "Kundennummer: " & iBSInt(KD.Value))
                    iBsStringModule.PutItemID(ASKText, "T4", "Kostenstelle: " & iBSInt(KOST.Value))
                    iBsStringModule.PutItemID(ASKText, "T5", "Gewerk:" & iBSInt(GEWERK_NR.Value))
                    iBsStringModule.PutItemID(ASKText, "B0", "OK")
                    iBsStringModule.PutItemID(ASKText, "B1", "")
                    iBsStringModule.PutItemID(ASKText, "B2", "")
                    iBsStringModule.PutItemID(ASKText, "B3", "")
                    iBsStringModule.PutItemID(ASKText, "B4", "")
                    iBsStringModule.PutItemID(ASKText, "B5", "")
                    iBsStringModule.PutItemID(ASKText, "BI", "I")
                    DollarStatus = 0
                    ASK()
                    Exit Sub
                End If
            Catch ex As Exception
                ' The exception is passed to Fehlermeldung with its stack trace and is not
                ' rethrown.
                Dim st As New System.Diagnostics.StackTrace(ex, True)
                Dim meldung As New iBSGlobals.Fehlermeldung(st, ex, False, "")
            End Try
        Catch ex As Exception
            ' This outer handler only sees exceptions raised inside the inner Catch block, because
            ' the inner Catch takes every Exception from the query.
            ASKText = ""
            iBsStringModule.PutItemID(ASKText, "T0", "Fehler beim Lesen aus 'FIBUCH' (Gewerkenummer)!")
            iBsStringModule.PutItemID(ASKText, "T1", "")
            iBsStringModule.PutItemID(ASKText, "T2", "")
            iBsStringModule.PutItemID(ASKText, "T3", "")
            iBsStringModule.PutItemID(ASKText, "T4", "")
            iBsStringModule.PutItemID(ASKText, "T5", "")
            iBsStringModule.PutItemID(ASKText, "B0", "OK")
            iBsStringModule.PutItemID(ASKText, "B1", "")
            iBsStringModule.PutItemID(ASKText, "B2", "")
            iBsStringModule.PutItemID(ASKText, "B3", "")
            iBsStringModule.PutItemID(ASKText, "B4", "")
            iBsStringModule.PutItemID(ASKText, "B5", "")
            iBsStringModule.PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
        Finally
            ' Runs on every path, including the early Exit Sub when no rows are found.
            If Not (myCommand Is Nothing) Then myCommand.Dispose()
        End Try

        '*********************************************************
        'einsetzen der Anzahlungen
        Satz = 0
        Try
            For i = 0 To dtFIBUCH.Rows.Count - 1
                ' A row qualifies when KZ_S_H is H, ANZ_NR is below the current AZNR, and
                ' KZ_SPERRE is not J. Example: with AZNR 3, rows with ANZ_NR 1 and 2 are used and
                ' a row with ANZ_NR 3 is skipped.
                If iBSStr(dtFIBUCH.Rows(i).Item("KZ_S_H")).Trim = "H" And iBSInt(dtFIBUCH.Rows(i).Item("ANZ_NR")) < iBSInt(AZNR.Value) And iBSStr(dtFIBUCH.Rows(i).Item("KZ_SPERRE")) <> "J" Then

                    ' The amount is kept as a formatted string in the current culture and parsed
                    ' back with iBSDec when it is written to the grid.
                    Betrag = iBSDec(dtFIBUCH.Rows(i).Item("BETRAG_EU")).ToString("###,###,##0.00")
                    ' When KZ_UST is 1 the tax is taken off. Example: BETRAG_EU 1,190.00 with
                    ' UST_BETRAG_EU 190.00 gives 1,000.00.
                    If iBSInt(dtFIBUCH.Rows(i).Item("KZ_UST")) = 1 Then
                        Betrag = (iBSDec(dtFIBUCH.Rows(i).Item("BETRAG_EU")) - iBSDec(dtFIBUCH.Rows(i).Item("UST_BETRAG_EU"))).ToString("###,###,##0.00")
                    End If
                    Automat_SL = iBSInt(dtFIBUCH.Rows(i).Item("SL_UST"))

                    Automat_BEL_NR = iBSStr(dtFIBUCH.Rows(i).Item("ANZ_NR")).Trim
                    ' ANF_NR is put into the line text as the number of the request that was paid.
                    Automat_KTO = iBSStr(dtFIBUCH.Rows(i).Item("ANF_NR")).Trim
                    Automat_DAT = iBSDate(dtFIBUCH.Rows(i).Item("DAT_BELEG")).ToString("d")
                    Automat_KTO_Bez = iBSDec(dtFIBUCH.Rows(i).Item("UST_BETRAG_EU")).ToString("###,###,##0.00")
                    Automat_BEL_NR = iBSStr(dtFIBUCH.Rows(i).Item("BELEG")).Trim

                    'UST-Satz
                    Try
                        ' Looks up the MWANZ row whose SL_UST matches the payment's tax key and
                        ' stops at the first match; with no match Satz keeps its previous value.
                        For j = 0 To MWANZ.Rows.Count - 1
                            If iBSInt(Automat_SL) = iBSInt(MWANZ.Rows(j).Cells("SL_UST").Value) Then
                                Satz = iBSDec(MWANZ.Rows(j).Cells("SATZ").Value)
                                Exit For
                            End If
                        Next
                    Catch ex As Exception
                        Satz = 19
                        Exit Sub
                    End Try

                    ' Type A lines end in "AR netto" and type S lines in "AR"; no other type gets
                    ' here, because of the check in B_FIBU_Click.
                    Automat_KTO_Bez = "Zahlung vom " & Automat_DAT & " auf " & Automat_KTO & ". AR netto"
                    If DD_ART.Value = "S" Then
                        Automat_KTO_Bez = "Zahlung vom " & Automat_DAT & " auf " & Automat_KTO & ". AR"
                    End If

                    ' A row counts as free only when BEZ and KZ_ are blank and FAK is 0. Only the
                    ' first free row is filled, and if none is left the payment is not added.
                    For k = 0 To RDANZ.Rows.Count - 1
                        If iBSStr(RDANZ.Rows(k).Cells("BEZ").Value).Trim = "" And iBSStr(RDANZ.Rows(k).Cells("KZ_").Value).Trim = "" And iBSDec(RDANZ.Rows(k).Cells("FAK").Value) = 0 Then
                            RDANZ.Rows(k).Cells("KZ_").Value = "#"
                            RDANZ.Rows(k).Cells("BEZ").Value = Automat_KTO_Bez
                            ' The sign is flipped so the payment reduces the invoice. Example:
                            ' Betrag 1,000.00 is written as -1,000.00.
                            RDANZ.Rows(k).Cells("FAK").Value = (-1 * iBSDec(Betrag)).ToString("###,###,##0.00")
                            ' The tax key from the FIBUCH row goes into the UST cell, keeping the
                            ' line's tax key the same as the payment's.
                            RDANZ.Rows(k).Cells("UST").Value = iBSInt(Automat_SL)
                            Exit For
                        End If
                    Next

                End If
            Next
            ' After filling, focus moves to the grid and to the first cell of the active row, so
            ' the user can check the new lines straight away.
            RDANZ.Focus()
            RDANZ.PerformAction(UltraGridAction.FirstCellInRow, False, False)

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(ex, True)
            Dim meldung As New iBSGlobals.Fehlermeldung(st, ex, False, "")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when ebene is above 2. At level 1 it moves to level 2 and calls L_SCHALTEN
    ''' before recording the active field; at level 2 it only records the field and shows the text.
    ''' </summary>
    Private Sub CB_BAULEITER_Enter(sender As Object, e As EventArgs) Handles CB_BAULEITER.Enter
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "CB_BAULEITER"
        iBS_SetStatusText("Kennzeichen Bauleiter, Feldbezeichnung=KZ_Bauleiter (=J/N) für die Steuerung in der Druckvorlage.(Ob z.B. die Daten des Bauleiters (=Aktiviert) oder des Sachbearbeiters (=Deaktiviert) gedruckt werden sollen).")
        Me.Refresh()
        ' BackColor is set on the control itself, not through Appearance as in the other Enter
        ' handlers.
        CB_BAULEITER.BackColor = FARBE_AKT_H
    End Sub
End Class
