' Writes one grid row of an imported calculation sheet into the KABPOS table as a position record,
' and adds a separate note-text record when the row carries one. The row's stage, position and
' index parts are trimmed, cut to length and joined into the key ozneu, a class-level field that
' KAS113_RSHIFT, KAS113_LSHIFT and L_LESE_OZ also receive. Any existing KABPOS and OKABPOS rows
' under that key are deleted first. A blank row is then inserted and read back, filled from the
' grid cells and saved a second time. Form checkboxes and GAEB_TYP decide how the text, quantity,
' unit, price and position-type cells are mapped to columns.
Imports GL

Partial Friend Class KABDT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Beschreibung"
    '       KAB-DAT
    '=======================================================================
    '
    '       Programm:       KABDT111        Kalkulationskarte einlesen
    '
    '       Funktion:       Aufruf der Kalkulationskarte per ULTRAGRID
    '                       Daten in KABPOS einlesen
    '
    '       Datum:          11.06.2010
    '
#End Region

    ''' <summary>
    ''' Takes the grid row whose cells S1 to S5, PO, IX, KT, LT, RT, LV, ME, EP, PA and HT supply
    ''' the data. Results go straight to the database through daKABPOS and cnnPGMKAIBS and nothing
    ''' is returned. Most database errors are caught and ignored, so a failed delete does not stop
    ''' the insert that follows it.
    ''' </summary>
    Private Sub L_SPEICHERN_OZ(ByVal _ur As Infragistics.Win.UltraWinGrid.UltraGridRow)
        v_st5 = iBSStr(_ur.Cells("S5").Value).Trim
        v_st4 = iBSStr(_ur.Cells("S4").Value).Trim
        v_st3 = iBSStr(_ur.Cells("S3").Value).Trim
        v_st2 = iBSStr(_ur.Cells("S2").Value).Trim
        v_st1 = iBSStr(_ur.Cells("S1").Value).Trim
        v_pos = iBSStr(_ur.Cells("PO").Value).Trim
        v_ind = iBSStr(_ur.Cells("IX").Value).Trim

        ' Stage parts and the index are cut to 3 characters and the position to 8; a PO cell of
        ' "0012345678" becomes "00123456".
        If v_st5.Length > 3 Then v_st5 = v_st5.Substring(0, 3)
        If v_st4.Length > 3 Then v_st4 = v_st4.Substring(0, 3)
        If v_st3.Length > 3 Then v_st3 = v_st3.Substring(0, 3)
        If v_st2.Length > 3 Then v_st2 = v_st2.Substring(0, 3)
        If v_st1.Length > 3 Then v_st1 = v_st1.Substring(0, 3)
        If v_pos.Length > 8 Then v_pos = v_pos.Substring(0, 8)
        If v_ind.Length > 3 Then v_ind = v_ind.Substring(0, 3)

        ' The five stage parts are saved uppercased because they are also handed to KAS113_LSHIFT
        ' below. Once the copies are put back, only ozorg carries over from that call, plus v_pos
        ' and v_ind if it changes them.
        Dim vvv_st5, vvv_st4, vvv_st3, vvv_st2, vvv_st1 As String
        vvv_st5 = v_st5.ToUpper
        vvv_st4 = v_st4.ToUpper
        vvv_st3 = v_st3.ToUpper
        vvv_st2 = v_st2.ToUpper
        vvv_st1 = v_st1.ToUpper

        ' This first build and split of the key produces ozorg, which later goes into DRUCK_OZ
        ' when DOZMerker is set.
        KAS113_RSHIFT(ozneu, "", v_st5, v_st4, v_st3, v_st2, v_st1, v_pos, v_ind)
        KAS113_LSHIFT(ozneu, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, _
                     v_st5, v_st4, v_st3, v_st2, v_st1, v_pos, v_ind, ozorg)

        v_st5 = vvv_st5
        v_st4 = vvv_st4
        v_st3 = vvv_st3
        v_st2 = vvv_st2
        v_st1 = vvv_st1

        'ZZ30XPIB=====================================================
        If META_ST.Value = "" Then
        Else
            ' When META_ST holds a value, it replaces exactly one stage part: the first of
            ' CB_META_1 to CB_META_5 that is checked, tested in that order. With no box checked,
            ' nothing changes.
            If CB_META_1.Checked Then
                v_st1 = CType(META_ST.Value, String)
            ElseIf CB_META_2.Checked Then
                v_st2 = CType(META_ST.Value, String)
            ElseIf CB_META_3.Checked Then
                v_st3 = CType(META_ST.Value, String)
            ElseIf CB_META_4.Checked Then
                v_st4 = CType(META_ST.Value, String)
            ElseIf CB_META_5.Checked Then
                v_st5 = CType(META_ST.Value, String)
            End If
        End If

        ' The key is rebuilt from the possibly replaced parts, and every underscore is stripped
        ' from it, so "A_B" would be stored as "AB".
        KAS113_RSHIFT(ozneu, "", v_st5, v_st4, v_st3, v_st2, v_st1, v_pos, v_ind)
        If ozneu.IndexOf("_") >= 0 Then
            Dim ozneu1 As String
            ozneu1 = ozneu.Replace("_", "")
            ozneu = ozneu1
        End If
        ' L_LESE_OZ is given the final key. When it leaves DollarStatus at 3, the method returns
        ' before any table is changed.
        Call L_LESE_OZ(ozneu)

        If DollarStatus = 3 Then
            Exit Sub
        End If

        ' Existing KABPOS rows for this firm, project and key are deleted so the insert below does
        ' not meet an old record. A delete that finds nothing, or fails, is ignored.
        Dim Cmdz As New Odbc.OdbcCommand
        Try
            Cmdz.Connection = cnnPGMKAIBS
            Cmdz.Parameters.Clear()
            '80000-T
            Cmdz.CommandText = _
                   "DELETE FROM KABPOS " & _
                      "WHERE FIRMA   = ? " & _
                        "AND PROJEKT = ? " & _
                        "AND OZ      = ?"
            Cmdz.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            Cmdz.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
            Cmdz.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = CStr(ozneu)
            Cmdz.CommandType = CommandType.Text
            If Cmdz.ExecuteNonQuery = 0 Then
            End If
        Catch ex As Exception
        Finally
            Cmdz.Dispose()
        End Try

        Try
            Dim drKABPOS As DataRow
            ' A row preset by KAS113_INIPOS, with only firm, project and key set, is inserted
            ' through daKABPOS. The record therefore exists even if filling it fails later.
            drKABPOS = dtKABPOS.NewRow
            KAS113_INIPOS(drKABPOS)
            drKABPOS("FIRMA") = PR_FIRMA
            drKABPOS("PROJEKT") = PROJEKT_AKT
            drKABPOS("OZ") = ozneu
            dtKABPOS.Rows.Add(drKABPOS)
            daKABPOS.Update(dtKABPOS)

            Cmdz.Parameters.Clear()
            Try
                Cmdz.Connection = cnnPGMKAIBS
                ' The inserted row is read back into a fresh dtKABPOS. From here on Rows(0) is the
                ' database copy of this key, and every later column assignment edits that row
                ' before the second Update.
                Cmdz.CommandText = _
                    "SELECT * FROM KABPOS " & _
                        "WHERE FIRMA   = ? " & _
                          "AND PROJEKT = ? " & _
                          "AND OZ      = ?"
                Cmdz.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                Cmdz.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
                Cmdz.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = CStr(ozneu)
                Cmdz.CommandType = CommandType.Text
                daKABPOS.SelectCommand = Cmdz
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
            Catch ex As Exception
            Finally
            End Try

        Catch ex As Exception
            ' A failed insert reports the error and stops, because every later step writes into
            ' Rows(0).
            Dim ermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try

        'VD01 und VD02   loeschen
        Dim CmdzOK As New Odbc.OdbcCommand
        ' OKABPOS rows of the same key are cleared here, before OKABPOS_WRITE may write new ones
        ' for an overlong LT text further down.
        Try
            CmdzOK.Connection = cnnPGMKAIBS
            CmdzOK.Parameters.Clear()
            '80000-T
            CmdzOK.CommandText = _
                   "DELETE FROM OKABPOS " & _
                      "WHERE FIRMA   = ? " & _
                        "AND PROJEKT = ? " & _
                        "AND OZ      = ?"
            CmdzOK.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            CmdzOK.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
            CmdzOK.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = CStr(ozneu)
            CmdzOK.CommandType = CommandType.Text
            If CmdzOK.ExecuteNonQuery = 0 Then
            End If
        Catch ex As Exception
        Finally
            CmdzOK.Dispose()
        End Try

        Dim exterenID As String
        ' TEXT takes the KT cell, trimmed and cut to 255 characters. A 300-character text keeps
        ' its first 255; an empty cell gives an empty string.
        exterenID = iBSStr(_ur.Cells("KT").Value).Trim
        Dim exterenLG As Int32
        exterenLG = exterenID.Length
        If exterenLG > 255 Then exterenLG = 255

        dtKABPOS.Rows(0)("TEXT") = exterenID.Substring(0, exterenLG)

        Try
            ' Line breaks in LT become spaces. When LT also contains "###", the next block
            ' replaces this value, starting again from the unchanged cell text and putting a line
            ' break after each "###".
            If Not (iBSStr(_ur.Cells("LT").Value).Trim.IndexOf(vbNewLine) < 0) Then
                dtKABPOS.Rows(0)("LANG") = _ur.Cells("LT").Text.Replace(vbNewLine, " ")
            End If
        Catch e As Exception
            dtKABPOS.Rows(0)("LANG") = iBSStr(_ur.Cells("LT").Text).Trim
        End Try

        Try
            If Not (iBSStr(_ur.Cells("LT").Value).Trim.IndexOf("###") < 0) Then
                dtKABPOS.Rows(0)("LANG") = _ur.Cells("LT").Text.Replace("###", "###" & vbNewLine)
            End If
        Catch e As Exception
            dtKABPOS.Rows(0)("LANG") = iBSStr(_ur.Cells("LT").Text).Trim
        End Try

        '07.06.2017
        If DOZMerker = True Then
            ' DRUCK_OZ gets ozorg from the first KAS113_LSHIFT call, not the underscore-free key.
            dtKABPOS.Rows(0)("DRUCK_OZ") = ozorg
        End If

        ' With an empty RT cell the RTF is generated from LT in the RichTextBox. The \fs control
        ' counts in half points, so fs16 (8 pt), or failing that fs17, becomes fs18, fs20, fs22 or
        ' fs24 for the 9, 10, 11 or 12 point box. If neither size is found or no size box is
        ' checked, RTF_LANG stays unset. A filled RT cell is stored as it is.
        If RTF_AKTIV = True Then
            Try
                If iBSStr(_ur.Cells("RT").Value).Trim = "" Then
                    RichTextBox.Text = _ur.Cells("LT").Text
                    If CB_RTF_COURIER.Checked = True Then
                        ' Only one font name is swapped: Arial when present, otherwise Microsoft
                        ' Sans Serif.
                        If Not (RichTextBox.Rtf.IndexOf("Arial") < 0) Then
                            RichTextBox.Rtf = RichTextBox.Rtf.Replace("Arial", "Courier New")
                        ElseIf Not (RichTextBox.Rtf.IndexOf("Microsoft Sans Serif") < 0) Then
                            RichTextBox.Rtf = RichTextBox.Rtf.Replace("Microsoft Sans Serif", "Courier New")
                        End If
                    End If
                    If Not (RichTextBox.Rtf.ToLower.IndexOf("fs16") < 0) Then
                        If CB_RTF_09.Checked Then
                            dtKABPOS.Rows(0)("RTF_LANG") = RichTextBox.Rtf.Replace("fs16", "fs18")
                        ElseIf CB_RTF_10.Checked Then
                            dtKABPOS.Rows(0)("RTF_LANG") = RichTextBox.Rtf.Replace("fs16", "fs20")
                        ElseIf CB_RTF_11.Checked Then
                            dtKABPOS.Rows(0)("RTF_LANG") = RichTextBox.Rtf.Replace("fs16", "fs22")
                        ElseIf CB_RTF_12.Checked Then
                            dtKABPOS.Rows(0)("RTF_LANG") = RichTextBox.Rtf.Replace("fs16", "fs24")
                        End If
                    ElseIf Not (RichTextBox.Rtf.ToLower.IndexOf("fs17") < 0) Then
                        If CB_RTF_09.Checked Then
                            dtKABPOS.Rows(0)("RTF_LANG") = RichTextBox.Rtf.Replace("fs17", "fs18")
                        ElseIf CB_RTF_10.Checked Then
                            dtKABPOS.Rows(0)("RTF_LANG") = RichTextBox.Rtf.Replace("fs17", "fs20")
                        ElseIf CB_RTF_11.Checked Then
                            dtKABPOS.Rows(0)("RTF_LANG") = RichTextBox.Rtf.Replace("fs17", "fs22")
                        ElseIf CB_RTF_12.Checked Then
                            dtKABPOS.Rows(0)("RTF_LANG") = RichTextBox.Rtf.Replace("fs17", "fs24")
                        End If
                    End If
                Else
                    dtKABPOS.Rows(0)("RTF_LANG") = _ur.Cells("RT").Value
                End If
            Catch ex As Exception
            Finally
            End Try
        End If

        ' An empty position part marks a stage row, with KZ_STUFE true and quantity and target
        ' price zero. Otherwise the LV quantity fills both LV_MENGE and VA_MENGE.
        If v_pos = "" Then
            dtKABPOS.Rows(0)("KZ_STUFE") = iBSDBBool(True)
            dtKABPOS.Rows(0)("LV_MENGE") = "0"
            dtKABPOS.Rows(0)("EP_ZIEL") = "0"
        Else
            dtKABPOS.Rows(0)("KZ_STUFE") = iBSDBBool(False)
            dtKABPOS.Rows(0)("LV_MENGE") = iBSDec(_ur.Cells("LV").Value)
            dtKABPOS.Rows(0)("VA_MENGE") = iBSDec(_ur.Cells("LV").Value)
            ' The unit is cut to 4 characters in the grid cell itself, so the grid keeps the
            ' shortened value. m² and m³ are stored as m2 and m3.
            If iBSStr(_ur.Cells("ME").Value).Trim.Length > 4 Then
                _ur.Cells("ME").Value = iBSStr(_ur.Cells("ME").Value).Trim.Substring(0, 4)
            End If
            If iBSStr(_ur.Cells("ME").Value).Trim = "m²" Then
                dtKABPOS.Rows(0)("DIM") = "m2"
            ElseIf iBSStr(_ur.Cells("ME").Value).Trim = "m³" Then
                dtKABPOS.Rows(0)("DIM") = "m3"
            Else
                dtKABPOS.Rows(0)("DIM") = iBSStr(_ur.Cells("ME").Value).Trim
            End If

            ' The EP price goes to EP_ZIEL, to EP_FAK and to L_MACHE_TL, each only when its own
            ' checkbox is checked, so any combination is possible.
            If CB_EPZ.Checked = True Then
                dtKABPOS.Rows(0)("EP_ZIEL") = iBSDec(_ur.Cells("EP").Value)
            End If
            If CB_EPF.Checked = True Then
                dtKABPOS.Rows(0)("EP_FAK") = iBSDec(_ur.Cells("EP").Value)
            End If

            If CB_TL.Checked = True Then
                Call L_MACHE_TL(ozneu, iBSDec(_ur.Cells("EP").Value))
            End If

            ' A PA value of "NNN" leaves POSART untouched.
            If iBSStr(_ur.Cells("PA").Value) = "NNN" Then
            Else
                ' For GAEB 90 the position type is looked up in KABPOA by the first two and the
                ' first three characters of PA. "ABC" searches for "AB" or "ABC"; a one-character
                ' PA searches with two empty strings.
                If GAEB_TYP = "90" Then
                    Dim GAEB_KZ_I, GAEB_KZ_II As String
                    GAEB_KZ_I = ""
                    GAEB_KZ_II = ""
                    If iBSStr(_ur.Cells("PA").Value).Length > 1 Then
                        GAEB_KZ_I = iBSStr(_ur.Cells("PA").Value).Substring(0, 2)
                    End If

                    If iBSStr(_ur.Cells("PA").Value).Length > 2 Then
                        GAEB_KZ_II = iBSStr(_ur.Cells("PA").Value).Substring(0, 3)
                    End If

                    Dim CmdzPOS As New Odbc.OdbcCommand
                    CmdzPOS.Parameters.Clear()
                    Try
                        CmdzPOS.Connection = cnnPGMKAIBS
                        CmdzPOS.CommandText = _
                            "SELECT * FROM KABPOA " & _
                                "WHERE FIRMA   = ? " & _
                                  "AND PROJEKT = ? " & _
                                  "AND (GAEB   = ? OR GAEB = ?)"
                        CmdzPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        CmdzPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
                        CmdzPOS.Parameters.Add("GAEB", Odbc.OdbcType.Char).Value = GAEB_KZ_I
                        CmdzPOS.Parameters.Add("GAEB", Odbc.OdbcType.Char).Value = GAEB_KZ_II
                        CmdzPOS.CommandType = CommandType.Text
                        daKABPOA.SelectCommand = CmdzPOS
                        dtKABPOA = New DataTable
                        ' With no match, a protocol line is added to dtPROTO and counted in
                        ' nrPROTO; it names the readable ordinal G_DROZ, got by splitting the key
                        ' through KAS113_LSHIFT. With matches, the NUMMER of the first row
                        ' returned is used.
                        If daKABPOA.Fill(dtKABPOA) = 0 Then
                            KAS113_LSHIFT(ozneu, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                            drPROTO = dtPROTO.NewRow()
                            drPROTO("TEXT") = "Das GAEB Positionsartenmuster '" & GAEB_KZ_I & " oder " & GAEB_KZ_II & "' bei Position '" & G_DROZ & "'ist nicht vorhanden."
                            dtPROTO.Rows.Add(drPROTO)
                            nrPROTO = nrPROTO + 1
                        Else
                            dtKABPOS.Rows(0)("POSART") = dtKABPOA.Rows(0)("NUMMER")
                        End If
                    Catch ex As Exception
                    Finally
                        CmdzPOS.Dispose()
                    End Try

                Else
                    ' For GAEB 2000 and XML the PA cell is taken as given, except that a value
                    ' iBSInt reads as 0 becomes "1". Any other GAEB_TYP sets no POSART.
                    If GAEB_TYP = "2000" Then
                        If iBSInt(_ur.Cells("PA").Value) = 0 Then
                            dtKABPOS.Rows(0)("POSART") = "1"
                        Else
                            dtKABPOS.Rows(0)("POSART") = _ur.Cells("PA").Value
                        End If

                    Else
                        If GAEB_TYP = "XML" Then
                            If iBSInt(_ur.Cells("PA").Value) = 0 Then
                                dtKABPOS.Rows(0)("POSART") = "1"
                            Else
                                dtKABPOS.Rows(0)("POSART") = _ur.Cells("PA").Value
                            End If
                        End If

                    End If
                End If
            End If
        End If

        ' v_lang_lz is the longest LT text that is kept whole in LANG.
        Dim v_lang_lf As Int32 = 255
        Dim v_lang_lz As Int32 = 7425
        Dim v_zeiger As String = ""

        ' If OKABPOS_WRITE returns True for an LT text longer than 7425 characters, LANG keeps the
        ' first 7424 characters followed by v_zeiger; a 10000-character text gives 7424 characters
        ' plus v_zeiger. This assignment replaces the LANG values set above, so those survive only
        ' when the text is that long and OKABPOS_WRITE returns False.
        If iBSStr(_ur.Cells("LT").Value).Trim.Length > v_lang_lz Then
            If Not (OKABPOS_WRITE(v_zeiger, ozneu, _ur)) Then
            Else
                dtKABPOS.Rows(0)("LANG") = Mid(iBSStr(_ur.Cells("LT").Value).Trim, 1, v_lang_lz - 1) & v_zeiger
            End If
        Else
            dtKABPOS.Rows(0)("LANG") = iBSStr(_ur.Cells("LT").Value).Trim
        End If

        Try
            ' The second save writes all columns filled in Rows(0). On failure the error is shown
            ' and no note-text record is written.
            daKABPOS.Update(dtKABPOS)
        Catch ex As Exception
            'Irgendein Fehler: Es darf nicht weitergegangen werden 
            Dim ermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' A note-text record is added only for positions, that is, when both the HT cell and the
        ' position part are non-empty.
        If iBSStr(_ur.Cells("HT").Value).Trim = "" Then
            Exit Sub
        ElseIf v_pos = "" Then
            Exit Sub
        Else
            Try
                ' The note key uses the same parts with "HT" in place of the index. Since ozneu is
                ' a class field, it still holds this note key after the method ends.
                KAS113_RSHIFT(ozneu, "", v_st5, v_st4, v_st3, v_st2, v_st1, v_pos, "HT")
                ozneu = ozneu.Replace("_", "")

                Cmdz.Connection = cnnPGMKAIBS
                Cmdz.Parameters.Clear()
                '80000-T
                Cmdz.CommandText = _
                       "DELETE FROM KABPOS " & _
                          "WHERE FIRMA   = ? " & _
                            "AND PROJEKT = ? " & _
                            "AND OZ      = ?"
                Cmdz.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                Cmdz.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
                Cmdz.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = CStr(ozneu)
                Cmdz.CommandType = CommandType.Text
                If Cmdz.ExecuteNonQuery = 0 Then
                End If
            Catch ex As Exception
            Finally
                Cmdz.Dispose()
            End Try

            ' The note row is added to dtKABPOS beside the main row and saved through the same
            ' adapter. By default the earlier Update accepted the main row's changes, so only the
            ' new row is inserted.
            Try
                Dim drKABPOS As DataRow
                drKABPOS = dtKABPOS.NewRow
                KAS113_INIPOS(drKABPOS)
                drKABPOS("FIRMA") = PR_FIRMA
                drKABPOS("PROJEKT") = PROJEKT_AKT
                KAS113_RSHIFT(ozneu, "", v_st5, v_st4, v_st3, v_st2, v_st1, v_pos, "HT")
                ozneu = ozneu.Replace("_", "")
                drKABPOS("OZ") = ozneu
                If RTF_AKTIV = True Then
                    drKABPOS("LANG") = iBSStr(_ur.Cells("HT").Value).Trim
                    Try
                        RichTextBox.Text = iBSStr(_ur.Cells("HT").Value).Trim
                        If CB_RTF_COURIER.Checked = True Then
                            If Not (RichTextBox.Rtf.IndexOf("Arial") < 0) Then
                                RichTextBox.Rtf = RichTextBox.Rtf.Replace("Arial", "Courier New")
                            ElseIf Not (RichTextBox.Rtf.IndexOf("Microsoft Sans Serif") < 0) Then
                                RichTextBox.Rtf = RichTextBox.Rtf.Replace("Microsoft Sans Serif", "Courier New")
                            End If
                        End If
                        ' Unlike the main text, only fs16 is replaced here, and RTF_LANG is set
                        ' whenever a size box is checked. If fs16 does not occur, the RTF is
                        ' stored unchanged.
                        If CB_RTF_09.Checked Then
                            drKABPOS("RTF_LANG") = RichTextBox.Rtf.Replace("fs16", "fs18")
                        ElseIf CB_RTF_10.Checked Then
                            drKABPOS("RTF_LANG") = RichTextBox.Rtf.Replace("fs16", "fs20")
                        ElseIf CB_RTF_11.Checked Then
                            drKABPOS("RTF_LANG") = RichTextBox.Rtf.Replace("fs16", "fs22")
                        ElseIf CB_RTF_12.Checked Then
                            drKABPOS("RTF_LANG") = RichTextBox.Rtf.Replace("fs16", "fs24")
                        End If
                    Catch ex As Exception
                    Finally
                    End Try
                Else
                    drKABPOS("LANG") = iBSStr(_ur.Cells("HT").Value).Trim
                End If
                drKABPOS("TEXT") = "Hinweistextposition!"
                ' An HTPositionsart of "OK" selects the type "HT"; any other value is used as the
                ' position type itself.
                If HTPositionsart = "OK" Then
                    drKABPOS("POSART") = "HT"
                Else
                    drKABPOS("POSART") = HTPositionsart
                End If
                drKABPOS("KZ_STUFE") = iBSDBBool(False)
                dtKABPOS.Rows.Add(drKABPOS)
                daKABPOS.Update(dtKABPOS)
            Catch ex As Exception
                Dim ermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            Finally
            End Try
        End If
    End Sub
End Class
