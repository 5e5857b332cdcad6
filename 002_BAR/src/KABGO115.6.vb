' Transfers a chosen bidder's unit prices for one trade into the project's cost calculation.
' L_BIANZ_UEB takes the bidder and the trade from the active rows of the BIANZ and PGANZ grids and
' the cost type from KA_UEB. It confirms the transfer with the user through the ASK dialog, loads
' the bidder's prices from KABGOZ and passes each nonzero, discount-adjusted price to L_MACHE_TL.
' L_MACHE_TL writes that price for one position into partial 99 of KABTL and its cost lines in
' KABEKT. The form-level TLLoeschen flag is set by the first dialog and decides whether L_MACHE_TL
' may reuse an existing partial 99. A run that gets through every check ends with a tab-separated
' protocol file opened in Notepad.
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Public Class KABGO115
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Kostengruppen übernehmen"

    ''' <summary>
    ''' Drives one price transfer for the active bidder row, and at every early exit unchecks that
    ''' row's MAR cell.
    ''' </summary>
    Private Sub L_BIANZ_UEB()
        ASKText = ""
        ' The bidder number comes from the INR cell of the active BIANZ row. It is used for the
        ' KABGOZ lookup as SUB and is passed to L_LESE_AD.
        Dim BNR As Integer = iBSInt(BIANZ.ActiveRow.Cells("INR").Value)
        Dim BNAME As String = ""
        ' Only the first space-separated token is used as the cost type, so "MAT Material" gives
        ' "MAT". An empty text splits into one empty element, which the check further down
        ' rejects.
        Dim aKAUEB() As String = KA_UEB.Text.Split(" ")
        Dim GEWERK As String = ""
        Dim GEWERKBEZ As String = ""
        ' The Catch shows the same message as the empty check, because reading Cells on a missing
        ' active PGANZ row throws.
        Try
            GEWERK = iBSStr(PGANZ.ActiveRow.Cells("PNR").Value)
            GEWERKBEZ = iBSStr(PGANZ.ActiveRow.Cells("BEZ").Value)
            If GEWERK = "" Then
                'Sie haben kein Gewerk für die Preise eingegeben
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben kein Gewerk für die Preise eingegeben!")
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
                BIANZ.ActiveRow.Cells("MAR").Value = False
                Exit Sub
            End If
        Catch ex As Exception
            'Sie haben kein Gewerk für die Preise eingegeben
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben kein Gewerk für die Preise eingegeben!")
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
            BIANZ.ActiveRow.Cells("MAR").Value = False
            Exit Sub
        End Try


        L_LESE_AD(BNR, BNAME, "", "")

        ' Reset before the dialog so that a choice from an earlier run cannot reach L_MACHE_TL.
        TLLoeschen = False

        'Sollen die Preise des Bieters übernommen werden?
        ASKText = ""
        PutItemID(ASKText, "T0", "Sollen die Preise des gewählten Bieters:")
        PutItemID(ASKText, "T1", BNAME)
        PutItemID(ASKText, "T2", "jetzt in die Kalkulation übernommen werden?")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "Kostenart: " & KA_UEB.Text)
        PutItemID(ASKText, "T5", "Gewerk: " & GEWERK & " - " & GEWERKBEZ)
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "OK, Vorhandene Kostenermittlung löschen")
        PutItemID(ASKText, "B2", "Abbruch")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        ' The checks read DollarStatus as the number of the chosen button counted from 1. The
        ' third button (Abbruch) cancels, and the second (delete existing costing) sets
        ' TLLoeschen.
        If DollarStatus = 3 Then
            BIANZ.ActiveRow.Cells("MAR").Value = False
            Exit Sub
        End If
        If DollarStatus = 2 Then
            TLLoeschen = True
        End If

        Try
            ' The cost type is only checked after the bidder dialog has been answered.
            If aKAUEB(0) = "" Then
                'Sie haben keine Kostenart für die Preise eingegeben
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben keine Kostenart für die Preise eingegeben!")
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
                BIANZ.ActiveRow.Cells("MAR").Value = False
                Exit Sub
            End If
        Catch ex As Exception
            'Sie haben keine Kostenart für die Preise eingegeben
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Kostenart für die Preise eingegeben!")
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
            BIANZ.ActiveRow.Cells("MAR").Value = False
            Exit Sub
        End Try

        'Sollen die Preise tatsächlich übernommen werden?
        ASKText = ""
        PutItemID(ASKText, "T0", "Sollen die Preise tatsächlich übernommen werden?")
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
        ' Only the first button (OK) goes on. Any higher status cancels.
        If DollarStatus > 1 Then
            BIANZ.ActiveRow.Cells("MAR").Value = False
            Exit Sub
        End If

        ' The protocol table is rebuilt with fresh columns on every run, so rows from an earlier
        ' transfer never appear.
        dtUEB.Clear()
        dtUEB.Columns.Clear()
        dtUEB.Columns.Add("LNR", GetType(String))
        dtUEB.Columns.Add("DOZ", GetType(String))
        dtUEB.Columns.Add("KA_", GetType(String))
        dtUEB.Columns.Add("EPN", GetType(String))
        dtUEB.Columns.Add("BIE", GetType(String))
        dtUEB.Columns.Add("KOM", GetType(String))


        Dim CMDPV As New Odbc.OdbcCommand
        CMDPV.Parameters.Clear()
        Try
            CMDPV.Connection = cnnPGMKAIBS
            ' Loads every price the bidder gave for this trade in the current firm and project,
            ' one row per position (OZ).
            CMDPV.CommandText = "SELECT * FROM KABGOZ WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ? AND SUB = ?"
            CMDPV.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            CMDPV.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            CMDPV.Parameters.Add("GEWERK", Odbc.OdbcType.Char).Value = GEWERK
            CMDPV.Parameters.Add("SUB", Odbc.OdbcType.Int).Value = BNR
            CMDPV.CommandType = CommandType.Text
            daKABGOZ.SelectCommand = CMDPV
            dtKABGOZ.Clear()
            ' The adapter fills a new table, so no rows from an earlier call remain.
            dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)
            If dtKABGOZ.Rows.Count = 0 Then
                'Für diesen Bieter existiert keine Gewerkezuordnung!
                ASKText = ""
                PutItemID(ASKText, "T0", "Für diesen Bieter existiert keine Gewerkezuordnung!")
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
                BIANZ.ActiveRow.Cells("MAR").Value = False
                Exit Sub
            End If
        Catch ex As Exception
            ' A database error is reported through Fehlermeldung, the bidder row is unmarked and
            ' nothing is transferred. Finally still disposes the command.
            Dim FM As New Fehlermeldung(New StackTrace(), ex)
            BIANZ.ActiveRow.Cells("MAR").Value = False
            Exit Sub
        Finally
            If Not CMDPV Is Nothing Then CMDPV.Dispose()
        End Try

        ' With the menu option unchecked, cost rows and protocol lines carry the trade number and
        ' description instead of the bidder's name.
        If tsm_BIEUEB.Checked = False Then
            BNAME = GEWERK & " - " & GEWERKBEZ
        End If

        Dim OZ As String = ""
        Dim EPNEU As String = ""
        Dim EPUEB As Decimal = 0
        Dim I As Integer = 0
        For I = 0 To dtKABGOZ.Rows.Count - 1
            OZ = dtKABGOZ.Rows(I).Item("OZ")
            EPUEB = iBSDec(dtKABGOZ.Rows(I).Item("EP"))
            ' NL_P is a percentage discount, and rounding happens only when it is nonzero. For
            ' example, EP 12.345 with NL_P 10 gives 12.345 - 1.2345 = 11.1105, which rounds to
            ' 11.11.
            If iBSDec(dtKABGOZ.Rows(I).Item("NL_P")) <> 0 Then
                EPUEB = EPUEB - (EPUEB * iBSDec(dtKABGOZ.Rows(I).Item("NL_P"))) / 100
                EPUEB = Math.Round(EPUEB, 2, MidpointRounding.AwayFromZero)
            End If
            ' Here EPNEU is used only as the DOZ column of the protocol.
            Call KAS113_LSHIFT(OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, EPNEU)
            ' A zero price is not written into the calculation but is still logged, marked "Keine
            ' Übernahme".
            If EPUEB = 0 Then
                dtUEB.Rows.Add(I + 1, EPNEU, KA_UEB.Text, EPUEB.ToString("###,###,##0.00"), BNAME, "Keine Übernahme")
            Else
                ' Only the first cost-type token is written. KOM becomes "OK" from the price
                ' alone, because errors inside L_MACHE_TL are reported there and do not reach this
                ' line.
                Call L_MACHE_TL(OZ, aKAUEB(0), EPUEB, BNAME)
                dtUEB.Rows.Add(I + 1, EPNEU, KA_UEB.Text, EPUEB.ToString("###,###,##0.00"), BNAME, "OK")
            End If

        Next

        ASKText = ""
        PutItemID(ASKText, "T0", "Es wurden '" & CStr(I) & "' Preise eingelesen.")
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


        ' One file per user in TMPDIR. CreateText overwrites the protocol of the previous run.
        Dim FileName As String = TMPDIR & "\KABGO115_" & AppVar.BENUTZER & ".txt"
        Using write As IO.StreamWriter = IO.File.CreateText(FileName)
        write.Write("Protokoll Preisübernahme: " & CStr(DateTime.Now) & " von: " & AppVar.BENUTZERNAME & vbNewLine)
        ' Reads row 0 of dtKABPRO, so the project table must already hold a row when this point is
        ' reached.
        write.Write("Projekt: " & iBSStr(PROJEKT_NR).Trim & " - " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim & vbNewLine)
        write.Write("Anzahl eingelesener Preise: " & CStr(I) & vbNewLine & vbNewLine)

        For Each DR As DataRow In dtUEB.Rows
            ' The file column order differs from the table: number, position, cost type, name,
            ' price, an empty column, comment.
            write.Write(DR("LNR") & vbTab & DR("DOZ") & vbTab & DR("KA_") & vbTab & DR("BIE") & vbTab & DR("EPN") & vbTab & vbTab & DR("KOM") & vbNewLine)
        Next
        write.Close()
        End Using
        ' Opens the protocol in Notepad for the user once the writer has been closed.
        Process.Start("notepad.exe", FileName)

    End Sub

    ''' <summary>
    ''' Writes one position's price as partial 99 into KABTL and its cost lines in KABEKT, using the
    ''' form's firm, project and TLLoeschen.
    ''' </summary>
    Private Sub L_MACHE_TL(ByVal _oz As String, ByVal _ka As String, ByVal _ep As Decimal, ByVal _name As String)

        ' Runs for every position before any lookup, whatever TLLoeschen holds.
        L_LOE_TL(_oz)

        ' Stamps the description with today's date in the current culture's format, for example
        ' "Bieter X [date]".
        _name = _name & " [" & Date.Today & "]"

        ' When TLLoeschen is True, the lookup of an existing partial 99 is skipped and the new-row
        ' path at the end runs directly.
        If TLLoeschen = False Then

            Try
                Dim cmdKABTL As New Odbc.OdbcCommand
                cmdKABTL.Connection = cnnPGMKAIBS
                cmdKABTL.Parameters.Clear()
                cmdKABTL.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR = ?"
                cmdKABTL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdKABTL.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdKABTL.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
                cmdKABTL.Parameters.Add("NR", Odbc.OdbcType.Int).Value = 99
                cmdKABTL.CommandType = CommandType.Text
                daKABTL1.SelectCommand = cmdKABTL
                dtKABTL1.Clear()
                dtKABTL1 = New DataTable
                daKABTL1.Fill(dtKABTL1)
            Catch ex As Exception
                Dim FM As New Fehlermeldung(New StackTrace(), ex)
            End Try

            ' An existing partial 99 is reused: its cost lines are searched for the cost type
            ' instead of a second KABTL row being inserted.
            If dtKABTL1.Rows.Count > 0 Then

                Dim cmdKABEK1 As New Odbc.OdbcCommand
                cmdKABEK1.Connection = cnnPGMKAIBS
                cmdKABEK1.Parameters.Clear()
                ' Loads all cost lines of partial 99 for this position. NR >= 1 takes in every
                ' numbered line.
                cmdKABEK1.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? AND NR >= ?"
                cmdKABEK1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdKABEK1.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdKABEK1.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
                cmdKABEK1.Parameters.Add("TL", Odbc.OdbcType.Int).Value = 99
                cmdKABEK1.Parameters.Add("NR", Odbc.OdbcType.Int).Value = 1

                cmdKABEK1.CommandType = CommandType.Text
                daKABEK1.SelectCommand = cmdKABEK1
                dtKABEK1.Clear()
                dtKABEK1 = New DataTable
                daKABEK1.Fill(dtKABEK1)

                If dtKABEK1.Rows.Count > 0 Then
                    Dim I As Integer
                    Dim NNR As Integer
                    For I = 0 To dtKABEK1.Rows.Count - 1
                        ' Stored cost types are trimmed before the comparison, so padded values in
                        ' the database still match.
                        If iBSStr(dtKABEK1.Rows(I).Item("KA")).Trim = _ka Then

                            Dim cmdKALST As New Odbc.OdbcCommand
                            NNR = iBSInt(dtKABEK1.Rows(I).Item("NR"))
                            cmdKALST.Connection = cnnPGMKAIBS
                            cmdKALST.Parameters.Clear()
                            cmdKALST.CommandText = "UPDATE KABEKT SET KOS = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? AND NR = ?"
                            cmdKALST.Parameters.Add("KOS", Odbc.OdbcType.Decimal).Value = _ep
                            cmdKALST.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                            cmdKALST.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                            cmdKALST.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
                            cmdKALST.Parameters.Add("TL", Odbc.OdbcType.Int).Value = 99
                            cmdKALST.Parameters.Add("NR", Odbc.OdbcType.Int).Value = NNR
                            cmdKALST.CommandType = CommandType.Text
                            cmdKALST.ExecuteNonQuery()
                            ' Only the first line with the matching cost type gets the new price,
                            ' and the method ends without adding rows.
                            Exit Sub
                        End If
                    Next I
                End If

                Try
                    Dim dr As DataRow = dtKABEKT.NewRow
                    dr("FIRMA") = PR_FIRMA
                    dr("PROJEKT") = PROJEKT_NR
                    dr("OZ") = _oz
                    dr("TL") = 99
                    ' A new line is numbered one past the count of loaded lines, so 3 existing
                    ' lines give NR 4.
                    dr("NR") = dtKABEK1.Rows.Count + 1
                    dr("BEZ") = _name
                    dr("KA") = _ka
                    dr("KOS") = _ep
                    dr("STD") = 0
                    dr("FAK") = 1
                    dr("LEI") = 1
                    dr("KOF") = 1
                    dtKABEKT.Rows.Add(dr)
                    daKABEKT.Update(dtKABEKT)
                Catch ex As Exception
                    Dim FM As New Fehlermeldung(New StackTrace(), ex)
                    dtKABEKT.RejectChanges()
                Finally
                End Try

                ' This ends the reuse path so that the code below does not insert a second partial
                ' 99.
                Exit Sub
            End If

        End If

        ' Reached when TLLoeschen is True or no partial 99 exists yet: inserts the partial header
        ' row with NR 99.
        Try
            Dim dr As DataRow = dtKABTL.NewRow
            dr("FIRMA") = PR_FIRMA
            dr("PROJEKT") = PROJEKT_NR
            dr("OZ") = _oz
            dr("NR") = 99
            ' Only the KABTL description is cut to 80 characters, so a 95-character name keeps its
            ' first 80. The KABEKT rows get the full text.
            If _name.Length > 80 Then
                dr("BEZ") = _name.Substring(0, 80)
            Else
                dr("BEZ") = _name
            End If
            dr("KOS") = _ep
            dr("STD") = 0
            dr("FAK") = 1
            dr("LEI") = 1
            dtKABTL.Rows.Add(dr)
            daKABTL.Update(dtKABTL)
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace(), ex)
            dtKABTL.RejectChanges()
            ' Leaving here stops a KABEKT line from being written when its KABTL partial could not
            ' be saved.
            Exit Sub
        Finally
        End Try

        Try
            Dim dr As DataRow = dtKABEKT.NewRow
            dr("FIRMA") = PR_FIRMA
            dr("PROJEKT") = PROJEKT_NR
            dr("OZ") = _oz
            dr("TL") = 99
            ' The first cost line of the newly created partial always gets NR 1. KOF is set only
            ' on KABEKT rows.
            dr("NR") = 1
            dr("BEZ") = _name
            dr("KA") = _ka
            dr("KOS") = _ep
            dr("STD") = 0
            dr("FAK") = 1
            dr("LEI") = 1
            dr("KOF") = 1
            dtKABEKT.Rows.Add(dr)
            daKABEKT.Update(dtKABEKT)
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace(), ex)
            dtKABEKT.RejectChanges()
        Finally

        End Try

    End Sub


#End Region

End Class
