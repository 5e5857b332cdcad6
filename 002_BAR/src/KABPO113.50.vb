' Brings the outline display of the form in line with the position held in the first row of
' dtKABPOS. L_OZANZ_UP first turns that row into a one-line caption, calling KAS113_LSHIFT to work
' out the outline number and level values in the shared G_ variables. Without tree mode (P_TREE
' off) it writes the row's values straight into the matching OZANZ grid row. In tree mode it
' either inserts a new row keyed by LEPO into the DS_OZANZ table for the number's depth, or, when
' nicht_da_oz is not set, replaces the text of the existing row. Paths that change DS_OZANZ and do
' not return early finish at the Anzeigen label, which rebinds OZANZ and, when PROJEKT_NR equals
' PROJEKT_REF, ROANZ.
Imports GL
Imports VB = Microsoft.VisualBasic
Partial Friend Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm
#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' Works in three stages: build the caption Blatt5, then either patch the flat grid or insert
    ''' or update a row in DS_OZANZ, then rebind at Anzeigen. Expects dtKABPOS to hold at least one
    ''' row and LEPO to hold the OZ key of that position. LEPO is compared with the OZ column of
    ''' DS_OZANZ rows and written into new rows, but it is never set in this method.
    ''' </summary>
    Private Sub L_OZANZ_UP()
        ' Blatt5 is the caption, Blatt4 the bracketed quantity part, Blatt3 the price, Blatt2 the
        ' text from L_LESE_PA and Blatt1 the total. All start as Nothing, and VB string comparison
        ' treats Nothing as equal to "", so the later = "" and <> "" tests still behave when a
        ' step was skipped.
        Dim Blatt5 As String = Nothing
        Dim Blatt4 As String = Nothing
        Dim Blatt3 As String = Nothing
        Dim Blatt2 As String = Nothing
        Dim Blatt1 As String = Nothing
        Try
            ' Any error here, for example when there is no active row, is ignored by the empty
            ' Catch, and the method carries on.
            OZANZ.ActiveRow.Selected = False
        Catch : End Try
        Try
            ' Expands every row only while the toolbar button is still unchecked, then marks it
            ' checked so later calls skip this block. The two image swaps, each with a 100 ms
            ' pause and a forced repaint, show back_16 briefly before up_16. Together they hold
            ' the UI thread for about 200 ms.
            If tsb_EXPAND.CheckState = Windows.Forms.CheckState.Unchecked Then
                OZANZ.Rows.ExpandAll(True)
                tsb_EXPAND.CheckState = Windows.Forms.CheckState.Checked
                System.Threading.Thread.Sleep(100)
                tsb_EXPAND.Image = My.Resources.back_16
                Me.Refresh()
                System.Threading.Thread.Sleep(100)
                tsb_EXPAND.Image = My.Resources.up_16
                Me.Refresh()
            End If
        Catch : End Try
        '' Nummern für Überschrift ermitteln
        Try
            ' KAS113_LSHIFT receives the OZ of row 0 along with all the G_ level and position
            ' variables. The rest of the method reads G_DROZ, G_OZST1 to G_OZST5, G_ST1 to G_ST5
            ' and G_POS right after this call, so it has to stay ahead of every use of them.
            Call KAS113.KAS113_LSHIFT(iBSStr(dtKABPOS.Rows(0)("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            ' Rows flagged KZ_STUFE get only the number and the text. Other rows also get
            ' bracketed quantity, position type and price parts. Line breaks in TEXT become spaces
            ' so the caption stays on one line.
            If iBSBool(dtKABPOS.Rows(0)("KZ_STUFE")) Then
                Blatt5 = G_DROZ & " " & iBSStr(dtKABPOS.Rows(0)("TEXT")).Trim.Replace(vbCrLf, " ")
            Else
                ' A zero quantity leaves the quantity part empty. Example: LV_MENGE 12.5 with DIM
                ' "m2" gives "[12.500 m2]". Digit grouping and the decimal mark follow the current
                ' culture.
                If iBSDec(dtKABPOS.Rows(0)("LV_MENGE")) = 0 Then
                    Blatt4 = ""
                Else
                    Blatt4 = "[" & iBSDec(dtKABPOS.Rows(0)("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS.Rows(0)("DIM")).Trim & "]"
                End If
                ' EP_ZIEL takes precedence over EP_KAL, and only when both are zero is the price
                ' part empty. Example: EP_ZIEL 0 and EP_KAL 40 give "[40.00 €]".
                If iBSDec(dtKABPOS.Rows(0)("EP_ZIEL")) <> 0 Then
                    Blatt3 = "[" & iBSDec(dtKABPOS.Rows(0)("EP_ZIEL")).ToString("###,###,##0.00") & " €]"
                ElseIf iBSDec(dtKABPOS.Rows(0)("EP_KAL")) <> 0 Then
                    Blatt3 = "[" & iBSDec(dtKABPOS.Rows(0)("EP_KAL")).ToString("###,###,##0.00") & " €]"
                Else
                    Blatt3 = ""
                End If
                ' L_LESE_PA runs only for a POSART other than "N" and other than 1; otherwise
                ' Blatt2 stays Nothing. Because And does not short-circuit, both tests are
                ' evaluated every time. A non-empty result is put in front of any quantity part,
                ' so it reads "[type][12.500 m2]", or "[type]" alone when the quantity is zero.
                If iBSStr(dtKABPOS.Rows(0)("POSART")).Trim <> "N" And iBSInt(dtKABPOS.Rows(0)("POSART")) <> 1 Then
                    Call L_LESE_PA(iBSStr(dtKABPOS.Rows(0)("POSART")).Trim, Blatt2)
                    If Blatt2 <> "" Then
                        If Blatt4 = "" Then
                            Blatt4 = "[" & Blatt2 & "]"
                        Else
                            Blatt4 = "[" & Blatt2 & "]" & Blatt4
                        End If
                    End If
                End If
                ' Joins the non-empty parts with " · " in a fixed order: number, quantity/type,
                ' price, text. Worked through: G_DROZ "1.10", Blatt4 "[12.500 m2]" and Blatt3
                ' "[40.00 €]" give "1.10 · [12.500 m2] · [40.00 €] · " followed by the text. An
                ' error anywhere in this block leaves Blatt5 as far as it got, possibly Nothing.
                If Blatt3 <> "" And Blatt4 <> "" Then
                    Blatt5 = G_DROZ & " · " & Blatt4 & " · " & Blatt3 & " · " & iBSStr(dtKABPOS.Rows(0)("TEXT")).Trim.Replace(vbCrLf, " ")
                ElseIf Blatt3 <> "" Then
                    Blatt5 = G_DROZ & " · " & Blatt3 & " · " & iBSStr(dtKABPOS.Rows(0)("TEXT")).Trim.Replace(vbCrLf, " ")
                ElseIf Blatt4 <> "" Then
                    Blatt5 = G_DROZ & " · " & Blatt4 & " · " & iBSStr(dtKABPOS.Rows(0)("TEXT")).Trim.Replace(vbCrLf, " ")
                Else
                    Blatt5 = G_DROZ & " · " & iBSStr(dtKABPOS.Rows(0)("TEXT")).Trim.Replace(vbCrLf, " ")
                End If
            End If
        Catch : End Try
        Try
            ' Without tree mode, the flat grid is patched in place and the method returns inside
            ' this block. Anzeigen is never reached on this path, so the grid is not rebound. Any
            ' exception in this branch also just leaves the method.
            If Not P_TREE Then
                ' Althergebrachte Methode
                If nicht_da_oz Then Call L_OZ_LIST()
                ' When nicht_da_oz is set, L_OZ_LIST runs before this loop. Only the first grid
                ' row whose DROZ equals G_DROZ is written. If no row matches, the grid stays
                ' unchanged and the method still returns.
                For mmm = 0 To OZANZ.Rows.Count - 1
                    If OZANZ.Rows(mmm).Cells("DROZ").Value = G_DROZ Then
                        ' The quantity keeps three decimals as in the caption, but without
                        ' brackets or DIM. DIM and the full TEXT, with its line breaks kept, go to
                        ' their own cells.
                        OZANZ.Rows(mmm).Cells("LVM_").Value = iBSDec(dtKABPOS.Rows(0)("LV_MENGE")).ToString("###,###,##0.000")
                        OZANZ.Rows(mmm).Cells("DIM_").Value = iBSStr(dtKABPOS.Rows(0)("DIM")).Trim
                        OZANZ.Rows(mmm).Cells("KURZ").Value = iBSStr(dtKABPOS.Rows(0)("TEXT")).Trim
                        OZANZ.Rows(mmm).Cells("PART").Value = Blatt2
                        ' Blatt3 is reused here for the bare price, without brackets or currency.
                        ' It follows the same EP_ZIEL-before-EP_KAL rule as the caption.
                        If iBSDec(dtKABPOS.Rows(0)("EP_ZIEL")) <> 0 Then
                            Blatt3 = iBSDec(dtKABPOS.Rows(0)("EP_ZIEL")).ToString("###,###,##0.00")
                        ElseIf iBSDec(dtKABPOS.Rows(0)("EP_KAL")) <> 0 Then
                            Blatt3 = iBSDec(dtKABPOS.Rows(0)("EP_KAL")).ToString("###,###,##0.00")
                        Else
                            Blatt3 = ""
                        End If
                        OZANZ.Rows(mmm).Cells("EP__").Value = Blatt3
                        ' The total is quantity times price and is only computed when L_LESE_PA
                        ' gave no text (Blatt2 empty or Nothing); otherwise GP__ is blank.
                        ' Example: 12.5 times "40.00" gives "500.00". The price passes through its
                        ' formatted string and iBSDec, so the total depends on iBSDec reading that
                        ' format back.
                        If Blatt2 = "" Then
                            Blatt1 = (iBSDec(dtKABPOS.Rows(0)("LV_MENGE")) * iBSDec(Blatt3)).ToString("###,###,##0.00")
                        Else
                            Blatt1 = ""
                        End If
                        OZANZ.Rows(mmm).Cells("GP__").Value = Blatt1
                        ' Leaves after the first match, so later rows with the same DROZ stay as
                        ' they were.
                        Exit Sub
                    End If
                Next mmm
                Exit Sub
            End If
        Catch
            Exit Sub
        End Try
        ' Jetzt Baum aufbauen
        If nicht_da_oz Then
            ' An empty G_POS writes only to table 0, and only when G_OZST1 > 0 and G_OZST2 to
            ' G_OZST5 are all 0. Every other empty-G_POS case goes to L_OZ_TREE instead.
            If G_POS = "" Then
                Try
                    ' An empty or missing table 0 ends the method without inserting anything or
                    ' rebinding.
                    If iBSInt(DS_OZANZ.Tables(0).Rows.Count) = 0 Then Exit Sub
                Catch ee As Exception
                    Exit Sub
                End Try
                ' positiv
                If G_OZST5 = 0 And G_OZST4 = 0 And G_OZST3 = 0 And G_OZST2 = 0 And G_OZST1 > 0 Then
                    ' Inserts before the first row whose OZ is greater than LEPO, which keeps
                    ' table 0 in ascending OZ order if it was sorted before. If the insert throws,
                    ' Continue For moves on and tries again before the next larger row.
                    For iii = 0 To DS_OZANZ.Tables(0).Rows.Count - 1
                        If DS_OZANZ.Tables(0).Rows(iii).Item("OZ") > LEPO Then
                            Try
                                Dim NZDR As DataRow
                                NZDR = DS_OZANZ.Tables(0).NewRow
                                NZDR.Item("S1") = G_ST1
                                NZDR.Item("TX") = Blatt5
                                ' LEPO becomes the OZ of the new row, so the TX update path below
                                ' can later find it by OZ = LEPO.
                                NZDR.Item("OZ") = LEPO
                                DS_OZANZ.Tables(0).Rows.InsertAt(NZDR, iii)
                            Catch
                                Continue For
                            End Try
                            GoTo Anzeigen
                        End If
                    Next iii
                    ' Reached when no row had a larger OZ, or every insert failed, so the new row
                    ' goes to the end. A failure here leaves the method without rebinding.
                    Try
                        Dim NZDR As DataRow
                        NZDR = DS_OZANZ.Tables(0).NewRow
                        NZDR.Item("S1") = G_ST1
                        NZDR.Item("TX") = Blatt5
                        NZDR.Item("OZ") = LEPO
                        DS_OZANZ.Tables(0).Rows.Add(NZDR)
                    Catch
                        Exit Sub
                    End Try
                    GoTo Anzeigen
                End If
                ' Covers an empty G_POS whose level counts are not a bare level 1, including all
                ' of them being 0. L_OZ_TREE handles that case, and this method returns without
                ' reaching Anzeigen.
                Call L_OZ_TREE()
                Exit Sub
            Else
                ' A non-empty G_POS picks the table by the deepest level set: G_OZST5 > 0 uses
                ' table 5, else G_OZST4 uses table 4, and so on down to table 1. New rows in table
                ' N get S1 to SN plus S0. Example: G_OZST5 = 0 and G_OZST4 = 2 selects table 4.
                ' Each branch inserts before the first larger OZ, or appends after its loop.
                If G_OZST5 > 0 Then
                    Dim SCH5 As String = ""
                    Dim SCH4 As String = ""
                    Dim SCH3 As String = ""
                    Dim SCH2 As String = ""
                    Dim SCH1 As String = ""
                    ' SCH1 to SCH5 hold the S values of the last row visited, in reverse order
                    ' (SCH1 = S5, SCH5 = S1), and only the append after the loop uses them. These
                    ' reads sit outside any Try, so an error while reading them ends the method
                    ' with that exception.
                    For iii = 0 To DS_OZANZ.Tables(5).Rows.Count - 1
                        SCH1 = DS_OZANZ.Tables(5).Rows(iii).Item("S5")
                        SCH2 = DS_OZANZ.Tables(5).Rows(iii).Item("S4")
                        SCH3 = DS_OZANZ.Tables(5).Rows(iii).Item("S3")
                        SCH4 = DS_OZANZ.Tables(5).Rows(iii).Item("S2")
                        SCH5 = DS_OZANZ.Tables(5).Rows(iii).Item("S1")
                        ' S0 takes G_POS, TX the caption Blatt5 and OZ the key LEPO. InsertAt at
                        ' iii places the new row directly before the larger one.
                        If DS_OZANZ.Tables(5).Rows(iii).Item("OZ") > LEPO Then
                            Try
                                Dim NZDR As DataRow
                                NZDR = DS_OZANZ.Tables(5).NewRow
                                ' When the first row already has a larger OZ, the values are
                                ' copied from that first row instead, so the new row goes to the
                                ' top of the table.
                                NZDR.Item("S5") = DS_OZANZ.Tables(5).Rows(Math.Max(iii - 1, 0)).Item("S5")
                                ' Copying S5 from the row before and then overwriting it when it
                                ' differs always leaves S5 equal to G_ST5. The same holds for S4
                                ' to S1 below. Only the row copied from decides whether the copy
                                ' throws.
                                If NZDR.Item("S5") <> G_ST5 Then NZDR.Item("S5") = G_ST5
                                NZDR.Item("S4") = DS_OZANZ.Tables(5).Rows(Math.Max(iii - 1, 0)).Item("S4")
                                If NZDR.Item("S4") <> G_ST4 Then NZDR.Item("S4") = G_ST4
                                NZDR.Item("S3") = DS_OZANZ.Tables(5).Rows(Math.Max(iii - 1, 0)).Item("S3")
                                If NZDR.Item("S3") <> G_ST3 Then NZDR.Item("S3") = G_ST3
                                NZDR.Item("S2") = DS_OZANZ.Tables(5).Rows(Math.Max(iii - 1, 0)).Item("S2")
                                If NZDR.Item("S2") <> G_ST2 Then NZDR.Item("S2") = G_ST2
                                NZDR.Item("S1") = DS_OZANZ.Tables(5).Rows(Math.Max(iii - 1, 0)).Item("S1")
                                If NZDR.Item("S1") <> G_ST1 Then NZDR.Item("S1") = G_ST1
                                NZDR.Item("S0") = G_POS
                                NZDR.Item("TX") = Blatt5
                                NZDR.Item("OZ") = LEPO
                                DS_OZANZ.Tables(5).Rows.InsertAt(NZDR, iii)
                            Catch
                                Continue For
                            End Try
                            GoTo Anzeigen
                        End If
                    Next iii
                    ' Appends when no row had a larger OZ. The values start from the last row's
                    ' SCH copies, which are "" for an empty table, and are then set to the G_ST
                    ' values as in the insert. Control then falls through to Anzeigen without a
                    ' GoTo.
                    Try
                        Dim NZDR As DataRow
                        NZDR = DS_OZANZ.Tables(5).NewRow
                        NZDR.Item("S5") = SCH1
                        If NZDR.Item("S5") <> G_ST5 Then NZDR.Item("S5") = G_ST5
                        NZDR.Item("S4") = SCH2
                        If NZDR.Item("S4") <> G_ST4 Then NZDR.Item("S4") = G_ST4
                        NZDR.Item("S3") = SCH3
                        If NZDR.Item("S3") <> G_ST3 Then NZDR.Item("S3") = G_ST3
                        NZDR.Item("S2") = SCH4
                        If NZDR.Item("S2") <> G_ST2 Then NZDR.Item("S2") = G_ST2
                        NZDR.Item("S1") = SCH5
                        If NZDR.Item("S1") <> G_ST1 Then NZDR.Item("S1") = G_ST1
                        NZDR.Item("S0") = G_POS
                        NZDR.Item("TX") = Blatt5
                        NZDR.Item("OZ") = LEPO
                        DS_OZANZ.Tables(5).Rows.Add(NZDR)
                    Catch
                        Exit Sub
                    End Try
                Else
                    ' Same steps for a level-4 number on table 4, with S4 to S1. The SCH names
                    ' again run opposite to the S columns (SCH2 = S4, SCH5 = S1).
                    If G_OZST4 > 0 Then
                        Dim SCH5 As String = ""
                        Dim SCH4 As String = ""
                        Dim SCH3 As String = ""
                        Dim SCH2 As String = ""
                        For iii = 0 To DS_OZANZ.Tables(4).Rows.Count - 1
                            SCH2 = DS_OZANZ.Tables(4).Rows(iii).Item("S4")
                            SCH3 = DS_OZANZ.Tables(4).Rows(iii).Item("S3")
                            SCH4 = DS_OZANZ.Tables(4).Rows(iii).Item("S2")
                            SCH5 = DS_OZANZ.Tables(4).Rows(iii).Item("S1")
                            If DS_OZANZ.Tables(4).Rows(iii).Item("OZ") > LEPO Then
                                Try
                                    Dim NZDR As DataRow
                                    NZDR = DS_OZANZ.Tables(4).NewRow
                                    NZDR.Item("S4") = DS_OZANZ.Tables(4).Rows(Math.Max(iii - 1, 0)).Item("S4")
                                    If NZDR.Item("S4") <> G_ST4 Then NZDR.Item("S4") = G_ST4
                                    NZDR.Item("S3") = DS_OZANZ.Tables(4).Rows(Math.Max(iii - 1, 0)).Item("S3")
                                    If NZDR.Item("S3") <> G_ST3 Then NZDR.Item("S3") = G_ST3
                                    NZDR.Item("S2") = DS_OZANZ.Tables(4).Rows(Math.Max(iii - 1, 0)).Item("S2")
                                    If NZDR.Item("S2") <> G_ST2 Then NZDR.Item("S2") = G_ST2
                                    NZDR.Item("S1") = DS_OZANZ.Tables(4).Rows(Math.Max(iii - 1, 0)).Item("S1")
                                    If NZDR.Item("S1") <> G_ST1 Then NZDR.Item("S1") = G_ST1
                                    NZDR.Item("S0") = G_POS
                                    NZDR.Item("TX") = Blatt5
                                    NZDR.Item("OZ") = LEPO
                                    DS_OZANZ.Tables(4).Rows.InsertAt(NZDR, iii)
                                Catch
                                    Continue For
                                End Try
                                GoTo Anzeigen
                            End If
                        Next iii
                        Try
                            Dim NZDR As DataRow
                            NZDR = DS_OZANZ.Tables(4).NewRow
                            NZDR.Item("S4") = SCH2
                            If NZDR.Item("S4") <> G_ST4 Then NZDR.Item("S4") = G_ST4
                            NZDR.Item("S3") = SCH3
                            If NZDR.Item("S3") <> G_ST3 Then NZDR.Item("S3") = G_ST3
                            NZDR.Item("S2") = SCH4
                            If NZDR.Item("S2") <> G_ST2 Then NZDR.Item("S2") = G_ST2
                            NZDR.Item("S1") = SCH5
                            If NZDR.Item("S1") <> G_ST1 Then NZDR.Item("S1") = G_ST1
                            NZDR.Item("S0") = G_POS
                            NZDR.Item("TX") = Blatt5
                            NZDR.Item("OZ") = LEPO
                            DS_OZANZ.Tables(4).Rows.Add(NZDR)
                        Catch
                            Exit Sub
                        End Try
                    Else
                        ' Level 3 on table 3, with S3 to S1 and the same insert-or-append steps.
                        If G_OZST3 > 0 Then
                            Dim SCH5 As String = ""
                            Dim SCH4 As String = ""
                            Dim SCH3 As String = ""
                            For iii = 0 To DS_OZANZ.Tables(3).Rows.Count - 1
                                SCH3 = DS_OZANZ.Tables(3).Rows(iii).Item("S3")
                                SCH4 = DS_OZANZ.Tables(3).Rows(iii).Item("S2")
                                SCH5 = DS_OZANZ.Tables(3).Rows(iii).Item("S1")
                                If DS_OZANZ.Tables(3).Rows(iii).Item("OZ") > LEPO Then
                                    Try
                                        Dim NZDR As DataRow
                                        NZDR = DS_OZANZ.Tables(3).NewRow
                                        NZDR.Item("S3") = DS_OZANZ.Tables(3).Rows(Math.Max(iii - 1, 0)).Item("S3")
                                        If NZDR.Item("S3") <> G_ST3 Then NZDR.Item("S3") = G_ST3
                                        NZDR.Item("S2") = DS_OZANZ.Tables(3).Rows(Math.Max(iii - 1, 0)).Item("S2")
                                        If NZDR.Item("S2") <> G_ST2 Then NZDR.Item("S2") = G_ST2
                                        NZDR.Item("S1") = DS_OZANZ.Tables(3).Rows(Math.Max(iii - 1, 0)).Item("S1")
                                        If NZDR.Item("S1") <> G_ST1 Then NZDR.Item("S1") = G_ST1
                                        NZDR.Item("S0") = G_POS
                                        NZDR.Item("TX") = Blatt5
                                        NZDR.Item("OZ") = LEPO
                                        DS_OZANZ.Tables(3).Rows.InsertAt(NZDR, iii)
                                    Catch
                                        Continue For
                                    End Try
                                    GoTo Anzeigen
                                End If
                            Next iii
                            Try
                                Dim NZDR As DataRow
                                NZDR = DS_OZANZ.Tables(3).NewRow
                                NZDR.Item("S3") = SCH3
                                If NZDR.Item("S3") <> G_ST3 Then NZDR.Item("S3") = G_ST3
                                NZDR.Item("S2") = SCH4
                                If NZDR.Item("S2") <> G_ST2 Then NZDR.Item("S2") = G_ST2
                                NZDR.Item("S1") = SCH5
                                If NZDR.Item("S1") <> G_ST1 Then NZDR.Item("S1") = G_ST1
                                NZDR.Item("S0") = G_POS
                                NZDR.Item("TX") = Blatt5
                                NZDR.Item("OZ") = LEPO
                                DS_OZANZ.Tables(3).Rows.Add(NZDR)
                            Catch
                                Exit Sub
                            End Try
                        Else
                            ' Level 2 on table 2, with S2 and S1 only.
                            If G_OZST2 > 0 Then
                                Dim SCH5 As String = ""
                                Dim SCH4 As String = ""
                                For iii = 0 To DS_OZANZ.Tables(2).Rows.Count - 1
                                    SCH4 = DS_OZANZ.Tables(2).Rows(iii).Item("S2")
                                    SCH5 = DS_OZANZ.Tables(2).Rows(iii).Item("S1")
                                    If DS_OZANZ.Tables(2).Rows(iii).Item("OZ") > LEPO Then
                                        Try
                                            Dim NZDR As DataRow
                                            NZDR = DS_OZANZ.Tables(2).NewRow
                                            NZDR.Item("S2") = DS_OZANZ.Tables(2).Rows(Math.Max(iii - 1, 0)).Item("S2")
                                            If NZDR.Item("S2") <> G_ST2 Then NZDR.Item("S2") = G_ST2
                                            NZDR.Item("S1") = DS_OZANZ.Tables(2).Rows(Math.Max(iii - 1, 0)).Item("S1")
                                            If NZDR.Item("S1") <> G_ST1 Then NZDR.Item("S1") = G_ST1
                                            NZDR.Item("S0") = G_POS
                                            NZDR.Item("TX") = Blatt5
                                            NZDR.Item("OZ") = LEPO
                                            DS_OZANZ.Tables(2).Rows.InsertAt(NZDR, iii)
                                        Catch
                                            Continue For
                                        End Try
                                        GoTo Anzeigen
                                    End If
                                Next iii
                                Try
                                    Dim NZDR As DataRow
                                    NZDR = DS_OZANZ.Tables(2).NewRow
                                    NZDR.Item("S2") = SCH4
                                    If NZDR.Item("S2") <> G_ST2 Then NZDR.Item("S2") = G_ST2
                                    NZDR.Item("S1") = SCH5
                                    If NZDR.Item("S1") <> G_ST1 Then NZDR.Item("S1") = G_ST1
                                    NZDR.Item("S0") = G_POS
                                    NZDR.Item("TX") = Blatt5
                                    NZDR.Item("OZ") = LEPO
                                    DS_OZANZ.Tables(2).Rows.Add(NZDR)
                                Catch
                                    Exit Sub
                                End Try
                            Else
                                ' Level 1 on table 1, with S1 only. When all five level counts are
                                ' 0, nothing is inserted, yet the method still reaches Anzeigen
                                ' and rebinds.
                                If G_OZST1 > 0 Then
                                    Dim SCH5 As String = ""
                                    For iii = 0 To DS_OZANZ.Tables(1).Rows.Count - 1
                                        SCH5 = DS_OZANZ.Tables(1).Rows(iii).Item("S1")
                                        If DS_OZANZ.Tables(1).Rows(iii).Item("OZ") > LEPO Then
                                            Try
                                                Dim NZDR As DataRow
                                                NZDR = DS_OZANZ.Tables(1).NewRow
                                                NZDR.Item("S1") = DS_OZANZ.Tables(1).Rows(Math.Max(iii - 1, 0)).Item("S1")
                                                If NZDR.Item("S1") <> G_ST1 Then NZDR.Item("S1") = G_ST1
                                                NZDR.Item("S0") = G_POS
                                                NZDR.Item("TX") = Blatt5
                                                NZDR.Item("OZ") = LEPO
                                                DS_OZANZ.Tables(1).Rows.InsertAt(NZDR, iii)
                                            Catch
                                                Continue For
                                            End Try
                                            GoTo Anzeigen
                                        End If
                                    Next iii
                                    Try
                                        Dim NZDR As DataRow
                                        NZDR = DS_OZANZ.Tables(1).NewRow
                                        NZDR.Item("S1") = SCH5
                                        If NZDR.Item("S1") <> G_ST1 Then NZDR.Item("S1") = G_ST1
                                        NZDR.Item("S0") = G_POS
                                        NZDR.Item("TX") = Blatt5
                                        NZDR.Item("OZ") = LEPO
                                        DS_OZANZ.Tables(1).Rows.Add(NZDR)
                                    Catch
                                        Exit Sub
                                    End Try
                                Else
                                    'negativ
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Else
            ' Textspalte aktualisieren
            Try
                ' Searches tables 0 up to the table of the deepest set level, in that order, and
                ' changes TX on the first row whose OZ equals LEPO. Exit Try ends the whole search
                ' there, so a key found in a lower-numbered table is never looked for in a higher
                ' one. If no row matches, nothing changes but the rebind still happens.
                If G_OZST5 > 0 Then
                    For iii = 0 To DS_OZANZ.Tables(0).Rows.Count - 1
                        If DS_OZANZ.Tables(0).Rows(iii).Item("OZ") = LEPO Then
                            DS_OZANZ.Tables(0).Rows(iii).Item("TX") = Blatt5
                            Exit Try
                        End If
                    Next iii
                    For iii = 0 To DS_OZANZ.Tables(1).Rows.Count - 1
                        If DS_OZANZ.Tables(1).Rows(iii).Item("OZ") = LEPO Then
                            DS_OZANZ.Tables(1).Rows(iii).Item("TX") = Blatt5
                            Exit Try
                        End If
                    Next iii
                    For iii = 0 To DS_OZANZ.Tables(2).Rows.Count - 1
                        If DS_OZANZ.Tables(2).Rows(iii).Item("OZ") = LEPO Then
                            DS_OZANZ.Tables(2).Rows(iii).Item("TX") = Blatt5
                            Exit Try
                        End If
                    Next iii
                    For iii = 0 To DS_OZANZ.Tables(3).Rows.Count - 1
                        If DS_OZANZ.Tables(3).Rows(iii).Item("OZ") = LEPO Then
                            DS_OZANZ.Tables(3).Rows(iii).Item("TX") = Blatt5
                            Exit Try
                        End If
                    Next iii
                    For iii = 0 To DS_OZANZ.Tables(4).Rows.Count - 1
                        If DS_OZANZ.Tables(4).Rows(iii).Item("OZ") = LEPO Then
                            DS_OZANZ.Tables(4).Rows(iii).Item("TX") = Blatt5
                            Exit Try
                        End If
                    Next iii
                    For iii = 0 To DS_OZANZ.Tables(5).Rows.Count - 1
                        If DS_OZANZ.Tables(5).Rows(iii).Item("OZ") = LEPO Then
                            DS_OZANZ.Tables(5).Rows(iii).Item("TX") = Blatt5
                            Exit Try
                        End If
                    Next iii
                Else
                    ' Level 4 searches tables 0 to 4, again stopping at the first match.
                    If G_OZST4 > 0 Then
                        For iii = 0 To DS_OZANZ.Tables(0).Rows.Count - 1
                            If DS_OZANZ.Tables(0).Rows(iii).Item("OZ") = LEPO Then
                                DS_OZANZ.Tables(0).Rows(iii).Item("TX") = Blatt5
                                Exit Try
                            End If
                        Next iii
                        For iii = 0 To DS_OZANZ.Tables(1).Rows.Count - 1
                            If DS_OZANZ.Tables(1).Rows(iii).Item("OZ") = LEPO Then
                                DS_OZANZ.Tables(1).Rows(iii).Item("TX") = Blatt5
                                Exit Try
                            End If
                        Next iii
                        For iii = 0 To DS_OZANZ.Tables(2).Rows.Count - 1
                            If DS_OZANZ.Tables(2).Rows(iii).Item("OZ") = LEPO Then
                                DS_OZANZ.Tables(2).Rows(iii).Item("TX") = Blatt5
                                Exit Try
                            End If
                        Next iii
                        For iii = 0 To DS_OZANZ.Tables(3).Rows.Count - 1
                            If DS_OZANZ.Tables(3).Rows(iii).Item("OZ") = LEPO Then
                                DS_OZANZ.Tables(3).Rows(iii).Item("TX") = Blatt5
                                Exit Try
                            End If
                        Next iii
                        For iii = 0 To DS_OZANZ.Tables(4).Rows.Count - 1
                            If DS_OZANZ.Tables(4).Rows(iii).Item("OZ") = LEPO Then
                                DS_OZANZ.Tables(4).Rows(iii).Item("TX") = Blatt5
                                Exit Try
                            End If
                        Next iii
                    Else
                        ' Level 3 searches tables 0 to 3.
                        If G_OZST3 > 0 Then
                            For iii = 0 To DS_OZANZ.Tables(0).Rows.Count - 1
                                If DS_OZANZ.Tables(0).Rows(iii).Item("OZ") = LEPO Then
                                    DS_OZANZ.Tables(0).Rows(iii).Item("TX") = Blatt5
                                    Exit Try
                                End If
                            Next iii
                            For iii = 0 To DS_OZANZ.Tables(1).Rows.Count - 1
                                If DS_OZANZ.Tables(1).Rows(iii).Item("OZ") = LEPO Then
                                    DS_OZANZ.Tables(1).Rows(iii).Item("TX") = Blatt5
                                    Exit Try
                                End If
                            Next iii
                            For iii = 0 To DS_OZANZ.Tables(2).Rows.Count - 1
                                If DS_OZANZ.Tables(2).Rows(iii).Item("OZ") = LEPO Then
                                    DS_OZANZ.Tables(2).Rows(iii).Item("TX") = Blatt5
                                    Exit Try
                                End If
                            Next iii
                            For iii = 0 To DS_OZANZ.Tables(3).Rows.Count - 1
                                If DS_OZANZ.Tables(3).Rows(iii).Item("OZ") = LEPO Then
                                    DS_OZANZ.Tables(3).Rows(iii).Item("TX") = Blatt5
                                    Exit Try
                                End If
                            Next iii

                        Else
                            ' Level 2 searches tables 0 to 2.
                            If G_OZST2 > 0 Then
                                For iii = 0 To DS_OZANZ.Tables(0).Rows.Count - 1
                                    If DS_OZANZ.Tables(0).Rows(iii).Item("OZ") = LEPO Then
                                        DS_OZANZ.Tables(0).Rows(iii).Item("TX") = Blatt5
                                        Exit Try
                                    End If
                                Next iii
                                For iii = 0 To DS_OZANZ.Tables(1).Rows.Count - 1
                                    If DS_OZANZ.Tables(1).Rows(iii).Item("OZ") = LEPO Then
                                        DS_OZANZ.Tables(1).Rows(iii).Item("TX") = Blatt5
                                        Exit Try
                                    End If
                                Next iii
                                For iii = 0 To DS_OZANZ.Tables(2).Rows.Count - 1
                                    If DS_OZANZ.Tables(2).Rows(iii).Item("OZ") = LEPO Then
                                        DS_OZANZ.Tables(2).Rows(iii).Item("TX") = Blatt5
                                        Exit Try
                                    End If
                                Next iii

                            Else
                                ' Level 1 searches tables 0 and 1.
                                If G_OZST1 > 0 Then
                                    For iii = 0 To DS_OZANZ.Tables(0).Rows.Count - 1
                                        If DS_OZANZ.Tables(0).Rows(iii).Item("OZ") = LEPO Then
                                            DS_OZANZ.Tables(0).Rows(iii).Item("TX") = Blatt5
                                            Exit Try
                                        End If
                                    Next iii
                                    For iii = 0 To DS_OZANZ.Tables(1).Rows.Count - 1
                                        If DS_OZANZ.Tables(1).Rows(iii).Item("OZ") = LEPO Then
                                            DS_OZANZ.Tables(1).Rows(iii).Item("TX") = Blatt5
                                            Exit Try
                                        End If
                                    Next iii

                                Else
                                    ' With no level set there is nothing to search, so the method
                                    ' returns without rebinding.
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                ' An error in the search shows a dialog built from ASKText: T0 holds the message,
                ' B0 the single OK button, BI the value "F", and the other slots are blank.
                ' ASKText is cleared before the keys are added. After the dialog, the exception
                ' and a new stack trace go to GL.Fehlermeldung, and the method carries on to
                ' Anzeigen.
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Aktualisieren der Baumstruktur!?")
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
                Call ASK()
                Dim Meldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            End Try
        End If
' Every path that changed DS_OZANZ without returning ends here. Setting DataSource again makes
' OZANZ show the new or changed row. ROANZ gets the same DataSet only when PROJEKT_NR equals
' PROJEKT_REF.
Anzeigen:
        OZANZ.DataSource = DS_OZANZ
        If PROJEKT_NR = PROJEKT_REF Then
            ROANZ.DataSource = DS_OZANZ
        End If
    End Sub
#End Region
End Class
