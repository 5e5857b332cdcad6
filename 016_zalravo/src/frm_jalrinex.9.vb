' Reads the position level (phase 6) of a GAEB-style bill of quantities, one XML element or value
' at a time, into form-level fields. phase_6_pos is called when an element starts. It records the
' element in element_last, raises the kabpos_schreiben flag for data that must be stored, and
' switches phase when description (7), additional text (10) or category (5) content begins.
' wert_6_pos then receives that element's values and dispatches on element_last. It converts
' numbers through wert_wandeln, maps flags to a position type in pos_art and shows each value in
' the grid. A pending position is written by kabpos_write when the next Item starts, when chk_item
' gets a new number, or when letzte_pos runs at the end.
#Region "Imports"

Imports System
Imports System.IO
Imports System.ComponentModel
Imports System.Text
Imports Microsoft
Imports System.Data.OleDb
Imports System.Data.OracleClient
Imports System.Drawing.Imaging

#End Region

Partial Public Class frm_jalrinex
    Inherits System.Windows.Forms.Form

#Region "   global"

#End Region 'global

#Region "   phase 5 stf"


#End Region 'phase stf

#Region "   phase 6 pos"



    ''' <summary>
    ''' Handles the start of an element inside a position and returns False only when writing a
    ''' pending position fails. The element name is stored in element_last so that the next
    ''' wert_6_pos call knows which field its value belongs to.
    ''' </summary>
    Public Function phase_6_pos(ByRef phase As Integer, ByVal element As String) As Boolean
        ' Positionen Folgeelement bekommen
        If deb Or deb_phasePOS Then
            Write(2, "Phase:" & phase & " / " & TYP_PS & " in ZL:" & Zeile & kabpos_schreiben & vbTab & "Pos  :" & element & ">" & vbNewLine)
        End If

        Select Case element
            ' PerfDescr and PerfNo mark that an execution-description hint follows; the hint text
            ' itself is built in wert_6_pos.
            Case "PerfDescr"
                hinweis_gefunden = True
                element_last = element.ToString
                Return True

            Case "PerfNo" 'Folgeelement, Nr. der Hinweis_XX-Texte in der Zwischentabelle
                hinweis_gefunden = True
                element_last = element.ToString
                Return True
            ' A new item begins. The hint buffer is cleared so the previous item's hint text
            ' cannot carry over.
            Case "Item", "MarkupItem"
                hinweis_gefunden = False
                sb_hinweis_texte.Remove(0, sb_hinweis_texte.Length)
                stufen_topdown = False  'immer false, da pos auf tiefster stufe
                ' When stufen_schreiben returns False, the method returns at once and skips the
                ' pending kabpos_write below. When it returns True, the level counter resets and
                ' the parser moves into phase 6, keeping the old phase in phase_alt.
                If stufen_schreiben() Then
                    stufe_aktuell = 0
                    phase_alt = phase : phase = 6
                    element_last = ""
                Else
                    Return True
                End If
                ' The flag is cleared before kabpos_write so that the previous position is written
                ' exactly once, before the new item's number overwrites position and index.
                If kabpos_schreiben Then
                    kabpos_schreiben = False
                    If kabpos_write(stufe5, stufe4, stufe3, stufe2, stufe1, position, index) = False Then
                        Return False
                    End If
                End If
                element_last = element.ToString
                Return True
            Case "RNoPart"
                element_last = element.ToString
                Return True
            Case "RNoIndex"
                element_last = element.ToString
                Return True
            Case "Remark"
                element_last = element.ToString
                Return True
            Case "ID"
                element_last = element.ToString
                Return True
            Case "LblTx"
                element_last = element.ToString
                Return True

            ' Additional text is read by phase 10. phase is ByRef, so the caller sees the switch;
            ' phase_alt keeps the phase to return to.
            Case "AddText"
                element_last = element.ToString
                phase_alt = phase : phase = 10
                Return True

            Case "span"
                element_last = element.ToString
                Return True
            ' Only sets the pending flag when pos_lv_menge_DA is already True at the element
            ' start, which happens after MarkupItem. After Item the flag comes from QU, UP or IT
            ' instead.
            Case "Qty"
                Call oz_pos_neu(stufe5, stufe4, stufe3, stufe2, stufe1, position, index)
                element_last = element.ToString
                If pos_lv_menge_DA Then kabpos_schreiben = True
                Return True
            Case "QU"
                element_last = element.ToString
                kabpos_schreiben = True
                Return True
            Case "UP"
                element_last = element.ToString
                kabpos_schreiben = True
                Return True
            Case "IT"
                element_last = element.ToString
                kabpos_schreiben = True
                Return True
            Case "DiscountPcnt"
                element_last = element.ToString
                kabpos_schreiben = True
                Return True
            ' Each of these elements carries position data, so it marks the current position as
            ' needing a write.
            Case "Provis", "LumpSumItem", "HourIt", "NotAppl", "ALNGroupNo", "ALNSerNo", "KeyIt"
                element_last = element.ToString
                kabpos_schreiben = True
                Return True
            Case "UPBkdn", "CONo"
                element_last = element.ToString 'UPBkdn: Efb 211 s.u
                kabpos_schreiben = True
                Return True
            ' The long description is read in phase 7.
            Case "Description"
                phase_alt = phase : phase = 7
                element_last = element.ToString
                Return True
            Case "image"
                element_last = element.ToString
                Return True
            ' Returns to level phase 5 only when the level count exceeds stufen_lesen by more than
            ' one. For example, stufen 3 and stufen_lesen 1 gives 3 > 2, so phase becomes 5. With
            ' stufen 2 and stufen_lesen 1 the phase stays unchanged.
            Case "BoQBody", "BoQCtgy"
                If element.ToString = "BoQCtgy" Then
                    hinweis_gefunden = False
                    sb_hinweis_texte.Remove(0, sb_hinweis_texte.Length)
                    If depth > 0 Then tiefe = depth
                End If

                If stufen > stufen_lesen + 1 Then
                    phase_alt = phase
                    phase = 5
                End If
                Return True

            ' VAT and MarkupType do not return inside the Select; they fall through to the final
            ' Return True.
            Case "VAT", "Vat"
                element_last = element.ToString
            Case "MarkupType"
                element_last = element.ToString
                kabpos_schreiben = True

            ' Clearing element_last means a value for an unknown element matches no case in
            ' wert_6_pos.
            Case Else
                element_last = ""

        End Select
        Return True
    End Function

#Region "   kurztext"

#End Region 'kurztext


    ''' <summary>
    ''' Handles a value of the element last started in phase_6_pos and always returns True except
    ''' when chk_item fails. wert is changed by conversion or mapping in several cases, so the grid
    ''' shows the converted value rather than the raw text.
    ''' </summary>
    Public Function wert_6_pos(ByVal phase As Integer, ByVal element As String, ByVal wert As String) As Boolean
        ' Positionen Folgeelement Wert bekommen
        If deb Or deb_phasePOS Then
            Write(2, "Phase:" & phase & " / " & TYP_PS & " in ZL:" & Zeile & kabpos_schreiben & vbTab & "Pos  :" & wert.ToString & vbNewLine)
        End If
        '************************************************
        '*                                               *
        '*  Positionsbeschreibungen auswerten            *
        '*                                               *
        '************************************************
        Dim BP_ok As Boolean = True

        ' Dispatch is on element_last, not on element. For Item and image, element holds the name
        ' of the part being read (RNoPart, RNoIndex, #text, width and similar).
        Select Case element_last

            Case "Item"
                hinweis_gefunden = False
                sb_hinweis_texte.Remove(0, sb_hinweis_texte.Length)
                pos_lv_menge_DA = False
                pos_poa_psch = False
                BP_ok = chk_item(wert, element)
                Return BP_ok

            ' Setting pos_lv_menge_DA here means a following Qty value is not read into
            ' pos_lv_menge for markup items.
            Case "MarkupItem"
                pos_lv_menge_DA = True
                pos_poa_psch = False
                pos_poa_zusch = True
                BP_ok = chk_item(wert, element)
                Return BP_ok
            Case "PerfNo" 'Folgeelement, Nr. der Hinweis_XX-Texte in der Zwischentabelle
                ' CInt throws on a non-numeric number. Otherwise the hint buffer is replaced by a
                ' line naming position_ID and this number.
                Ausfuehrung_beschreibung_nr = CInt(wert)
                sb_hinweis_texte.Length = 0
                sb_hinweis_texte.Append("Ausführungsbeschreibung-ID: ")
                sb_hinweis_texte.Append(position_ID)
                sb_hinweis_texte.Append("  -Nr: ")
                sb_hinweis_texte.Append(wert.ToString)
                Return BP_ok

            Case "Qty"
                ' When da84_OK is set, quantities go to pos_va_menge. Otherwise only the first
                ' quantity of a position is taken into pos_lv_menge, because the flag is then set.
                If da84_OK Then
                    Call wert_wandeln(wert, pos_va_menge, 1000, 3)
                Else
                    If Not pos_lv_menge_DA Then 'Kennzeichen ob Menge 'true' aus Tag "UPBkdn"
                        Call wert_wandeln(wert, pos_lv_menge, 1000, 3)
                        pos_lv_menge_DA = True
                    End If
                    ' For a lump-sum position with quantity 0, only the first such case asks
                    ' pos_lvmenge_bei_psch. Its answer is kept in pos_LV_MENGE_NULL_in_1 and
                    ' reused for every later one, turning 0 into 1 when it is True.
                    If pos_lv_menge = 0 And pos_poa_psch Then
                        pos_lv_menge_null_psch = pos_lv_menge_null_psch + 1
                        If pos_lv_menge_null_psch = 1 Then
                            pos_LV_MENGE_NULL_in_1 = pos_lvmenge_bei_psch(pos_lv_menge_null_psch)
                        End If
                        If pos_LV_MENGE_NULL_in_1 Then pos_lv_menge = 1
                    End If
                End If
            Case "PredQty"
                Call wert_wandeln(wert, pos_va_menge, 1000, 3)

            Case "QU"
                pos_me = wert
                ' chk_ME may replace pos_me with a corrected unit. wert is then updated so the
                ' grid shows the corrected value.
                If chk_ME(pos_me, position, index) = True Then
                    wert = pos_me
                End If

            Case "UP"
                Call wert_wandeln(wert, pos_EP, 1000, 3)
            Case "IT"
                Call wert_wandeln(wert, pos_GP, 100, 2)
            Case "DiscountPcnt"
                Call wert_wandeln(wert, pos_nachlass, 100, 2)
            Case "Provis"
                ' Each type flag follows the same rule: a non-empty pa0N setting overrides the
                ' built-in K_ constant. wert is replaced by the resulting type, so the grid shows
                ' the type and not the raw flag.
                If wert = "WithoutTotal" Then
                    If pa01 <> "" Then
                        pos_art = pa01
                    Else
                        pos_art = K_BP_OGP
                    End If
                End If
                If wert = "WithTotal" Then
                    If pa02 <> "" Then
                        pos_art = pa02
                    Else
                        pos_art = K_BP_MGP
                    End If
                End If
                wert = pos_art

            Case "ALNGroupNo"
                element_last = "Provis"
                ' A group not yet listed is written into the last slot of gruwa_gruppe. Only when
                ' that assignment throws, as with an empty array where index -1 is out of range,
                ' is the array grown and the value stored in its new last slot.
                If Array.IndexOf(gruwa_gruppe, wert) > -1 Then
                    gruwa_gruppe_neu = False
                Else
                    Try
                        gruwa_gruppe(gruwa_gruppe.Length - 1) = wert
                    Catch ex As Exception
                        ReDim Preserve gruwa_gruppe(gruwa_gruppe.Length + 1)
                        gruwa_gruppe(gruwa_gruppe.Length - 1) = wert
                    End Try
                    ' A new group resets the serial-number list to one empty slot, so serial
                    ' numbers are tracked per group.
                    ReDim gruwa_lfdnr(0)
                    gruwa_gruppe_neu = True
                End If
                pos_art_gru_wahl = wert
            Case "ALNSerNo"
                element_last = "Provis"
                If Array.IndexOf(gruwa_lfdnr, wert) > -1 Then
                    gruwa_lfdnr_neu = False
                Else
                    Try
                        gruwa_lfdnr(gruwa_lfdnr.Length - 1) = wert
                    Catch ex As Exception
                        ReDim Preserve gruwa_lfdnr(gruwa_lfdnr.Length + 1)
                        gruwa_lfdnr(gruwa_lfdnr.Length - 1) = wert
                    End Try
                    gruwa_lfdnr_neu = True
                End If
                ' Serial number 0 marks the base position. Any other number marks an alternative,
                ' and the group key is extended, e.g. group "2" and serial "1" give "2.1". CInt
                ' throws on non-numeric input.
                If CInt(wert.ToString) = 0 Then
                    If pa03 <> "" Then
                        pos_art = pa03
                    Else
                        pos_art = K_GRUND
                    End If
                Else
                    pos_art_gru_wahl = pos_art_gru_wahl & "." & wert
                    If pa04 <> "" Then
                        pos_art = pa04
                    Else
                        pos_art = K_WAHL
                    End If
                End If

            ' Only "Yes" sets the lump-sum flag; the Qty case uses that flag for zero quantities.
            Case "LumpSumItem"  'Pauschalposition
                If wert = "Yes" Then
                    element_last = "Provis"
                    pos_poa_psch = True
                    If pa05 <> "" Then
                        pos_art = pa05
                        wert = pa05
                    Else
                        pos_art = K_PAUSCHAL
                        wert = K_PAUSCHAL
                    End If
                End If

            Case "HourIt" 'Stundenlohnposition
                If wert = "Yes" Then
                    element_last = "Provis"
                    If pa06 <> "" Then
                        pos_art = pa06
                    Else
                        pos_art = K_STD_LOHN
                    End If
                End If
            Case "NotAppl" 'Position entfällt , ist in GAEB optional
                If wert = "Yes" Then
                    element_last = "Provis"
                    If pa07 <> "" Then
                        pos_art = pa07
                    Else
                        pos_art = K_ENTFALLEN
                    End If
                End If

            ' Records the change-order number. CInt throws when the value is not numeric.
            Case "CONo" 'Position zum Nachtrag, diesen Status speichern für xx-3 phase
                Nachtrag_nr = CInt(wert)
                element_last = "Provis"
                If pa08 <> "" Then
                    pos_art = pa08
                Else
                    pos_art = K_NACHTRAG
                End If

            Case "KeyIt" 'Kennzeichen für Schwerpunktposition
                If wert = "Yes" Then
                    element_last = "Provis"
                    If pa09 <> "" Then
                        pos_art = pa09
                    Else
                        pos_art = K_SCHWERPUNKT
                    End If
                End If

            Case "MarkupIt"
            ' AllInCat and IdentAsMark both mark a markup position and map to the same type (pa10
            ' or K_ZUSCHLAG).
            Case "MarkupType" '--  <MarkupKind>  Art Zuschlag  --> <MarkupLine>  Zuschlag für umzulegende Position
                If wert = "AllInCat" Then
                    'wert="AllInCat"  = Einheitspreis + Zuschlag = gesamt 
                    pos_poa_zusch = True
                    If pa10 <> "" Then
                        pos_art = pa10
                        wert = pa10
                    Else
                        pos_art = K_ZUSCHLAG
                        wert = K_ZUSCHLAG
                    End If
                End If
                If wert = "IdentAsMark" Then
                    'wert="IdentAsMark" = Zuschlag Positiontyp
                    pos_poa_zusch = True
                    If pa10 <> "" Then
                        pos_art = pa10
                        wert = pa10
                    Else
                        pos_art = K_ZUSCHLAG
                        wert = K_ZUSCHLAG
                    End If
                End If
            Case "UPBkdn"
                '2.TYP MSS: <UPComp Price="00000330.00" Type="EFB">
                '3.TYP MSS: <UPComp Price="00000330.00" Type="MSS">
                If wert = "Yes" Then
                    ' A unit-price breakdown marks the position with MSS_TRUE when MSS is set,
                    ' otherwise with "T".
                    If MSS Then
                        KZ_EFB_POS = MSS_TRUE
                    Else
                        KZ_EFB_POS = "T"
                    End If
                End If
            Case "CONo"
                Nachtrag_nr = CInt(wert)
            Case "image"
                Call chk_image(wert, element)
            Case "VAT", "Vat"
                ' Shows the rate as CInt(wert), so the reader is only informed; the rate itself is
                ' not stored.
                MsgBox("Position mit anderem MWST-Satz?", MsgBoxStyle.Information, "OZ:" & OZ_PK & "Steuersatz=" & CInt(wert))

        End Select

        ' Every value reaches the grid unless ohne_pos is set, including values whose element
        ' matched no case.
        If ohne_pos Then
            'keine Ausgabe in Grid
        Else
            Call grid_laden(wert) 'wert in Datafield anzeigen
        End If
        Return True
    End Function

    ''' <summary>
    ''' Writes any pending position first, then takes the new item number. Returning False stops the
    ''' caller when that write fails.
    ''' </summary>
    Public Function chk_item(ByVal wert As String, ByVal element As String) As Boolean
        If kabpos_schreiben Then
            kabpos_schreiben = False
            If kabpos_write(stufe5, stufe4, stufe3, stufe2, stufe1, position, index) = False Then
                chk_item = False
                Exit Function
            End If
            stufen_topdown = False
        End If
        Select Case element
            Case "RNoPart"
                ' element_last is set back to Item so that the next value of the same item, such
                ' as RNoIndex after RNoPart, still reaches the Item case.
                element_last = "Item"
                position = CStr(wert.ToString)
                Call position_ok(position)
            Case "RNoIndex"
                element_last = "Item"
                ' With index_gross set, the index is stored in upper case, e.g. "a" becomes "A".
                If index_gross Then
                    index = wert.ToUpper
                Else
                    index = wert
                End If
        End Select
        chk_item = True
    End Function

    ''' <summary>
    ''' Returns True only when the user confirms a correction. It returns False when the unit fits
    ''' or when the user answers No. It checks the field pos_me; wert_6_pos passes that same field
    ''' ByRef as _pos_me.
    ''' </summary>
    Public Function chk_ME(ByRef _pos_me As String, ByVal _position As String, ByVal _index As String) As Boolean
        If pos_me.Length > pos_me_length_max Then
            Dim result As DialogResult
            Dim hinweis_text As String
            ' Builds the full ordinal number from the non-empty levels, the trimmed position and
            ' the index. For example, stufe2 "01", stufe1 "02", position "0030" and index "A" give
            ' "01.02.0030.A".
            hinweis_text = CStr(IIf(stufe5 > "", stufe5 & ".", "")) & _
                           CStr(IIf(stufe4 > "", stufe4 & ".", "")) & _
                           CStr(IIf(stufe3 > "", stufe3 & ".", "")) & _
                           CStr(IIf(stufe2 > "", stufe2 & ".", "")) & _
                           CStr(IIf(stufe1 > "", stufe1 & ".", "")) & _
                           Microsoft.VisualBasic.LTrim(_position) & CStr(IIf(_index > "", "." & _index, ""))

            result = MessageBox.Show("HINWEIS:" & vbNewLine & vbTab & _
                                      "Die Mengeneinheit: " & _pos_me & vbNewLine & vbTab & _
                                      "der Position: " & hinweis_text & _
                                      "  ist zu lang." & vbNewLine & vbTab & _
                                      "max: " & pos_me_length_max & " Stellen " & vbNewLine & vbTab & _
                                      "und wird abgeschnitten zu: """ & Microsoft.VisualBasic.Mid(_pos_me, 1, 4) & """ " & vbNewLine & vbNewLine & _
                                      Microsoft.VisualBasic.Mid(sb_kurztext_texte.ToString, 1, 140) & vbNewLine & vbNewLine & _
                                      "Stufe_id:" & vbTab & stufe_ID & vbNewLine & _
                                      "  Pos_id:" & vbTab & position_ID & vbNewLine & vbTab & vbTab & vbTab & _
                                      "Mengeneinheit korrigieren: JA oder Nein", _
                    "Mengeneinheit korrigieren ?", MessageBoxButtons.YesNo)
            If result = DialogResult.Yes Then
                Dim neue_me As String
                neue_me = _pos_me
                ' Keeps asking until the answer fits pos_me_length_max. Cancel returns an empty
                ' string, which ends the loop and keeps the old unit.
                Do While neue_me.Length > pos_me_length_max
                    neue_me = InputBox("Geben Sie die korrekte Mengeneinheit (max." & pos_me_length_max & "Stellen)für " & _pos_me & " ein.-->:" & hinweis_text & vbNewLine & Microsoft.VisualBasic.Mid(sb_kurztext_texte.ToString, 1, 80) & vbNewLine & vbNewLine & CStr(IIf(neue_me.Length > pos_me_length_max, "Bitte nicht länger als " & pos_me_length_max & " Stellen eingeben:" & neue_me, "")), "Korrektur der Mengeneinheit: " & neue_me)
                Loop
                If neue_me > "" Then _pos_me = neue_me
                Return True
            End If
        Else
            Return False
        End If
    End Function

#Region "   image"

    ''' <summary>
    ''' Collects the image attributes and decodes the image itself when its #text value arrives.
    ''' </summary>
    Public Function chk_image(ByVal wert As String, ByVal element As String) As Boolean
        Select Case element
            Case "Encoding"
                image_encoding = wert.ToString
            Case "Type"
                image_type = wert.ToString
            Case "width"
                image_width = CInt((wert.ToString))
            Case "#text"  '<--- bild , Binär Image wird in Byte-Stream konvertiert
                If wert.ToString <> String.Empty Then
                    If image_nichts_speichern = False Then
                        ' FromBase64String runs outside the Try, so invalid Base64 raises an
                        ' exception to the caller instead of showing the message box.
                        image_buffer_LV = Convert.FromBase64String(wert.ToString)
                        imageNumber = imageNumber + 1
                        If image_zeigen Then Call frm_image.ShowDialog()

                        Try
                            ' The MemoryStream is left open because GDI+ needs the source stream
                            ' for the whole lifetime of an image created by FromStream.
                            Dim neues_bild As System.Drawing.Image = System.Drawing.Image.FromStream( _
                            New System.IO.MemoryStream(image_buffer_LV))
                            ' The previous picture is disposed before it is replaced, so only the
                            ' current image holds GDI+ resources.
                            If oimage.picture IsNot Nothing Then oimage.picture.Dispose()
                            oimage.picture = neues_bild
                            Dim m1 As ImageFormat
                            m1 = oimage.picture.RawFormat

                            ' Saving in the image's own RawFormat makes GDI+ encode it once. Any
                            ' failure is shown in the message box below rather than raised.
                            Using aMemoryStream As New System.IO.MemoryStream
                                oimage.picture.Save(aMemoryStream, m1)
                            End Using

                            imageNumber = imageNumber + 1
                            imageNumber = imageNumber - 1

                        Catch o_Exception As Exception
                            MsgBox(o_Exception.ToString(), MsgBoxStyle.Information, "Image")
                        End Try


                    End If
                End If
        End Select
    End Function

#End Region 'image

    ''' <summary>
    ''' Turns a numeric string into a value with 2 or 3 decimals. It writes the formatted text back
    ''' through _wert and the number into _ergebnis, and always returns True. The calls here pass
    ''' _stellen 1000 with 3 decimals for quantities and unit prices, and 100 with 2 decimals for
    ''' totals and discounts.
    ''' </summary>
    Public Function wert_wandeln(ByRef _wert As String, _
                                ByRef _ergebnis As Double, _
                                ByRef _stellen As Double, _
                                ByRef _NK As Integer) As Boolean
        Dim wert_tmp As String, gepunktet As Integer
        wert_tmp = _wert
        Dim charSucheKomma() As Char = {"."c, ","c}
        gepunktet = _wert.IndexOfAny(charSucheKomma)

        ' Without a separator the value is taken as it is and only formatted. For example, "12"
        ' with 3 decimals becomes 12.000 in the current culture's format and 12 in _ergebnis.
        If gepunktet = -1 Then
            If _NK = 2 Then
                _wert = String.Format("{0:f2}", CDec(_wert))
            Else
                _wert = String.Format("{0:f3}", CDec(_wert))
            End If
            _ergebnis = CDbl(_wert)
            Return True
        End If

        ' With 3 decimals, a last character "0" lowers the precision to 2. wert_tmp then holds the
        ' last character; with 2 decimals it still holds the whole string, and the next line keeps
        ' only its first character.
        If _NK = 3 Then
            wert_tmp = Microsoft.VisualBasic.Mid(_wert, _wert.Length, _wert.Length)
            If wert_tmp = "0" Then
                _NK = 2
            End If
        End If
        wert_tmp = wert_tmp.Substring(0, 1)
        _wert = _wert.Replace(",", ".")

        ' A separator in the tested character gives one extra division by 10 and 3 decimals.
        If wert_tmp = "." Or wert_tmp = "," Then
            _wert = String.Format("{0:f3}", Convert.ToDouble(CDec(_wert)) / _stellen / 10)
        Else
            ' Otherwise the parsed number is divided by _stellen. When CDec reads the point as a
            ' digit-group separator, as in cultures like German, "3.125" parses as 3125 and gives
            ' 3125 / 1000 = 3.125.
            If _NK = 2 Then
                _wert = String.Format("{0:f2}", Convert.ToDouble(CDec(_wert)) / _stellen)
            Else
                _wert = String.Format("{0:f3}", Convert.ToDouble(CDec(_wert)) / _stellen)
            End If
        End If

        'CDec = convert to decimal
        _ergebnis = CDbl(_wert)
        Return True

    End Function

    ''' <summary>
    ''' Writes the last pending position, which no following Item would trigger. It refreshes the
    ''' grid texts first unless ohne_pos is set. The result is kabpos_write's result, or False when
    ''' nothing was pending.
    ''' </summary>
    Public Function letzte_pos() As Boolean
        If kabpos_schreiben Then
            If ohne_pos = False Then
                Call texte_grid()
            End If
            kabpos_schreiben = False
            letzte_pos = kabpos_write(stufe5, stufe4, stufe3, stufe2, stufe1, position, index)
        End If
    End Function

#End Region

End Class
