Imports System.Data.Odbc
Imports GL
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinGrid
Partial Public Class KABUR255
    Inherits iBSForm


    Private Sub L_ANZ(ByRef _povon As String, ByRef _pobis As String)
        Dim ep_flg As Boolean = False

        ' An empty lower OZ bound is replaced by this fixed padded key before any query uses it.
        ' ByRef passes the change back to the caller. _pobis gets no default.
        If _povon = "" Then _povon = "   :   :   :   :   :        :ZZZ"

        ' Grand totals restart on every run. The level sums k*_st1..5 are only added to in this
        ' method.
        k0_ges = 0
        k0_gea = ""
        k1_ges = 0
        k1_gea = ""
        k2_ges = 0
        k2_gea = ""
        k3_ges = 0
        k3_gea = ""
        k4_ges = 0
        k4_gea = ""
        k5_ges = 0
        k5_gea = ""
        k6_ges = 0
        k6_gea = ""
        k7_ges = 0
        k7_gea = ""
        k8_ges = 0
        k8_gea = ""
        k9_ges = 0
        k9_gea = ""


        ' The grid is detached before the tables are rebuilt under it.
        DRANZ.Hide()
        DRANZ.DataSource = Nothing
        Cursor.Current = Cursors.WaitCursor

        ' Column order matters: every Rows.Add below passes its values by position.
        TLTAB.TableName = "TLTAB"
        TLTAB.Clear()
        TLTAB.Columns.Clear()
        TLTAB.Columns.Add("TYP", GetType(String))
        TLTAB.Columns.Add("DOZ", GetType(String))
        TLTAB.Columns.Add("LVM", GetType(String))
        TLTAB.Columns.Add("DIM", GetType(String))
        TLTAB.Columns.Add("BEZ", GetType(String))
        TLTAB.Columns.Add("STD", GetType(String))
        TLTAB.Columns.Add("KA1", GetType(String))
        TLTAB.Columns.Add("KA2", GetType(String))
        TLTAB.Columns.Add("KA3", GetType(String))
        TLTAB.Columns.Add("KA4", GetType(String))
        TLTAB.Columns.Add("KA5", GetType(String))
        TLTAB.Columns.Add("KA6", GetType(String))
        TLTAB.Columns.Add("KA7", GetType(String))
        TLTAB.Columns.Add("KA8", GetType(String))
        TLTAB.Columns.Add("KA9", GetType(String))
        TLTAB.Columns.Add("RAF", GetType(String))
        TLTAB.Columns.Add("RAL", GetType(String))
        TLTAB.Columns.Add("EP_", GetType(String))
        TLTAB.Columns.Add("GP_", GetType(String))
        TLTAB.Columns.Add("KOM", GetType(String))
        TLTAB.Columns.Add("EPZ", GetType(String))
        TLTAB.Columns.Add("GPZ", GetType(String))

        EKTAB.TableName = "EKTAB"
        EKTAB.Clear()
        EKTAB.Columns.Clear()
        EKTAB.Columns.Add("TYP", GetType(String))
        EKTAB.Columns.Add("DOZ", GetType(String))
        EKTAB.Columns.Add("LVM", GetType(String))
        EKTAB.Columns.Add("DIM", GetType(String))
        EKTAB.Columns.Add("BEZ", GetType(String))
        EKTAB.Columns.Add("KA_", GetType(String))
        EKTAB.Columns.Add("EIN", GetType(String))
        EKTAB.Columns.Add("RAF", GetType(String))
        EKTAB.Columns.Add("RAL", GetType(String))
        EKTAB.Columns.Add("STD", GetType(String))
        EKTAB.Columns.Add("KOS", GetType(String))
        EKTAB.Columns.Add("ZFA", GetType(String))
        EKTAB.Columns.Add("EP_", GetType(String))
        EKTAB.Columns.Add("GP_", GetType(String))
        EKTAB.Columns.Add("KOM", GetType(String))


        Dim hdBEZ As String = ""

        Dim GLTAB_COUNT As Integer = 0

        ' Each factor is read only when the lookup leaves DollarStatus 0. Otherwise mlb and
        ' bf2..bf9 keep whatever value they held before.
        KAS210_LEKA("A", "1", GLTAB_COUNT)
        If DollarStatus = 0 Then ' 07.03.2012
            ' The wage factor is BFAK × ML, rounded half away from zero to 2 decimals. Example:
            ' 1.15 × 38.50 = 44.275, shown as "44.28 €".
            mlb = Math.Round(iBSDec(dtKABKOA_ALLE.Rows(GLTAB_COUNT)("BFAK")) * iBSDec(dtKABKOA_ALLE.Rows(GLTAB_COUNT)("ML")), 2, MidpointRounding.AwayFromZero).ToString("##0.00") & " €"
        End If
        KAS210_LEKA("A", "2", GLTAB_COUNT)
        If DollarStatus = 0 Then ' 07.03.2012
            ' Factors are shown with six decimals. Example: 1.1 becomes "1.100000".
            bf2 = iBSDec(dtKABKOA_ALLE.Rows(GLTAB_COUNT)("BFAK")).ToString("#0.000000")
        End If
        KAS210_LEKA("A", "3", GLTAB_COUNT)
        If DollarStatus = 0 Then ' 07.03.2012
            bf3 = iBSDec(dtKABKOA_ALLE.Rows(GLTAB_COUNT)("BFAK")).ToString("#0.000000")
        End If
        KAS210_LEKA("A", "4", GLTAB_COUNT)
        If DollarStatus = 0 Then ' 07.03.2012
            bf4 = iBSDec(dtKABKOA_ALLE.Rows(GLTAB_COUNT)("BFAK")).ToString("#0.000000")
        End If
        KAS210_LEKA("A", "5", GLTAB_COUNT)
        If DollarStatus = 0 Then ' 07.03.2012
            bf5 = iBSDec(dtKABKOA_ALLE.Rows(GLTAB_COUNT)("BFAK")).ToString("#0.000000")
        End If
        KAS210_LEKA("A", "6", GLTAB_COUNT)
        If DollarStatus = 0 Then ' 07.03.2012
            bf6 = iBSDec(dtKABKOA_ALLE.Rows(GLTAB_COUNT)("BFAK")).ToString("#0.000000")
        End If
        KAS210_LEKA("A", "7", GLTAB_COUNT)
        If DollarStatus = 0 Then ' 07.03.2012
            bf7 = iBSDec(dtKABKOA_ALLE.Rows(GLTAB_COUNT)("BFAK")).ToString("#0.000000")
        End If
        KAS210_LEKA("A", "8", GLTAB_COUNT)
        If DollarStatus = 0 Then ' 07.03.2012
            bf8 = iBSDec(dtKABKOA_ALLE.Rows(GLTAB_COUNT)("BFAK")).ToString("#0.000000")
        End If
        KAS210_LEKA("A", "9", GLTAB_COUNT)
        If DollarStatus = 0 Then ' 07.03.2012
            bf9 = iBSDec(dtKABKOA_ALLE.Rows(GLTAB_COUNT)("BFAK")).ToString("#0.000000")
        End If

        Dim hd1 As String = A_PROJEKT.Value
        Dim hd2 As String = "[" & Date.Today & "]  [" & BENUTZER & "]"

        If tsm_DAT.Checked = True Then
            Try
                ' A failure while reading sub_date falls back to today's date.
                If sub_date <> Nothing Then
                    hd2 = "[" & sub_date & "]  [" & BENUTZER & "]"
                End If
            Catch ex As Exception
                hd2 = "[" & Date.Today & "]  [" & BENUTZER & "]"
            End Try
        End If

        ' Only the first checked width applies, in the order 40, 30, 20, 10, 0. Width 0 clears
        ' both header lines.
        If tsm_EXART_PDF.Checked = True Then

            If tsm_TLB_40.Checked = True Then
                Try
                    If hd1.Length > 40 Then hd1 = hd1.Substring(0, 40)
                Catch ex As Exception
                End Try
            ElseIf tsm_TLB_30.Checked = True Then
                Try
                    If hd1.Length > 30 Then hd1 = hd1.Substring(0, 30)
                Catch ex As Exception
                End Try
            ElseIf tsm_TLB_20.Checked = True Then
                Try
                    If hd1.Length > 20 Then hd1 = hd1.Substring(0, 20)
                Catch ex As Exception
                End Try
            ElseIf tsm_TLB_10.Checked = True Then
                Try
                    If hd1.Length > 10 Then hd1 = hd1.Substring(0, 10)
                Catch ex As Exception
                End Try
            ElseIf tsm_TLB_0.Checked = True Then
                Try
                    hd1 = ""
                    hd2 = ""
                Catch ex As Exception
                End Try
            End If
        End If

        ' Rows.Add fills columns in order. This row carries 20 values for 22 columns, so the
        ' trailing columns get their default value.
        TLTAB.Rows.Add("Z", "", "", "", hd1, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "") '21.03.2018
        TLTAB.Rows.Add("Z", "", "", "", hd2, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")

        ' EKTAB marks its header rows with "Ü" instead of "Z".
        EKTAB.Rows.Add("Ü", "", "", "", hd1, "", "", "", "", "", "", "", "", "", "")
        EKTAB.Rows.Add("Ü", "", "", "", hd2, "", "", "", "", "", "", "", "", "", "")

        ' tsm_ZG_O suppresses only this top factor row.
        If tsm_ZG_O.Checked = True Then

        Else
            TLTAB.Rows.Add("Z", "", "", "", "Zuschlagsfaktoren", "", mlb, bf2, bf3, bf4, bf5, bf6, bf7, bf8, bf9, "", "", "", "")

        End If

        Dim objCmditn As New OdbcCommand

        ' There are three exclusive read modes. EP=0 skip applies only when both supplement
        ' numbers are 0. A supplement range needs both numbers above 0. Every other case,
        ' including a half-filled range, uses the plain OZ range.
        If tsm_EP_NULL.Checked = True And SB_NRVON.Value = 0 And SB_NRBIS.Value = 0 Then
            objCmditn.Parameters.Clear()
            objCmditn.Connection = cnnPGMKAIBS
            objCmditn.CommandText = "SELECT * FROM KABPOS WHERE " _
                & "FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ? AND KZ_STUFE = ?  AND EP_KAL <> ? " _
                & "ORDER BY OZ"
            objCmditn.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            objCmditn.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            ' ODBC binds "?" markers by position, so the Add order must follow the markers in the
            ' SQL text. The repeated "OZ" name does not matter.
            objCmditn.Parameters.Add("OZ", OdbcType.Char).Value = _povon
            objCmditn.Parameters.Add("OZ", OdbcType.Char).Value = _pobis
            DBZugriff.MacheCmdParameterBool(objCmditn, "KZ_STUFE", False)
            objCmditn.Parameters.Add("EP_KAL", OdbcType.Decimal).Value = 0
            objCmditn.CommandType = CommandType.Text

            daKABPOS.SelectCommand = objCmditn
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

            If dtKABPOS.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Position mit einem kalkulierten EP gefunden.")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Hinweis: Die Option 'EP=0 überlesen' ist aktiviert.")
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
                Exit Sub
            End If

        ElseIf SB_NRVON.Value > 0 And SB_NRBIS.Value > 0 Then
            'Bei einer Nachtragseingabe nicht die Sub-Positionen anzeigen!!!
            Try
                ' Supplement mode ignores _povon/_pobis, KZ_MAS_AUS and the EP filter. Only the
                ' company, project, level flag and supplement number range apply.
                objCmditn.Parameters.Clear()
                objCmditn.Connection = cnnPGMKAIBS
                objCmditn.CommandText = "SELECT * FROM KABPOS WHERE " _
                    & "FIRMA = ? AND " _
                    & "PROJEKT = ? AND " _
                    & "KZ_STUFE = ? AND " _
                    & "NACH_NR >= ? AND " _
                    & "NACH_NR <= ? " _
                    & "ORDER BY OZ"
                objCmditn.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                objCmditn.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                DBZugriff.MacheCmdParameterBool(objCmditn, "KZ_STUFE", False)
                objCmditn.Parameters.Add("NACH_NR", OdbcType.Int).Value = SB_NRVON.Value
                objCmditn.Parameters.Add("NACH_NR", OdbcType.Int).Value = SB_NRBIS.Value
                objCmditn.CommandType = CommandType.Text
                daKABPOS.SelectCommand = objCmditn
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                If dtKABPOS.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Positionen innerhalb der eingegebenen Nachtragsnummern gefunden!")
                    PutItemID(ASKText, "T1", "[Überprüfen Sie bitte die Nachtragsnummern]")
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
                    SB_NRVON.Focus()
                    Exit Sub

                End If

            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Einlesen der Positionen!")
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
                Exit Sub
            Finally
                If objCmditn Is Nothing Then
                Else
                    objCmditn.Dispose()
                End If
            End Try

        Else

            '* get OZ DATA from DataBase
            objCmditn.Parameters.Clear()
            objCmditn.Connection = cnnPGMKAIBS
            objCmditn.CommandText = "SELECT * FROM KABPOS WHERE " _
                & "FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ?  AND KZ_STUFE = ? AND (KZ_MAS_AUS = ? OR " _
                & "KZ_MAS_AUS IS NULL) ORDER BY OZ"
            objCmditn.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            objCmditn.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            objCmditn.Parameters.Add("OZ", OdbcType.Char).Value = _povon
            objCmditn.Parameters.Add("OZ", OdbcType.Char).Value = _pobis
            DBZugriff.MacheCmdParameterBool(objCmditn, "KZ_STUFE", False)
            ' Positions whose KZ_MAS_AUS is "F" or NULL are read. Other values are excluded.
            objCmditn.Parameters.Add("KZ_MAS_AUS", OdbcType.Char).Value = "F"
            objCmditn.CommandType = CommandType.Text
            daKABPOS.SelectCommand = objCmditn
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

            If dtKABPOS.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Positionen im Projekt gefunden!?")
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
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                ' Only this empty-result branch leaves DollarStatus at -999 after the dialog. The
                ' other branches leave the value set by ASK.
                DollarStatus = -999
                Exit Sub
            End If
        End If


        ' The progress bar range is the marked count when positions are marked, otherwise all rows
        ' read.
        If AnzahlMarkierterPositionen = 0 Then
            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)  'Progressbar          
        Else
            L_PB_ANZ("EIN", AnzahlMarkierterPositionen)  'Progressbar          
        End If


        'Detailtabelle aur die Positionen füllen

        gp1 = 0
        gp2 = 0
        gp3 = 0
        gp4 = 0
        gp5 = 0
        gpg = 0

        start_s5 = ""
        start_t5 = ""
        start_s4 = ""
        start_t4 = ""
        start_s3 = ""
        start_t3 = ""
        start_s2 = ""
        start_t2 = ""
        start_s1 = ""
        start_t1 = ""

        Dim pb_ind As Integer = 0
        Dim hdkos As String = ""
        Dim hdlv As String = ""
        Dim hddim As String = ""
        Dim hdep As String = ""
        Dim hdge As String = ""
        Dim hdkat As String = ""
        Dim hdap As String = ""
        Dim hdgp As String = ""
        Dim hdep1 As String = ""
        Dim hdzusatz As String = ""

        Dim pofdp As Boolean = True

        For i = 0 To dtKABPOS.Rows.Count - 1

            ' OZ-String zerlegen in Bestandteile
            KAS113_LSHIFT(dtKABPOS.Rows(i)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1,
                      G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

            If AnzahlMarkierterPositionen = 0 Then
                pofdp = True
            Else
                pofdp = False
                For Each ozRow As UltraGridRow In OZANZ.Rows
                    Try
                        ' Marked grid rows are matched against the G_DROZ built from OZ, before
                        ' any DRUCK_OZ override below. An exception while reading the cells stops
                        ' the search and leaves pofdp False, so that position is skipped.
                        If ozRow.Cells("MARK").Value = True Then
                            If ozRow.Cells("DROZ").Value = G_DROZ Then
                                pofdp = True
                                Exit For
                            End If
                        End If
                    Catch ex As Exception
                        Exit For
                    End Try

                Next
            End If


            If pofdp = True Then
                ' Selecting the value positions PART.ActiveRow. An undefined POSART makes the cell
                ' access below throw, which is reported in the Catch.
                PART.Value = iBSStr(dtKABPOS.Rows(i)("POSART")).Trim


                Try
                    ' Änderung 24.07.08
                    If iBSBool(PART.ActiveRow.Cells("FIKTIV").Value) = True And tsm_FIKTIV.Checked = True Then
                        'fiktive Positionen NICHT in F255/F260 übernehmen
                    Else

                        ' The progress interval grows with the row count. Example: 1,200 rows step
                        ' every 200th row, which gives 5 steps. i counts skipped rows too. The
                        ' check on i > 0 avoids a step at the first row.
                        If dtKABPOS.Rows.Count < 100 Then
                            pb_ind = i Mod 10
                        ElseIf dtKABPOS.Rows.Count < 500 Then
                            pb_ind = i Mod 50
                        ElseIf dtKABPOS.Rows.Count < 1000 Then
                            pb_ind = i Mod 100
                        ElseIf dtKABPOS.Rows.Count < 2000 Then
                            pb_ind = i Mod 200
                        ElseIf dtKABPOS.Rows.Count < 3000 Then
                            pb_ind = i Mod 300
                        ElseIf dtKABPOS.Rows.Count < 4000 Then
                            pb_ind = i Mod 400
                        ElseIf dtKABPOS.Rows.Count < 5000 Then
                            pb_ind = i Mod 500
                        Else
                            pb_ind = i Mod 1000
                        End If
                        If pb_ind = 0 And i > 0 Then
                            UPB.PerformStep()
                            iBS_SetStatusText("Einlesen der Positionen ['" & CStr(i) & "' von'" & CStr(dtKABPOS.Rows.Count) & "'] aktiv...")
                            Me.Refresh()

                        End If

                        ' OZ-String zerlegen in Bestandteile
                        KAS113_LSHIFT(dtKABPOS.Rows(i)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1,
                                  G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                        ' The VON fields are set only when the first row of the result is
                        ' processed, and only for the highest level present in its OZ. The BIS
                        ' fields are overwritten on every processed row, so they end with the last
                        ' one.
                        If i = 0 Then
                            'VON-Werte der MASKE setzen
                            If G_OZST5 > 0 Then
                                ST5_VON.Value = G_ST5
                            ElseIf G_OZST4 > 0 Then
                                ST4_VON.Value = G_ST4
                            ElseIf G_OZST3 > 0 Then
                                ST3_VON.Value = G_ST3
                            ElseIf G_OZST2 > 0 Then
                                ST2_VON.Value = G_ST2
                            ElseIf G_OZST1 > 0 Then
                                ST1_VON.Value = G_ST1
                            Else
                                POS_VON.Value = G_POS
                            End If

                        End If
                        ST5_BIS.Value = G_ST5
                        ST4_BIS.Value = G_ST4
                        ST3_BIS.Value = G_ST3
                        ST2_BIS.Value = G_ST2
                        ST1_BIS.Value = G_ST1
                        POS_BIS.Value = G_POS
                        IND_BIS.Value = G_IND


                        ' A change in a level value closes that level and every level down to 1,
                        ' plus the matching group routines, before the new position is written.
                        ' Keep the KAS113_LSHIFT re-parse between the calls, because the later
                        ' routines read the G_ fields again.
                        If G_ST5 = start_s5 Then

                        Else
                            L_GR210() 'Bau
                            L_GR220() 'DIST
                            L_GR230() 'Bauteil
                            L_GR240() 'VBG_Nr
                            L_GR250() 'FB_Nr
                            L_GR150() '5 Stufe
                            'mal neu einlesen, da Zwischenzeitlich wieder ein 
                            'Zwischensumme Unterposition gesetzt wurde.
                            KAS113_LSHIFT(dtKABPOS.Rows(i)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1,
                                      G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                            L_GR140() '4 Stufe
                            KAS113_LSHIFT(dtKABPOS.Rows(i)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1,
                                      G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                            L_GR130() '3 Stufe
                            KAS113_LSHIFT(dtKABPOS.Rows(i)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1,
                                      G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                            L_GR120() '2 Stufe
                            KAS113_LSHIFT(dtKABPOS.Rows(i)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1,
                                      G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                            L_GR110() '1 Stufe
                        End If
                        If G_ST4 = start_s4 Then

                        Else
                            L_GR210() 'Bau
                            L_GR220() 'DIST
                            L_GR230() 'Bauteil
                            L_GR240() 'VBG_Nr
                            L_GR140() '4 Stufe
                            'mal neu einlesen, da Zwischenzeitlich wieder ein 
                            'Zwischensumme Unterposition gesetzt wurde.
                            KAS113_LSHIFT(dtKABPOS.Rows(i)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1,
                                      G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                            L_GR130() '3 Stufe
                            KAS113_LSHIFT(dtKABPOS.Rows(i)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1,
                                      G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                            L_GR120() '2 Stufe
                            KAS113_LSHIFT(dtKABPOS.Rows(i)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1,
                                      G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                            L_GR110() '1 Stufe
                        End If
                        If G_ST3 = start_s3 Then

                        Else
                            L_GR210() 'Bau
                            L_GR220() 'DIST
                            L_GR230() 'Bauteil
                            L_GR130() '3 Stufe
                            'mal neu einlesen, da Zwischenzeitlich wieder ein 
                            'Zwischensumme Unterposition gesetzt wurde.
                            KAS113_LSHIFT(dtKABPOS.Rows(i)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1,
                                      G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                            L_GR120() '2 Stufe
                            KAS113_LSHIFT(dtKABPOS.Rows(i)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1,
                                      G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                            L_GR110() '1 Stufe
                        End If
                        If G_ST2 = start_s2 Then

                        Else
                            L_GR210() 'Bau
                            L_GR220() 'DIST
                            L_GR120() '2 Stufe
                            'mal neu einlesen, da Zwischenzeitlich wieder ein 
                            'Zwischensumme Unterposition gesetzt wurde.
                            KAS113_LSHIFT(dtKABPOS.Rows(i)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1,
                                      G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                            L_GR110() '1 Stufe
                        End If
                        If G_ST1 = start_s1 Then

                        Else
                            L_GR210() 'Bau
                            L_GR110() '1 Stufe
                        End If
                        'mal neu einlesen, da Zwischenzeitlich wieder ein 
                        'Zwischensumme Unterposition gesetzt wurde.
                        KAS113_LSHIFT(dtKABPOS.Rows(i)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                        ' DRUCK_OZ replaces the printed OZ only from here on. Marking, the VON/BIS
                        ' fields and the level breaks above all used the value built from OZ.
                        If iBSStr(dtKABPOS.Rows(i)("DRUCK_OZ")).Trim <> "" Then G_DROZ = iBSStr(dtKABPOS.Rows(i)("DRUCK_OZ")).Trim

                        'Positions-Óz übergeben
                        LEPO = dtKABPOS.Rows(i)("OZ")

                        'Positions_Kurztext
                        hdBEZ = iBSStr(dtKABPOS.Rows(i)("TEXT")).Trim

                        hddim = iBSStr(dtKABPOS.Rows(i)("DIM")).Trim

                        ' The quantity source is chosen by the menu: LV quantity, VA quantity, or
                        ' L_KABMED. L_KABMED falls back to SF_MENGE when it returns 0. po_lvm
                        ' drives every total below.
                        If tsm_MH_LV.Checked = True Then
                            hdlv = iBSDec(dtKABPOS.Rows(i)("LV_MENGE")).ToString("###,###,##0.000")
                            po_lvm = iBSDec(dtKABPOS.Rows(i)("LV_MENGE"))
                        ElseIf tsm_MH_VA.Checked = True Then
                            hdlv = iBSDec(dtKABPOS.Rows(i)("VA_MENGE")).ToString("###,###,##0.000")
                            po_lvm = iBSDec(dtKABPOS.Rows(i)("VA_MENGE"))
                        Else
                            L_KABMED(dtKABPOS.Rows(i)("OZ"), po_lvm)
                            If po_lvm = 0 Then po_lvm = iBSDec(dtKABPOS.Rows(i)("SF_MENGE"))
                            hdlv = po_lvm.ToString("###,###,##0.000")
                        End If

                        hdep = iBSDec(dtKABPOS.Rows(i)("EP_KAL")).ToString("###,###,##0.00")
                        hdkos = iBSDec(dtKABPOS.Rows(i)("EP_KOS")).ToString("###,###,##0.00")
                        ' The margin is computed from the two-decimal display strings, so both
                        ' prices are rounded before subtracting. Example: EP_KAL 10.004 and EP_KOS
                        ' 3.001 become "10.00" and "3.00", giving "7.00 €".
                        hdge = (iBSDec(hdep) - iBSDec(hdkos)).ToString("###,###,##0.00") & " €"
                        hdap = iBSDec(dtKABPOS.Rows(i)("EP_ZIEL")).ToString("###,###,##0.00")

                        hdzusatz = ""

                        'Einheitspreis 
                        If iBSDec(dtKABPOS.Rows(i)("EP_ZIEL")) = 0 Then
                            hdep1 = hdep
                        Else
                            hdep1 = hdep
                        End If

                        ' With tsm_ZEP checked, a nonzero target price replaces the displayed unit
                        ' price.
                        If tsm_ZEP.Checked = True Then
                            If iBSDec(dtKABPOS.Rows(i)("EP_ZIEL")) = 0 Then
                                hdep1 = hdep
                            Else
                                hdep1 = hdap
                            End If
                        End If

                        'Stundensatz Vorgabe für die LEISTUNGEN-Tabelle Preis aus Einkaufspreisen
                        If iBSDec(dtKABPOS.Rows(i)("STD_VOR")) = 0 Then
                            hdkat = ""
                        Else
                            hdkat = iBSDec(dtKABPOS.Rows(i)("STD_VOR")).ToString("###,###,##0.0000")
                        End If


                        ' The position type is selected again so that ActiveRow refers to this
                        ' position before NEP and ENTFAELLT are read.
                        PART.Value = iBSStr(dtKABPOS.Rows(i)("POSART")).Trim

                        ' A non-priced or dropped position gets quantity 0. Every k*_pos × po_lvm
                        ' sum below then adds nothing for it. With tsm_MH_FA checked, such
                        ' positions are priced normally.
                        If (iBSBool(PART.ActiveRow.Cells("NEP").Value) = True Or iBSBool(PART.ActiveRow.Cells("ENTFAELLT").Value) = True) And Not tsm_MH_FA.Checked Then 'ÄGAG 17.8.2021
                            ' 03.08.2016
                            hdgp = ""
                            gpp = 0
                            hdzusatz = hdzusatz & " ***NEP"
                            po_lvm = 0
                            hdBEZ = "[" & PART.Text & "] " & hdBEZ

                        Else

                            ' The total price always uses EP_KAL times the quantity, even when
                            ' tsm_ZEP shows the target price as the unit price. Example: EP_KAL
                            ' 12.40 × 15.000 = 186.00, while the EP column may show EP_ZIEL.
                            If iBSDec(dtKABPOS.Rows(i)("EP_ZIEL")) = 0 Then
                                gpp = Math.Round(iBSDec(dtKABPOS.Rows(i)("EP_KAL")) * po_lvm, 2, MidpointRounding.AwayFromZero)
                            Else
                                gpp = Math.Round(iBSDec(dtKABPOS.Rows(i)("EP_KAL")) * po_lvm, 2, MidpointRounding.AwayFromZero)
                                If tsm_ZEP.Checked = True Then
                                Else
                                    hdzusatz = hdzusatz & "***Ziel-EP=" & hdap & " €"
                                End If
                            End If

                        End If

                        hdgp = gpp.ToString("###,###,##0.00")
                        ' Percent units price from EP_ZIEL, not EP_KAL: GP = EP_ZIEL × quantity /
                        ' 100. Example: 2.50 × 18,420.000 / 100 = 460.50. The comparison runs on
                        ' the trimmed unit text.
                        If hddim = "%" Or hddim.ToLower = " pro" Or hddim.ToLower = "pro" Or hddim.ToLower = "proz" Or hddim.ToLower = "pr" Then
                            hdep1 = iBSDec(dtKABPOS.Rows(i)("EP_ZIEL")).ToString("###,###,##0.00")
                            gpp = Math.Round(iBSDec(dtKABPOS.Rows(i)("EP_ZIEL")) * po_lvm / 100, 2, MidpointRounding.AwayFromZero)
                            hdgp = gpp.ToString("###,###,##0.00")
                            ' Here NEP and ENTFAELLT zero the price even when tsm_MH_FA is
                            ' checked, unlike the check above.
                            If iBSBool(PART.ActiveRow.Cells("NEP").Value) = True Or iBSBool(PART.ActiveRow.Cells("ENTFAELLT").Value) = True Then
                                gpp = 0
                                hdgp = ""
                            End If
                            ' Each position total is added to all five level sums and the grand
                            ' total.
                            gp1 = gp1 + gpp
                            gp2 = gp2 + gpp
                            gp3 = gp3 + gpp
                            gp4 = gp4 + gpp
                            gp5 = gp5 + gpp
                            gpg = gpg + gpp
                        Else
                            gp1 = gp1 + gpp
                            gp2 = gp2 + gpp
                            gp3 = gp3 + gpp
                            gp4 = gp4 + gpp
                            gp5 = gp5 + gpp
                            gpg = gpg + gpp
                        End If

                        ' With tsm_ZG_P checked, the factor row is repeated before every position.
                        ' It also appears at the top unless tsm_ZG_O is checked.
                        If tsm_ZG_P.Checked = True Then
                            TLTAB.Rows.Add("Z", "", "", "", "Zuschlagsfaktoren", "",
                            mlb, bf2, bf3, bf4, bf5, bf6, bf7, bf8, bf9, "", "", "", "")
                        End If

                        ' tsm_KOM clears the note, so the "***NEP" and target-price remarks do not
                        ' appear in KOM.
                        If tsm_KOM.Checked = True Then
                            hdzusatz = ""
                        End If

                        ' Values bind to columns by position from TYP onward. In TLTAB the cost
                        ' goes to RAF and the margin to RAL. In EKTAB (next line) they go to KOS
                        ' and ZFA, and STD gets the hour rate.
                        TLTAB.Rows.Add("P", G_DROZ, hdlv, hddim, hdBEZ, "", "", "", "", "", "", "", "", "", "", hdkos, hdge, hdep1, hdgp, hdzusatz, "", "")
                        EKTAB.Rows.Add("P", G_DROZ, hdlv, hddim, hdBEZ, "", "", "", "", hdkat, hdkos, hdge, hdep1, hdgp, hdzusatz)

                        ' Positionsdaten aufrechnen
                        L_GRPON()

                        ' Per-position cost values are cleared so that nothing from the previous
                        ' position reaches this position's "Q" rows.
                        k0_pos = 0
                        k1_pos = 0
                        k2_pos = 0
                        k3_pos = 0
                        k4_pos = 0
                        k5_pos = 0
                        k6_pos = 0
                        k7_pos = 0
                        k8_pos = 0
                        k9_pos = 0

                        k0_poa = ""
                        k1_poa = ""
                        k2_poa = ""
                        k3_poa = ""
                        k4_poa = ""
                        k5_poa = ""
                        k6_poa = ""
                        k7_poa = ""
                        k8_poa = ""
                        k9_poa = ""

                        hdzusatz = ""

                        ' In the purchase-price view, k0 is taken from STD_VOR rather than from
                        ' the breakdown.
                        If tsm_EKTANZ.Checked = True Then
                            L_AUS_EKT(iBSStr(dtKABPOS.Rows(i)("OZ")))
                            k0_pos = iBSDec(dtKABPOS.Rows(i)("STD_VOR"))
                        Else
                            L_AUS_TL(iBSStr(dtKABPOS.Rows(i)("OZ")))
                            ' A negative status from L_AUS_TL ends the whole run here. DRANZ then
                            ' stays hidden with no data source, and the progress bar is not
                            ' switched off.
                            If DollarStatus < 0 Then Exit Sub ' 29.06.2020
                        End If

                        ' k0 is shown with four decimals and k1..k9 with two. Zero values stay
                        ' blank.
                        If k0_pos <> 0 Then k0_poa = k0_pos.ToString("###,###,##0.0000")
                        If k1_pos <> 0 Then k1_poa = k1_pos.ToString("###,###,##0.00")
                        If k2_pos <> 0 Then k2_poa = k2_pos.ToString("###,###,##0.00")
                        If k3_pos <> 0 Then k3_poa = k3_pos.ToString("###,###,##0.00")
                        If k4_pos <> 0 Then k4_poa = k4_pos.ToString("###,###,##0.00")
                        If k5_pos <> 0 Then k5_poa = k5_pos.ToString("###,###,##0.00")
                        If k6_pos <> 0 Then k6_poa = k6_pos.ToString("###,###,##0.00")
                        If k7_pos <> 0 Then k7_poa = k7_pos.ToString("###,###,##0.00")
                        If k8_pos <> 0 Then k8_poa = k8_pos.ToString("###,###,##0.00")
                        If k9_pos <> 0 Then k9_poa = k9_pos.ToString("###,###,##0.00")


                        ' The first "Q" row shows unit values. The second shows them times the
                        ' quantity.
                        TLTAB.Rows.Add("Q", "", "", "", "***Summe Position", k0_poa, k1_poa, k2_poa, k3_poa, k4_poa, k5_poa, k6_poa, k7_poa, k8_poa, k9_poa, "", "", "", "", hdzusatz)

                        ' Example: k1_pos 12.50 × 8.000 = 100.00.
                        If k0_pos <> 0 Then k0_poa = Math.Round(k0_pos * po_lvm, 4, MidpointRounding.AwayFromZero).ToString("###,###,##0.0000")
                        If k1_pos <> 0 Then k1_poa = Math.Round(k1_pos * po_lvm, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        If k2_pos <> 0 Then k2_poa = Math.Round(k2_pos * po_lvm, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        If k3_pos <> 0 Then k3_poa = Math.Round(k3_pos * po_lvm, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        If k4_pos <> 0 Then k4_poa = Math.Round(k4_pos * po_lvm, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        If k5_pos <> 0 Then k5_poa = Math.Round(k5_pos * po_lvm, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        If k6_pos <> 0 Then k6_poa = Math.Round(k6_pos * po_lvm, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        If k7_pos <> 0 Then k7_poa = Math.Round(k7_pos * po_lvm, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        If k8_pos <> 0 Then k8_poa = Math.Round(k8_pos * po_lvm, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        If k9_pos <> 0 Then k9_poa = Math.Round(k9_pos * po_lvm, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")


                        TLTAB.Rows.Add("Q", "", "", "", "x " & po_lvm.ToString("###,###,##0.000"), k0_poa, k1_poa, k2_poa, k3_poa, k4_poa, k5_poa, k6_poa, k7_poa, k8_poa, k9_poa, "", "", "", "", hdzusatz)


                        ' Each product is rounded before it is added, so every level total and the
                        ' grand total equal the sum of the rounded "x" row values. Example: 3.333
                        ' × 2.500 = 8.3325, which adds 8.33 to each sum. k0 keeps four decimals.
                        k0_st1 = k0_st1 + Math.Round(k0_pos * po_lvm, 4, MidpointRounding.AwayFromZero)
                        k0_st2 = k0_st2 + Math.Round(k0_pos * po_lvm, 4, MidpointRounding.AwayFromZero)
                        k0_st3 = k0_st3 + Math.Round(k0_pos * po_lvm, 4, MidpointRounding.AwayFromZero)
                        k0_st4 = k0_st4 + Math.Round(k0_pos * po_lvm, 4, MidpointRounding.AwayFromZero)
                        k0_st5 = k0_st5 + Math.Round(k0_pos * po_lvm, 4, MidpointRounding.AwayFromZero)
                        k0_ges = k0_ges + Math.Round(k0_pos * po_lvm, 4, MidpointRounding.AwayFromZero)

                        k1_st1 = k1_st1 + Math.Round(k1_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k1_st2 = k1_st2 + Math.Round(k1_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k1_st3 = k1_st3 + Math.Round(k1_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k1_st4 = k1_st4 + Math.Round(k1_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k1_st5 = k1_st5 + Math.Round(k1_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k1_ges = k1_ges + Math.Round(k1_pos * po_lvm, 2, MidpointRounding.AwayFromZero)

                        k2_st1 = k2_st1 + Math.Round(k2_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k2_st2 = k2_st2 + Math.Round(k2_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k2_st3 = k2_st3 + Math.Round(k2_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k2_st4 = k2_st4 + Math.Round(k2_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k2_st5 = k2_st5 + Math.Round(k2_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k2_ges = k2_ges + Math.Round(k2_pos * po_lvm, 2, MidpointRounding.AwayFromZero)

                        k3_st1 = k3_st1 + Math.Round(k3_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k3_st2 = k3_st2 + Math.Round(k3_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k3_st3 = k3_st3 + Math.Round(k3_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k3_st4 = k3_st4 + Math.Round(k3_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k3_st5 = k3_st5 + Math.Round(k3_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k3_ges = k3_ges + Math.Round(k3_pos * po_lvm, 2, MidpointRounding.AwayFromZero)

                        k4_st1 = k4_st1 + Math.Round(k4_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k4_st2 = k4_st2 + Math.Round(k4_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k4_st3 = k4_st3 + Math.Round(k4_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k4_st4 = k4_st4 + Math.Round(k4_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k4_st5 = k4_st5 + Math.Round(k4_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k4_ges = k4_ges + Math.Round(k4_pos * po_lvm, 2, MidpointRounding.AwayFromZero)

                        k5_st1 = k5_st1 + Math.Round(k5_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k5_st2 = k5_st2 + Math.Round(k5_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k5_st3 = k5_st3 + Math.Round(k5_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k5_st4 = k5_st4 + Math.Round(k5_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k5_st5 = k5_st5 + Math.Round(k5_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k5_ges = k5_ges + Math.Round(k5_pos * po_lvm, 2, MidpointRounding.AwayFromZero)

                        k6_st1 = k6_st1 + Math.Round(k6_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k6_st2 = k6_st2 + Math.Round(k6_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k6_st3 = k6_st3 + Math.Round(k6_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k6_st4 = k6_st4 + Math.Round(k6_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k6_st5 = k6_st5 + Math.Round(k6_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k6_ges = k6_ges + Math.Round(k6_pos * po_lvm, 2, MidpointRounding.AwayFromZero)

                        k7_st1 = k7_st1 + Math.Round(k7_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k7_st2 = k7_st2 + Math.Round(k7_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k7_st3 = k7_st3 + Math.Round(k7_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k7_st4 = k7_st4 + Math.Round(k7_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k7_st5 = k7_st5 + Math.Round(k7_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k7_ges = k7_ges + Math.Round(k7_pos * po_lvm, 2, MidpointRounding.AwayFromZero)

                        k8_st1 = k8_st1 + Math.Round(k8_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k8_st2 = k8_st2 + Math.Round(k8_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k8_st3 = k8_st3 + Math.Round(k8_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k8_st4 = k8_st4 + Math.Round(k8_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k8_st5 = k8_st5 + Math.Round(k8_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k8_ges = k8_ges + Math.Round(k8_pos * po_lvm, 2, MidpointRounding.AwayFromZero)

                        k9_st1 = k9_st1 + Math.Round(k9_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k9_st2 = k9_st2 + Math.Round(k9_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k9_st3 = k9_st3 + Math.Round(k9_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k9_st4 = k9_st4 + Math.Round(k9_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k9_st5 = k9_st5 + Math.Round(k9_pos * po_lvm, 2, MidpointRounding.AwayFromZero)
                        k9_ges = k9_ges + Math.Round(k9_pos * po_lvm, 2, MidpointRounding.AwayFromZero)


                        L_GRPOV() ' aktuelle Infos nach hdoz

                    End If
                Catch ex As Exception
                    ' Any exception raised in the block above lands here and is reported with this
                    ' text. The position is then skipped. Button 2 ("Nicht mehr warnen!") sets
                    ' ep_flg, which silences this dialog for the rest of the run.
                    If ep_flg = True Then

                    Else
                        'Fehlermeldung: Position ist nicht definiert
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Bei der Position '" & G_DROZ & "' ist die Positionsart '" & iBSStr(dtKABPOS.Rows(i)("POSART")).Trim & "' nicht definiert!")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "OK")
                        PutItemID(ASKText, "B1", "Nicht mehr warnen!")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "W")
                        DollarStatus = 0
                        ASK()
                        If DollarStatus = 2 Then ep_flg = True
                    End If
                End Try

            End If

        Next

        ' restliche Zwischensummen und Gesamtsummen schreiben

        L_GR210() 'Bau
        ' Only these five group routines run after the last position. The level routines are not
        ' called here.
        L_GR220() 'DIST
        L_GR230() 'Bauteil
        L_GR240() 'VBG_Nr
        L_GR250() 'FB_Nr

        ' Grand totals stay blank when zero. k0 is formatted with two decimals here, against four
        ' in the position rows.
        If k0_ges = 0 Then
        Else
            k0_gea = k0_ges.ToString("###,###,##0.00")
        End If

        If k1_ges = 0 Then
        Else
            k1_gea = k1_ges.ToString("###,###,##0.00")
        End If

        If k2_ges = 0 Then
        Else
            k2_gea = k2_ges.ToString("###,###,##0.00")
        End If

        If k3_ges = 0 Then
        Else
            k3_gea = k3_ges.ToString("###,###,##0.00")
        End If

        If k4_ges = 0 Then
        Else
            k4_gea = k4_ges.ToString("###,###,##0.00")
        End If

        If k5_ges = 0 Then
        Else
            k5_gea = k5_ges.ToString("###,###,##0.00")
        End If

        If k6_ges = 0 Then
        Else
            k6_gea = k6_ges.ToString("###,###,##0.00")
        End If

        If k7_ges = 0 Then
        Else
            k7_gea = k7_ges.ToString("###,###,##0.00")
        End If

        If k8_ges = 0 Then
        Else
            k8_gea = k8_ges.ToString("###,###,##0.00")
        End If

        If k9_ges = 0 Then
        Else
            k9_gea = k9_ges.ToString("###,###,##0.00")
        End If

        ' The grand total price goes in GP_, the 19th value. In EKTAB (next line) k0 lands in STD
        ' and the price in GP_.
        TLTAB.Rows.Add("G", "", "", "", "Gesamt", k0_gea, k1_gea, k2_gea, k3_gea, k4_gea, k5_gea, k6_gea, k7_gea, k8_gea, k9_gea, "", "", "", gpg.ToString("###,###,##0.00"))


        EKTAB.Rows.Add("G", "", "", "", "Gesamt", "", "", "", "", k0_gea, "", "", "", gpg.ToString("###,###,##0.00"))

        ' Progressbar
        L_PB_ANZ("AUS", 0)
        Cursor.Current = Cursors.Default
        ' The grid shows only one of the two tables, chosen by tsm_EKTANZ.
        If tsm_EKTANZ.Checked = True Then
            DRANZ.DataSource = EKTAB
        Else
            DRANZ.DataSource = TLTAB
        End If
        If objCmditn Is Nothing Then
        Else
            objCmditn.Dispose()
        End If

        iBS_SetStatusText("")
        Me.Refresh()

        '---------- Positionen ohne EP anzeigen
        If tsm_EP_NULL.Checked = True And SB_NRVON.Value = 0 And SB_NRBIS.Value = 0 Then
            ' This second read runs only in the EP=0 skip mode used by the first read. It filters
            ' by the OZ bounds and EP_KAL = 0.
            objCmditn.Parameters.Clear()
            objCmditn.Connection = cnnPGMKAIBS
            objCmditn.CommandText = "SELECT * FROM KABPOS WHERE " _
                & "FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ? AND KZ_STUFE = ?  AND EP_KAL = ? " _
                & "ORDER BY OZ"
            objCmditn.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            objCmditn.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            objCmditn.Parameters.Add("OZ", OdbcType.Char).Value = _povon
            objCmditn.Parameters.Add("OZ", OdbcType.Char).Value = _pobis
            DBZugriff.MacheCmdParameterBool(objCmditn, "KZ_STUFE", False)
            objCmditn.Parameters.Add("EP_KAL", OdbcType.Decimal).Value = 0
            objCmditn.CommandType = CommandType.Text

            daKABPOS.SelectCommand = objCmditn
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

            If dtKABPOS.Rows.Count > 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "'" & CStr(dtKABPOS.Rows.Count) & "' Positionen wurden nicht eingelesen, da der kalkulierte EP = 0 ist!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Hinweis: Die Option 'EP=0 überlesen' ist aktiviert.")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "Diese Positionen protokollieren")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()

                ' Button 2 ("Diese Positionen protokollieren") writes the zero-price list to a
                ' text file.
                If DollarStatus = 2 Then ' Liste der 0-Positionen als Text protokollieren

                    dtPROTO = New DataTable("PROTO")
                    dtPROTO.Columns.Add("TEXT", GetType(String))

                    For j = 0 To dtKABPOS.Rows.Count - 1
                        drPROTO = dtPROTO.NewRow()

                        ' OZ-String zerlegen in Bestandteile
                        KAS113_LSHIFT(dtKABPOS.Rows(j)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3,
                                 G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                        ' Texts are cut to 50 characters after trimming.
                        If iBSStr(dtKABPOS.Rows(j)("TEXT")).Trim.Length > 50 Then
                            drPROTO("TEXT") = G_DROZ & " - " & iBSStr(dtKABPOS.Rows(j)("TEXT")).Trim.Substring(0, 50)
                        Else
                            drPROTO("TEXT") = G_DROZ & " - " & iBSStr(dtKABPOS.Rows(j)("TEXT")).Trim
                        End If
                        dtPROTO.Rows.Add(drPROTO)
                    Next

                    'Temopräre Datei erstellen
                    Dim dateiname As String = TMPDIR & "\KAL255_" & BENUTZER & ".txt"

                    'Ausgabe in Datei
                    Dim objFile As System.IO.StreamWriter = System.IO.File.CreateText(dateiname)
                    ' The file name depends only on the user, so CreateText overwrites the
                    ' previous log for that user.
                    objFile.Write("Protokoll Urkalkulation: 'EP=0' vom: " & Date.Now & " von: " & BENUTZERNAME & vbCrLf)
                    ' This line reads the first row of dtKABPRO, so that table must hold at least
                    ' one row at this point.
                    objFile.Write("Projekt: " & iBSStr(PROJEKT_NR).Trim & " - " & iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim & vbCrLf & vbCrLf)
                    ' Lines are numbered with four digits, for example "0007: ".
                    Dim n As Integer = 0
                    For Each protoRow As DataRow In dtPROTO.Rows

                        n = n + 1

                        ' Zusatzinformationen in Datei ausgeben
                        objFile.Write(n.ToString("0000") & ": " & protoRow("TEXT") & vbCrLf)

                    Next

                    ' Datei schließen 
                    objFile.Close()

                    '----------------------------------------------------------------
                    ' Datei nun in Notepad anzeigen
                    '----------------------------------------------------------------
                    Process.Start("notepad.exe", dateiname)

                End If
            End If
        End If
        '---------- END Positionen ohne EP

        DRANZ.Focus()

    End Sub


End Class
