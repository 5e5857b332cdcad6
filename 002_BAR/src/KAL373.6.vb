' Reads construction-list positions of a project within a from/to OZ range and turns each one into
' a formatted row of the shared work table dtWORK. L_LESE_OZ builds the range bounds from the VON
' and BIS input fields, loads the matching KABPOS rows into dtKABPOS and filters them by position
' type. For each row it calls L_LESE_PA, which refills the shared dtKABPOA with that position's
' type. When actual quantities come from measurements, it also calls L_KABMED, which sums the
' measurement lines for the position. Progress, cancel handling and error messages run through the
' form's progress bar, status text, the ASK dialog and Fehlermeldung.
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports Infragistics.Win

Partial Public Class KAL373
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Programmvariablen"

#End Region

#Region "Datenbestand lesen"

    ''' <summary>
    ''' Appends one dtWORK row per kept position of project _pnr whose OZ lies between the VON and
    ''' BIS fields; _up is copied unchanged into each row's UP__ column.
    ''' </summary>
    Sub L_LESE_OZ(ByVal _pnr As String, ByVal _up As String)

        Dim debug As Integer = 0
        Dim _druck As Boolean = True
        Dim _oz As String = ""
        Dim _va As String = ""
        Dim _pa As String = ""
        '*****************************************************************************************************
        '  03.05.2017 Umbenennung von F1, F2 und F3 in ST1, ST2, ST3 , Sortierung der ST4 und ST5
        '*****************************************************************************************************
        KAS113.KAS113_RSHIFT(_oz, _va, _
                    ST5_VON.Value, ST4_VON.Value, ST3_VON.Value, ST2_VON.Value, ST1_VON.Value, POS_VON.Value, IND_VON.Value)
        ' Only _oz and _pa are used later; the second output is cleared before it is reused for
        ' the upper bound.
        _va = ""
        KAS113.KAS113_RSHIFT(_pa, _va, _
             ST5_BIS.Value, ST4_BIS.Value, ST3_BIS.Value, ST2_BIS.Value, ST1_BIS.Value, POS_BIS.Value, IND_BIS.Value)

        ' An empty lower bound becomes seven blank colon-separated fields of widths 3,3,3,3,3,8,3
        ' ending in "zzz". The trim further down removes only trailing colons and blanks, so this
        ' default keeps its full length.
        If _oz = "" Then _oz = "   " & ":" & "   " & ":" & "   " & ":" & "   " & ":" & "   " & ":" & _
                                       "        " & ":" & "zzz"

        ' An empty or all-blank upper bound is replaced by "z" in every field, so under byte-order
        ' collation it sorts above any OZ made of digits and blanks and leaves the range open at
        ' the top.
        If _pa = "" Or _pa = "   " & ":" & "   " & ":" & "   " & ":" & "   " & ":" & "   " & ":" & _
                                       "        " & ":" & "   " Then _pa = "zzz" & ":" & "zzz" & ":" & "zzz" & ":" & "zzz" & ":" & "zzz" & ":" & _
                                       "zzzzzzzz" & ":" & "zzz"

        '*****************************************************************************************************
        '     change 11.09.2017 
        ' die Option bis Frontende vergibt auch die Positionen als OZ
        ' dies wurde hier abgefangen
        '*****************************************************************************************************
        _oz = _oz.TrimEnd(":"c, " "c)

        ' The Using block disposes the command when the query is done; the filled dtKABPOS stays
        ' available for the loop below.
        Dim cmdKABPOS As New OdbcCommand
        Using cmdKABPOS
            With cmdKABPOS
                Try
                    .Parameters.Clear()
                    .Connection = cnnPGMKAIBS
                    ' The placeholders are positional, so the parameters must be added in exactly
                    ' this order: firm, project, KZ_STUFE, lower OZ, upper OZ.
                    .CommandText = "SELECT * FROM KABPOS" & _
                                   " WHERE FIRMA = ? AND PROJEKT = ?" & _
                                   " AND KZ_STUFE = ?" & _
                                   " AND OZ >= ?" & _
                                   " AND OZ <= ?" & _
                                   " ORDER BY OZ"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _pnr
                    ' The call's position between PROJEKT and the OZ bounds matches the third
                    ' placeholder, and only rows with KZ_STUFE false are read.
                    GL.DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                    .Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = _oz
                    ' Both bounds carry the name "OZ"; ODBC binds "?" placeholders by position, so
                    ' the second one is the upper bound.
                    .Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = _pa

                    .CommandType = CommandType.Text
                    daKABPOS.SelectCommand = cmdKABPOS
                    ' A fresh table is made on every call, so rows from an earlier range are not
                    ' read again.
                    dtKABPOS = New DataTable
                    daKABPOS.Fill(dtKABPOS)
                    ' An empty range shows a warning with a single OK button and returns before
                    ' the progress bar is shown, so dtWORK gets nothing.
                    If dtKABPOS.Rows.Count = 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Keine Positionen im Von/Bis Bereich gefunden!")
                        PutItemID(ASKText, "T1", "Projekt: " & _pnr)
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
                Catch ex As Exception
                    ' Query errors are reported through Fehlermeldung and the method returns
                    ' without touching dtWORK.
                    Dim st As New System.Diagnostics.StackTrace()
                    Dim _Error As New Fehlermeldung(st, ex, False)
                    Exit Sub
                End Try
            End With
        End Using

        ' The progress bar is switched on with the total number of positions before the loop
        ' starts.
        L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

        Dim _lv As Decimal = 0.0
        Dim _cnt As Integer = 0

        iBS_SetStatusText("Einlesen der Positionen aktiv...(Abbruch mit F7!)")
        Refresh()

        Try
            For i As Integer = 0 To dtKABPOS.Rows.Count - 1
                ' Sets how often progress is shown. For example, 250 rows use i Mod 50 and update
                ' at i = 50, 100, 150 and 200, while 80 rows update every 10 rows. From 500 rows
                ' on, every branch uses 100.
                If dtKABPOS.Rows.Count < 100 Then
                    _cnt = i Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    _cnt = i Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    _cnt = i Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    _cnt = i Mod 100
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    _cnt = i Mod 100
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    _cnt = i Mod 100
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    _cnt = i Mod 100
                Else
                    _cnt = i Mod 100
                End If

                ' i > 0 skips i = 0, where every modulus is zero, so the first update happens only
                ' after a full interval.
                If _cnt = 0 And i > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Refresh()
                    ' DoEvents lets queued UI input such as F7 run before DruckenAktiv is checked,
                    ' so a cancel request made during the import is seen at the next progress
                    ' step.
                    System.Windows.Forms.Application.DoEvents()
                    If DruckenAktiv = False Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Der Druckvorgang wird vom Benutzer abgebrochen!")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "OK")
                        PutItemID(ASKText, "B1", "Nicht abbrechen")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "I")
                        DollarStatus = 0
                        ASK()
                        ' Only result 1 ends the run and closes the form. Otherwise the loop
                        ' continues with DruckenAktiv set back to True.
                        If DollarStatus = 1 Then
                            ' Before the form closes, the F7 caption, the progress bar and the
                            ' wait cursor are reset.
                            F7.Text = "F7: Ende"
                            DruckenAktiv = False
                            L_PB_ANZ("AUS", 0)
                            Windows.Forms.Cursor.Current = Cursors.Default
                            Me.Close()
                            Exit Sub
                        Else
                            DruckenAktiv = True
                        End If
                    End If
                End If

                ' Loads the position type named by POSART into dtKABPOA, which the filter and the
                ' PA__ column read through Rows(0).
                Try
                    L_LESE_PA(iBSStr(dtKABPOS.Rows(i)("POSART")))
                Catch ex As Exception
                    Dim st As New System.Diagnostics.StackTrace()
                    Dim _Error As New Fehlermeldung(st, ex, False)
                    ' A failure here ends the import; rows already added to dtWORK stay in it.
                    Exit Sub
                End Try

                Dim _weiter As Boolean = True
                Try
                    ' Supplements are skipped unless CB_MIT_NA is checked, whether the type or the
                    ' position's NACH_NR marks them. Fictitious and text-only types are always
                    ' skipped.
                    If CB_MIT_NA.Checked = False And iBSBool(dtKABPOA.Rows(0)("NACHTRAG")) = True Then _weiter = False
                    If CB_MIT_NA.Checked = False And iBSInt(dtKABPOS.Rows(i)("NACH_NR")) > 0 Then _weiter = False
                    If iBSBool(dtKABPOA.Rows(0)("FIKTIV")) = True Or iBSBool(dtKABPOA.Rows(0)("NURTEXT")) = True Then _weiter = False
                    ' NEP types are kept only when actual quantities come from measurements or the
                    ' target column is requested.
                    If iBSBool(dtKABPOA.Rows(0)("NEP")) = True Then
                        If CB_IST_MAS.Checked = False And CB_SOL.Checked = False Then _weiter = False
                    End If
                Catch ex As Exception
                    ' If no position type row exists, Rows(0) throws and the position is kept
                    ' unless it has a NACH_NR above 0 while supplements are excluded.
                    _weiter = Not (CB_MIT_NA.Checked = False And iBSInt(dtKABPOS.Rows(i)("NACH_NR")) > 0)
                End Try

                If _weiter = True Then

                    ' dtWORK is not cleared here, so repeated calls, for example for several
                    ' projects, add their rows to the same table.
                    drWORK = dtWORK.NewRow
                    drWORK("OZ__") = iBSStr(dtKABPOS.Rows(i)("OZ"))
                    drWORK("PN__") = iBSStr(dtKABPOS.Rows(i)("PROJEKT")).Trim
                    drWORK("DROZ") = iBSStr(dtKABPOS.Rows(i)("DRUCK_OZ"))
                    ' Target quantities are filled only for the main project PROJEKT_NR; for other
                    ' projects the column stays empty.
                    If _pnr = PROJEKT_NR Then
                        Try
                            ' NEP positions get a target quantity only when CB_SOL is checked.
                            ' CB_SOLL_LV selects LV_MENGE instead of VA_MENGE, and quantities are
                            ' formatted with three decimals and group separators in the current
                            ' culture.
                            If iBSBool(dtKABPOA.Rows(0)("NEP")) = True Then
                                If CB_SOL.Checked = True Then
                                    If CB_SOLL_LV.Checked = True Then
                                        drWORK("SOLL") = iBSDec(dtKABPOS.Rows(i)("LV_MENGE")).ToString("###,###,##0.000")
                                    Else
                                        drWORK("SOLL") = iBSDec(dtKABPOS.Rows(i)("VA_MENGE")).ToString("###,###,##0.000")
                                    End If
                                End If
                            Else
                                If CB_SOLL_LV.Checked = True Then
                                    drWORK("SOLL") = iBSDec(dtKABPOS.Rows(i)("LV_MENGE")).ToString("###,###,##0.000")
                                Else
                                    drWORK("SOLL") = iBSDec(dtKABPOS.Rows(i)("VA_MENGE")).ToString("###,###,##0.000")
                                End If
                            End If
                        Catch ex As Exception
                            ' Without a type row, the quantity is chosen as for a non-NEP
                            ' position.
                            If CB_SOLL_LV.Checked = True Then
                                drWORK("SOLL") = iBSDec(dtKABPOS.Rows(i)("LV_MENGE")).ToString("###,###,##0.000")
                            Else
                                drWORK("SOLL") = iBSDec(dtKABPOS.Rows(i)("VA_MENGE")).ToString("###,###,##0.000")
                            End If
                        End Try
                    Else
                        drWORK("SOLL") = ""
                    End If

                    If CB_IST_MAS.Checked = True Then
                        ' With CB_IST_MAS, the actual quantity is the measured sum from L_KABMED,
                        ' passed back through _lv. Otherwise SF_MENGE from the position is used.
                        L_KABMED(iBSStr(dtKABPOS.Rows(i)("PROJEKT")).Trim, iBSStr(dtKABPOS.Rows(i)("OZ")), _lv)
                        drWORK("IST_") = _lv.ToString("###,###,##0.000")
                    Else
                        drWORK("IST_") = iBSDec(dtKABPOS.Rows(i)("SF_MENGE")).ToString("###,###,##0.000")
                    End If
                    If iBSDec(dtKABPOS.Rows(i)("EP_ZIEL")) = 0 Then
                        drWORK("EPKA") = iBSDec(dtKABPOS.Rows(i)("EP_KAL")).ToString("###,###,##0.00")
                    Else
                        drWORK("EPKA") = iBSDec(dtKABPOS.Rows(i)("EP_ZIEL")).ToString("###,###,##0.00")
                    End If

                    drWORK("EPKA") = iBSDec(dtKABPOS.Rows(i)("EP_KAL")).ToString("###,###,##0.00")

                    ' The unit price is raised by PROZENT percent and rounded to two decimals with
                    ' midpoints away from zero. For example, EP_KAL 2.47 with PROZENT 50 gives
                    ' 2.47 + 1.235 = 3.705, which rounds to 3.71 rather than 3.70.
                    drWORK("EPKA") = Math.Round(iBSDec(dtKABPOS.Rows(i)("EP_KAL")) + iBSDec(dtKABPOS.Rows(i)("EP_KAL")) * iBSDec(dtKABPOS.Rows(i)("PROZENT")) / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    ' EP_FAK gets the same percentage increase and rounding as EP_KAL.
                    drWORK("EPFA") = Math.Round(iBSDec(dtKABPOS.Rows(i)("EP_FAK")) + iBSDec(dtKABPOS.Rows(i)("EP_FAK")) * iBSDec(dtKABPOS.Rows(i)("PROZENT")) / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

                    drWORK("TEXT") = iBSStr(dtKABPOS.Rows(i)("TEXT")).Trim
                    drWORK("ME__") = iBSStr(dtKABPOS.Rows(i)("DIM")).Trim
                    Try
                        ' The type's short code goes into PA__; it stays empty when no type row
                        ' was found.
                        drWORK("PA__") = iBSStr(dtKABPOA.Rows(0)("KURZ")).Trim
                    Catch ex As Exception
                        drWORK("PA__") = ""
                    End Try

                    drWORK("UP__") = _up
                    drWORK("STD_") = iBSDec(dtKABPOS.Rows(i)("STD_VOR")).ToString("###,###,##0.000")
                    dtWORK.Rows.Add(drWORK)
                End If
            Next i

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim _Error As New Fehlermeldung(st, ex, False)
        End Try
        ' The progress bar is switched off after the loop, including when the loop ended in the
        ' catch above.
        L_PB_ANZ("AUS", 0)

    End Sub

    ''' <summary>
    ''' Replaces dtKABPOA with the KABPOA rows for _part. Errors are only reported, so the caller
    ''' never sees an exception from the query itself.
    ''' </summary>
    Private Sub L_LESE_PA(ByVal _part As String)
        Dim cmdKABPOA As New OdbcCommand
        Using cmdKABPOA
            With cmdKABPOA

                Try
                    .Connection = cnnPGMKAIBS
                    ' POSART may hold either the type number or its short code, so a row matches
                    ' on either column.
                    .CommandText = "SELECT * FROM KABPOA" & _
                                   " WHERE FIRMA = ? AND PROJEKT = ?" & _
                                   " AND (NUMMER = ? OR KURZ = ?)"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                    ' The type is always looked up in the main project PROJEKT_NR, also when the
                    ' positions come from another project.
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
                    .Parameters.Add("NUMMER", System.Data.Odbc.OdbcType.Int).Value = iBSInt(_part)
                    .Parameters.Add("KURZ", System.Data.Odbc.OdbcType.Char).Value = _part
                    .CommandType = CommandType.Text
                    daKABPOA.SelectCommand = cmdKABPOA
                    ' The table is replaced before Fill, so a type that is not found leaves an
                    ' empty table and Rows(0) throws in the caller.
                    dtKABPOA = New DataTable
                    daKABPOA.Fill(dtKABPOA)
                    If dtKABPOA.Rows.Count = 0 Then
                        Exit Sub
                    End If
                Catch ex As Exception
                    Dim st As New System.Diagnostics.StackTrace()
                    Dim _Error As New Fehlermeldung(st, ex, False)
                End Try
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Returns in _lv the sum of ERG over the measurement lines for OZ _oz in project _pnr that lie
    ''' in the active sheets of the H_BLVON to H_BLBIS range.
    ''' </summary>
    Sub L_KABMED(ByVal _pnr As String, ByVal _oz As String, ByRef _lv As Decimal)

        ' _lv is reset first, so it is 0 whenever the query fails or finds no lines.
        _lv = 0
        Dim cmdKABMED As New OdbcCommand
        cmdKABMED.Parameters.Clear()
        Using cmdKABMED
            With cmdKABMED
                Try
                    .Connection = cnnPGMKAIBS
                    ' KABMED lines are joined to their sheet header in KABMEK by BLATT. Sorting by
                    ' sheet and address keeps the order that the H marker logic below depends on.
                    .CommandText = "SELECT DISTINCT KABMED.*, KABMEK.TEXT_01" & _
                                    " FROM KABMED, KABMEK" & _
                                    " WHERE KABMEK.FIRMA = ?" & _
                                    " AND KABMEK.PROJEKT = ?" & _
                                    " AND KABMED.PROJEKT = ?" & _
                                    " AND KABMEK.BLATT = KABMED.BLATT" & _
                                    " AND KABMED.OZ = ?" & _
                                    " AND KABMEK.AKTIV_KZ = ? AND KABMED.MKZ = ?" & _
                                    " ORDER BY KABMED.BLATT ASC, KABMED.ADRESSE ASC"
                    ' The parameters are positional and follow the placeholders: firm, project
                    ' twice, OZ, AKTIV_KZ true, MKZ 3.
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _pnr
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _pnr
                    .Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = _oz
                    GL.DBZugriff.MacheCmdParameterBool(cmdKABMED, "AKTIV_KZ", True)
                    .Parameters.Add("MKZ", System.Data.Odbc.OdbcType.Int).Value = 3

                    .CommandType = CommandType.Text
                    daKABMED.SelectCommand = cmdKABMED
                    dtKABMED = New DataTable
                    daKABMED.Fill(dtKABMED)
                    If dtKABMED.Rows.Count = 0 Then
                        Exit Sub
                    End If
                Catch ex As Exception
                    Dim st As New System.Diagnostics.StackTrace()
                    Dim _Error As New Fehlermeldung(st, ex, False)
                    Exit Sub
                End Try
            End With
        End Using

        Dim _IstHoch As String = ""
        Dim _IstPa As String = ""
        For i As Integer = 0 To dtKABMED.Rows.Count - 1
            ' The query filters only KABMEK by firm, so the firm of each KABMED line is checked
            ' here.
            If PR_FIRMA = iBSInt(dtKABMED.Rows(i)("FIRMA")) Then
                ' The sheet range is a string comparison of the trimmed BLATT against the two
                ' range fields.
                If iBSStr(dtKABMED.Rows(i)("BLATT")).Trim >= H_BLVON.Value And iBSStr(dtKABMED.Rows(i)("BLATT")).Trim <= H_BLBIS.Value Then

                    ' A line with an empty ADRNAE sets the marker from its KZ. The marker then
                    ' holds for the following lines until the next line with an empty ADRNAE.
                    If iBSStr(dtKABMED.Rows(i)("ADRNAE")).Trim = "" Then _IstHoch = iBSStr(dtKABMED.Rows(i)("KZ")).Trim

                    ' Lines under an "H" marker and lines with KZ "*" are left out of the sum. For
                    ' example, (ADRNAE "", KZ "H", ERG 5), (ADRNAE "A", ERG 3), (ADRNAE "", KZ "",
                    ' ERG 2) and (ADRNAE "B", KZ "*", ERG 4) give 2.
                    If _IstHoch = "H" Or iBSStr(dtKABMED.Rows(i)("KZ")).Trim = "*" Then
                    Else
                        _lv = _lv + iBSDec(dtKABMED.Rows(i)("ERG"))
                    End If
                End If
            End If
        Next

    End Sub

#End Region

End Class
