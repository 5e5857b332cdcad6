' Writes one parsed bill-of-quantities entry at a time into in-memory DataTables: a main row per
' position or stage in dtkabpos, overflow segments of long text in dtokabpos, 55-character owner
' or bidder text lines in dtkabpot and one note row in dtkabpon. The entry point kabpos_write
' builds the key OZ_PK through oz_pos_bilden. It then inserts a new row or, in merge mode, finds
' and updates the existing one, filling its columns through kabpos_load or the price-only
' kabpos_da84_load. All methods work on form-level state that the parser fills beforehand, such as
' the current row variables, text StringBuilders, price and quantity fields and counters. They
' reset that state once it is used, so each must run after its entry's data is collected and
' before the next entry starts.
Imports System.Xml
Imports zalravo.Evnevan_Funktionen
Imports zalravo.Konstanten_import
Imports System.Data.OracleClient


Partial Public Class frm_jalrinex

    '======================================================================================
#Region "KABPOS-write"
    ''' <summary>
    ''' Returns False only when the user chooses to stop, either on a DA84 position missing from the
    ''' merge data or on a row the table rejects. Every other path returns True after advancing the
    ''' line count with zeile_plus and clearing the position and index, both the form fields and the
    ''' ByRef arguments.
    ''' </summary>
    Public Function kabpos_write(ByVal _stufe5 As String, ByVal _stufe4 As String, ByVal _stufe3 As String, ByVal _stufe2 As String, ByVal _stufe1 As String, ByRef _position As String, ByRef _index As String) As Boolean

        Dim bestehende_position As Boolean

        ' oz_pos_bilden runs first because OZ_PK, used in the filter and as the row key below,
        ' comes from it.
        oz_pos_bilden(True, _stufe5, _stufe4, _stufe3, _stufe2, _stufe1, _position, _index)

        If kabpos_merge Then
            ' In merge mode existing rows are searched by the three key columns FIRMA, PROJEKT and
            ' OZ; the filter stays on the default view until it is set back to empty at the end.
            dtkabpos.DefaultView.RowFilter = "FIRMA=" & CStr(firma) & " and PROJEKT='" & nummer & "' and OZ='" & OZ_PK & "'"
            If dtkabpos.DefaultView.Count = 0 Then
                ' DA84 data only carries prices, so a DA84 entry without a matching row is not
                ' created. The user decides whether to stop, and on continuing the entry is only
                ' marked red in the grid's last row.
                If da84_OK = True Then
                    Dim result As DialogResult = MessageBox.Show("Positon fehlt:" & tb_oz.Text & vbCrLf & "Stufe_id:" & vbTab & stufe_ID & vbCrLf & "  Pos_id:" & vbTab & position_ID & vbCrLf & " J=Stop N=Weiter", _
                 "DA84-Positoin fehlt", _
                 MessageBoxButtons.YesNo)
                    If result = DialogResult.Yes Then
                        Return False
                    Else
                        Stufen_Pos_Grid.Rows(Stufen_Pos_Grid.Rows.Count - 1).Cells("Item").Style.BackColor = Color.Red

                    End If
                Else
                    ' A new row gets its key columns before kabpos_load fills the rest, and it is
                    ' added to the table only after loading.
                    drkabpos = dtkabpos.NewRow
                    drkabpos("FIRMA") = firma
                    drkabpos("PROJEKT") = nummer
                    drkabpos("OZ") = OZ_PK
                    kabpos_load(_position, _index)
                    dtkabpos.Rows.Add(drkabpos)
                End If
            Else
                bestehende_position = True
                ' The matched row is edited in place; it already belongs to the table, so no
                ' Rows.Add follows.
                drkabpos = dtkabpos.DefaultView.Item(0).Row
                If da84_OK = True Then
                    kabpos_da84_load(_position, _index)
                Else
                    kabpos_load(_position, _index)
                End If
            End If
        Else
            drkabpos = dtkabpos.NewRow
            drkabpos("FIRMA") = firma
            drkabpos("PROJEKT") = nummer
            drkabpos("OZ") = OZ_PK
            If da84_OK = True Then
                kabpos_da84_load(_position, _index)
            Else
                kabpos_load(_position, _index)
            End If
            ' Without merging every entry is a new row; Rows.Add throws when the table rejects it,
            ' for example on a key that already exists, which is reported as a duplicate position.
            Try
                dtkabpos.Rows.Add(drkabpos)
            Catch execption As exception
                Dim result As DialogResult = MessageBox.Show(execption.Message _
                    & vbCrLf & vbCrLf & "Position doppelt...d.h. diese Position kann NICHT eingelesen werden!!!" & vbCrLf & "Stufe_id:" & vbTab & stufe_ID & vbCrLf & _
                                "  Pos_id:" & vbTab & position_ID & vbCrLf & vbCrLf & _
                                "Weiter = ok," & vbTab & " Ende = Abbrechen." _
                                , "Doppelte Position eingelesen", _
                                MessageBoxButtons.OKCancel)
                If result = DialogResult.OK Then
                    ' Continuing skips the entry and takes one back from zeile_oz.
                    zeile_oz = zeile_oz - 1

                Else
                    Return False
                End If
            End Try
        End If
        ' Trace output is written only when either debug switch is on.
        If deb Or deb_phaseOZ Then
            Write(2, "Phase:" & phase & " / " & TYP_PS & " in ZL:" & Zeile & "Tabelle_OZ:" & OZ_PK & vbCrLf)
        End If

        zeile_plus()
        position = Nothing
        index = Nothing
        _position = Nothing
        _index = Nothing
        dtkabpos.DefaultView.RowFilter = ""
        Return True
    End Function

    ''' <summary>
    ''' KABPOS (2)-Daten
    ''' </summary>
    ''' <remarks>
    ''' NEUE_SEITE = Neue Seite vor?  J/N 
    ''' LV-Menge - LV-Menge, Einzelpreis                            => pos_lv_menge,pos_EP(a_liste(2)
    ''' in KABPOS LV_MENGE                                          => pos_lv_menge, 
    ''' in EP_ZIEL, Kennzeichen (KZ_ZIEL) (AG-Preis) "A" (F/A=G/V)  => pos_EP
    ''' KZ_WIEVOR= Einheitspreis wie vor?         (z. B. aus LV) J/N  "F" oder Leerzeichen?!!
    ''' KZ_STUFE = Kurztext-Typ (G,K,L,T (immer T)
    ''' natuerlich G ist gar nicht vorhanden in LV-Daten
    ''' KZ_FRMEN = nur VOB C-Fragen: Text formatenübergreifend J/N
    ''' </remarks>
    Public Function kabpos_load(ByRef _position As String, ByRef _index As String) As Boolean
        ' Fills the current row drkabpos from the parser state: an entry with a non-blank position
        ' number is a position, anything else a stage. Position fields are written and their
        ' parser variables reset. Then the shared flag, counter, audit, short text, long text and
        ' image columns are written for both kinds. Flags use MSS_TRUE/MSS_FALSE when MSS is set,
        ' otherwise the letters T and F.
        Dim cs As String
        Dim ks As Integer
        Dim return_val As Boolean
        Dim last_chance As String = ""
        ' The short text length is taken here, before the builder is emptied, and decides further
        ' down whether TEXT is written.
        ks = sb_kurztext_texte.Length
        ' A position number of eight blanks, an empty string or Nothing marks a stage; in VB
        ' comparing Nothing with an empty string is already true.
        If Not (_position = "        " Or _position Is Nothing Or _position = "") Then
            positionen_anz = positionen_anz + 1
            return_val = True
            element_last = "TYP"
            TYP_PS = "P"
            grid_laden(TYP_PS)

            If MSS Then
                drkabpos("KZ_STUFE") = MSS_FALSE
            Else
                drkabpos("KZ_STUFE") = "F"
            End If

            drkabpos("LV_MENGE") = pos_lv_menge
            ' A zero VA quantity falls back to the LV quantity.
            If pos_va_menge = 0 Then
                drkabpos("VA_MENGE") = pos_lv_menge
            Else
                drkabpos("VA_MENGE") = pos_va_menge
            End If

            If len > 0 Then
                leer_am_anfang_entfernen(sb_kurztext_texte.ToString)
                crlf_am_ende_entfernen(sb_kurztext_texte.ToString)
            End If

            drkabpos("GRUPPE") = "A"
            ' DIM keeps at most pos_me_length_max characters of the unit.
            drkabpos("DIM") = Mid(pos_me, 1, pos_me_length_max)

            ' An empty or single-space article falls back to pos_pa_kurz. A different article is
            ' looked up and loaded into the grid under the element name Provis, with element_last
            ' saved and restored around it so the caller's element state is unchanged.
            If pos_art = "" Or pos_art = " " Then
                pos_art = pos_pa_kurz
            ElseIf pos_art <> pos_pa_kurz Then

                pos_art_suchen(pos_art)
                cs = element_last
                element_last = "Provis"
                grid_laden(UCase(Mid(pos_art, 1, 3)))
                element_last = cs
            End If

            If pos_art_gru_wahl <> "" Then
                drkabpos("FORMEL") = pos_art_gru_wahl
            End If
            ' The formula choice applies to one position only and is cleared whether or not it was
            ' written.
            pos_art_gru_wahl = ""

            ' POSART holds the first three characters in upper case, the same key passed to
            ' grid_laden above.
            drkabpos("POSART") = UCase(Mid(pos_art, 1, 3))
            drkabpos("KZ_WIEVOR") = KZ_EFB_POS

            If IsNumeric(Nachtrag_nr) Then
                drkabpos("NACH_NR") = Nachtrag_nr
            Else
                drkabpos("NACH_NR") = Nothing
            End If
            If MSS Then
                ' Positions whose KZ_EFB_POS flag is true, in either notation, get a red quantity
                ' cell in the grid's last row.
                If KZ_EFB_POS = MSS_TRUE Then
                    Stufen_Pos_Grid.Rows(Stufen_Pos_Grid.Rows.Count - 1).Cells("Qty").Style.ForeColor = Color.Red
                ElseIf KZ_EFB_POS = "T" Then
                    Stufen_Pos_Grid.Rows(Stufen_Pos_Grid.Rows.Count - 1).Cells("Qty").Style.ForeColor = Color.Red
                End If
            End If

            ' The target price and its marker A are set only for a non-zero unit price; EP_FAK
            ' additionally needs EP_NACH_EPFAKT.
            If pos_EP <> 0 Then
                drkabpos("EP_ZIEL") = pos_EP
                drkabpos("KZ_ZIEL") = "A"
            End If
            If EP_NACH_EPFAKT = True And pos_EP <> 0 Then
                drkabpos("EP_FAK") = pos_EP
            End If
            drkabpos("FA_MENGE") = 0
            drkabpos("FP_MENGE") = 0
            drkabpos("SF_MENGE") = 0
            drkabpos("EP_KAL") = 0
            drkabpos("SCHUETTELN") = 0
            pos_lv_menge = 0
            ' STLB_NR is split by fixed positions into seven parts of 2, 3, 3, 2, 2, 2 and 2
            ' characters, 16 in all; for example characters 6 to 8 go to STLB_T1. A shorter value
            ' leaves the later parts empty. It is cleared afterwards so the next position does not
            ' inherit it.
            If STLB_NR = Nothing Then
            Else
                drkabpos("STLB_AUS") = Mid(STLB_NR, 1, 2)
                drkabpos("STLB_LB") = Mid(STLB_NR, 3, 3)
                drkabpos("STLB_T1") = Mid(STLB_NR, 6, 3)
                drkabpos("STLB_T2") = Mid(STLB_NR, 9, 2)
                drkabpos("STLB_T3") = Mid(STLB_NR, 11, 2)
                drkabpos("STLB_T4") = Mid(STLB_NR, 13, 2)
                drkabpos("STLB_T5") = Mid(STLB_NR, 15, 2)
                STLB_NR = Nothing
            End If

            ' Per-position parser values are reset here so the following entry starts blank.
            pos_EP = 0
            pos_GP = 0
            pos_me = Nothing
            pos_art = Nothing
            If MSS Then
                KZ_EFB_POS = MSS_FALSE
            Else
                KZ_EFB_POS = "F"
            End If

            Nachtrag_nr = 0
            position = Nothing
            index = Nothing
            _position = Nothing
            _index = Nothing

        Else
            ' Stufe 
            Stufen_anz = Stufen_anz + 1
            ' A stage gets the true stage flag and a zero GP_FAK but none of the position's price
            ' or quantity columns.
            return_val = False
            element_last = "TYP"
            TYP_PS = "S"
            grid_laden(TYP_PS)
            If MSS Then
                drkabpos("KZ_STUFE") = MSS_TRUE
            Else
                drkabpos("KZ_STUFE") = "T"
            End If

            drkabpos("GP_FAK") = 0
        End If
        ' From here on the columns are written for positions and stages alike.
        drkabpos("U_VERSION") = "!" ' erst mal vorbelegen
        If MSS Then
            drkabpos("NEUE_SEITE") = MSS_FALSE
            drkabpos("MW_AUS") = MSS_FALSE
            drkabpos("kz_fertig") = MSS_FALSE
            drkabpos("KZ_FRMEN") = MSS_FALSE
            drkabpos("KZ_ZUSCHLAG") = MSS_FALSE
            drkabpos("KZ_WIEVOR") = MSS_FALSE
            drkabpos("KZ_KAL") = MSS_FALSE
        Else
            drkabpos("NEUE_SEITE") = "F"
            drkabpos("MW_AUS") = "F"
            drkabpos("kz_fertig") = "F"
            drkabpos("KZ_FRMEN") = "F"
            drkabpos("KZ_ZUSCHLAG") = "F"
            drkabpos("KZ_WIEVOR") = "F"
            drkabpos("KZ_KAL") = "F"
        End If

        drkabpos("GP_KAL") = 0
        drkabpos("ARGE_NR") = 0
        drkabpos("STD_VOR") = 0
        drkabpos("STD_IST") = 0
        drkabpos("AUS_NR") = 0

        'nicht hinter der 2000-Oberfläche
        drkabpos("LGK_FAK") = 0
        drkabpos("LGK_FILO") = 0
        drkabpos("LGK_AEN") = 0
        ' Every loaded row, position or stage, is stamped with creation date, time and user.
        drkabpos("DAT_ANL") = Now.Date
        drkabpos("UHR_ANL") = Now
        drkabpos("USER_ANL") = benutzer
        ' kabpos_anz and kabpos_stufe count every loaded row, positions and stages together.
        kabpos_anz = kabpos_anz + 1
        kabpos_stufe = kabpos_stufe + 1
        ' The leading line feed and spaces are removed from a local copy, which the ByRef call can
        ' change. TEXT then takes at most len_kt characters, and the builder is emptied for the
        ' next entry.
        If ks > 0 Then
            Dim kurztext As String = sb_kurztext_texte.ToString
            leer_am_anfang_entfernen(kurztext)
            drkabpos("TEXT") = Mid(kurztext, 1, len_kt)
            If sb_kurztext_texte.Length > 0 Then
                sb_kurztext_texte.Remove(0, sb_kurztext_texte.Length)
            End If
            kt_anz = 0
        End If
        'langtext
        If langtexte_einlesen Then
            ' Long text is handled only when langtexte_einlesen is on; ks is reused for its
            ' length.
            ks = sb_langtext_texte.Length
            If ks > 0 Then
                If ohne_rtf Then
                    ' Plain text longer than len_lt is split. okabpos_write stores everything from
                    ' character len_lt on in segment rows, and LANG keeps the first len_lt - 1
                    ' characters followed by 0001, the number of the first segment.
                    If sb_langtext_texte.Length > len_lt Then
                        If okabpos_write(last_chance) = False Then
                            Return False
                        End If
                        drkabpos("LANG") = Mid(sb_langtext_texte.ToString, 1, len_lt - 1) & "0001"
                    Else
                        drkabpos("LANG") = Mid(sb_langtext_texte.ToString, 1, sb_langtext_texte.Length)
                    End If
                    sb_langtext_texte.Remove(0, sb_langtext_texte.Length)
                    lt_anz = 0
                Else
                    ' RTF-Text
                    '------------------------------------------------------------------------------------------------------------------
                    ' hier werden die rtf-Testdaten bei langtexte fuer Umsetzungsversuche fuer HTMl geprüft (Einlesen mit Formatierung)
                    '------------------------------------------------------------------------------------------------------------------
                    If rtf_testdaten_ok Then
                        drkabpos("RTF_LANG") = Mid(rtf_testdaten.ToString, 1, rtf_testdaten.Length)
                        If rtf_test_zeigen Then
                            Frm_rtf.RTF_LANG.Rtf = Mid(rtf_testdaten.ToString, 1, rtf_testdaten.Length)
                            Frm_rtf.ShowDialog()
                        End If
                        rtf_testdaten_anz += 1
                        If rtf_testdaten_anz > rtf_testdaten_max Then
                            Dim result As DialogResult = MessageBox.Show("OZ_aktuell:" & OZ_PK & " J=Stop N=Weitere 10 rtf-Texte" & vbCrLf, _
                                                         rtf_testdatei, _
                                                         MessageBoxButtons.YesNo)
                            If result = DialogResult.Yes Then
                                rtf_testdaten_ok = False

                            Else
                                rtf_testdaten_anz = 1

                            End If
                        End If
                        '----------------------------------------------------

                    Else
                        ' Segmenting RTF text needs both a text longer than len_lt_rtf_ora and
                        ' tr_text_len. The stored head gets the RTF header in front and ends with
                        ' the segment number okabpos_write hands back in last_chance.
                        If sb_langtext_texte.Length > len_lt_rtf_ora And tr_text_len Then
                            If okabpos_write(last_chance) = False Then
                                Return False
                            End If
                            drkabpos("RTF_LANG") = "{\rtf1" & Mid(sb_langtext_texte.ToString, 1, len_lt_rtf_ora) & last_chance
                        Else
                            drkabpos("RTF_LANG") = "{\rtf1" & Mid(sb_langtext_texte.ToString, 1, sb_langtext_texte.Length)
                        End If
                    End If
                    ' The long text builder is emptied in every RTF case, also in test mode, where
                    ' its content is not stored.
                    sb_langtext_texte.Remove(0, sb_langtext_texte.Length)
                    lt_anz = 0
                End If
            End If
        End If

        ' An image collected for this entry goes to BILD, and a failed assignment is ignored. The
        ' picture is released either way so it is not attached to the next entry.
        If oimage.picture Is Nothing Then
        Else

            Try
                drkabpos("BILD") = image_buffer_LV
            Catch exception As Exception
            End Try
            oimage.picture = Nothing
            image_width = 0
        End If

    End Function

    '---------------------------------------------------------------------------------------------------------
    'DA84 :  entweder EP_ZIEL / EP_FAK müssen gesetzt werden.
    ''' <summary>
    ''' KABPOS (2)-Daten 84-Codes
    ''' </summary>
    '''<remarks>
    ''' (Oz=0100) 
    ''' DA84: Standardwert: Kurztext1=84, 2=, 3= 
    ''' Positionstext 
    ''' Kurztext: 8404, d.h. Kurztext 1: 8; Kurztext2: 4  
    ''' Kurztext1-Codes
    ''' 8 Positionen-Angaben   4=Kurztext 
    ''' 21=Leistung von Dritten 
    ''' 31=Stundenlohnarbeiten 
    ''' 1=Einheitspreise handschriftlich 
    ''' 2=Einheitspreise aus Urkalkulation 
    ''' 3=Einheitspreise aus maschineller Preisermittlung 
    ''' 4=Vorgabe für Ausführung durch AG
    ''' 40=Trenner für Stufeninhalte 
    ''' 5=Verwertung 
    ''' 
    ''' Kurztext2-Codes, in Abhängigkeit von Kurztext 1
    ''' Blatt- und Positionen-Angaben 
    ''' 1 = Blatt beschrieben d.h. drucken 
    ''' 2 = Blatt ohne Position 
    ''' Stufeninhaltsangaben
    ''' 1=Titel  2=Los 3=Untertitel 4= UT2,UT3, UT4 5=Position 6= Titel/Los
    ''' 
    ''' DA84: Positionseinzelangaben  (bei latxt martxt=) 
    ''' 411 = normal schreiben
    ''' 421 = Prosa schreiben 
    ''' 201 = Titel schreiben
    ''' 412 = aufzählen
    ''' 
    ''' DA84 Z0 Positionsangaben 
    ''' muss, wenn Positionstext hinter statt vor der Mengeneinheit und dem Positionsartikel
    ''' KVP / PA /AK ausgedruckt werden soll.... bei Z0 muss PNTD stehen.... nur dann wird der 
    ''' Positionstext hinter der Mengeneinheit gedruckt.
    ''' Z0: Menge E  Artikelnummer= KVP-Druck!    
    ''' Z1: Menge E  D.h. Artikelnummer wird Positionstext vorgeschoben
    ''' Z3: Menge E und Artikelnummer werden unterdrückt: Text fängt direkt nach oben links an
    ''' Einheitspreis wird unterdrückt
    ''' Qualitätessicherung
    '''Z1: Es werden alle Positionen gedruckt, die noch nicht geändert wurden. 
    '''Z2: Es werden nur die Positonen gedruckt, mit denen der letzte Neudruck seit VB-Änderung durchgeführt wurde. 
    '''Durch Z2 wird also protokolliert, welche Positionen vor der Qualitätssicherung neu gedruckt wurden.
    ''' 
    ''' Yx: = Text wird nicht blockformatgerecht (S4) bzw formatgerecht (S5) umbrchechen durch freien Satzfpiegel
    ''' 
    ''' </remarks>
    Public Function kabpos_da84_load(ByRef _position As String, ByRef _index As String) As Boolean
        ' Price-only counterpart of kabpos_load for DA84 data. For a position it writes only the
        ' discounted unit price and the creation stamp, leaving every other column as it is, so on
        ' a merged row the data loaded earlier stays. Stages only update counters and the grid.
        Dim return_val As Boolean

        If Not (_position = "        " Or _position Is Nothing Or _position = "") Then
            positionen_anz = positionen_anz + 1
            return_val = True
            element_last = "TYP"
            TYP_PS = "P"
            grid_laden(TYP_PS)

            ' pos_nachlass is a percentage taken off once and then cleared; for example 200 with
            ' 10 gives 200 - 2000 / 100 = 180. The price goes to EP_ZIEL, EP_FAK or both,
            ' depending on the two DA84 switches, and the stamp is written only when a price
            ' exists.
            If pos_EP <> 0 Then ' Einheitspreis ebenfalls erwartet
                If pos_nachlass <> 0 Then
                    pos_EP = pos_EP - (pos_EP * pos_nachlass) / 100
                    pos_nachlass = 0
                End If
                If da84_ep_ZEP = True Then
                    drkabpos("EP_ZIEL") = pos_EP
                End If
                If da84_ep_FAKT Then
                    drkabpos("EP_FAK") = pos_EP
                End If
                drkabpos("DAT_ANL") = Now.Date
                drkabpos("UHR_ANL") = Now
                drkabpos("USER_ANL") = benutzer
            End If


            ' Parser values are reset as in kabpos_load, but quantities, STLB number and texts are
            ' not touched here.
            pos_EP = 0
            pos_GP = 0
            pos_me = Nothing
            pos_art = Nothing

            position = Nothing
            index = Nothing
            _position = Nothing
            _index = Nothing
        Else
            ' Stufe 
            Stufen_anz = Stufen_anz + 1
            return_val = False
            element_last = "TYP"
            TYP_PS = "S"
            grid_laden(TYP_PS)
        End If
        kabpos_anz = kabpos_anz + 1
        kabpos_stufe = kabpos_stufe + 1
    End Function
    '---------------------------------------------------------------------------------------------------------

    '------- OP Kabpos (Hier wird die gemeinsame Key festgesetzt)
    Private Function kabpos_key(ByVal _Firma As Integer, ByVal _stufe5 As String, ByVal _stufe4 As String, ByVal _stufe3 As String, ByVal _stufe2 As String, ByVal _stufe1 As String, ByVal _position As String, ByVal _index As String, ByVal _Projekt As String) As Boolean


        ' Sets the key columns on the current row; OZ_PK is rebuilt by oz_pos_bilden from the
        ' stage levels, position and index before OZ is assigned.
        drkabpos("FIRMA") = _Firma
        drkabpos("PROJEKT") = _Projekt

        oz_pos_bilden(True, _stufe5, _stufe4, _stufe3, _stufe2, _stufe1, _position, _index)
        drkabpos("OZ") = OZ_PK
    End Function

    ''' <summary>
    ''' Writes the part of the long text beyond the main row's column into numbered segment rows,
    ''' one per loop pass, starting at 0001. okabpos_load fills each segment and sets len_gesamt to
    ''' zero on the last one, which ends the loop. The ByRef _segment returns the number of the last
    ''' segment written. okabpos_load moves it one ahead, but rett_segm keeps the value from before
    ''' that call. Langtexte_anz counts each call.
    ''' </summary>
    Public Function okabpos_write(ByRef _segment As String) As Boolean
        Dim len_gesamt As Integer = sb_langtext_texte.Length
        Dim rett_segm As String = ""
        Langtexte_anz = Langtexte_anz + 1
        Dim segm As Integer = 0
        Do While len_gesamt > 0
            segm = segm + 1
            ' The format pads the counter to four digits, so 1 becomes 0001.
            _segment = String.Format("{0,4:d4}", segm)
            rett_segm = _segment
            ' Merge mode reuses a segment row with the same key and number and only updates it
            ' (U). Otherwise a new row is prepared and added (W).
            If kabpos_merge Then
                dtokabpos.DefaultView.RowFilter = "FIRMA=" & CStr(firma) & " and PROJEKT='" & nummer & "' and OZ='" & OZ_PK & "' and SEGM='" & _segment & "'"
                If dtokabpos.DefaultView.Count = 0 Then
                    drokabpos = dtokabpos.NewRow
                    drokabpos("FIRMA") = firma
                    drokabpos("PROJEKT") = nummer
                    drokabpos("OZ") = OZ_PK
                    drokabpos("SEGM") = _segment
                    okabpos_load("W", _segment, len_gesamt, segm, rett_segm)
                Else
                    drokabpos = dtokabpos.DefaultView.Item(0).Row
                    okabpos_load("U", _segment, len_gesamt, segm, rett_segm)
                End If
            Else
                drokabpos = dtokabpos.NewRow
                drokabpos("FIRMA") = firma
                drokabpos("PROJEKT") = nummer
                drokabpos("OZ") = OZ_PK
                drokabpos("SEGM") = _segment
                okabpos_load("W", _segment, len_gesamt, segm, rett_segm)
            End If
        Loop
        _segment = rett_segm
        Return True
    End Function

    ''' <summary>
    ''' Cuts segment _SEGM out of sb_langtext_texte into DATA. The offsets follow the head the
    ''' caller keeps in the main row, characters 1 to len_lt - 1. So segment 1 starts at character
    ''' len_lt, and each further one starts len_lt_OFT_ORA characters later.
    ''' </summary>
    Public Function okabpos_load(ByRef todo As String, ByRef _segment As String, ByRef _len_gesamt As Integer, ByRef _SEGM As Integer, ByRef _rett_SEGM As String) As Boolean
        Dim len_data As Integer
        Dim start As Integer = sb_langtext_texte.Length
        ' With MSS the chunk size is four characters below len_lt_OFT_MSS, leaving room for the
        ' four-digit next-segment number appended below.
        If MSS Then
            len_lt_OFT_ORA = len_lt_OFT_MSS - 4
            del_mss = 3
        End If
        If tr_langtext Then
            len_data = drokabpos("DATA").ToString.Length
            If len_data > 100 Then
                MessageBox.Show("Langtext von Hinten/ " & Mid(drokabpos("SEGM").ToString, len_data - 50), "Länge:" & len_data, MessageBoxButtons.OK)
            End If
        End If
        ' _segment now holds the number of the following segment, used as the chain marker.
        _segment = String.Format("{0,4:d4}", _SEGM + 1)
        ' Example with len_lt 2000, len_lt_OFT_ORA 3996 and 7000 characters: segment 1 starts at
        ' 2000, and since 2000 + 3996 is not above 7000 it takes characters 2000 to 5995 plus
        ' 0002. Segment 2 starts at 5996 and exceeds the total, so it takes the remaining 1005
        ' characters without a marker and ends the loop.
        start = len_lt + len_lt_OFT_ORA * (_SEGM - 1)
        If start + len_lt_OFT_ORA > _len_gesamt Then
            drokabpos("DATA") = Mid(sb_langtext_texte.ToString, start, _len_gesamt - start + 1)
            _len_gesamt = 0
        Else
            drokabpos("DATA") = Mid(sb_langtext_texte.ToString, start, len_lt_OFT_ORA) & _segment
        End If
        ' With tr_langtext set, a DATA value over 100 characters is traced by showing its last
        ' characters and length.
        If tr_langtext Then
            len_data = drokabpos("DATA").ToString.Length
            If len_data > 100 Then
                MessageBox.Show("Langtext von Hinten/ " & Mid(drokabpos("DATA").ToString, len_data - 50), "Länge:" & len_data, MessageBoxButtons.OK)
            End If
        End If
        ' Only new rows are added, since an updated row is already in the table; a failed add
        ' offers a debugger break on Yes.
        If todo = "W" Then
            Try
                dtokabpos.Rows.Add(drokabpos)
            Catch ex As Exception
                Dim titel As String = "OKABPOS - Aktuelle Ordnungszahl:"
                Dim result As DialogResult = MessageBox.Show("OZ_aktuell:" & OZ_PK & " Segment:" & _segment & " J=Stop" & vbCrLf & ex.Message, titel, MessageBoxButtons.YesNo)
                If result = DialogResult.Yes Then
                    Debugger.Break()
                End If
                If result = DialogResult.Cancel Then
                    Return False
                End If
            End Try
            Return True
        End If
        Return True
    End Function
#End Region
    '======================================================================================

#Region "KABPOT-write"
    ''' <summary>
    ''' Splits the owner or bidder text into rows of 55 characters for dtkabpot, numbering them
    ''' consecutively in IDENT. owbt_LNR is raised by 100 first and afterwards reset to that raised
    ''' value, not left past the last line. So each call starts its numbers 100 above the previous
    ''' call's start. At the end the builder, owbt_NR and the owner, bidder and present flags are
    ''' reset.
    ''' </summary>
    Public Function kabpot_write() As Boolean
        Dim len_gesamt As Integer = sb_ownerbietertext_texte.Length
        Dim start As Integer
        Dim lnr_rett As Integer = owbt_LNR + 100
        owbt_LNR = owbt_LNR + 100
        Dim knr As String
        Dim zeile_nr As Integer = 0
        ' Line n, counted from 0, starts at character 55 * n + 1, the 1-based start that Mid
        ' expects.
        start = 55 * zeile_nr + 1
        Do While len_gesamt > 0
            drkabpot = dtkabpot.NewRow
            drkabpot("FIRMA") = firma
            drkabpot("PROJEKT") = nummer
            drkabpot("OZ") = OZ_PK
            drkabpot("IDENT") = String.Format("{0,6:d6}", owbt_LNR)
            ' owbt_NR is divided by 100 until it is below 100 so it fits the two-digit part of
            ' KNR; for example 1234 becomes 12, with CInt rounding the quotient.
            Do While owbt_NR > 99
                owbt_NR = CInt(owbt_NR / 100)
            Loop
            ' KNR starts with A for owner text and with B otherwise, followed by the two-digit
            ' number.
            If ownertext Then
                knr = "A" & String.Format("{0,2:d2}", owbt_NR)
            Else
                knr = "B" & String.Format("{0,2:d2}", owbt_NR)
            End If
            drkabpot("KNR") = knr
            drkabpot("TEXT") = Mid(sb_ownerbietertext_texte.ToString, start, 55)
            Try
                dtkabpot.Rows.Add(drkabpot)
            Catch ex As Exception
                Dim titel As String = "KABPOT - Aktuelle Ordnungszahl:"
                ' On a failed add the user can break into the debugger (Yes), skip the line (No,
                ' the default) or stop with False (Cancel).
                Dim stil As MsgBoxStyle = MsgBoxStyle.YesNoCancel Or MsgBoxStyle.DefaultButton2
                Dim antwort As MsgBoxResult = MsgBox("OZ_aktuell:" & OZ_PK & " J=Stop" & vbCrLf & ex.Message, stil, titel)
                If antwort = MsgBoxResult.Yes Then
                    Debugger.Break()
                End If
                If antwort = MsgBoxResult.Cancel Then
                    Return False
                End If
            End Try
            owbt_LNR = owbt_LNR + 1
            zeile_nr = zeile_nr + 1
            start = 55 * zeile_nr + 1
            ' The loop ends once the next start lies beyond the text. 120 characters give lines at
            ' 1, 56 and 111, and then 166 stops it; exactly 110 give two lines. An empty text
            ' writes no row.
            If len_gesamt < start Then
                len_gesamt = 0
            End If
        Loop
        sb_ownerbietertext_texte.Length = 0
        owbt_LNR = lnr_rett
        owbt_NR = 0
        ownertext = False
        bietertext = False
        ownerbietertext_vorhanden = False
    End Function
#End Region
    '======================================================================================

#Region "KABPON-write"
    ''' <summary>
    ''' Stores the collected note text as one dtkabpon row, cut to 4000 characters, with the same
    ''' Yes/No/Cancel handling on a failed add. The builder and hinweis_vorhanden are reset unless
    ''' the user cancels.
    ''' </summary>
    Public Function kabpon_write() As Boolean
        drkabpon = dtkabpon.NewRow
        drkabpon("FIRMA") = firma
        drkabpon("PROJEKT") = nummer
        drkabpon("OZ") = OZ_PK
        drkabpon("HINWEIS") = Mid(sb_hinweis_texte.ToString, 1, 4000)
        Try
            dtkabpon.Rows.Add(drkabpon)
        Catch ex As Exception
            Dim titel As String = "KABPON - Aktuelle Ordnungszahl:"
            Dim stil As MsgBoxStyle = MsgBoxStyle.YesNoCancel Or MsgBoxStyle.DefaultButton2
            Dim antwort As MsgBoxResult = MsgBox("OZ_aktuell:" & OZ_PK & " J=Stop" & vbCrLf & ex.Message, stil, titel)
            If antwort = MsgBoxResult.Yes Then
                Debugger.Break()
            End If
            If antwort = MsgBoxResult.Cancel Then
                Return False
            End If
        End Try
        sb_hinweis_texte.Length = 0
        hinweis_vorhanden = False
    End Function
#End Region
    '======================================================================================

#Region "selten gebrauchte Funktionen ohne Datenfelder"

    ''' <summary>
    ''' Removes at most one line feed, then a space, and recurses after each removed space, so a
    ''' line feed after a space goes too: " " + LF + " a" becomes "a". It works on the ByRef string,
    ''' so callers must pass a variable to see the change. The result is always False.
    ''' </summary>
    Public Function leer_am_anfang_entfernen(ByRef text As String) As Boolean
        Dim r As Boolean
        If Mid(text, 1, 1) = Constants.vbLf Then
            text = text.Remove(0, 1)
        End If
        If Mid(text, 1, 1) = " " Then
            text = text.Remove(0, 1)
            leer_am_anfang_entfernen(text)
        End If
        Return r
    End Function
    ''' <summary>
    ''' Expects text ending in CR LF: when the last character is a line feed, the last two
    ''' characters are removed, so "ab" + CR LF becomes "ab". The text must not be empty, as Mid
    ''' rejects a start of 0.
    ''' </summary>
    Public Function crlf_am_ende_entfernen(ByRef text As String) As Boolean
        Dim len, r As Integer
        len = text.Length

        If Mid(text, len, 1) = Constants.vbLf Then
            text = text.Remove(len - 2, 2)

        End If
        Return r
    End Function
    ''' <summary>
    ''' Removes trailing line feeds one at a time by recursion until the last character is something
    ''' else. Carriage returns stay, so "a" + CR LF becomes "a" + CR. An empty text, or one made
    ''' only of line feeds once they are used up, makes Mid raise an error.
    ''' </summary>
    Public Function crlf_entfernen(ByRef text As String) As Boolean
        Dim len As Integer
        len = text.Length
        If Mid(text, len, 1) = Constants.vbLf Then
            'CHR(10)<=vbLF
            Try
                text = Mid(text, 1, len - 1)
            Catch exception As Exception
            End Try
            Return crlf_entfernen(text)
        End If

    End Function
    ''' <summary>
    ''' Die LV-Menge der Pauschalposition ist Null!
    ''' </summary>
    ''' <param name="anz_pos_lv_menge_null"></param>
    ''' <returns>True, wenn LV-Mengen aller Pauschalpos. >0 sind.</returns>
    Public Function pos_lvmenge_bei_psch(ByRef anz_pos_lv_menge_null As Integer) As Boolean
        ' The prompt appears only when the count is exactly 1. The result is True only when the
        ' user answers Yes, and False for any other count or answer.
        If anz_pos_lv_menge_null = 1 Then
            Dim result As MsgBoxResult = MsgBox("Die LV-Menge der Pauschalposition ist Null!" & _
                vbCrLf & "Sollen die LV-Mengen von Pauschalpositionen in 1,00 geändert werden?", _
                MsgBoxStyle.YesNo, "Xml-Projektdaten einlesen")
            If result = MsgBoxResult.Yes Then Return True
        End If
        Return False
    End Function

#End Region


End Class
