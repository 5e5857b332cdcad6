' Loads the finance postings from FIBUCH for the current project and binds them to the FBANZ grid.
' L_HOLE_FB first checks that the first row of dtKABPRO has a customer number and a cost center.
' It then reads the trade number from the DATEN field of the first row of dtKABPRZ and runs one of
' two queries, with or without a trade filter, into the shared dtFIBUCH through daFIBUCH. Three
' text columns are then added and filled with formatted amounts, and the class fields Summe_ANF,
' Summe_ANZ and Summe_SKO are added to along the way. The tables dtKABPRO and dtKABPRZ must
' already hold at least one row before this runs.
Imports GL
Imports GL.GLModule
Imports GL.UFModule
Imports System.Data.Odbc
Imports GL.DBZugriff

Partial Friend Class KABAZ111
    Inherits CYLARIA.ENTW.iBS.iBSForm
#Region "Member-Variablen"

#End Region
#Region "FB-Anfang und Anzahlungen anzeigen"
    ''' <summary>
    ''' Each check failure or empty result shows a dialog through ASK and returns early, so the grid
    ''' keeps whatever DataSource it had before.
    ''' </summary>
    Private Sub L_HOLE_FB()

        ' The grid is hidden before any check runs, so an early return also leaves it hidden.
        FBANZ.Visible = False

        DollarStatus = 0

        Cursor.Current = Cursors.WaitCursor
        ' This check sits outside any Try, so an exception here (for example, when dtKABPRO has no
        ' rows) is not caught in this method.
        If iBSInt(dtKABPRO.Rows(0)("KDNR")) = 0 Then
            ASKText = ""
            ' The dialog is built as keyed items in ASKText: T0 to T5 for text lines and B0 to B5
            ' for buttons, with only T0 and B0 filled here.
            PutItemID(ASKText, "T0", "In den Auftragsdaten des Projektes fehlt die Kundennummer!")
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
            ' Returning here skips both queries, so dtFIBUCH keeps its previous contents.
            ASK()
            Return
        End If
        ' The cost center is checked because both queries filter on it.
        If iBSInt(dtKABPRO.Rows(0)("KOSTENSTELLE")) = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "In den Auftragsdaten des Projektes fehlt die Kostenstelle!")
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
            Return
        End If

        ' Only one of the two branches below uses this command, and its Using block disposes it.
        Dim cmd As New OdbcCommand

        ' Gewerk aus KABPRZ lesen ...
        Try

            ' ... muss nicht vorhanden sein bei Gewerk=0 ...
            If iBSStr(GetItemID(dtKABPRZ.Rows(0)("DATEN"), "GEW_NR")).Trim() = "" Then

                ' An empty GEW_NR means no trade filter, so this query matches every trade of the
                ' cost center.
                Using cmd
                    Try
                        With cmd
                            .Connection = cnnPGMDBIBS
                            ' ODBC binds "?" placeholders by position, not by name, so parameters
                            ' must be added in the order FIRMA, KOSTENSTELLE, KZ_ANZV_E, ANF_NR.
                            .CommandText = "SELECT * FROM FIBUCH " & _
                                " WHERE FIRMA = ?" & _
                                " AND KOSTENSTELLE = ?" & _
                                " AND SA IN ('D','DA')" & _
                                " AND KZ_ANZV_E = ?" & _
                                " AND ANF_NR > ?" & _
                                " ORDER BY ANF_NR ASC, ANZ_NR ASC"

                            Dim IFirma As Integer = AppVar.FIRMA
                            .Parameters.Add("FIRMA", OdbcType.Int).Value = IFirma
                            .Parameters.Add("KOSTENSTELLE", OdbcType.Int).Value = iBSInt(dtKABPRO.Rows(0)("KOSTENSTELLE"))

                            ' This call has to supply the third placeholder, between KOSTENSTELLE
                            ' and ANF_NR.
                            Call MacheCmdParameterBool(cmd, "KZ_ANZV_E", False)
                            ' With 0 as the value, only rows whose ANF_NR is greater than 0 are
                            ' read.
                            .Parameters.Add("ANF_NR", OdbcType.Int).Value = 0

                            .CommandType = CommandType.Text

                            daFIBUCH.SelectCommand = cmd

                            ' A new table is created on each call, so the ANZ, ANF and SKO columns
                            ' added below never already exist; adding them to an old table would
                            ' throw on a duplicate name.
                            dtFIBUCH = New DataTable()
                            daFIBUCH.Fill(dtFIBUCH)

                            ' An empty result is reported with firm, customer and cost center, and
                            ' the method returns before the columns are added.
                            If dtFIBUCH.Rows.Count = 0 Then
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Keine Zahlungen in der 'FIBUCH' gefunden!")
                                PutItemID(ASKText, "T1", "")
                                PutItemID(ASKText, "T2", "Firma: " & CStr(IFirma))
                                PutItemID(ASKText, "T3", "Kundennummer: " & CStr(iBSInt(dtKABPRO.Rows(0)("KDNR"))))
                                PutItemID(ASKText, "T4", "Kostenstelle: " & CStr(iBSInt(dtKABPRO.Rows(0)("KOSTENSTELLE"))))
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
                                Return
                            End If

                        End With
                    Catch ex As Exception
                        ' Errors in this block are reported here and not passed on, so the outer
                        ' Catch is skipped and control continues to the column step below.
                        Dim TRC As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False)
                    End Try
                End Using

            Else

                Using cmd
                    Try
                        With cmd
                            .Connection = cnnPGMDBIBS
                            .CommandText = "SELECT * FROM FIBUCH " & _
                                " WHERE FIRMA = ?" & _
                                " AND KOSTENSTELLE = ?" & _
                                " AND GEWERK = ?" & _
                                " AND SA IN ('D','DA')" & _
                                " AND KZ_ANZV_E = ?" & _
                                " AND ANF_NR > ?" & _
                                " ORDER BY ANF_NR ASC, ANZ_NR ASC"

                            Dim IFirma As Integer = AppVar.FIRMA
                            .Parameters.Add("FIRMA", OdbcType.Int).Value = IFirma
                            .Parameters.Add("KOSTENSTELLE", OdbcType.Int).Value = iBSInt(dtKABPRO.Rows(0)("KOSTENSTELLE"))
                            ' Placeholder order in this query is FIRMA, KOSTENSTELLE, GEWERK,
                            ' KZ_ANZV_E, ANF_NR; GEWERK is the GEW_NR text converted with iBSInt.
                            .Parameters.Add("GEWERK", OdbcType.Int).Value = iBSInt(GetItemID(dtKABPRZ.Rows(0)("DATEN"), "GEW_NR"))

                            Call MacheCmdParameterBool(cmd, "KZ_ANZV_E", False)
                            .Parameters.Add("ANF_NR", OdbcType.Int).Value = 0

                            .CommandType = CommandType.Text

                            daFIBUCH.SelectCommand = cmd

                            dtFIBUCH = New DataTable()
                            daFIBUCH.Fill(dtFIBUCH)

                            If dtFIBUCH.Rows.Count = 0 Then
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Keine Zahlungen in der 'FIBUCH' gefunden!")
                                PutItemID(ASKText, "T1", "")
                                PutItemID(ASKText, "T2", "Firma: " & CStr(IFirma))
                                PutItemID(ASKText, "T3", "Kundennummer: " & CStr(iBSInt(dtKABPRO.Rows(0)("KDNR"))))
                                PutItemID(ASKText, "T4", "Kostenstelle: " & CStr(iBSInt(dtKABPRO.Rows(0)("KOSTENSTELLE"))))
                                ' This message adds the trade number to the details, since it was
                                ' part of the filter.
                                PutItemID(ASKText, "T5", "Gewerk: " & iBSStr(GetItemID(dtKABPRZ.Rows(0)("DATEN"), "GEW_NR")).Trim())
                                PutItemID(ASKText, "B0", "OK")
                                PutItemID(ASKText, "B1", "")
                                PutItemID(ASKText, "B2", "")
                                PutItemID(ASKText, "B3", "")
                                PutItemID(ASKText, "B4", "")
                                PutItemID(ASKText, "B5", "")
                                PutItemID(ASKText, "BI", "I")
                                DollarStatus = 0
                                ASK()
                                Return
                            End If

                        End With
                    Catch ex As Exception
                        ' As in the first branch, this Catch ends the error here, and the column
                        ' step still runs.
                        Dim TRC As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False)
                    End Try
                End Using

            End If

        Catch ex As Exception
            ' This Catch is reached only by exceptions outside the inner Try blocks, such as
            ' reading dtKABPRZ.Rows(0) or GetItemID in the branch condition.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Lesen aus 'FIBUCH' der Gewerkenummer!")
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
            Return
        End Try

        ' Spalten ergänzen für die Werte
        dtFIBUCH.Columns.Add("ANZ", GetType(String))
        ' These columns hold text so the grid shows the formatted values, while the numeric totals
        ' are kept separately in the Summe fields.
        dtFIBUCH.Columns.Add("ANF", GetType(String))
        dtFIBUCH.Columns.Add("SKO", GetType(String))

        ' Werte formatiert eintragen ...
        Try
            ' This method adds to the Summe fields but never sets them back to zero, so they keep
            ' growing over repeated calls unless the caller resets them.
            For row As Integer = 0 To dtFIBUCH.Rows.Count - 1
                ' Rows marked "S" count as requests and go to ANF; every other row counts as a
                ' payment and goes to ANZ and SKO.
                If dtFIBUCH.Rows(row)("KZ_S_H") = "S" Then
                    ' The format groups digits and always shows two decimals. For example, 1234.5
                    ' becomes "1,234.50" under an English culture and "1.234,50" under German.
                    dtFIBUCH.Rows(row)("ANF") = iBSDec(dtFIBUCH.Rows(row)("BETRAG_EU")).ToString("###,###,##0.00")
                    Summe_ANF = Summe_ANF + iBSDec(dtFIBUCH.Rows(row)("BETRAG_EU"))
                Else
                    dtFIBUCH.Rows(row)("ANZ") = iBSDec(dtFIBUCH.Rows(row)("BETRAG_EU")).ToString("###,###,##0.00")
                    dtFIBUCH.Rows(row)("SKO") = iBSDec(dtFIBUCH.Rows(row)("SKONTO_EU")).ToString("###,###,##0.00")
                    Summe_ANZ = Summe_ANZ + iBSDec(dtFIBUCH.Rows(row)("BETRAG_EU"))
                    Summe_SKO = Summe_SKO + iBSDec(dtFIBUCH.Rows(row)("SKONTO_EU"))
                End If
            Next row
        Catch ex As Exception
            ' A failure partway through leaves the totals partly added and returns before the grid
            ' is bound.
            Dim TRC As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False)
            Return
        Finally

        End Try
        ' The grid is bound only after every row has been formatted.
        FBANZ.DataSource = dtFIBUCH


    End Sub
#End Region


End Class
