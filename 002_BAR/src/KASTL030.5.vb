' Fills the EKANZ grid with the entries of one catalog item: the KASEKT rows for firm, catalog and
' number, ordered by EKT. It computes a unit price and hours for each entry, adds them up, and
' shows the scaled totals in A_KOS and A_STD. L_ANZ_EKT first calls L_EKINI, which binds a fresh
' table of 99 blank rows and builds the "art" and "ka_" value lists. Entries with no master
' reference are priced here from their cost type. Other entries are passed, with their row index,
' to L_ANZ_KASMAT, L_ANZ_KASLON or L_ANZ_KASGER, chosen by AusTabelle. The methods share
' DollarStatus, the running sums and ekt_i.
Option Explicit On
Imports CYLARIA.ENTW.iBS
Imports tellerio.LiCo
Imports GL
Imports Infragistics.Win

Partial Class KASTL030
    Inherits iBSForm


    Private Sub L_ANZ_EKT()

        ' The sums are reset on every call because tlsum_h and tlsum_e are fields that only ever
        ' grow inside the loop.
        tlsum_h = 0
        tlsum_e = 0
        tlerg_h = 0
        tlerg_e = 0
        A_KOS.Text = ""
        A_STD.Text = ""

        ' Rebuilding the grid before the query means that an empty result or an early error leaves
        ' a blank grid and blank totals, not the previous item.
        L_EKINI()

        Dim cmd As New Odbc.OdbcCommand
        Try

            Dim Art As String
            Dim Stamm As String
            Dim ART_TEXT As String

            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KASEKT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ? ORDER BY EKT"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.TL_FIRMA
            cmd.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KAT.Value
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value
            cmd.CommandType = CommandType.Text
            daKASEKT.SelectCommand = cmd
            dtKASEKT = New DataTable
            daKASEKT.Fill(dtKASEKT)

            ' With no entries the method returns before the totals block, so A_KOS and A_STD keep
            ' the empty text set above; the Finally still disposes cmd.
            If dtKASEKT.Rows.Count = 0 Then
                Exit Sub
            End If

            ' ekt_i is the next grid row for an entry priced in this method, and it advances only
            ' when such a row is written.
            ekt_i = 0

            For r As Integer = 0 To dtKASEKT.Rows.Count - 1

                Art = iBSStr(dtKASEKT.Rows(r)("ART")).Trim
                Stamm = iBSStr(dtKASEKT.Rows(r)("STAMM")).Trim

                ' MAR is true for any nonzero KOF, and it is written to grid row r, the same index
                ' as the query row.
                If iBSDec(dtKASEKT.Rows(r)("KOF")) = 0 Then
                    EKANZ.Rows(r).Cells("MAR").Value = False
                Else
                    EKANZ.Rows(r).Cells("MAR").Value = True
                End If

                Dim _datenblatt As Boolean = True

                ' An entry counts as a master entry only if STAMM is not empty and does not start
                ' with "#". Otherwise it is priced from its cost type KA.
                If Stamm = "" Then
                    _datenblatt = False
                Else
                    ' Substring(0, 1) cannot fail here because the empty case was handled just
                    ' above.
                    If Stamm.Substring(0, 1) = "#" Then
                        _datenblatt = False
                    End If
                End If

                If _datenblatt = False Then
                    Dim kostenart As String = iBSStr(dtKASEKT.Rows(r)("KA")).Trim
                    L_LESE_KASKOA(kostenart)
                    ' A negative DollarStatus after the lookup means the cost type was not found.
                    ' The message is shown through ASK, DollarStatus is reset, and Exit For stops
                    ' all later entries. Totals are still computed from the rows summed so far.
                    If DollarStatus < 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Kostenart '" & kostenart & "' ist nicht vorhanden!")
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
                        Exit For
                    End If
                    ' Only the first row of dtKASKOA is read, so the lookup is expected to return
                    ' the matching cost type as row 0.
                    ART_TEXT = iBSStr(dtKASKOA.Rows(0)("ART")).Trim
                    Dim KOF As Decimal = iBSDec(dtKASEKT.Rows(r)("KOF"))
                    Dim KO_MIT_STD As String = "T"
                    ' When the cost type has MIT_FAK or MIT_LEI switched off, FAK or LEI is forced
                    ' to 1 and drops out of the formulas below.
                    If Not iBSBool(dtKASKOA.Rows(0)("MIT_FAK")) Then
                        KO_MIT_STD = "F"
                    End If
                    Dim KO_MIT_RAF As String = "T"
                    If Not iBSBool(dtKASKOA.Rows(0)("MIT_LEI")) Then
                        KO_MIT_RAF = "F"
                    End If
                    Dim FAK As Decimal = iBSDec(dtKASEKT.Rows(r)("FAK"))
                    If KO_MIT_STD = "F" Then
                        FAK = 1
                    End If
                    Dim LEI As Decimal = iBSDec(dtKASEKT.Rows(r)("LEI"))
                    If KO_MIT_RAF = "F" Then
                        LEI = 1
                    End If
                    Dim ML As Decimal = iBSDec(dtKASKOA.Rows(0)("ML"))
                    Dim ZFAK As Decimal = iBSDec(dtKASKOA.Rows(0)("ZFAK"))
                    Dim BFAK As Decimal = iBSDec(dtKASKOA.Rows(0)("BFAK"))
                    ' _bfaT is rounded to cents before use, for example ML 50 and BFAK 1.2 give
                    ' 60.00.
                    Dim _bfaT As Decimal = ML * BFAK
                    _bfaT = Math.Round(_bfaT, 2, MidpointRounding.AwayFromZero)
                    Dim STD As Decimal = iBSDec(dtKASEKT.Rows(r)("STD"))
                    Dim KOS As Decimal = iBSDec(dtKASEKT.Rows(r)("KOS"))
                    Dim _ep As Decimal
                    ' A zero LEI is replaced by 1 so that the divisions by LEI below cannot divide
                    ' by zero.
                    If LEI = 0 Then
                        LEI = 1
                    End If

                    ' Any exception while writing a row is swallowed, and ekt_i is not advanced,
                    ' so the next priced entry reuses that grid row.
                    Try

                        ' SOLL KA ------------------------------------------------------------
                        If ART_TEXT = "S" Then
                            ' EIN shows the raw STD before the factors are applied. For example,
                            ' _bfaT 60.00, STD 2, FAK 1, KOF 1 and LEI 4 give EP_ 30.00 and STD
                            ' 0.5000.
                            EKANZ.Rows(ekt_i).Cells("EIN").Value = STD.ToString("###,###,##0.0000")
                            _ep = _bfaT * STD * FAK * KOF
                            _ep = _ep / LEI
                            _ep = Math.Round(_ep, 2, MidpointRounding.AwayFromZero)
                            tlsum_e = tlsum_e + _ep
                            ' Hours use the same factors as the price but are rounded to 4 places,
                            ' and they are summed only for type "S".
                            STD = STD * FAK * KOF
                            STD = STD / LEI
                            STD = Math.Round(STD, 4, MidpointRounding.AwayFromZero)
                            tlsum_h = tlsum_h + STD
                            EKANZ.Rows(ekt_i).Cells("STD").Value = STD
                            EKANZ.Rows(ekt_i).Cells("EP_").Value = _ep
                            EKANZ.Rows(ekt_i).Cells("BFA").Value = _bfaT.ToString("##0.00") & " €"
                            'IST KA ------------------------------------------------------------
                        Else
                            ' Any type other than "S" prices the amount KOS directly with BFAK.
                            ' For example, KOS 200, BFAK 1.1, FAK 2, KOF 1 and LEI 1 give 440.00,
                            ' with hours fixed at 0.
                            EKANZ.Rows(ekt_i).Cells("EIN").Value = KOS.ToString("###,###,##0.00")
                            _ep = KOS * BFAK * FAK * KOF
                            _ep = _ep / LEI
                            _ep = Math.Round(_ep, 2, MidpointRounding.AwayFromZero)
                            tlsum_e = tlsum_e + _ep
                            EKANZ.Rows(ekt_i).Cells("STD").Value = 0
                            EKANZ.Rows(ekt_i).Cells("EP_").Value = _ep
                            EKANZ.Rows(ekt_i).Cells("BFA").Value = BFAK.ToString("#0.000000")
                        End If
                        EKANZ.Rows(ekt_i).Cells("ART").Value = Art
                        EKANZ.Rows(ekt_i).Cells("SNR").Value = iBSStr(dtKASEKT.Rows(r)("STAMM")).Trim
                        EKANZ.Rows(ekt_i).Cells("KAT").Value = iBSStr(dtKASEKT.Rows(r)("KATALOG")).Trim
                        EKANZ.Rows(ekt_i).Cells("BEZ").Value = iBSStr(dtKASEKT.Rows(r)("BEZ")).Trim
                        EKANZ.Rows(ekt_i).Cells("ME_").Value = iBSStr(dtKASEKT.Rows(r)("ME")).Trim
                        EKANZ.Rows(ekt_i).Cells("KA_").Value = iBSStr(dtKASEKT.Rows(r)("KA")).Trim
                        EKANZ.Rows(ekt_i).Cells("KOF").Value = KOF.ToString("#0.0000")
                        ' A KOF of 1 or 0 is shown as blank, so only real multipliers appear.
                        If KOF = 1 Or KOF = 0 Then
                            EKANZ.Rows(ekt_i).Cells("KOF").Value = ""
                        End If
                        EKANZ.Rows(ekt_i).Cells("RAF").Value = iBSStr(dtKASEKT.Rows(r)("RAF")).Trim
                        ' FAK and LEI show the stored values, not the ones forced to 1 for the
                        ' calculation.
                        EKANZ.Rows(ekt_i).Cells("FAK").Value = iBSDec(dtKASEKT.Rows(r)("FAK"))
                        EKANZ.Rows(ekt_i).Cells("RAL").Value = iBSStr(dtKASEKT.Rows(r)("RAL")).Trim
                        EKANZ.Rows(ekt_i).Cells("LEI").Value = iBSDec(dtKASEKT.Rows(r)("LEI"))

                        ekt_i = ekt_i + 1

                    Catch ex As Exception
                    End Try

                Else
                    ' The entry type decides the lookup. AusTabelle "M" goes to material, "L" to
                    ' wage group, and anything else to equipment, each with the query row index r.
                    L_LESE_KASSDA(Art)
                    If DollarStatus = 0 Then
                        If AusTabelle = "M" Then
                            L_ANZ_KASMAT(Stamm, r)
                            ' In print mode a missing master record is logged to dtPROTO,
                            ' AnzahlHinweise is counted and DollarStatus is reset. Outside print
                            ' mode DollarStatus stays as the called method left it.
                            If DollarStatus = -1 And DruckenAktiv = True Then
                                DollarStatus = 0
                                drPROTO = dtPROTO.NewRow
                                drPROTO.Item("TEXT") = "Stamm-TL.: '" & H_NUMMER.Value & "' Das Material '" & Stamm & "' ist nicht vorhanden!"
                                dtPROTO.Rows.Add(drPROTO)
                                AnzahlHinweise = AnzahlHinweise + 1
                            End If
                        ElseIf AusTabelle = "L" Then
                            L_ANZ_KASLON(Stamm, r)
                            If DollarStatus = -1 And DruckenAktiv = True Then
                                DollarStatus = 0
                                drPROTO = dtPROTO.NewRow
                                drPROTO.Item("TEXT") = "Stamm-TL.: '" & H_NUMMER.Value & "' Die Lohngruppe '" & Stamm & "' ist nicht vorhanden!"
                                dtPROTO.Rows.Add(drPROTO)
                                AnzahlHinweise = AnzahlHinweise + 1
                            End If
                        Else
                            L_ANZ_KASGER(Stamm, r)
                            If DollarStatus = -1 And DruckenAktiv = True Then
                                DollarStatus = 0
                                drPROTO = dtPROTO.NewRow
                                drPROTO.Item("TEXT") = "Stamm-TL.: '" & H_NUMMER.Value & "' Das Gerät '" & Stamm & "' ist nicht vorhanden!"
                                dtPROTO.Rows.Add(drPROTO)
                                AnzahlHinweise = AnzahlHinweise + 1
                            End If
                        End If
                    End If
                End If

            Next

        Catch ex As Exception
            ' Errors are reported through GL.Fehlermeldung, and the method leaves before the
            ' totals, so A_KOS and A_STD stay blank.
            Dim st As New StackTrace()
            Dim f As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            cmd.Dispose()
        End Try

        ' The sums are scaled by tlfak/tllei. Both zero means factor 1, tllei zero means tlfak
        ' alone, and any other case means tlfak/tllei. For example, tlsum_e 100, tlfak 3 and tllei
        ' 2 give 150.00, while tlfak 0 with a nonzero tllei gives 0.
        If tlfak = 0 And tllei = 0 Then
            tlerg_e = tlsum_e * 1
            tlerg_e = Math.Round(tlerg_e, 2, MidpointRounding.AwayFromZero)
            tlerg_h = tlsum_h * 1
            tlerg_h = Math.Round(tlerg_h, 4, MidpointRounding.AwayFromZero)
        ElseIf tllei = 0 Then
            tlerg_e = tlsum_e * tlfak
            tlerg_e = Math.Round(tlerg_e, 2, MidpointRounding.AwayFromZero)
            tlerg_h = tlsum_h * tlfak
            tlerg_h = Math.Round(tlerg_h, 4, MidpointRounding.AwayFromZero)
        Else
            tlerg_e = tlsum_e * tlfak / tllei
            tlerg_e = Math.Round(tlerg_e, 2, MidpointRounding.AwayFromZero)
            tlerg_h = tlsum_h * tlfak / tllei
            tlerg_h = Math.Round(tlerg_h, 4, MidpointRounding.AwayFromZero)
        End If
        'GESAMT-KOSTEN ANZEIGE
        A_KOS.Text = "€ " & tlerg_e.ToString("###,###,##0.00")
        A_STD.Text = tlerg_h.ToString("###,###,##0.0000") & " h"

        ' Blanking checks the unscaled sums, so a zero result from tlfak 0 still prints "€
        ' 0,00"-style text when tlsum_e is nonzero.
        If tlsum_h = 0 Then
            A_STD.Text = ""
        End If

        If tlsum_e = 0 Then
            A_KOS.Text = ""
        End If
        ' Rows with neither a description nor a cost type are the unused padding rows and are
        ' skipped. Others are marked pink for a zero price and red for a negative price.
        For x As Integer = 0 To EKANZ.Rows.Count - 1
            If iBSStr(EKANZ.Rows(x).Cells("BEZ").Value).Trim = "" And iBSStr(EKANZ.Rows(x).Cells("KA_").Value).Trim = "" Then
                Continue For
            End If
            If iBSDec(EKANZ.Rows(x).Cells("EP_").Value) = 0 Then
                EKANZ.Rows(x).Cells("BEZ").Appearance.BackColor = Color.Pink
                EKANZ.Rows(x).Cells("KOF").Appearance.BackColor = Color.Pink
                EKANZ.Rows(x).Cells("EP_").Appearance.BackColor = Color.Pink
            ElseIf iBSDec(EKANZ.Rows(x).Cells("EP_").Value) < 0 Then
                EKANZ.Rows(x).Cells("BEZ").Appearance.BackColor = Color.Red
                EKANZ.Rows(x).Cells("KOF").Appearance.BackColor = Color.Red
                EKANZ.Rows(x).Cells("EP_").Appearance.BackColor = Color.Red
            End If

        Next

    End Sub

    ''' <summary>
    ''' Replaces the grid's data with 99 blank rows and rebuilds the "art" and "ka_" value lists
    ''' from dtKASSDA_EKT and dtKASKOA_EKT, which must already be loaded. StartMerker is True while
    ''' this runs. If an error occurs it stays True, because the Catch exits before it is reset.
    ''' </summary>
    Private Sub L_EKINI()

        StartMerker = True
        ' The value lists are cleared first because ValueLists.Add with a key that already exists
        ' would clash on a repeated call.
        EKANZ.DisplayLayout.ValueLists.Clear()
        Dim dtEKT As New DataTable
        dtEKT.Columns.Add("ART", GetType(System.String))
        dtEKT.Columns.Add("SNR", GetType(System.String))
        dtEKT.Columns.Add("KAT", GetType(System.String))
        dtEKT.Columns.Add("BEZ", GetType(System.String))
        dtEKT.Columns.Add("ME_", GetType(System.String))
        dtEKT.Columns.Add("KA_", GetType(System.String))
        dtEKT.Columns.Add("EIN", GetType(System.String))
        dtEKT.Columns.Add("KOF", GetType(System.String))
        dtEKT.Columns.Add("RAF", GetType(System.String))
        dtEKT.Columns.Add("RAL", GetType(System.String))
        dtEKT.Columns.Add("BFA", GetType(System.String))
        dtEKT.Columns.Add("STD", GetType(System.Decimal))
        dtEKT.Columns.Add("EP_", GetType(System.Decimal))
        dtEKT.Columns.Add("FAK", GetType(System.Decimal))
        dtEKT.Columns.Add("LEI", GetType(System.Decimal))
        dtEKT.Columns.Add("MAR", GetType(System.Boolean))

        Try

            Dim NEWROW As DataRow
            Dim I As Integer = 1

            Do
                NEWROW = dtEKT.NewRow
                NEWROW.Item("ART") = ""
                NEWROW.Item("SNR") = ""
                NEWROW.Item("KAT") = ""
                NEWROW.Item("BEZ") = ""
                NEWROW.Item("ME_") = ""
                NEWROW.Item("KA_") = ""
                NEWROW.Item("EIN") = ""
                NEWROW.Item("KOF") = ""
                NEWROW.Item("RAF") = ""
                NEWROW.Item("RAL") = ""
                NEWROW.Item("BFA") = ""
                NEWROW.Item("STD") = 0
                NEWROW.Item("EP_") = 0
                ' The defaults FAK 1, LEI 1 and MAR True make an untouched row neutral in any
                ' factor calculation.
                NEWROW.Item("FAK") = 1
                NEWROW.Item("LEI") = 1
                NEWROW.Item("MAR") = True
                dtEKT.Rows.Add(NEWROW)
                I = I + 1
            Loop Until I = 100
            ' art_g, art_m and art_l receive the first entry-type number found for tables "G", "M"
            ' and "L". For "M", a number that is literally "M" overrides the first one found.
            art_g = ""
            art_m = ""
            art_l = ""
            'VALUELIST FÜR ART -------------------------------------------------------------
            EKANZ.DisplayLayout.ValueLists.Add("art")
            Dim VLI As New ValueListItem
            For i1 As Integer = 0 To dtKASSDA_EKT.Rows.Count - 1
                With EKANZ.DisplayLayout.ValueLists("art").ValueListItems
                    Dim _n As String = iBSStr(dtKASSDA_EKT.Rows(i1)("NUMMER")).Trim
                    Dim _b As String = iBSStr(dtKASSDA_EKT.Rows(i1)("BEZ")).Trim
                    ' Each list item stores the number as its data value and shows
                    ' "number-description" as its text.
                    .Add(_n, _n & "-" & _b)
                    If iBSStr(dtKASSDA_EKT.Rows(i1)("TABELLE")).Trim = "G" Then
                        If art_g = "" Then art_g = _n
                    ElseIf iBSStr(dtKASSDA_EKT.Rows(i1)("TABELLE")).Trim = "M" Then
                        If art_m = "" Then art_m = _n
                        If _n = "M" Then art_m = _n
                    ElseIf iBSStr(dtKASSDA_EKT.Rows(i1)("TABELLE")).Trim = "L" Then
                        If art_l = "" Then art_l = _n
                    End If
                End With
            Next

            'VALUELIST FÜR KOSTENARTEN ------------------------------------------------------
            EKANZ.DisplayLayout.ValueLists.Add("ka_")
            Dim VLIka As New ValueListItem
            For i2 As Integer = 0 To dtKASKOA_EKT.Rows.Count - 1
                With EKANZ.DisplayLayout.ValueLists("ka_").ValueListItems
                    ' The cost-type list follows the same pattern, using KBEZ as the description.
                    .Add(iBSStr(dtKASKOA_EKT.Rows(i2)("NUMMER")).Trim, iBSStr(dtKASKOA_EKT.Rows(i2)("NUMMER")).Trim & "-" & iBSStr(dtKASKOA_EKT.Rows(i2)("KBEZ")).Trim)
                End With
            Next

            ' The table is bound only after both value lists exist, so the grid can find them when
            ' it shows the new rows.
            EKANZ.DataSource = dtEKT

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try
        StartMerker = False
    End Sub

End Class
