' Fills the two report tables TLTAB and EKTAB row by row for a position hierarchy of up to five
' levels. L_GRPOV and L_GRPON add option-variant rows and a note row, read over ODBC for the
' current firm, project and position LEPO. Each L_GR1x0 opens a level. It resolves the position
' number and text, stores them in start_sX and start_tX, clears the running sums of that level and
' every level below it, and writes an "Ü" heading row. The matching L_GR2x0 closes the level. It
' joins the stored level numbers with dots, writes an "S" sum row from the level's ten sums and
' gpX, then clears those sums, so the opening call must come first.
Imports CYLARIA.ENTW.iBS

Partial Public Class KABUR255
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Adds one "V" row per KABPOV record to both tables, but only when tsm_VAWE is unchecked;
    ''' otherwise nothing is written.
    ''' </summary>
    Private Sub L_GRPOV()
        'Fall nur Projektoptionsvarianten-Nummer mitgeben - L_GRPOV

        If tsm_VAWE.Checked = True Then

        Else
            'Abgeglichen

            Dim CMPOV As New Odbc.OdbcCommand

            Try

                CMPOV.Connection = cnnPGMKAIBS

                ' Rows come sorted by NUMMER, so the variants print in number order. ODBC markers
                ' are positional, so the parameters must be added in the order FIRMA, PROJEKT, OZ.
                CMPOV.CommandText = "SELECT * FROM KABPOV WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY NUMMER"
                CMPOV.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                CMPOV.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                CMPOV.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = LEPO

                CMPOV.CommandType = CommandType.Text

                daKABPOV.SelectCommand = CMPOV

                ' A new table on every call keeps records from an earlier position out of this
                ' one.
                dtKABPOV = New DataTable
                daKABPOV.Fill(dtKABPOV)

                ' With no variants nothing is added, not even the closing blank row; the Finally
                ' block still disposes the command.
                If dtKABPOV.Rows.Count = 0 Then Exit Sub

                Dim Nummer As String = ""
                Dim Wert As String = ""
                Dim Überschrift As String = ""

                For i = 0 To dtKABPOV.Rows.Count - 1

                    Nummer = GL.iBSStr(dtKABPOV.Rows(i).Item("NUMMER")).Trim
                    ' WERT is shown with three decimals and no group separators, e.g. 12.5 becomes
                    ' 12.500 with the current culture's decimal sign.
                    Wert = GL.iBSDec(dtKABPOV.Rows(i).Item("WERT")).ToString("########0.000")
                    Überschrift = GL.iBSStr(dtKABPOV.Rows(i).Item("BEZ")).Trim

                    ' The heading becomes "NUMMER - WERT", e.g. "01 - 12.500", and gets " [BEZ]"
                    ' appended only when BEZ is not blank.
                    If Überschrift = "" Then
                        Überschrift = Nummer & " - " & Wert
                    Else
                        Überschrift = Nummer & " - " & Wert & " [" & Überschrift & "]"
                    End If


                    ' Only the first variant row carries the tst_Variable caption in the third
                    ' column, so the caption appears once above the list.
                    If i = 0 Then
                        TLTAB.Rows.Add("V", "", tst_Variable.Text, "", Überschrift)
                        EKTAB.Rows.Add("V", "", tst_Variable.Text, "", Überschrift)
                    Else
                        TLTAB.Rows.Add("V", "", "", "", Überschrift)
                        EKTAB.Rows.Add("V", "", "", "", Überschrift)
                    End If


                Next

                ' A blank "V" row closes the variant block.
                TLTAB.Rows.Add("V", "", "", "", "")
                EKTAB.Rows.Add("V", "", "", "", "")

            Catch ex As Exception
                ' The error is reported and swallowed; rows added before the failure stay in the
                ' tables.
                Dim Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Finally
                CMPOV.Dispose()
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Adds one "N" row holding the NOTIZ of the first KABPON record for this firm, project and
    ''' position, only when CB_NOTIZ is checked.
    ''' </summary>
    Private Sub L_GRPON()
        'Fall nur Projektoptionsnummer mitgeben - L_GRPON

        If CB_NOTIZ.Checked = False Then Exit Sub 'Fall nur Projektoptionen anzeigen

        Dim CMPON As New Odbc.OdbcCommand

        Try

            CMPON.Connection = cnnPGMKAIBS

            CMPON.CommandText = "SELECT * FROM KABPON WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            CMPON.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            CMPON.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            CMPON.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = LEPO

            CMPON.CommandType = CommandType.Text

            daKABPON.SelectCommand = CMPON

            dtKABPON = New DataTable
            daKABPON.Fill(dtKABPON)

            ' No record means no note row; leaving here still runs Finally.
            If dtKABPON.Rows.Count = 0 Then Exit Sub

        Catch ex As Exception
            Dim Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            ' Leaving is required because the lines below read row 0 of dtKABPON, which may be
            ' empty or unfilled after a failure.
            Exit Sub
        Finally
            CMPON.Dispose()
        End Try

        ' Only the first returned record is used; the same trimmed note goes to both tables.
        TLTAB.Rows.Add("N", "", "", "", GL.iBSStr(dtKABPON.Rows(0).Item("NOTIZ")).Trim)

        EKTAB.Rows.Add("N", "", "", "", GL.iBSStr(dtKABPON.Rows(0).Item("NOTIZ")).Trim)

    End Sub


    ''' <summary>
    ''' Opens a level-1 group. G_DROZ goes to KAS113_RSHIFT with level numbers G_ST5 down to G_ST1,
    ''' then to L_OZEIN, which also receives ttxt. The heading row uses G_DROZ and ttxt as they
    ''' stand after these calls.
    ''' </summary>
    Private Sub L_GR110()
        Dim ttxt As String = ""

        KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, "", "")

        L_OZEIN(G_DROZ, ttxt, G_DROZ)

        ' Number and text are kept for L_GR210, which labels the sum row with them.
        start_s1 = G_ST1
        start_t1 = ttxt

        ' Only level-1 sums are cleared, so totals of the enclosing levels keep running.
        k0_st1 = 0 : k0_sa1 = ""
        k1_st1 = 0 : k1_sa1 = ""
        k2_st1 = 0 : k2_sa1 = ""
        k3_st1 = 0 : k3_sa1 = ""
        k4_st1 = 0 : k4_sa1 = ""
        k5_st1 = 0 : k5_sa1 = ""
        k6_st1 = 0 : k6_sa1 = ""
        k7_st1 = 0 : k7_sa1 = ""
        k8_st1 = 0 : k8_sa1 = ""
        k9_st1 = 0 : k9_sa1 = ""


        TLTAB.Rows.Add("Ü", G_DROZ, "", "", ttxt)
        EKTAB.Rows.Add("Ü", G_DROZ, "", "", ttxt)

    End Sub

    ''' <summary>
    ''' Closes a level-1 group and writes its sum rows; it does nothing when start_s1 is empty.
    ''' </summary>
    Private Sub L_GR210()

        If start_s1 = "" Then Exit Sub

        ' Prefixes the level-1 number with the higher levels, starting from the highest one set.
        ' With start_s3 = 01, start_s2 = 02, start_s1 = 03 and levels 4 and 5 empty, start_s1
        ' becomes 01.02.03. Only the highest level is tested, and start_s1 is overwritten in
        ' place.
        If start_s5 <> "" Then
            start_s1 = start_s5 & "." & start_s4 & "." & start_s3 & "." & start_s2 & "." & start_s1

        ElseIf start_s4 <> "" Then
            start_s1 = start_s4 & "." & start_s3 & "." & start_s2 & "." & start_s1

        ElseIf start_s3 <> "" Then
            start_s1 = start_s3 & "." & start_s2 & "." & start_s1

        ElseIf start_s2 <> "" Then
            start_s1 = start_s2 & "." & start_s1

        End If

        ' A zero sum keeps its empty text, so its column prints blank. A nonzero sum gets group
        ' separators and two decimals, e.g. 1234.5 becomes 1,234.50 under an en-US culture.
        If k0_st1 <> 0 Then k0_sa1 = k0_st1.ToString("###,###,##0.00")
        If k1_st1 <> 0 Then k1_sa1 = k1_st1.ToString("###,###,##0.00")
        If k2_st1 <> 0 Then k2_sa1 = k2_st1.ToString("###,###,##0.00")
        If k3_st1 <> 0 Then k3_sa1 = k3_st1.ToString("###,###,##0.00")
        If k4_st1 <> 0 Then k4_sa1 = k4_st1.ToString("###,###,##0.00")
        If k5_st1 <> 0 Then k5_sa1 = k5_st1.ToString("###,###,##0.00")
        If k6_st1 <> 0 Then k6_sa1 = k6_st1.ToString("###,###,##0.00")
        If k7_st1 <> 0 Then k7_sa1 = k7_st1.ToString("###,###,##0.00")
        If k8_st1 <> 0 Then k8_sa1 = k8_st1.ToString("###,###,##0.00")
        If k9_st1 <> 0 Then k9_sa1 = k9_st1.ToString("###,###,##0.00")


        Dim OZnr As String = start_s1

        ' L_DRUCK_OZ receives the dotted number, the level as text, and OZnr; OZnr goes into the
        ' sum row as it stands after the call.
        L_DRUCK_OZ(start_s1, "1", OZnr)

        ' TLTAB gets all ten sums and gp1 in the last column. gp1 is always formatted, so a zero
        ' total prints 0.00.
        TLTAB.Rows.Add("S", OZnr, "", "", "Σ " & start_t1, k0_sa1, k1_sa1, k2_sa1, k3_sa1, k4_sa1, k5_sa1, k6_sa1, k7_sa1, k8_sa1, k9_sa1, "", "", "", gp1.ToString("###,###,##0.00"))
        ' EKTAB shows only k0_sa1 and gp1, in its tenth and fourteenth columns, followed by a
        ' blank "L" row.
        EKTAB.Rows.Add("S", OZnr, "", "", "Σ " & start_t1, "", "", "", "", k0_sa1, "", "", "", gp1.ToString("###,###,##0.00"))
        EKTAB.Rows.Add("L")


        ' With tsm_ZG_S checked, TLTAB gets a "Z" row with mlb and bf2 to bf9 under the sum
        ' columns; otherwise it gets a blank separator row.
        If tsm_ZG_S.Checked = True Then
            TLTAB.Rows.Add("Z", "", "", "", "Zuschlagsfaktoren", "", mlb, bf2, bf3, bf4, bf5, bf6, bf7, bf8, bf9, "", "", "", "")
        Else

            TLTAB.Rows.Add("L", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")

        End If

        ' gp1 is reset only here, after printing, so it holds the group total until the group
        ' closes.
        gp1 = 0

        k0_st1 = 0 : k0_sa1 = ""
        k1_st1 = 0 : k1_sa1 = ""
        k2_st1 = 0 : k2_sa1 = ""
        k3_st1 = 0 : k3_sa1 = ""
        k4_st1 = 0 : k4_sa1 = ""
        k5_st1 = 0 : k5_sa1 = ""
        k6_st1 = 0 : k6_sa1 = ""
        k7_st1 = 0 : k7_sa1 = ""
        k8_st1 = 0 : k8_sa1 = ""
        k9_st1 = 0 : k9_sa1 = ""


    End Sub

    ''' <summary>
    ''' Opens a level-2 group like L_GR110, but passes levels 5 to 2 only. It clears level-1 and
    ''' level-2 sums, because a new level-2 group also restarts its level-1 groups.
    ''' </summary>
    Private Sub L_GR120()
        Dim ttxt As String = ""

        KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, G_ST3, G_ST2, "", "", "")

        L_OZEIN(G_DROZ, ttxt, G_DROZ)

        ' Kept for L_GR220's sum row.
        start_s2 = G_ST2
        start_t2 = ttxt

        k0_st1 = 0 : k0_sa1 = ""
        k1_st1 = 0 : k1_sa1 = ""
        k2_st1 = 0 : k2_sa1 = ""
        k3_st1 = 0 : k3_sa1 = ""
        k4_st1 = 0 : k4_sa1 = ""
        k5_st1 = 0 : k5_sa1 = ""
        k6_st1 = 0 : k6_sa1 = ""
        k7_st1 = 0 : k7_sa1 = ""
        k8_st1 = 0 : k8_sa1 = ""
        k9_st1 = 0 : k9_sa1 = ""

        k0_st2 = 0 : k0_sa2 = ""
        k1_st2 = 0 : k1_sa2 = ""
        k2_st2 = 0 : k2_sa2 = ""
        k3_st2 = 0 : k3_sa2 = ""
        k4_st2 = 0 : k4_sa2 = ""
        k5_st2 = 0 : k5_sa2 = ""
        k6_st2 = 0 : k6_sa2 = ""
        k7_st2 = 0 : k7_sa2 = ""
        k8_st2 = 0 : k8_sa2 = ""
        k9_st2 = 0 : k9_sa2 = ""

        TLTAB.Rows.Add("Ü", G_DROZ, "", "", ttxt)
        EKTAB.Rows.Add("Ü", G_DROZ, "", "", ttxt)

    End Sub

    ''' <summary>
    ''' Closes a level-2 group like L_GR210, with the number built from levels 5 to 2, e.g. start_s4
    ''' = 01, start_s3 = 02, start_s2 = 03 gives 01.02.03. TLTAB always gets a blank row here, with
    ''' no factor-row option.
    ''' </summary>
    Private Sub L_GR220()

        If start_s2 = "" Then Exit Sub

        If start_s5 <> "" Then
            start_s2 = start_s5 & "." & start_s4 & "." & start_s3 & "." & start_s2
        ElseIf start_s4 <> "" Then
            start_s2 = start_s4 & "." & start_s3 & "." & start_s2
        ElseIf start_s3 <> "" Then
            start_s2 = start_s3 & "." & start_s2
        End If

        If k0_st2 <> 0 Then k0_sa2 = k0_st2.ToString("###,###,##0.00")
        If k1_st2 <> 0 Then k1_sa2 = k1_st2.ToString("###,###,##0.00")
        If k2_st2 <> 0 Then k2_sa2 = k2_st2.ToString("###,###,##0.00")
        If k3_st2 <> 0 Then k3_sa2 = k3_st2.ToString("###,###,##0.00")
        If k4_st2 <> 0 Then k4_sa2 = k4_st2.ToString("###,###,##0.00")
        If k5_st2 <> 0 Then k5_sa2 = k5_st2.ToString("###,###,##0.00")
        If k6_st2 <> 0 Then k6_sa2 = k6_st2.ToString("###,###,##0.00")
        If k7_st2 <> 0 Then k7_sa2 = k7_st2.ToString("###,###,##0.00")
        If k8_st2 <> 0 Then k8_sa2 = k8_st2.ToString("###,###,##0.00")
        If k9_st2 <> 0 Then k9_sa2 = k9_st2.ToString("###,###,##0.00")

        Dim OZnr As String = start_s2

        L_DRUCK_OZ(start_s2, "2", OZnr)

        ' Uses the level-2 sums and gp2; zero sums print blank, gp2 always prints.
        TLTAB.Rows.Add("S", OZnr, "", "", "Σ " & start_t2, k0_sa2, k1_sa2, k2_sa2, k3_sa2, k4_sa2, k5_sa2, k6_sa2, k7_sa2, k8_sa2, k9_sa2, "", "", "", gp2.ToString("###,###,##0.00"))
        TLTAB.Rows.Add("L", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")

        EKTAB.Rows.Add("S", OZnr, "", "", "Σ " & start_t2, "", "", "", "", k0_sa2, "", "", "", gp2.ToString("###,###,##0.00"))
        EKTAB.Rows.Add("L")


        ' Levels 1 and 2 are cleared together, so no lower sum carries across a level-2 boundary.
        gp2 = 0

        k0_st1 = 0 : k0_sa1 = ""
        k1_st1 = 0 : k1_sa1 = ""
        k2_st1 = 0 : k2_sa1 = ""
        k3_st1 = 0 : k3_sa1 = ""
        k4_st1 = 0 : k4_sa1 = ""
        k5_st1 = 0 : k5_sa1 = ""
        k6_st1 = 0 : k6_sa1 = ""
        k7_st1 = 0 : k7_sa1 = ""
        k8_st1 = 0 : k8_sa1 = ""
        k9_st1 = 0 : k9_sa1 = ""

        k0_st2 = 0 : k0_sa2 = ""
        k1_st2 = 0 : k1_sa2 = ""
        k2_st2 = 0 : k2_sa2 = ""
        k3_st2 = 0 : k3_sa2 = ""
        k4_st2 = 0 : k4_sa2 = ""
        k5_st2 = 0 : k5_sa2 = ""
        k6_st2 = 0 : k6_sa2 = ""
        k7_st2 = 0 : k7_sa2 = ""
        k8_st2 = 0 : k8_sa2 = ""
        k9_st2 = 0 : k9_sa2 = ""


    End Sub

    ''' <summary>
    ''' Opens a level-3 group from levels 5 to 3 and clears the sums of levels 1 to 3.
    ''' </summary>
    Private Sub L_GR130()

        Dim ttxt As String = ""

        KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, G_ST3, "", "", "", "")

        L_OZEIN(G_DROZ, ttxt, G_DROZ)

        ' Kept for L_GR230's sum row.
        start_s3 = G_ST3
        start_t3 = ttxt

        k0_st1 = 0 : k0_sa1 = ""
        k1_st1 = 0 : k1_sa1 = ""
        k2_st1 = 0 : k2_sa1 = ""
        k3_st1 = 0 : k3_sa1 = ""
        k4_st1 = 0 : k4_sa1 = ""
        k5_st1 = 0 : k5_sa1 = ""
        k6_st1 = 0 : k6_sa1 = ""
        k7_st1 = 0 : k7_sa1 = ""
        k8_st1 = 0 : k8_sa1 = ""
        k9_st1 = 0 : k9_sa1 = ""

        k0_st2 = 0 : k0_sa2 = ""
        k1_st2 = 0 : k1_sa2 = ""
        k2_st2 = 0 : k2_sa2 = ""
        k3_st2 = 0 : k3_sa2 = ""
        k4_st2 = 0 : k4_sa2 = ""
        k5_st2 = 0 : k5_sa2 = ""
        k6_st2 = 0 : k6_sa2 = ""
        k7_st2 = 0 : k7_sa2 = ""
        k8_st2 = 0 : k8_sa2 = ""
        k9_st2 = 0 : k9_sa2 = ""

        k0_st3 = 0 : k0_sa3 = ""
        k1_st3 = 0 : k1_sa3 = ""
        k2_st3 = 0 : k2_sa3 = ""
        k3_st3 = 0 : k3_sa3 = ""
        k4_st3 = 0 : k4_sa3 = ""
        k5_st3 = 0 : k5_sa3 = ""
        k6_st3 = 0 : k6_sa3 = ""
        k7_st3 = 0 : k7_sa3 = ""
        k8_st3 = 0 : k8_sa3 = ""
        k9_st3 = 0 : k9_sa3 = ""

        TLTAB.Rows.Add("Ü", G_DROZ, "", "", ttxt)
        EKTAB.Rows.Add("Ü", G_DROZ, "", "", ttxt)

    End Sub

    ''' <summary>
    ''' Closes a level-3 group. The number gets only levels 5 and 4 as prefixes: start_s4 = 01,
    ''' start_s3 = 02 gives 01.02.
    ''' </summary>
    Private Sub L_GR230()

        If start_s3 = "" Then Exit Sub

        If start_s5 <> "" Then
            start_s3 = start_s5 & "." & start_s4 & "." & start_s3
        ElseIf start_s4 <> "" Then
            start_s3 = start_s4 & "." & start_s3
        End If

        If k0_st3 <> 0 Then k0_sa3 = k0_st3.ToString("###,###,##0.00")
        If k1_st3 <> 0 Then k1_sa3 = k1_st3.ToString("###,###,##0.00")
        If k2_st3 <> 0 Then k2_sa3 = k2_st3.ToString("###,###,##0.00")
        If k3_st3 <> 0 Then k3_sa3 = k3_st3.ToString("###,###,##0.00")
        If k4_st3 <> 0 Then k4_sa3 = k4_st3.ToString("###,###,##0.00")
        If k5_st3 <> 0 Then k5_sa3 = k5_st3.ToString("###,###,##0.00")
        If k6_st3 <> 0 Then k6_sa3 = k6_st3.ToString("###,###,##0.00")
        If k7_st3 <> 0 Then k7_sa3 = k7_st3.ToString("###,###,##0.00")
        If k8_st3 <> 0 Then k8_sa3 = k8_st3.ToString("###,###,##0.00")
        If k9_st3 <> 0 Then k9_sa3 = k9_st3.ToString("###,###,##0.00")

        Dim OZnr As String = start_s3

        ' The level is passed as "3" so L_DRUCK_OZ gets the same level marker as this group.
        L_DRUCK_OZ(start_s3, "3", OZnr)

        TLTAB.Rows.Add("S", OZnr, "", "", "Σ " & start_t3, k0_sa3, k1_sa3, k2_sa3, k3_sa3, k4_sa3, k5_sa3, k6_sa3, k7_sa3, k8_sa3, k9_sa3, "", "", "", gp3.ToString("###,###,##0.00"))
        TLTAB.Rows.Add("L", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")

        EKTAB.Rows.Add("S", OZnr, "", "", "Σ " & start_t3, "", "", "", "", k0_sa3, "", "", "", gp3.ToString("###,###,##0.00"))
        EKTAB.Rows.Add("L")


        ' gp3 and the sums of levels 1 to 3 restart for the next level-3 group.
        gp3 = 0

        k0_st1 = 0 : k0_sa1 = ""
        k1_st1 = 0 : k1_sa1 = ""
        k2_st1 = 0 : k2_sa1 = ""
        k3_st1 = 0 : k3_sa1 = ""
        k4_st1 = 0 : k4_sa1 = ""
        k5_st1 = 0 : k5_sa1 = ""
        k6_st1 = 0 : k6_sa1 = ""
        k7_st1 = 0 : k7_sa1 = ""
        k8_st1 = 0 : k8_sa1 = ""
        k9_st1 = 0 : k9_sa1 = ""

        k0_st2 = 0 : k0_sa2 = ""
        k1_st2 = 0 : k1_sa2 = ""
        k2_st2 = 0 : k2_sa2 = ""
        k3_st2 = 0 : k3_sa2 = ""
        k4_st2 = 0 : k4_sa2 = ""
        k5_st2 = 0 : k5_sa2 = ""
        k6_st2 = 0 : k6_sa2 = ""
        k7_st2 = 0 : k7_sa2 = ""
        k8_st2 = 0 : k8_sa2 = ""
        k9_st2 = 0 : k9_sa2 = ""

        k0_st3 = 0 : k0_sa3 = ""
        k1_st3 = 0 : k1_sa3 = ""
        k2_st3 = 0 : k2_sa3 = ""
        k3_st3 = 0 : k3_sa3 = ""
        k4_st3 = 0 : k4_sa3 = ""
        k5_st3 = 0 : k5_sa3 = ""
        k6_st3 = 0 : k6_sa3 = ""
        k7_st3 = 0 : k7_sa3 = ""
        k8_st3 = 0 : k8_sa3 = ""
        k9_st3 = 0 : k9_sa3 = ""
    End Sub
    ''' <summary>
    ''' Opens a level-4 group from G_ST5 and G_ST4, clearing the sums of levels 1 to 4; level-5
    ''' state is left untouched.
    ''' </summary>
    Private Sub L_GR140()
        Dim ttxt As String = ""

        KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, "", "", "", "", "")

        L_OZEIN(G_DROZ, ttxt, G_DROZ)

        ' Kept for a later level-4 close, which needs both values.
        start_s4 = G_ST4
        start_t4 = ttxt

        k0_st1 = 0 : k0_sa1 = ""
        k1_st1 = 0 : k1_sa1 = ""
        k2_st1 = 0 : k2_sa1 = ""
        k3_st1 = 0 : k3_sa1 = ""
        k4_st1 = 0 : k4_sa1 = ""
        k5_st1 = 0 : k5_sa1 = ""
        k6_st1 = 0 : k6_sa1 = ""
        k7_st1 = 0 : k7_sa1 = ""
        k8_st1 = 0 : k8_sa1 = ""
        k9_st1 = 0 : k9_sa1 = ""

        k0_st2 = 0 : k0_sa2 = ""
        k1_st2 = 0 : k1_sa2 = ""
        k2_st2 = 0 : k2_sa2 = ""
        k3_st2 = 0 : k3_sa2 = ""
        k4_st2 = 0 : k4_sa2 = ""
        k5_st2 = 0 : k5_sa2 = ""
        k6_st2 = 0 : k6_sa2 = ""
        k7_st2 = 0 : k7_sa2 = ""
        k8_st2 = 0 : k8_sa2 = ""
        k9_st2 = 0 : k9_sa2 = ""

        k0_st3 = 0 : k0_sa3 = ""
        k1_st3 = 0 : k1_sa3 = ""
        k2_st3 = 0 : k2_sa3 = ""
        k3_st3 = 0 : k3_sa3 = ""
        k4_st3 = 0 : k4_sa3 = ""
        k5_st3 = 0 : k5_sa3 = ""
        k6_st3 = 0 : k6_sa3 = ""
        k7_st3 = 0 : k7_sa3 = ""
        k8_st3 = 0 : k8_sa3 = ""
        k9_st3 = 0 : k9_sa3 = ""

        k0_st4 = 0 : k0_sa4 = ""
        k1_st4 = 0 : k1_sa4 = ""
        k2_st4 = 0 : k2_sa4 = ""
        k3_st4 = 0 : k3_sa4 = ""
        k4_st4 = 0 : k4_sa4 = ""
        k5_st4 = 0 : k5_sa4 = ""
        k6_st4 = 0 : k6_sa4 = ""
        k7_st4 = 0 : k7_sa4 = ""
        k8_st4 = 0 : k8_sa4 = ""
        k9_st4 = 0 : k9_sa4 = ""

        ' Heading rows for every level share the "Ü" tag; the level shows only through the number
        ' in G_DROZ.
        TLTAB.Rows.Add("Ü", G_DROZ, "", "", ttxt)
        EKTAB.Rows.Add("Ü", G_DROZ, "", "", ttxt)

    End Sub

End Class
