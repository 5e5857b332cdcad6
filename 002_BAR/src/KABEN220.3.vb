' Computes a cost summary for a range of positions on the KABEN220 form. L_ANZ_ST first shows the
' texts of the stage row whose OZ equals the lower bound. It then walks each position between the
' two OZ bounds whose KZ_STUFE flag is false, then the KABTL rows of that position, then each
' KABEKT cost row of those. Each cost row is resolved through KAS210_LEKA to a row index into
' dtKABKOA_ALLE, whose type, quantity and factor flags decide how an hour value and an amount are
' derived and which of nine totals receives them. DollarStatus is the shared status value: it is
' reset before each ASK dialog, read after KAS210_LEKA and ASK, and left at -1 when the range
' holds no positions. A click on B_ANZ_ED only forwards to L_ANZ_ST_ED.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Excel
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Window
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Aloaha

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' _svon is both the OZ of the stage row whose texts are shown and the inclusive lower bound of
    ''' the position range, and _sbis is the inclusive upper bound. The results go to the KAANZ_
    ''' controls, or to a single message when only amounts without a main cost type occur.
    ''' </summary>
    Public Sub L_ANZ_ST(ByVal _svon As String, ByVal _sbis As String)
        Dim zmn_auf As String
        ' TLEKT and SPLITTER_TLEIN are hidden before any query runs, and nothing in this method
        ' shows them again.
        Me.TLEKT.Hide()
        Me.SPLITTER_TLEIN.Hide()
        Cursor.Current = Cursors.WaitCursor
        ' DollarStatus starts at 0 here, and the empty-range exit below is the one place that
        ' deliberately leaves it at -1.
        DollarStatus = 0
        ' zmn_auf is handed to L_LESE_PA for every position and tested for empty afterwards. It is
        ' not reset inside the loop.
        zmn_auf = ""
        Dim FAK, KOF, LEI As Decimal
        Dim ADD1, TEP As Decimal
        Dim TEU, TEVS As Decimal
        Dim ML, ZFAK, BFAK As Decimal
        Dim ADD3, TEU3 As Decimal
        Dim ART, MIT_FAK, MIT_LEI As String
        ' Summe1 collects the hours of every row that is assigned to a bucket. Summe2 to Summe10
        ' collect the amounts for main cost types 1 to 9, so type n lands in Summe(n+1) and is
        ' shown in KAANZ_SUn.
        Dim Summe1, Summe2, Summe3, Summe4, Summe5, Summe6, Summe7, Summe8, Summe9, Summe10 As Decimal
        Summe1 = Decimal.Zero
        Summe2 = Decimal.Zero
        Summe3 = Decimal.Zero
        Summe4 = Decimal.Zero
        Summe5 = Decimal.Zero
        Summe6 = Decimal.Zero
        Summe7 = Decimal.Zero
        Summe8 = Decimal.Zero
        Summe9 = Decimal.Zero
        Summe10 = Decimal.Zero
        ' SummePos collects amounts whose cost type resolves to a KA_SUM outside 1 to 9. It is
        ' shown only in the branch where the nine buckets are not.
        Dim SummePos As Decimal = Decimal.Zero
        Dim MENGE As Decimal

        ' AnzEP counts positions with a non-zero EP_KAL and AnzOEP those with zero EP_KAL.
        ' Together they give the number of positions.
        Dim AnzEP As Integer = 0
        Dim AnzOEP As Integer = 0
        Try
            Dim CMD As New System.Data.Odbc.OdbcCommand
            CMD.Parameters.Clear()
            CMD.Connection = Me.cnnPGMKAIBS
            ' The first query reads only the row whose OZ equals _svon exactly, to fill KURZ and
            ' LANG or RTF_TEXT. Any exception in this block is swallowed, and the summary below
            ' still runs.
            CMD.CommandText = ("SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ")
            CMD.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
            CMD.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
            CMD.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = _svon
            CMD.CommandType = CommandType.Text
            Me.daKABPOS_STUFE.SelectCommand = CMD
            Me.dtKABPOS_STUFE = New DataTable
            Me.daKABPOS_STUFE.Fill(Me.dtKABPOS_STUFE)
            If dtKABPOS_STUFE.Rows.Count > 0 Then
                KURZ.Value = iBSStr(dtKABPOS_STUFE.Rows(0)("TEXT")).Trim
                ' Without RTF, the plain LANG column goes into the LANG control. With RTF, the
                ' RTF_TEXT box takes the size of LANG and replaces it on screen.
                If Not RTF_AKTIV Then
                    LANG.Value = iBSStr(dtKABPOS_STUFE.Rows(0)("LANG")).Trim
                Else
                    Dim RTF_FONT As String = "fs" & (RTF_CPI * 2)
                    RTF_TEXT.Show()
                    Me.RTF_TEXT.Height = LANG.Height
                    Me.RTF_TEXT.Width = LANG.Width
                    LANG.Hide()
                    Try
                        ' A stored RTF_LANG value is loaded as RTF. If reading or assigning it
                        ' throws, the catch falls back to the plain LANG text, so a bad RTF value
                        ' does not stop the summary.
                        If dtKABPOS_STUFE.Rows(0)("RTF_LANG") = Nothing Then
                            If iBSStr(Me.dtKABPOS_STUFE.Rows(0)("LANG")).Trim = "" Then
                                RTF_TEXT.Text = ""
                            Else
                                RTF_TEXT.Text = iBSStr(Me.dtKABPOS_STUFE.Rows(0)("LANG")).Trim
                            End If
                        Else
                            Me.RTF_TEXT.Rtf = dtKABPOS_STUFE.Rows(0)("RTF_LANG")
                        End If
                    Catch ex As Exception
                        If iBSStr(Me.dtKABPOS_STUFE.Rows(0)("LANG")).Trim = "" Then
                            RTF_TEXT.Text = ""
                        Else
                            RTF_TEXT.Text = iBSStr(Me.dtKABPOS_STUFE.Rows(0)("LANG")).Trim
                        End If
                    End Try
                End If
            End If
        Catch ex As Exception
        End Try

        Dim cmd2 As New System.Data.Odbc.OdbcCommand
        cmd2.Parameters.Clear()
        Try
            cmd2.Connection = Me.cnnPGMKAIBS
            ' The second query selects all positions from _svon to _sbis inclusive, compared as OZ
            ' strings, with KZ_STUFE false, sorted by OZ. ODBC binds the ? markers by position, so
            ' the two parameters both named OZ must stay in this order: lower bound first, upper
            ' bound second.
            cmd2.CommandText = ("SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ? AND KZ_STUFE = ? ORDER BY OZ")
            cmd2.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd2.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd2.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = _svon
            cmd2.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = _sbis
            ' The KZ_STUFE value has to be added after the two OZ bounds to match the marker order
            ' of the SQL.
            MacheCmdParameterBool(cmd2, "KZ_STUFE", False)
            cmd2.CommandType = CommandType.Text
            Me.daKABPOS_STUFE.SelectCommand = cmd2
            Me.dtKABPOS_STUFE = New DataTable
            Me.daKABPOS_STUFE.Fill(Me.dtKABPOS_STUFE)
            ' An empty range shows an information dialog naming OZAktuell. DollarStatus is set to
            ' -1 only after ASK has run, so the caller sees -1 whatever ASK recorded.
            If dtKABPOS_STUFE.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Positionen in der gewählten Stufe vorhanden!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Stufe: " & OZAktuell)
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
                DollarStatus = -1
                Exit Sub
            Else
                ' The progress bar is started with one step per position, and UPB.PerformStep
                ' advances it once per pass. Each later exit turns it off with L_PB_ANZ("AUS", 0).
                L_PB_ANZ("EIN", dtKABPOS_STUFE.Rows.Count)
                For pos As Integer = 0 To dtKABPOS_STUFE.Rows.Count - 1
                    UPB.PerformStep()
                    ' MENGE is reset for each position and takes LV_MENGE only when zmn_auf is
                    ' empty after L_LESE_PA. Otherwise it stays 0, and because both the hours
                    ' formula and the amount formula multiply by MENGE, that position then adds
                    ' nothing to any total.
                    MENGE = 0
                    L_LESE_PA(iBSStr(Me.dtKABPOS_STUFE.Rows(pos)("POSART")).Trim, zmn_auf, "")
                    If zmn_auf = "" Then
                        MENGE = iBSDec(Me.dtKABPOS_STUFE.Rows(pos)("LV_MENGE"))
                    End If
                    ' Every position is counted in exactly one of the two counters, whether or not
                    ' it has any KABTL rows.
                    If iBSDec(Me.dtKABPOS_STUFE.Rows(pos)("EP_KAL")) = Decimal.Zero Then
                        AnzOEP = AnzOEP + 1
                    Else
                        AnzEP = AnzEP + 1
                    End If
                    ' Both commands are created anew for each position and disposed in the
                    ' Finally, while daKABTL and daKABEKT still hold them as SelectCommand.
                    Dim CMD3, CMD4 As New System.Data.Odbc.OdbcCommand
                    Try
                        'einlesen der Leistungen zur Position
                        CMD3.Parameters.Clear()
                        CMD3.Connection = Me.cnnPGMKAIBS
                        CMD3.CommandText = ("SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY NR")
                        CMD3.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                        CMD3.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
                        CMD3.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = Me.dtKABPOS_STUFE.Rows(pos)("OZ")
                        CMD3.CommandType = CommandType.Text
                        Me.daKABTL.SelectCommand = CMD3
                        Me.dtKABTL = New DataTable
                        ' Fill returns the number of rows loaded. A position without KABTL rows
                        ' contributes only to the EP counts.
                        If Me.daKABTL.Fill(Me.dtKABTL) > 0 Then
                            For i_tl As Integer = 0 To Me.dtKABTL.Rows.Count - 1
                                '*****************
                                'Vorgabe Leistung
                                '*****************
                                TEU = iBSDec(Me.dtKABTL.Rows(i_tl)("FAK"))
                                ' TEU and TEVS are the factor and the divisor of the KABTL row. A
                                ' zero LEI becomes 1 so that the division in TEP below never
                                ' divides by zero.
                                TEVS = iBSDec(Me.dtKABTL.Rows(i_tl)("LEI"))
                                If TEVS = Decimal.Zero Then TEVS = Decimal.One

                                'Einlesen der Kalkulationsbeträge
                                CMD4.Parameters.Clear()
                                CMD4.Connection = Me.cnnPGMKAIBS
                                CMD4.CommandText = ("SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? ORDER BY NR ASC")
                                CMD4.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                                CMD4.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
                                CMD4.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = Me.dtKABPOS_STUFE.Rows(pos)("OZ")
                                ' CMD4 is reused for every KABTL row, so its parameter list is
                                ' cleared first. TL matches the NR of the current KABTL row.
                                CMD4.Parameters.Add("TL", System.Data.Odbc.OdbcType.Int).Value = iBSInt(Me.dtKABTL.Rows(i_tl)("NR"))
                                CMD4.CommandType = CommandType.Text
                                Me.daKABEKT.SelectCommand = CMD4
                                Me.dtKABEKT = New DataTable
                                If Me.daKABEKT.Fill(Me.dtKABEKT) > 0 Then
                                    For ekt As Integer = 0 To Me.dtKABEKT.Rows.Count - 1
                                        Dim ka_haupt As String = iBSStr(Me.dtKABEKT.Rows(ekt)("KA")).Trim
                                        'Lesen der Kosteninformationen
                                        Dim KA_PTR As Integer = 0
                                        ' KAS210_LEKA is given the group ka_gruppe and the cost
                                        ' type ka_haupt, and fills KA_PTR. The code then reads
                                        ' dtKABKOA_ALLE at that index and treats a negative
                                        ' DollarStatus as a missing cost type.
                                        KAS210_LEKA(ka_gruppe, ka_haupt, KA_PTR)
                                        If DollarStatus < 0 Then
                                            ASKText = ""
                                            PutItemID(ASKText, "T0", "Die Kostenart '" & ka_haupt & "' [Gruppe=" & ka_gruppe & "] 'ist nicht vorhanden!")
                                            PutItemID(ASKText, "T1", "Position: " & Me.dtKABPOS_STUFE.Rows(pos)("OZ"))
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
                                            ' Exit For leaves only the ekt loop. The remaining
                                            ' cost rows of this KABTL row are skipped, and
                                            ' processing continues with the next KABTL row and the
                                            ' next position.
                                            Exit For
                                        End If

                                        ART = iBSStr(dtKABKOA_ALLE.Rows(KA_PTR)("ART")).Trim 'Art
                                        ML = iBSDec(dtKABKOA_ALLE.Rows(KA_PTR)("ML")) 'Menge
                                        ZFAK = iBSDec(dtKABKOA_ALLE.Rows(KA_PTR)("ZFAK")) 'Zeiteinheit
                                        BFAK = iBSDec(dtKABKOA_ALLE.Rows(KA_PTR)("BFAK")) 'Bezugseinheit Rohdaten
                                        ' ADD3 is ML times BFAK, rounded to 2 places, and it is
                                        ' used only as the multiplier of the hours for ART S. For
                                        ' example, ML 40 and BFAK 1.5 give 60.00.
                                        ADD3 = Math.Round(ML * BFAK, 2, MidpointRounding.AwayFromZero)
                                        ' The two boolean columns are turned into T/F. F means
                                        ' that the factors (MIT_FAK) or the divisors (MIT_LEI) are
                                        ' replaced by 1 in TEP.
                                        MIT_FAK = "T" : If iBSBool(dtKABKOA_ALLE.Rows(KA_PTR)("MIT_FAK")) = False Then MIT_FAK = "F"
                                        MIT_LEI = "T" : If iBSBool(dtKABKOA_ALLE.Rows(KA_PTR)("MIT_LEI")) = False Then MIT_LEI = "F"

                                        FAK = iBSDec(Me.dtKABEKT.Rows(ekt)("FAK"))
                                        KOF = iBSDec(Me.dtKABEKT.Rows(ekt)("KOF"))
                                        LEI = iBSDec(Me.dtKABEKT.Rows(ekt)("LEI"))
                                        ' A zero LEI on the cost row becomes 1, which keeps the
                                        ' denominator of TEP non-zero.
                                        If LEI = Decimal.Zero Then LEI = Decimal.One

                                        If MIT_FAK = "F" Then
                                            FAK = Decimal.One
                                            TEU = Decimal.One
                                        End If
                                        If MIT_LEI = "F" Then
                                            LEI = Decimal.One
                                            TEVS = Decimal.One
                                        End If
                                        ' TEP = TEU*FAK*KOF / (TEVS*LEI), rounded to 6 places. For
                                        ' example, KABTL FAK 2 and LEI 1 with cost row FAK 1.5,
                                        ' KOF 1 and LEI 4 give 3/4 = 0.75. With MIT_LEI false,
                                        ' both divisors become 1 and TEP is 3.
                                        TEP = Math.Round((TEU * FAK * KOF) / (TEVS * LEI), 6, MidpointRounding.AwayFromZero)
                                        ' TEU and TEVS are reloaded from the KABTL row because the
                                        ' MIT_FAK and MIT_LEI branches may have set them to 1.
                                        ' Without this reload, the next cost row of the same KABTL
                                        ' row would inherit those ones.
                                        TEU = iBSDec(Me.dtKABTL.Rows(i_tl)("FAK"))
                                        TEVS = iBSDec(Me.dtKABTL.Rows(i_tl)("LEI"))
                                        If TEVS = Decimal.Zero Then TEVS = Decimal.One

                                        ' ART S rows yield hours: ADD1 = STD*TEP*MENGE to 4
                                        ' places, and the amount is those hours times ADD3 to 2
                                        ' places. For example, STD 0.5, TEP 0.75 and MENGE 10 give
                                        ' 3.75 h, and with ADD3 40 an amount of 150.00. All other
                                        ' types yield no hours and the amount KOS*TEP*BFAK*MENGE
                                        ' to 4 places.
                                        If ART = "S" Then
                                            ADD1 = Math.Round(iBSDec(Me.dtKABEKT.Rows(ekt)("STD")) * TEP * MENGE, 4, MidpointRounding.AwayFromZero)
                                            TEU3 = Math.Round(ADD1 * ADD3, 2, MidpointRounding.AwayFromZero)
                                        Else
                                            ADD1 = Decimal.Zero
                                            TEU3 = Math.Round(iBSDec(Me.dtKABEKT.Rows(ekt)("KOS")) * TEP * BFAK * MENGE, 4, MidpointRounding.AwayFromZero)
                                        End If
                                        ' Cost types 1 to 9 map directly: the hours always go to
                                        ' Summe1, and the amount goes to Summe2 for type 1 up to
                                        ' Summe10 for type 9.
                                        If ka_haupt = "1" Then
                                            Summe1 = Summe1 + ADD1
                                            Summe2 = Summe2 + TEU3
                                        ElseIf ka_haupt = "2" Then
                                            Summe1 = Summe1 + ADD1
                                            Summe3 = Summe3 + TEU3
                                        ElseIf ka_haupt = "3" Then
                                            Summe1 = Summe1 + ADD1
                                            Summe4 = Summe4 + TEU3
                                        ElseIf ka_haupt = "4" Then
                                            Summe1 = Summe1 + ADD1
                                            Summe5 = Summe5 + TEU3
                                        ElseIf ka_haupt = "5" Then
                                            Summe1 = Summe1 + ADD1
                                            Summe6 = Summe6 + TEU3
                                        ElseIf ka_haupt = "6" Then
                                            Summe1 = Summe1 + ADD1
                                            Summe7 = Summe7 + TEU3
                                        ElseIf ka_haupt = "7" Then
                                            Summe1 = Summe1 + ADD1
                                            Summe8 = Summe8 + TEU3
                                        ElseIf ka_haupt = "8" Then
                                            Summe1 = Summe1 + ADD1
                                            Summe9 = Summe9 + TEU3
                                        ElseIf ka_haupt = "9" Then
                                            Summe1 = Summe1 + ADD1
                                            Summe10 = Summe10 + TEU3
                                        Else
                                            ' Any other cost type is mapped through its KA_SUM
                                            ' column, using the same 1 to 9 scheme.
                                            Dim KA_HAUPTN As String = iBSStr(dtKABKOA_ALLE.Rows(KA_PTR)("KA_SUM")).Trim
                                            If KA_HAUPTN = "1" Then
                                                Summe1 = Summe1 + ADD1
                                                Summe2 = Summe2 + TEU3
                                            ElseIf KA_HAUPTN = "2" Then
                                                Summe1 = Summe1 + ADD1
                                                Summe3 = Summe3 + TEU3
                                            ElseIf KA_HAUPTN = "3" Then
                                                Summe1 = Summe1 + ADD1
                                                Summe4 = Summe4 + TEU3
                                            ElseIf KA_HAUPTN = "4" Then
                                                Summe1 = Summe1 + ADD1
                                                Summe5 = Summe5 + TEU3
                                            ElseIf KA_HAUPTN = "5" Then
                                                Summe1 = Summe1 + ADD1
                                                Summe6 = Summe6 + TEU3
                                            ElseIf KA_HAUPTN = "6" Then
                                                Summe1 = Summe1 + ADD1
                                                Summe7 = Summe7 + TEU3
                                            ElseIf KA_HAUPTN = "7" Then
                                                Summe1 = Summe1 + ADD1
                                                Summe8 = Summe8 + TEU3
                                            ElseIf KA_HAUPTN = "8" Then
                                                Summe1 = Summe1 + ADD1
                                                Summe9 = Summe9 + TEU3
                                            ElseIf KA_HAUPTN = "9" Then
                                                Summe1 = Summe1 + ADD1
                                                Summe10 = Summe10 + TEU3
                                            Else
                                                ' An empty KA_SUM asks the user. When ASK leaves
                                                ' DollarStatus above 1, the whole summary is aborted
                                                ' with no output. Otherwise this row's hours and
                                                ' amount are left out of all totals, and the loop
                                                ' goes on.
                                                If KA_HAUPTN = "" Then
                                                    ASKText = ""
                                                    PutItemID(ASKText, "T0", "Nicht zugeordnete Unterkostenart '" & ka_haupt & "'. Die Hauptkostenart fehlt!")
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
                                                    PutItemID(ASKText, "BI", "F")
                                                    DollarStatus = 0
                                                    ASK()
                                                    If DollarStatus > 1 Then
                                                        Cursor.Current = Cursors.Arrow()
                                                        L_PB_ANZ("AUS", 0)
                                                        Exit Sub
                                                    End If
                                                Else
                                                    ' A KA_SUM outside 1 to 9 adds only the amount to
                                                    ' SummePos, and its hours are not counted anywhere.
                                                    SummePos = SummePos + TEU3
                                                End If
                                            End If
                                        End If
                                    Next
                                End If
                            Next i_tl
                        End If
                    Catch ex As Exception
                        ' Any exception while reading the KABTL or KABEKT data of a position is
                        ' reported through Fehlermeldung and ends the whole method, not just this
                        ' position. The Finally still disposes CMD3 and CMD4.
                        Dim STrace As New StackTrace()
                        Dim X As New Fehlermeldung(STrace, ex, False, "")
                        Cursor.Current = Cursors.Arrow()
                        L_PB_ANZ("AUS", 0)
                        Exit Sub
                    Finally
                        If Not CMD3 Is Nothing Then CMD3.Dispose()
                        If Not CMD4 Is Nothing Then CMD4.Dispose()
                    End Try
                Next pos
            End If
        Catch ex As Exception
            ' Exceptions in the range query or in the loop itself end the method the same way. The
            ' Finally also disposes cmd2 on the empty-range exit.
            Dim STrace As New StackTrace()
            Dim X As New Fehlermeldung(STrace, ex, False, "")
            Cursor.Current = Cursors.Arrow()
            L_PB_ANZ("AUS", 0)
            Exit Sub
        Finally
            If Not cmd2 Is Nothing Then cmd2.Dispose()
        End Try
        ' This branch is taken only when KAANZ_SUM currently reads as zero and some amount reached
        ' SummePos. Then only that sum is shown, and KAANZ_Panel with the nine buckets and the
        ' counts is not filled.
        If iBSDec(KAANZ_SUM.Text) = Decimal.Zero And Not SummePos = Decimal.Zero Then
            KAANZ_SUM.Text = SummePos.ToString("###,###,##0.00") & " €"
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Summe der Stufe '" & _svon & "' beträgt: " & SummePos.ToString("###,###,##0.00") & " €")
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
            Cursor.Current = Cursors.Arrow()
            L_PB_ANZ("AUS", 0)
        Else
            ' Otherwise the panel shows Summe2 to Summe10 in KAANZ_SU1 to KAANZ_SU9 and Summe1 as
            ' hours. The format adds group separators and two decimals, so 1234567.891 appears as
            ' 1,234,567.89 in an English culture.
            Me.KAANZ_Panel.Show()
            KAANZ_SU1.Text = iBSDec(Summe2).ToString("###,###,##0.00") & " €"
            KAANZ_ST1.Text = iBSDec(Summe1).ToString("###,###,##0.00") & " h"
            KAANZ_SU2.Text = iBSDec(Summe3).ToString("###,###,##0.00") & " €"
            KAANZ_SU3.Text = iBSDec(Summe4).ToString("###,###,##0.00") & " €"
            KAANZ_SU4.Text = iBSDec(Summe5).ToString("###,###,##0.00") & " €"
            KAANZ_SU5.Text = iBSDec(Summe6).ToString("###,###,##0.00") & " €"
            KAANZ_SU6.Text = iBSDec(Summe7).ToString("###,###,##0.00") & " €"
            KAANZ_SU7.Text = iBSDec(Summe8).ToString("###,###,##0.00") & " €"
            KAANZ_SU8.Text = iBSDec(Summe9).ToString("###,###,##0.00") & " €"
            KAANZ_SU9.Text = iBSDec(Summe10).ToString("###,###,##0.00") & " €"
            ' The grand total covers only the nine amount buckets. The hours in Summe1 and the
            ' amounts in SummePos are not part of it.
            KAANZ_SUM.Text = iBSDec(Summe2 + Summe3 + Summe4 + Summe5 + Summe6 + Summe7 + Summe8 + Summe9 + Summe10).ToString("###,###,##0.00") & " €"
            KAANZ_MEP.Text = AnzEP.ToString("########0")
            KAANZ_OEP.Text = AnzOEP.ToString("########0")
            ' KAANZ_AOZ is the number of positions in the range, because each position was counted
            ' in exactly one of AnzEP and AnzOEP.
            KAANZ_AOZ.Text = (AnzEP + AnzOEP).ToString("########0")
            Cursor.Current = Cursors.Arrow()
            L_PB_ANZ("AUS", 0)
        End If
    End Sub

    ''' <summary>
    ''' The click on B_ANZ_ED is forwarded to L_ANZ_ST_ED without arguments. It does not call
    ''' L_ANZ_ST above.
    ''' </summary>
    Private Sub B_ANZ_ST_ED_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ANZ_ED.Click
        Call L_ANZ_ST_ED()
    End Sub
End Class
