' Builds the Nachunternehmerleistungen report. For each marked row of dtAUS it reads the matching
' KABEKT record and decides whether the position is printed. It can price the position and appends
' rows to LLDRUCK's POSITION table, then adds a closing total row. The data set goes to LLAufruf
' together with a .LST template chosen in DD_DV. The output kind comes from the
' CB_PDF/CB_VOR/CB_EXL/CB_DRW boxes, and the target is either a per-user temp PDF or a timestamped
' file in BAUAKTE_PROJEKT. While it runs, drucken_aktiv is True and F7 reads as a cancel key;
' error and cancel exits undo both through L_DRUCK_ZURUECK, and a finished output stage closes the
' form.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports System.Math
Imports System.Data
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid

Partial Public Class KAL268
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Subs"

    ''' <summary>
    ''' All inputs come from form controls and shared fields such as dtAUS, dtKABKOA, PR_FIRMA,
    ''' PROJEKT_NR and DRUCKVORLAGEN. The template check comes first, so a missing .LST file stops
    ''' the run before any state changes or any query runs.
    ''' </summary>
    Private Sub L_DRUCKEN()

        ' The drop-down value may carry a description after "-->", and only the part before it
        ' names the template. For example, "ABC-->Text" resolves to DRUCKVORLAGEN\ABC.LST, and a
        ' value without "-->" is used whole.
        Dim strDruckVorlage() As String = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
        Dim strDruckvorlagenDatei As String = DRUCKVORLAGEN & "\" & strDruckVorlage(0) & ".LST"
        ' The caption is saved before it is replaced by the cancel text below, so L_DRUCK_ZURUECK
        ' can put it back on every error or cancel exit.
        Dim strF7Text As String = Me.F7.Text
        If Not System.IO.File.Exists(strDruckvorlagenDatei) Then
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Die Druckvorlagendatei '" & DD_DV.Value & "' ist nicht vorhanden!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "W")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            Exit Sub
        Else
            ' From here on the print counts as active, and paths that stop early must reset this
            ' flag and the F7 caption via L_DRUCK_ZURUECK.
            drucken_aktiv = True
            iBS_SetStatusText("Drucken Nachunternehmerleistungen aktiv...")
            Me.Refresh()
            Me.F7.Text = "F7: Abbrechen"
        End If

        L_DEF_TAB()
        ' Verbindung is written into every row added below, including the closing total row.
        Verbindung = "Position"
        L_DEF_KOP()
        Cursor.Current = Cursors.WaitCursor
        Dim row As DataRow

        KaVon = ""
        KaBis = ""

        BAR_Global.DollarStatus = 0
        row = LLDRUCK.Tables("POSITION").NewRow
        Dim strOZ As String = ""
        Dim strOZX As String = ""
        Dim Sub_NAME As String = ""
        Dim strBESCHREIBUNG As String = ""
        Dim Sub_GL As String = ""
        Dim strME As String = ""
        Dim strGP As String = ""
        Dim blnGL As Boolean = True
        ' kos accumulates the printed prices of all priced rows and feeds the GRUPPE 110 total
        ' row.
        Dim kos As Decimal = 0
        Dim fak As Decimal = 0
        Dim gp As Decimal = 0

        ' The progress bar is sized to every dtAUS row, marked or not, because PerformStep runs
        ' once per loop pass before the MAR test.
        L_PB_ANZ("EIN", dtAUS.Rows.Count)


        ' ka is never changed, so only the first row returned by each KABEKT query is used. The
        ' key columns FIRMA, PROJEKT, OZ, TL and NR are expected to match one record, and an empty
        ' result has no row 0 to read.
        Dim ka As Integer = 0

        ' One command object is reused for every marked row. Its parameters are cleared on each
        ' pass because ODBC binds the ? placeholders by position, in the order they are added.
        Dim DA As New Odbc.OdbcCommand

        For z As Integer = 0 To dtAUS.Rows.Count - 1
            UPB.PerformStep()
            ' Only rows flagged in MAR are printed; unmarked rows just advance the progress bar.
            If dtAUS.Rows(z).Item("MAR") = True Then
                DA.Parameters.Clear()
                DA.Connection = cnnPGMKAIBS
                DA.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ?  AND NR = ?"
                DA.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                DA.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                DA.Parameters.Add("OZ", OdbcType.Char).Value = dtAUS.Rows(z).Item("OZ_")
                DA.Parameters.Add("TL", OdbcType.Int).Value = iBSInt(dtAUS.Rows(z).Item("TL_"))
                DA.Parameters.Add("NR", OdbcType.Int).Value = iBSInt(dtAUS.Rows(z).Item("NR_"))
                DA.CommandType = CommandType.Text
                daKABEKT.SelectCommand = DA
                dtKABEKT = New DataTable
                ' A fresh DataTable per row keeps the previous position's record from lingering in
                ' dtKABEKT.
                daKABEKT.Fill(dtKABEKT)
                strOZ = iBSStr(dtKABEKT.Rows(ka).Item("OZ"))
                ' KAS113_LSHIFT turns the stored OZ into strOZX, which is written to the report's
                ' OZ column, using the G_OZ* and G_* shared values. The raw strOZ is still what
                ' L_LESE_OZ looks up.
                KAS113.KAS113_LSHIFT(strOZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, strOZX)
                ' The description, quantity Sub_GL, unit and strGP used below come only from this
                ' call. Sub_GL is a String, and the price steps multiply it through VB's implicit
                ' conversion.
                L_LESE_OZ(strOZ, strBESCHREIBUNG, Sub_GL, strME, strGP)

                Sub_NAME = iBSStr(dtKABEKT.Rows(ka).Item("BEZ")).Trim

                ' An empty name is kept at this stage. With CB_AUS checked, a name starting with
                ' "#" is dropped, and any other named record is dropped when its KOS is 0. The
                ' price threshold below can still drop a kept row.
                blnGL = True
                If Sub_NAME = "" Then
                Else
                    If CB_AUS.Checked And Sub_NAME.Substring(0, 1) = "#" Then
                        blnGL = False
                    Else
                        If iBSDec(dtKABEKT.Rows(ka).Item("KOS")) = 0 Then
                            blnGL = False
                        End If
                    End If
                End If
                ' The name is blanked only after the filter above, so CB_NU controls what is
                ' printed, not which rows qualify. The KABTL lookup under CB_GP may fill it again.
                If Not CB_NU.Checked Then Sub_NAME = ""

                ' With a positive BAGRENZ, a row whose total price (unit price times quantity)
                ' falls below it is suppressed. The factor starts at 1 and becomes the BFAK of the
                ' dtKABKOA row whose NUMMER matches the record's KA; without a match it stays 1.
                If iBSDec(BAGRENZ.Value) > 0 Then
                    'GP für einfachen Zuschlag bestimmen!
                    fak = 1
                    For ih As Integer = 0 To dtKABKOA.Rows.Count - 1
                        If iBSStr(dtKABEKT.Rows(ka).Item("KA")).Trim = iBSStr(dtKABKOA.Rows(ih).Item("NUMMER")).Trim Then
                            fak = iBSDec(dtKABKOA.Rows(ih).Item("BFAK"))
                            Exit For
                        End If
                    Next ih

                    ' Reads the KABTL record for this OZ and TL, using only its first row. Any
                    ' exception here is swallowed, which leaves fak at its value so far.
                    Using DATL As New Odbc.OdbcCommand

                        Try
                            DATL.Parameters.Clear()
                            DATL.Connection = cnnPGMKAIBS
                            DATL.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR = ? ORDER BY NR"
                            DATL.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                            DATL.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                            DATL.Parameters.Add("OZ", OdbcType.Char).Value = dtKABEKT.Rows(ka).Item("OZ")
                            DATL.Parameters.Add("NR", OdbcType.Int).Value = iBSInt(dtKABEKT.Rows(ka).Item("TL"))
                            DATL.CommandType = CommandType.Text

                            daKABTL.SelectCommand = DATL
                            dtKABTL.Clear()
                            dtKABTL = New DataTable

                            daKABTL.Fill(dtKABTL)

                            ' Each LEI acts as a divisor only when it is nonzero: fak = round(fak
                            ' * KABTL.FAK * KABEKT.FAK / each nonzero LEI, 8). For example, BFAK
                            ' 1.2 with KABTL FAK 1.1 (LEI 0) and KABEKT FAK 1 (LEI 2) gives 1.32 /
                            ' 2 = 0.66. With no KABTL row, fak keeps the BFAK value.
                            If dtKABTL.Rows.Count > 0 Then
                                If iBSDec(dtKABTL.Rows(0).Item("LEI")) = 0 And iBSDec(dtKABEKT.Rows(ka).Item("LEI")) = 0 Then
                                    fak = Math.Round(iBSDec(fak * dtKABTL.Rows(0).Item("FAK")) * iBSDec(dtKABEKT.Rows(ka).Item("FAK")), 8, MidpointRounding.AwayFromZero)
                                Else
                                    If iBSDec(dtKABTL.Rows(0).Item("LEI")) = 0 Then
                                        fak = Math.Round((iBSDec(fak * dtKABTL.Rows(0).Item("FAK")) * iBSDec(dtKABEKT.Rows(ka).Item("FAK"))) / dtKABEKT.Rows(ka).Item("LEI"), 8, MidpointRounding.AwayFromZero)
                                    Else
                                        If iBSDec(dtKABEKT.Rows(ka).Item("LEI")) = 0 Then
                                            fak = Math.Round((iBSDec(fak * dtKABTL.Rows(0).Item("FAK")) * iBSDec(dtKABEKT.Rows(ka).Item("FAK"))) / dtKABTL.Rows(0).Item("LEI"), 8, MidpointRounding.AwayFromZero)
                                        Else
                                            fak = Math.Round((iBSDec(fak * dtKABTL.Rows(0).Item("FAK")) * iBSDec(dtKABEKT.Rows(ka).Item("FAK"))) / (dtKABTL.Rows(0).Item("LEI") * dtKABEKT.Rows(ka).Item("LEI")), 8, MidpointRounding.AwayFromZero)
                                        End If
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                    End Using

                    ' The unit price is rounded to cents, and the total is rounded again before
                    ' the comparison. For example, KOS 100 with fak 0.66 gives gp 66.00, and a
                    ' quantity of 3 makes the total 198.00, so a BAGRENZ of 200 drops the row
                    ' while 150 keeps it.
                    gp = Math.Round(iBSDec(dtKABEKT.Rows(ka).Item("KOS")) * fak, 2, MidpointRounding.AwayFromZero)
                    If Math.Round(gp * Sub_GL, 2, MidpointRounding.AwayFromZero) < iBSDec(BAGRENZ.Value) Then
                        blnGL = False
                    End If
                End If

                ' Each kept position becomes one GRUPPE 100 row; Sub_GP is filled only when CB_GP
                ' is checked.
                If blnGL Then
                    row = LLDRUCK.Tables("POSITION").NewRow
                    row.Item("GRUPPE") = "100" '100 ist NUG gesamt
                    row.Item("Verbindung") = Verbindung
                    row.Item("OZ") = strOZX
                    row.Item("KURZTEXT") = strBESCHREIBUNG
                    row.Item("ME") = strME
                    row.Item("LV_Menge") = iBSDec(Sub_GL)

                    row.Item("Sub_Name") = Sub_NAME

                    If CB_GP.Checked Then
                        ' An empty strGP means the position is priced here from KOS. A non-empty
                        ' strGP prints the "***NEP" marker instead and adds nothing to the total.
                        If strGP = "" Then
                            'GP für einfachen Zuschlag bestimmen!
                            fak = 1
                            ' The factor is computed again from scratch because the threshold
                            ' block runs only when BAGRENZ is positive. Unlike there, an exception
                            ' here is passed to Fehlermeldung, and fak keeps whatever was set
                            ' before it.
                            Try
                                For ih As Integer = 0 To dtKABKOA.Rows.Count - 1
                                    If iBSStr(dtKABEKT.Rows(ka).Item("KA")).Trim = iBSStr(dtKABKOA.Rows(ih).Item("NUMMER")).Trim Then
                                        fak = iBSDec(dtKABKOA.Rows(ih).Item("BFAK"))
                                        Exit For
                                    End If
                                Next ih

                            Catch ex As Exception
                                Dim trace As New StackTrace
                                Dim f As New Fehlermeldung(trace, ex, False, "")
                            End Try

                            ' This is the same KABTL lookup and factor formula as in the threshold
                            ' block. Here a failure goes to Fehlermeldung, restores the print
                            ' state and leaves the method without printing. A missing KABTL row
                            ' leaves fak at the BFAK value.
                            Using DATL As New Odbc.OdbcCommand
                                Try
                                    DATL.Parameters.Clear()
                                    DATL.Connection = cnnPGMKAIBS
                                    DATL.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR = ? ORDER BY NR"
                                    DATL.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                                    DATL.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                                    DATL.Parameters.Add("OZ", OdbcType.Char).Value = dtKABEKT.Rows(ka).Item("OZ")
                                    DATL.Parameters.Add("NR", OdbcType.Int).Value = iBSInt(dtKABEKT.Rows(ka).Item("TL"))
                                    DATL.CommandType = CommandType.Text

                                    daKABTL.SelectCommand = DATL
                                    dtKABTL.Clear()
                                    dtKABTL = New DataTable

                                    daKABTL.Fill(dtKABTL)

                                    If dtKABTL.Rows.Count > 0 Then
                                        If iBSDec(dtKABTL.Rows(0).Item("LEI")) = 0 And iBSDec(dtKABEKT.Rows(ka).Item("LEI")) = 0 Then
                                            fak = Math.Round(iBSDec(fak * dtKABTL.Rows(0).Item("FAK")) * iBSDec(dtKABEKT.Rows(ka).Item("FAK")), 8, MidpointRounding.AwayFromZero)
                                        Else
                                            If iBSDec(dtKABTL.Rows(0).Item("LEI")) = 0 Then
                                                fak = Math.Round((iBSDec(fak * dtKABTL.Rows(0).Item("FAK")) * iBSDec(dtKABEKT.Rows(ka).Item("FAK"))) / dtKABEKT.Rows(ka).Item("LEI"), 8, MidpointRounding.AwayFromZero)
                                            Else
                                                If iBSDec(dtKABEKT.Rows(ka).Item("LEI")) = 0 Then
                                                    fak = Math.Round((iBSDec(fak * dtKABTL.Rows(0).Item("FAK")) * iBSDec(dtKABEKT.Rows(ka).Item("FAK"))) / dtKABTL.Rows(0).Item("LEI"), 8, MidpointRounding.AwayFromZero)
                                                Else
                                                    fak = Math.Round((iBSDec(fak * dtKABTL.Rows(0).Item("FAK")) * iBSDec(dtKABEKT.Rows(ka).Item("FAK"))) / (dtKABTL.Rows(0).Item("LEI") * dtKABEKT.Rows(ka).Item("LEI")), 8, MidpointRounding.AwayFromZero)
                                                End If
                                            End If
                                        End If
                                        ' When CB_NU is checked and KABEKT gave no name, the KABTL
                                        ' BEZ becomes the printed name; an existing KABEKT name
                                        ' takes precedence.
                                        If CB_NU.Checked And Sub_NAME = "" Then
                                            Sub_NAME = iBSStr(dtKABTL.Rows(0).Item("BEZ")).Trim
                                            row.Item("Sub_Name") = Sub_NAME
                                        End If
                                    End If
                                Catch ex As Exception
                                    Dim trace As New StackTrace
                                    Dim f As New Fehlermeldung(trace, ex, False, "")
                                    L_DRUCK_ZURUECK(strF7Text)
                                    Exit Sub
                                End Try

                            End Using

                            gp = Math.Round(iBSDec(dtKABEKT.Rows(ka).Item("KOS")) * fak, 2, MidpointRounding.AwayFromZero)
                            ' The price is stored as text with thousands separators in the current
                            ' culture's format. For example, quantity 3 at unit price 66.00 gives
                            ' 198.00.
                            row.Item("Sub_GP") = Math.Round(gp * Sub_GL, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                            ' The total reads the formatted text back through iBSDec rather than
                            ' using an unrounded value, so it sums the two-decimal amounts that
                            ' appear on the report.
                            kos = kos + iBSDec(row.Item("Sub_GP"))
                        Else
                            row.Item("Sub_GP") = "***NEP"

                        End If
                    End If
                    LLDRUCK.Tables("POSITION").Rows.Add(row)
                End If
            End If
        Next
        ' With prices enabled, one GRUPPE 110 row closes the list and carries only the summed kos;
        ' its other columns stay unset. It is added even when no position was printed, and then
        ' shows 0.00.
        If CB_GP.Checked Then
            row = LLDRUCK.Tables("POSITION").NewRow
            row.Item("GRUPPE") = "110"
            row.Item("Verbindung") = Verbindung

            row.Item("Sub_GP") = kos.ToString("###,###,##0.00")
            LLDRUCK.Tables("POSITION").Rows.Add(row)
        End If
        ' The progress display is switched off before any output dialog can appear.
        L_PB_ANZ("AUS", 0)

        Cursor.Current = Cursors.Default
        ' Exceptions anywhere in the output stage are passed to Fehlermeldung and still lead to
        ' Me.Close below.
        Try
            'Aufbereiten Druck
            Dim AWS As LLAufruf.CLSAusgabeFormat = LLAufruf.CLSAusgabeFormat.Vorschau
            'Druck oder Dialog???
            If CB_PDF.Checked Then
                ' The output kind is chosen by priority: PDF, then preview, then Excel, then the
                ' printer dialog. With none of them checked, the preview is used.
                AWS = LLAufruf.CLSAusgabeFormat.PDF
            Else
                If CB_VOR.Checked Then
                    AWS = LLAufruf.CLSAusgabeFormat.Vorschau
                Else
                    If CB_EXL.Checked Then
                        AWS = LLAufruf.CLSAusgabeFormat.XLS
                    Else
                        If CB_DRW.Checked Then
                            AWS = LLAufruf.CLSAusgabeFormat.DruckerAuswahlDialog
                        Else
                            AWS = LLAufruf.CLSAusgabeFormat.Vorschau
                        End If
                    End If
                End If
            End If
            iBSVariable.GLDLLVar.PfadLLVorlagen = DRUCKVORLAGEN
            ' The template path is derived from DD_DV the same way as at the start, so it names
            ' the file whose existence was checked there.
            Dim strVorlage() As String = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
            Dim strVorlagenDatei As String = DRUCKVORLAGEN & "\" & strVorlage(0) & ".LST"
            Dim strTarget As String = ""
            'F9-Ausgabe
            If BAUAKTE_PROJEKT = "" Or Not CB_BA.Checked Then
                ' Without a project folder, or with CB_BA unchecked, the output goes to one fixed
                ' PDF per user in TMPDIR. That file must be deleted first, and a viewer still
                ' showing the last run can hold it open.
                strTarget = TMPDIR & "KAL268_" & AppVar.BENUTZER & ".PDF"
                If System.IO.File.Exists(strTarget) Then
                    Try
                        System.IO.File.Delete(strTarget)
                    Catch ex As Exception
                        ' When deletion fails, windowed processes are searched for a viewer: a
                        ' name containing "acrord32", or a process name contained in PDFVIEWER or
                        ' PDFVIEWER_USER. The user is asked about each match in turn. Confirming
                        ' kills that process, waits half a second and stops the search, while
                        ' cancelling restores the print state and leaves.
                        For Each prog As Process In Process.GetProcesses
                            If prog.MainWindowHandle <> IntPtr.Zero Then
                                If prog.ProcessName.ToLower.IndexOf("acrord32") >= 0 _
                                     Or PDFVIEWER.ToLower.IndexOf(prog.ProcessName.ToLower) >= 0 _
                                     Or PDFVIEWER_USER.ToLower.IndexOf(prog.ProcessName.ToLower) >= 0 Then
                                    BAR_Global.ASKText = ""
                                    PutItemID(BAR_Global.ASKText, "T0", "Eine Anzeige dieser Liste ist momentan noch aktiv, kann jetzt aber beendet werden!")
                                    PutItemID(BAR_Global.ASKText, "T1", "")
                                    PutItemID(BAR_Global.ASKText, "T2", "")
                                    PutItemID(BAR_Global.ASKText, "T3", "")
                                    PutItemID(BAR_Global.ASKText, "T4", "")
                                    PutItemID(BAR_Global.ASKText, "T5", "")
                                    PutItemID(BAR_Global.ASKText, "B0", "OK, Anzeige beenden")
                                    PutItemID(BAR_Global.ASKText, "B1", "Abbruch")
                                    PutItemID(BAR_Global.ASKText, "B2", "")
                                    PutItemID(BAR_Global.ASKText, "B3", "")
                                    PutItemID(BAR_Global.ASKText, "B4", "")
                                    PutItemID(BAR_Global.ASKText, "B5", "")
                                    PutItemID(BAR_Global.ASKText, "BI", "?")
                                    BAR_Global.DollarStatus = 0
                                    BAR_Subs.ASK()
                                    ' ASK reports the chosen button in DollarStatus. The code
                                    ' treats 1 as the first button (here, ending the viewer) and,
                                    ' in the WORD question below, 2 as the second.
                                    If BAR_Global.DollarStatus = 1 Then
                                        prog.Kill()
                                        Threading.Thread.Sleep(500)
                                        Exit For
                                    Else
                                        L_DRUCK_ZURUECK(strF7Text)
                                        Exit Sub
                                    End If
                                End If
                            End If
                        Next
                    End Try
                    ' This is the second attempt after the search. If it still fails, including
                    ' when no viewer was found, the run stops with a message and the print state
                    ' is restored.
                    Try
                        System.IO.File.Delete(strTarget)
                    Catch ex As Exception
                        BAR_Global.ASKText = ""
                        PutItemID(BAR_Global.ASKText, "T0", "Die Anzeige der Liste ist immer noch aktiv, Abbruch!")
                        PutItemID(BAR_Global.ASKText, "T1", "")
                        PutItemID(BAR_Global.ASKText, "T2", "")
                        PutItemID(BAR_Global.ASKText, "T3", "")
                        PutItemID(BAR_Global.ASKText, "T4", "")
                        PutItemID(BAR_Global.ASKText, "T5", "")
                        PutItemID(BAR_Global.ASKText, "B0", "OK")
                        PutItemID(BAR_Global.ASKText, "B1", "")
                        PutItemID(BAR_Global.ASKText, "B2", "")
                        PutItemID(BAR_Global.ASKText, "B3", "")
                        PutItemID(BAR_Global.ASKText, "B4", "")
                        PutItemID(BAR_Global.ASKText, "B5", "")
                        PutItemID(BAR_Global.ASKText, "BI", "F")
                        BAR_Global.DollarStatus = 0
                        BAR_Subs.ASK()
                        L_DRUCK_ZURUECK(strF7Text)
                        Exit Sub
                    End Try
                End If
            Else
                ' Project-folder output gets its name from the current time in the pattern
                ' year_MM_DD__hh_mm_ss, followed by the report label and user. The name carries no
                ' extension.
                Dim I268Griff As Integer = 0
                ' Assigning the Integer to a String converts it implicitly, so Length tells
                ' whether a leading zero is needed; for example, a month of 3 becomes "03".
                Dim I268Monat As String = Date.Now.Month
                I268Griff = I268Monat.Length
                If I268Griff = 1 Then I268Monat = "0" & I268Monat
                Dim I268Tag As String = Date.Now.Day
                I268Griff = I268Tag.Length
                If I268Griff = 1 Then I268Tag = "0" & I268Tag
                Dim I268Stunde As String = Date.Now.Hour
                I268Griff = I268Stunde.Length
                If I268Griff = 1 Then I268Stunde = "0" & I268Stunde
                Dim I268Minute As String = Date.Now.Minute
                I268Griff = I268Minute.Length
                If I268Griff = 1 Then I268Minute = "0" & I268Minute
                Dim I268Sekunde As String = Date.Now.Second
                I268Griff = I268Sekunde.Length
                If I268Griff = 1 Then I268Sekunde = "0" & I268Sekunde
                Dim I268Zeit As String = Date.Now.Year & "_" & I268Monat _
                        & "_" & I268Tag & "__" & I268Stunde & "_" & I268Minute & "_" & I268Sekunde


                strTarget = BAUAKTE_PROJEKT & "\" & I268Zeit & "_Nachunternehmerleistungen_[268]_[" & AppVar.BENUTZER & "]"

                ' The project folder is created on demand, and CreateDirectory also creates any
                ' missing parent folders.
                If Not System.IO.Directory.Exists(BAUAKTE_PROJEKT) Then
                    System.IO.Directory.CreateDirectory(BAUAKTE_PROJEKT)
                End If

            End If

            Cursor.Current = Cursors.WaitCursor

            iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
            Me.Refresh()

            ' In designer mode, the template opens in the designer with the prepared data, and the
            ' method returns there. It disposes LLDRUCK and skips both L_DRUCK_ZURUECK and
            ' Me.Close.
            If LLDesignerAufrufen Then
                L_LLDESIGNER("", strVorlagenDatei)
                LLDRUCK.Dispose()
                Exit Sub
            End If

            iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
            Me.Refresh()

            Dim ll As New LLAufruf
            ' Starten receives the data set with KOPF as the root table, the list project type,
            ' the chosen output kind and the target path. A False result shows the path in the
            ' message and restores the print state.
            If Not ll.Starten(iBSVariable.GLDLLVar.LL_LicensingInfo, iBSVariable.GLDLLVar.Benutzer, strVorlagenDatei, LLDRUCK, "KOPF", combit.Reporting.LlProject.List, combit.Reporting.LlAutoMasterMode.AsFields, AWS, strTarget) Then
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Erzeugen der Druckdatei (Vorhandensein des Verzeichnisses?/Dateizugriff?/Berechtigung?)")
                PutItemID(BAR_Global.ASKText, "T1", "(Eventuell ist auch kein Standarddrucker definiert!?)")
                PutItemID(BAR_Global.ASKText, "T2", strTarget)
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "F")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                L_DRUCK_ZURUECK(strF7Text)
                Exit Sub
            Else
                ' The target is passed in double quotes so that a path with spaces stays one
                ' argument.
                BAR_Subs.PDF_Anzeige("A", """" & strTarget & """")
                ' The WORD follow-up is offered only for PDF output and only when WORD_Aufruf is
                ' set.
                If CB_PDF.Checked And WORD_Aufruf Then
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                    PutItemID(BAR_Global.ASKText, "T1", "")
                    PutItemID(BAR_Global.ASKText, "T2", "")
                    PutItemID(BAR_Global.ASKText, "T3", "")
                    PutItemID(BAR_Global.ASKText, "T4", "")
                    PutItemID(BAR_Global.ASKText, "T5", "")
                    PutItemID(BAR_Global.ASKText, "B0", "Nein")
                    PutItemID(BAR_Global.ASKText, "B1", "Ja")
                    PutItemID(BAR_Global.ASKText, "B2", "")
                    PutItemID(BAR_Global.ASKText, "B3", "")
                    PutItemID(BAR_Global.ASKText, "B4", "")
                    PutItemID(BAR_Global.ASKText, "B5", "")
                    PutItemID(BAR_Global.ASKText, "BI", "?")
                    BAR_Global.DollarStatus = 0
                    BAR_Subs.ASK()
                    If BAR_Global.DollarStatus = 2 Then
                        Try
                            ' Temp targets already end in .PDF, and the test is case-insensitive.
                            ' Project-folder targets have no extension, so ".pdf" is appended to
                            ' the name handed to Word.
                            If Not strTarget.ToLower.IndexOf(".pdf") < 0 Then
                                Process.Start("WINWORD.EXE", """" & strTarget & """")
                            Else
                                Process.Start("WINWORD.EXE", """" & strTarget & ".pdf""")
                            End If
                        Catch ex As Exception
                            Dim trace As New StackTrace
                            Dim f As New Fehlermeldung(trace, ex, False, "")
                        End Try
                    End If
                End If
            End If
        Catch ex As Exception
            Dim trace As New StackTrace
            Dim f As New Fehlermeldung(trace, ex, False, "")
        End Try

        ' The form closes after any output attempt that got this far, whether it succeeded or an
        ' exception was caught; the early exits above keep it open.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Undoes what L_DRUCKEN set when printing became active: clears drucken_aktiv, restores the
    ''' saved F7 caption and resets the cursor. It is called on each error or cancel path after that
    ''' point.
    ''' </summary>
    Private Sub L_DRUCK_ZURUECK(ByVal strF7Text As String)
        drucken_aktiv = False
        Me.F7.Text = strF7Text
        Cursor.Current = Cursors.Default
    End Sub

#End Region

End Class
