' Loads the rows (Ansätze) of the current firm and project from KABMED, turns each into a display
' row with a readable formula text and result, and binds the collected table to the ADANZ grid.
' The sort key chooses the query order. In position order with CB_GP checked, consecutive rows
' with the same OZ form a group: their ERG values are summed and the group is closed by a price
' summary row. Rows without an OZ are shown with "???" and logged in dtPROTO, which is written to
' a text file and opened in Notepad once the grid is filled.
Imports iBSWindowsControls2
Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders
Imports combit.ListLabel27.DesignerControl
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBS.iBSStyleLib.StyleFonts
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports iBSGLModule
Imports GL


Partial Friend Class KABAD310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Adressen in Formel-Kombination lesen
    ''' </summary>
    Private Sub L_HOLE_AD(ByVal _sort As String)
        ' ADALT, BLALT, FRALT and KZ_ERG hold the current row's values. SAVE_OZ, SAVE_FAKTOR,
        ' EINH_MENGE and EINH_EINH carry the running group state from one loop pass to the next in
        ' grouped position mode.
        Dim ADALT As String
        Dim BLALT As String
        Dim FRALT As String
        Dim OZ_TEXT As String
        Dim KZ_ERG As String
        Dim IB_BASIS As String
        Dim IB_ERG As String
        Dim IB_VH As String
        Dim V_ADRVOR As String
        Dim V_ADRNAE As String
        Dim V_ERFASSER As String
        Dim SAVE_AKZ As String
        Dim SAVE_OZ As String
        Dim SAVE_FAKTOR As Decimal
        Dim IB_DMENGE As String
        Dim IB_WM As String
        Dim EINH_MENGE As Decimal
        Dim BETRAG As Decimal
        Dim EINH_EINH As String

        Cursor.Current = Cursors.WaitCursor

        'Neu: V6.4.B-005
        dtADR = New DataTable
        dtADR.Columns.Add("MAR", GetType(Boolean))
        dtADR.Columns.Add("ADR", GetType(String))
        dtADR.Columns.Add("DOZ", GetType(String))
        dtADR.Columns.Add("BNR", GetType(String))
        dtADR.Columns.Add("KZ_", GetType(String))
        dtADR.Columns.Add("FNR", GetType(String))
        dtADR.Columns.Add("TEX", GetType(String))
        dtADR.Columns.Add("ERG", GetType(String))
        dtADR.Columns.Add("KTR", GetType(String))
        dtADR.Columns.Add("MKZ", GetType(String))
        dtADR.Columns.Add("OZ_", GetType(String))

        dtADR.Columns.Add("AKZ", GetType(String))
        dtADR.Columns.Add("NAD", GetType(String))
        dtADR.Columns.Add("ADV", GetType(String))
        dtADR.Columns.Add("ADN", GetType(String))
        dtADR.Columns.Add("ERF", GetType(String))
        dtADR.Columns.Add("FAK", GetType(String))

        Dim cmd As New Odbc.OdbcCommand

        cmd.Parameters.Clear()

        Try
            ' ODBC placeholders are positional, so the parameters must be added in the order
            ' FIRMA, PROJEKT to match the two "?" marks.
            cmd.Connection = cnnPGMKAIBS
            If _sort = "B" Then
                cmd.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? ORDER BY BLATT ASC, OZ ASC, ADRESSE ASC"
            ElseIf _sort = "P" Then
                ' Grouping below relies on this OZ-first order. A group is closed whenever OZ
                ' differs from the previous row, so any order not led by OZ would split one
                ' position into several groups.
                cmd.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? ORDER BY OZ ASC, BLATT ASC , ADRESSE ASC"
            Else
                ' Sortierung nach Adresse
                cmd.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? ORDER BY ADRESSE ASC"
            End If

            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            daADR.SelectCommand = cmd
            ' Fill creates the columns from the query, so the loop reads database names such as
            ' OZ, KZ, ERG and WERT1.
            dtADR = New DataTable
            daADR.Fill(dtADR)
            ' For an empty project, a single-button notice is shown and F7 is clicked through
            ' PerformClick so that its Click handler runs; the method then returns without
            ' building the grid.
            If dtADR.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In diesem Projekt existieren (noch) keine Ansätze!?")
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
                Call ASK()
                F7.PerformClick()
                Exit Sub
            End If
        Catch ex As Exception
            Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            ' Finally also runs on both early returns inside the Try, so the command is disposed
            ' on every path.
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

        ' Every Rows.Add below fills dtAUS positionally in this column order (ADR, BNR, DOZ…).
        ' Summary rows pass only twelve values, leaving NAD, ADV, ADN and ERF empty.
        dtAUS = New DataTable
        dtAUS.Columns.Add("MAR", GetType(Boolean))
        dtAUS.Columns.Add("ADR", GetType(String))
        dtAUS.Columns.Add("BNR", GetType(String))
        dtAUS.Columns.Add("DOZ", GetType(String))
        dtAUS.Columns.Add("KZ_", GetType(String))
        dtAUS.Columns.Add("FNR", GetType(String))
        dtAUS.Columns.Add("TEX", GetType(String))
        dtAUS.Columns.Add("ERG", GetType(String))
        dtAUS.Columns.Add("KTR", GetType(String))
        dtAUS.Columns.Add("MKZ", GetType(String))
        dtAUS.Columns.Add("OZ_", GetType(String))
        dtAUS.Columns.Add("AKZ", GetType(String))

        dtAUS.Columns.Add("NAD", GetType(String))
        dtAUS.Columns.Add("ADV", GetType(String))
        dtAUS.Columns.Add("ADN", GetType(String))
        dtAUS.Columns.Add("ERF", GetType(String))

        ' L_PB_ANZ is called with "EIN" and the row count before the loop and with "AUS" and 0
        ' after binding, around one UPB.PerformStep per row.
        Call L_PB_ANZ("EIN", dtADR.Rows.Count)

        ADALT = ""
        BLALT = ""
        KZ_ERG = ""
        FRALT = ""
        IB_VH = ""
        OZ_TEXT = ""
        IB_ERG = ""
        IB_DMENGE = ""
        IB_BASIS = ""
        SAVE_AKZ = ""
        IB_WM = ""
        V_ADRVOR = ""
        V_ADRNAE = ""
        V_ERFASSER = ""

        ' nrPROTO counts the rows of this run that have no OZ.
        nrPROTO = 0
        SAVE_OZ = ""
        BETRAG = 0
        EINH_MENGE = 0
        SAVE_FAKTOR = 0
        EINH_EINH = ""

        ' Seeds the first group with row 0's OZ and lets L_LESE_OZ supply its unit and factor,
        ' because no OZ change precedes the first group.
        If _sort = "P" And CB_GP.Checked = True Then
            SAVE_OZ = dtADR.Rows(0)("OZ")
            Call L_LESE_OZ(SAVE_OZ, IB_VH, EINH_EINH, OZ_TEXT, SAVE_FAKTOR)

        End If

        For J = 0 To dtADR.Rows.Count - 1
            UPB.PerformStep()

            ' A row without OZ is logged and counted here but is still displayed further down.
            If iBSStr(dtADR.Rows(J)("OZ")).Trim = "" Then
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = "Bei der Adresse: " & iBSStr(dtADR.Rows(J)("ADRESSE")).Trim & " fehlt die Ordnungszahl!"
                dtPROTO.Rows.Add(drPROTO)
                nrPROTO = nrPROTO + 1

            End If

            ' In grouped mode, each row either adds to the current OZ's quantity or, as the first
            ' row of a new OZ, first closes the previous group with a summary row.
            If _sort = "P" And CB_GP.Checked = True Then
                If SAVE_OZ = dtADR.Rows(J)("OZ") Then

                    ' Rows marked "*" (header) or "H" do not count toward the quantity.
                    If iBSStr(dtADR.Rows(J)("KZ")).Trim <> "*" And iBSStr(dtADR.Rows(J)("KZ")).Trim <> "H" Then
                        EINH_MENGE = EINH_MENGE + iBSDec(dtADR.Rows(J)("ERG"))

                    End If
                Else
                    Try
                        ' Example: factor 12.50 times summed quantity 3.2 gives 40.00. A product
                        ' of exactly 2.345 rounds away from zero to 2.35.
                        BETRAG = Math.Round(SAVE_FAKTOR * EINH_MENGE, 2, MidpointRounding.AwayFromZero)
                        ' The label uses TEXT from row 0 of dtKABPOS, cut to its first 15
                        ' characters when longer. A 20-character TEXT therefore keeps only its
                        ' first 15 before ": ".
                        If iBSStr(dtKABPOS.Rows(0)("TEXT")).Trim.Length > 15 Then
                            OZ_TEXT = iBSStr(dtKABPOS.Rows(0)("TEXT")).Trim.Substring(0, 15) & ": " & SAVE_FAKTOR.ToString("###,###,##0.00") & " € x " & EINH_MENGE.ToString("###,###,##0.000") & " " & EINH_EINH & " = " & BETRAG.ToString("###,###,##0.00") & " €"
                        Else
                            OZ_TEXT = iBSStr(dtKABPOS.Rows(0)("TEXT")).Trim & ": " & SAVE_FAKTOR.ToString("###,###,##0.00") & " € x " & EINH_MENGE.ToString("###,###,##0.000") & " " & EINH_EINH & " = " & BETRAG.ToString("###,###,##0.00") & " €"
                        End If
                    Catch ex As Exception
                        OZ_TEXT = ""
                    End Try

                    ' A summary row carries only the text; ERG receives the number 0, stored as
                    ' "0" in the string column.
                    dtAUS.Rows.Add(False, "", "", "", "", "", OZ_TEXT, 0, "", "", "", "")

                    'Aufsetzpunkt - Trennzeile

                    SAVE_OZ = dtADR.Rows(J)("OZ")
                    ' The new group restarts from this row. L_LESE_OZ refreshes unit and factor,
                    ' and the quantity begins with this row's own ERG unless it is a "*" or "H"
                    ' row.
                    EINH_MENGE = 0

                    Call L_LESE_OZ(SAVE_OZ, IB_VH, EINH_EINH, OZ_TEXT, SAVE_FAKTOR)

                    ' Neue Einheit lesen, x
                    If iBSStr(dtADR.Rows(J)("KZ")).Trim <> "*" And iBSStr(dtADR.Rows(J)("KZ")).Trim <> "H" Then
                        EINH_MENGE = iBSDec(dtADR.Rows(J)("ERG"))

                    End If
                End If

            End If

            ' These values are taken for every row, grouped or not, and go into the dtAUS row
            ' added at the end of the pass.
            ADALT = iBSStr(dtADR.Rows(J)("ADRESSE")).Trim
            BLALT = iBSStr(dtADR.Rows(J)("BLATT")).Trim
            KZ_ERG = iBSStr(dtADR.Rows(J)("KZ")).Trim

            V_ADRVOR = iBSStr(dtADR.Rows(J)("ADRVOR")).Trim
            V_ADRNAE = iBSStr(dtADR.Rows(J)("ADRNAE")).Trim
            V_ERFASSER = iBSStr(dtADR.Rows(J)("ERFASSER")).Trim

            ' FORMEL becomes a two-digit code: "0" gives "00", 5 gives "05" and 91 gives "91".
            ' Header rows then get an empty code.
            If iBSStr(dtADR.Rows(J)("FORMEL")).Trim = "0" Then
                FRALT = "00"
            Else
                FRALT = iBSInt(dtADR.Rows(J)("FORMEL")).ToString("00")
            End If

            ' Kopfzeile - Leerausgabe
            If KZ_ERG = "*" Then FRALT = ""

            IB_DMENGE = iBSStr(dtADR.Rows(J)("KTR")).Trim
            IB_WM = iBSStr(dtADR.Rows(J)("MKZ")).Trim

            ' AKZ shows "X" whenever ADRVOR or ADRNAE is non-empty; for example, ADRVOR "12" with
            ' an empty ADRNAE still yields "X".
            If iBSStr(dtADR.Rows(J)("ADRVOR")).Trim = "" And iBSStr(dtADR.Rows(J)("ADRNAE")).Trim = "" Then
                SAVE_AKZ = ""
            Else
                SAVE_AKZ = "X"
            End If

            ' Header rows show KOM and no result. Formula 91 shows its stored TERM. Every other
            ' formula is rebuilt from WERT1 to WERT5.
            IB_ERG = ""
            If KZ_ERG = "*" Then
                OZ_TEXT = iBSStr(dtADR.Rows(J)("KOM")).Trim
            ElseIf iBSInt(FRALT) = 91 Then
                ' A factor of 0 or 1 counts as no factor. Otherwise factor 2.5 and TERM "a+b" give
                ' "2,500*(a+b)", and VZ "-" then adds a leading "-".
                If iBSDec(dtADR.Rows(J)("FAKTOR")) = 0 Or iBSDec(dtADR.Rows(J)("FAKTOR")) = 1 Then
                    OZ_TEXT = iBSStr(dtADR.Rows(J)("TERM")).Trim
                Else
                    OZ_TEXT = iBSDec(dtADR.Rows(J)("FAKTOR")).ToString("#####0.000") & "*(" & iBSStr(dtADR.Rows(J)("TERM")).Trim & ")"
                End If
                If iBSStr(dtADR.Rows(J)("VZ")).Trim = "-" Then
                    OZ_TEXT = "-" & OZ_TEXT
                End If
                ' Zero results are detected by comparing with the formatted text "0,000", which
                ' matches only where the current culture uses a decimal comma.
                IB_ERG = iBSDec(dtADR.Rows(J)("ERG")).ToString("###,###,##0.000")
                If IB_ERG = "0,000" Then IB_ERG = ""
            Else

                ' 17.05.2010
                ' 25.06.2010, neu ab V4.3.A-012

                ' Feld 1
                Dim IB_WERT As String = iBSDec(dtADR.Rows(J)("WERT1")).ToString("###,###,##0.000")
                ' Feld 2
                Dim IB_WERT_2 As String = iBSDec(dtADR.Rows(J)("WERT2")).ToString("###,###,##0.000")
                ' Feld 3
                Dim IB_WERT_3 As String = iBSDec(dtADR.Rows(J)("WERT3")).ToString("###,###,##0.000")
                ' Feld 4
                Dim IB_WERT_4 As String = iBSDec(dtADR.Rows(J)("WERT4")).ToString("###,###,##0.000")
                ' Fields 4 and 5 are blanked on zero here, except in formulas 22 and 23.
                If IB_WERT_4 = "0,000" And FRALT <> "22" And FRALT <> "23" Then IB_WERT_4 = ""
                ' Feld 5
                Dim IB_WERT_5 As String = iBSDec(dtADR.Rows(J)("WERT5")).ToString("###,###,##0.000")
                If IB_WERT_5 = "0,000" And FRALT <> "22" And FRALT <> "23" Then IB_WERT_5 = ""

                ' RZ1 to RZ5 hold the text placed after each value in formula 0. Apart from that,
                ' RZ3 is only used in the "=" check for formulas 22 and 23.
                Dim IB_VH_1 As String = iBSStr(dtADR.Rows(J)("RZ1")).Trim
                Dim IB_VH_2 As String = iBSStr(dtADR.Rows(J)("RZ2")).Trim
                Dim IB_VH_3 As String = iBSStr(dtADR.Rows(J)("RZ3")).Trim
                Dim IB_VH_4 As String = iBSStr(dtADR.Rows(J)("RZ4")).Trim
                Dim IB_VH_5 As String = iBSStr(dtADR.Rows(J)("RZ5")).Trim

                ' Outside formulas 22 and 23, a zero value becomes an empty field; in 22 and 23,
                ' zero stays visible as "0,000".
                If IB_WERT = "0,000" Then
                    If FRALT = "22" Or FRALT = "23" Then
                    Else
                        IB_WERT = ""
                    End If
                End If

                If IB_WERT_2 = "0,000" Then
                    If FRALT = "22" Or FRALT = "23" Then
                    Else
                        IB_WERT_2 = ""
                    End If
                End If

                If IB_WERT_3 = "0,000" Then
                    If FRALT = "22" Or FRALT = "23" Then
                    Else
                        IB_WERT_3 = ""
                    End If
                End If

                If IB_WERT_4 = "0,000" Then
                    If FRALT = "22" Or FRALT = "23" Then
                    Else
                        IB_WERT_4 = ""
                    End If
                End If

                If IB_WERT_5 = "0,000" Then
                    If FRALT = "22" Or FRALT = "23" Then
                    Else
                        IB_WERT_5 = ""
                    End If
                End If

                ' In formulas 22 and 23, an "=" in RZ3 ends the expression after the third value,
                ' so fields 4 and 5 are dropped whatever they hold.
                If FRALT = "22" Or FRALT = "23" Then
                    If IB_VH_3 = "=" Then
                        IB_WERT_4 = ""
                        IB_WERT_5 = ""
                    End If
                End If

                ' 27.05.2010
                ' Formel 23 Sonderfall bei Rest
                If FRALT = "23" Then
                    ' Formula 23 still blanks zeros in fields 2 to 5, so there only a zero in
                    ' field 1 remains visible, while formula 22 keeps every zero.
                    If IB_WERT_2 = "0,000" Then IB_WERT_2 = ""
                    If IB_WERT_3 = "0,000" Then IB_WERT_3 = ""
                    If IB_WERT_4 = "0,000" Then IB_WERT_4 = ""
                    If IB_WERT_5 = "0,000" Then IB_WERT_5 = ""
                End If

                ' Formula 0 interleaves values with their RZ texts up to the highest non-empty
                ' field. For example, WERT1 2.5, RZ1 "*", WERT2 4 and an empty RZ2 give
                ' "2,500*4,000". Empty fields below the highest one still contribute their RZ
                ' text.
                If iBSInt(FRALT) = 0 Then
                    If IB_WERT_5 <> "" Then
                        OZ_TEXT = IB_WERT & IB_VH_1 & IB_WERT_2 & IB_VH_2 & IB_WERT_3 & IB_VH_3 & IB_WERT_4 & IB_VH_4 & IB_WERT_5 & IB_VH_5
                    ElseIf IB_WERT_4 <> "" Then
                        OZ_TEXT = IB_WERT & IB_VH_1 & IB_WERT_2 & IB_VH_2 & IB_WERT_3 & IB_VH_3 & IB_WERT_4 & IB_VH_4
                    ElseIf IB_WERT_3 <> "" Then
                        OZ_TEXT = IB_WERT & IB_VH_1 & IB_WERT_2 & IB_VH_2 & IB_WERT_3 & IB_VH_3
                    ElseIf IB_WERT_2 <> "" Then
                        OZ_TEXT = IB_WERT & IB_VH_1 & IB_WERT_2 & IB_VH_2
                    Else
                        OZ_TEXT = IB_WERT & IB_VH_1
                    End If
                Else
                    ' Other formulas list the values separated by single spaces, with a trailing
                    ' space when field 2 or a higher field is shown, e.g. "1,200 3,000 "; a lone
                    ' field 1 has no trailing space.
                    If IB_WERT_5 <> "" Then
                        OZ_TEXT = IB_WERT & " " & IB_WERT_2 & " " & IB_WERT_3 & " " & IB_WERT_4 & " " & IB_WERT_5 & " "
                    ElseIf IB_WERT_4 <> "" Then
                        OZ_TEXT = IB_WERT & " " & IB_WERT_2 & " " & IB_WERT_3 & " " & IB_WERT_4 & " "
                    ElseIf IB_WERT_3 <> "" Then
                        OZ_TEXT = IB_WERT & " " & IB_WERT_2 & " " & IB_WERT_3 & " "
                    ElseIf IB_WERT_2 <> "" Then
                        OZ_TEXT = IB_WERT & " " & IB_WERT_2 & " "
                    Else
                        OZ_TEXT = IB_WERT
                    End If
                End If

                ' Uses the same factor rule as formula 91 but with thousands grouping. A KOMMENTAR
                ' is then placed in front, separated by " | ".
                If iBSDec(dtADR.Rows(J)("FAKTOR")) = 0 Or iBSDec(dtADR.Rows(J)("FAKTOR")) = 1 Then
                Else
                    OZ_TEXT = iBSDec(dtADR.Rows(J)("FAKTOR")).ToString("###,###,##0.000") & "*(" & OZ_TEXT & ")"
                End If

                If iBSStr(dtADR.Rows(J)("KOMMENTAR")).Trim <> "" Then
                    OZ_TEXT = iBSStr(dtADR.Rows(J)("KOMMENTAR")).Trim & " | " & OZ_TEXT
                End If

                ' ERG is the stored result; it is formatted for display, not recomputed from the
                ' fields shown.
                IB_ERG = iBSDec(dtADR.Rows(J)("ERG")).ToString("###,###,##0.000")
                If IB_ERG = "0,000" Then IB_ERG = ""

            End If

            ' Rows without OZ skip the OZ conversion and show "???" both as display position and
            ' as OZ.
            If iBSStr(dtADR.Rows(J)("OZ")).Trim = "" Then
                dtAUS.Rows.Add(False, ADALT, BLALT, "???", KZ_ERG, FRALT, OZ_TEXT, IB_ERG, IB_DMENGE, IB_WM, "???", SAVE_AKZ, "", V_ADRVOR, V_ADRNAE, V_ERFASSER)
            Else
                ' 08.04.2010
                ' neu ab V4.1.B-003
                ' wird nur als Anzeige im Grid verwendet

                IB_BASIS = iBSStr(dtADR.Rows(J)("OZ"))
                Try
                    ' Of the values KAS113_LSHIFT fills from IB_BASIS, only G_DROZ is used here,
                    ' as the display position in DOZ; OZ_ receives IB_BASIS after the call.
                    Call KAS113_LSHIFT(IB_BASIS, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4,
                                G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                    dtAUS.Rows.Add(False, ADALT, BLALT, G_DROZ, KZ_ERG, FRALT, OZ_TEXT, IB_ERG, IB_DMENGE, IB_WM, IB_BASIS, SAVE_AKZ, "", V_ADRVOR,
                           V_ADRNAE, V_ERFASSER)
                Catch ex As Exception

                    ' A conversion failure drops this row and asks the user. If ASK leaves
                    ' DollarStatus above 1, the method returns at once: the grid is not bound,
                    ' L_PB_ANZ("AUS") is not called and no orphan notice follows.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Anzeigeproblem an Adresse/Position: " & dtADR.Rows(J)("ADRESSE") & "/" & IB_BASIS)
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
                    PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0
                    Call ASK()
                    If DollarStatus > 1 Then Exit Sub

                End Try
            End If

        Next J

        ' The last group never meets an OZ change inside the loop, so its summary row is added
        ' here.
        If _sort = "P" And CB_GP.Checked = True Then
            Try
                BETRAG = Math.Round(SAVE_FAKTOR * EINH_MENGE, 2, MidpointRounding.AwayFromZero)
                If iBSStr(dtKABPOS.Rows(0)("TEXT")).Trim.Length > 15 Then
                    OZ_TEXT = iBSStr(dtKABPOS.Rows(0)("TEXT")).Trim.Substring(0, 15) & ": " & SAVE_FAKTOR.ToString("###,###,##0.00") & " € x " & EINH_MENGE.ToString("###,###,##0.000") & " " & EINH_EINH & " = " & BETRAG.ToString("###,###,##0.00") & " €"
                Else
                    OZ_TEXT = iBSStr(dtKABPOS.Rows(0)("TEXT")).Trim & ": " & SAVE_FAKTOR.ToString("###,###,##0.00") & " € x " & EINH_MENGE.ToString("###,###,##0.000") & " " & EINH_EINH & " = " & BETRAG.ToString("###,###,##0.00") & " €"
                End If
            Catch ex As Exception
                OZ_TEXT = ""
            End Try

            dtAUS.Rows.Add(False, "", "", "", "", "", OZ_TEXT, 0, "", "", "", "")


        End If

        ' The grid is bound only after every row has been built.
        ADANZ.Show()
        ADANZ.DataSource = dtAUS

        ' 22.05.2012
        Call L_PB_ANZ("AUS", 0)

        Cursor.Current = Cursors.Default

        Dim ACT_FILE As String
        ' After the notice, each dtPROTO text is written on its own line below a header with time
        ' and user name. The file Adressliste_<user>.txt in TMPDIR is replaced by File.CreateText
        ' and then opened in Notepad.
        If nrPROTO > 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Bei '" & nrPROTO & "' Ansätzen handelt es sich um Waisenkinder [Es fehlt die Ordnungszahl]!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK + Protokoll anzeigen")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            Call ASK()

            ACT_FILE = TMPDIR & "\" & "Adressliste_" & AppVar.BENUTZER & ".txt"
            Dim SW As IO.StreamWriter = IO.File.CreateText(ACT_FILE)
            SW.Write("Protokoll der Waisenkinder am " & DateTime.Now & " von: " & AppVar.BENUTZERNAME & vbCrLf & vbCrLf)
            For Each _drPR As DataRow In dtPROTO.Rows
                SW.Write(_drPR("TEXT") & vbCrLf)
            Next
            SW.Close()
            Process.Start("notepad.exe", ACT_FILE)
            nrPROTO = 0
        End If

    End Sub

End Class
