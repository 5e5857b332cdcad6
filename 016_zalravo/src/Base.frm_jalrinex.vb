' Handles the element starts and element values of a staged parse that fills this form and its
' grid. Each phase_N method receives an element start and, because phase is ByRef, can move the
' caller into another phase, keeping the phase it left in phase_alt. Each wert_N method receives
' the text of an element and dispatches on element_last, the name recorded by the preceding phase
' call. Phase 4 collects structure labels until the first BoQCtgy sets up the grid and switches to
' phase 5. In phase 5 category numbers go into the level slots stufe1..stufe5, matched by depth,
' and an Item first writes pending level rows and then moves to phase 6. The ch_stufeN flags
' record which level rows are already written, so a level is written again only after stufe_laden
' replaces its value.
Partial Public Class frm_jalrinex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Dispatches on element_last, not on element; element is only passed on to chk_image. Values
    ''' go into text boxes or into form-level address and award-number fields, unlisted names are
    ''' ignored, and the result is always True.
    ''' </summary>
    Public Function wert_3_LV(ByVal phase As Integer, ByVal element As String, ByVal wert As String) As Boolean
        Select Case element_last
            Case "DP"
                tb_dp.Text = wert.ToString
            Case "OpenDate"
                ' Empty values and "0000-00-00" leave the date untouched. Otherwise the box is
                ' coloured by distance from today: a past date is red, one more than 14 days ahead
                ' is green, and today through today + 14 is yellow; e.g. today + 10 is yellow,
                ' today + 20 is green.
                If wert <> "" And wert <> "0000-00-00" Then
                    Try
                        submissions_datum = wert.ToString
                        If submissions_datum < Today() Then
                            tb_submissions_datum.BackColor = Color.Red
                        Else
                            If DateAdd(DateInterval.Day, 14, Today()) < submissions_datum Then
                                tb_submissions_datum.BackColor = Color.Green
                            Else
                                tb_submissions_datum.BackColor = Color.Yellow
                            End If
                        End If
                        tb_submissions_datum.Text = wert.ToString
                    Catch ex As Exception
                        submissions_datum = Nothing
                        wert = Nothing
                    End Try
                End If
                Return True
            Case "OpenTime"
                ' Exceptions while storing the time are swallowed, and the text box then keeps its
                ' previous text.
                If wert <> "" Then
                    Try
                        submissions_zeit = wert.ToString
                        Tb_submissions_zeit.Text = wert.ToString
                    Catch ex As Exception
                    End Try
                End If
                Return True
            Case "Cat"
                tb_cat.Text = wert.ToString
            Case "Cur"
            Case "CurLbl"
            Case "BoQInfo"
                element_last = wert.ToString
            Case "NAME1"
                ADR_NAME1 = wert.ToString
            Case "NAME2"
                ADR_NAME2 = wert.ToString
            Case "NAME3"
                ADR_NAME3 = wert.ToString
            Case "NAME4"
                ADR_NAME4 = wert.ToString
            Case "STREET"
                ADR_Street = wert.ToString
            Case "COUNTRY"
                ADR_COUNTRY = wert.ToString
            Case "PCode"
                ADR_PCode = wert.ToString
            Case "CITY"
                ADR_City = wert.ToString
            Case "AwardNo"
                Vergabenummer = wert.ToString
            Case "image"
                chk_image(wert, element)
            Case Else
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Remembers in element_last the element names whose value wert_4_STRUKTUR reads. Any other
    ''' name clears it, so a stray value is dropped.
    ''' </summary>
    Public Function phase_4_STRUKTUR(ByRef phase As Integer, ByVal element As String) As Boolean
        If deb Then
            Write(2, "Phase:" & CStr(phase) & " / " & TYP_PS & " in ZL:" & CStr(Zeile) & "Struktur:" & element & ">" & ControlChars.CrLf)
        End If
        trace_aktiv = True
        Select Case element
            Case "Name", "LblBoQ", "Date", "OutlCompl", "NoUPComps"
                element_last = element.ToString
            Case "LblUPComp1", "LblUPComp2", "LblUPComp3", "LblUPComp4", "LblUPComp5", "LblUPComp6"
                element_last = element.ToString
            Case "BoQBkdn"
                element_last = element.ToString
                ' The first BoQBkdn only sets ch_stufen; each later one calls oz_struktur.
                If Not ch_stufen Then
                    ch_stufen = True
                Else
                    oz_struktur()
                End If
            Case "Type", "LblBoQBkdn", "Length", "Num", "Alignment"
                element_last = element.ToString
            ' Remark and Description text is read in phase 9; phase_alt lets that phase return
            ' here.
            Case "Remark", "Description"
                element_last = element.ToString
                phase_alt = phase
                phase = 9
            Case "BoQBody"
                trace_aktiv = True
            ' The first category closes the structure part: depth is taken only when positive, the
            ' grid and display are set up from the collected data, tb_stufen shows stufen - 1, and
            ' parsing continues in phase 5 with stufe_aktuell restarted at 1.
            Case "BoQCtgy"
                If depth > 0 Then tiefe = depth
                oz_struktur()
                ep_anteile_anzeigen()
                stufe_aktuell = 1
                tb_stufen.Text = CStr(stufen - 1)
                grid_spalten()
                phase_alt = phase
                phase = 5
                do_events(100)
                element_last = element.ToString
            Case Else
                element_last = ""
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Reads the value of the element named in element_last; values for other names are ignored.
    ''' </summary>
    Public Function wert_4_STRUKTUR(ByVal phase As Integer, ByVal element As String, ByVal wert As String) As Boolean
        If deb Then
            Write(2, "Phase:" & CStr(phase) & " / " & TYP_PS & " in ZL:" & CStr(Zeile) & "Struktur:" & wert.ToString & ControlChars.CrLf)
        End If
        Select Case element_last
            Case "Name"
                tb_BoQ_Name.Text = wert.ToString
            Case "Cur"
                tb_we.Text = wert.ToString
            Case "LblBoQ"
                tb_BoQ_Art.Text = wert.ToString
            Case "Date"
            Case "VAT"
                tb_MWST.Text = wert.ToString
            Case "Type"
                oz_type = wert.ToString
            Case "NoUPComps"
                ' CInt throws for non-numeric text, and nothing here catches it.
                anz_ep_anteile = CInt(wert.ToString)
            Case "LblUPComp1"
                ep_anteil1 = CStr(wert.ToString)
            Case "LblUPComp2"
                ep_anteil2 = CStr(wert.ToString)
            Case "LblUPComp3"
                ep_anteil3 = CStr(wert.ToString)
            Case "LblUPComp4"
                ep_anteil4 = CStr(wert.ToString)
            Case "LblUPComp5"
                ep_anteil5 = CStr(wert.ToString)
            Case "LblUPComp6"
                ep_anteil6 = CStr(wert.ToString)
            Case "LblBoQBkdn"
                ' Grows st_bez so that index stufen exists, keeping earlier labels; with stufen =
                ' 2 the array has three entries and the label lands at index 2.
                ReDim Preserve st_bez(stufen)
                st_bez(stufen) = wert.ToString
            Case "Length"
                OZ_Length = wert.ToString
            Case "Num"
                oz_nummer = wert.ToString
            Case "Alignment"
                OZ_ausrichtung = wert.ToString
            Case Else
        End Select
        Return True
    End Function

    ''' <summary>
    ''' LblTx and Description move to phase 8, with LblTx also setting kurztext, and Remark moves to
    ''' phase 9; each saves the current phase in phase_alt.
    ''' </summary>
    Public Function phase_5_stufe(ByRef phase As Integer, ByVal element As String) As Boolean
        If deb Or deb_phaseSTUFE Then
            Write(2, "Phase:" & CStr(phase) & " / " & TYP_PS & " in ZL:" & CStr(Zeile) & CStr(kabpos_schreiben) & ControlChars.Tab & "Stufe:" & element & ">" & ControlChars.CrLf)
        End If
        Select Case element
            Case "BoQCtgy"
                ' A new category discards any remark text gathered for the previous one.
                hinweis_gefunden = False
                sb_hinweis_texte.Remove(0, sb_hinweis_texte.Length)
                If depth > 0 Then tiefe = depth
                element_last = element.ToString
            Case "LblTx"
                element_last = element.ToString
                phase_alt = phase
                kurztext = True
                phase = 8
            Case "span"
                element_last = element.ToString
            Case "Description"
                phase_alt = phase
                phase = 8
                element_last = element.ToString
            Case "Remark"
                phase_alt = phase
                phase = 9
                element_last = element.ToString
            Case "BoQBody"
                ' BoQBody ends the category heading, so the collected short text is filed under
                ' its level.
                Return stufe_text()
            Case "image"
                element_last = element.ToString
            Case "PerfDescr"
                ' Breaks into an attached debugger; without one it only sets hinweis_gefunden.
                If System.Diagnostics.Debugger.IsAttached Then Stop
                hinweis_gefunden = True
            Case "Item"
                ' A new item starts with empty remark, short-text and long-text buffers and zeroed
                ' counters.
                hinweis_gefunden = False
                sb_hinweis_texte.Remove(0, sb_hinweis_texte.Length)
                sb_kurztext_texte.Remove(0, sb_kurztext_texte.Length)
                kt_anz = 0
                sb_langtext_texte.Remove(0, sb_langtext_texte.Length)
                lt_anz = 0
                stufen_topdown = False
                ' Pending level rows are written before the item. If writing fails the method
                ' still returns True but stays in phase 5, and the unwritten levels keep their ch
                ' flag False.
                If stufen_schreiben() Then
                    stufe_aktuell = 0
                    phase_alt = phase
                    phase = 6
                    element_last = "Item"
                Else
                    Return True
                End If
            Case Else
                element_last = ""
        End Select
        Return True
    End Function

    Public Function wert_5_stufe(ByVal phase As Integer, ByVal element As String, ByVal wert As String) As Boolean
        If deb Or deb_phaseSTUFE Then
            Write(2, "Phase:" & CStr(phase) & " / " & TYP_PS & " in ZL:" & CStr(Zeile) & CStr(kabpos_schreiben) & ControlChars.Tab & "Stufe:" & wert.ToString & ControlChars.CrLf)
        End If
        Select Case element_last
            ' Only the RNoPart value of a category or ID is a level number; it goes to
            ' stufe_laden, whose result is returned.
            Case "BoQCtgy", "ID"
                If depth > 0 Then tiefe = depth
                If element = "RNoPart" Then
                    Return stufe_laden(wert)
                End If
                If element_last = "BoQCtgy" Then
                    hinweis_gefunden = False
                    sb_hinweis_texte.Remove(0, sb_hinweis_texte.Length)
                End If
            Case "image"
                chk_image(wert, element)
            Case Else
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Puts a category number into one of five level slots by comparing tiefe with the depth
    ''' recorded for each slot, and counts it in stufen_anzahl. stufe_aktuell advances once per
    ''' call, recursive calls included.
    ''' </summary>
    Public Function stufe_laden(ByVal wert As String) As Boolean
        If stufe_aktuell = 0 Then stufe_aktuell = 1
        Dim ww As Integer = stufen - stufe_aktuell
        stufe_aktuell += 1
        If stufen_topdown Then
            ' Top-down: the first slot from 5 down whose depth equals tiefe takes the value, and
            ' the next lower slot is then expected two depths further in.
            If tiefe_s5 = tiefe Then
                tiefe_s4 = tiefe + 2
                stufe5 = wert.ToString
                stufen_anzahl(5) += 1
            ElseIf tiefe_s4 = tiefe Then
                tiefe_s3 = tiefe + 2
                stufe4 = wert.ToString
                stufen_anzahl(4) += 1
            ElseIf tiefe_s3 = tiefe Then
                tiefe_s2 = tiefe + 2
                stufe3 = wert.ToString
                stufen_anzahl(3) += 1
            ElseIf tiefe_s2 = tiefe Then
                tiefe_s1 = tiefe + 2
                stufe2 = wert.ToString
                stufen_anzahl(2) += 1
            ElseIf tiefe_s1 = tiefe Then
                tiefe_s1 = tiefe
                stufe1 = wert.ToString
                stufen_anzahl(1) += 1
            Else
                ' No slot matches: each slot with a nonzero depth is pushed one deeper and its
                ' value moves one slot toward stufe5, then the value is tried again. A nonzero
                ' Integer counts as True here.
                If tiefe_s5 Then tiefe_s5 += 1
                If tiefe_s4 Then tiefe_s4 += 1 : stufe5 = stufe4
                If tiefe_s3 Then tiefe_s3 += 1 : stufe4 = stufe3
                If tiefe_s2 Then tiefe_s2 += 1 : stufe3 = stufe2
                If tiefe_s1 Then tiefe_s1 += 1 : stufe2 = stufe1
                Return stufe_laden(wert)
            End If
        Else
            ' Bottom-up: slots are checked from 1 to 5, and the matching slot takes the value and
            ' is marked unwritten. Every lower slot is cleared, so a new level-3 number drops the
            ' old level-2 and level-1 numbers. A Nothing string equals "" in VB, so
            ' stufen_schreiben skips the cleared slots.
            stufe_wechsel = stufe_aktuell
            If tiefe_s1 = tiefe Then
                stufe1 = wert
                stufen_anzahl(1) += 1
                ch_stufe1 = False
            ElseIf tiefe_s2 = tiefe Then
                stufe2 = wert
                stufen_anzahl(2) += 1
                ch_stufe2 = False
                stufe1 = Nothing
                ch_stufe1 = False
            ElseIf tiefe_s3 = tiefe Then
                stufe3 = wert
                stufen_anzahl(3) += 1
                ch_stufe3 = False
                stufe2 = Nothing
                stufe1 = Nothing
                ch_stufe2 = False
                ch_stufe1 = False
            ElseIf tiefe_s4 = tiefe Then
                stufe4 = wert
                stufen_anzahl(4) += 1
                ch_stufe4 = False
                stufe3 = Nothing
                stufe2 = Nothing
                stufe1 = Nothing
                ch_stufe3 = False
                ch_stufe2 = False
                ch_stufe1 = False
            ElseIf tiefe_s5 = tiefe Then
                stufe5 = wert
                stufen_anzahl(5) += 1
                ch_stufe5 = False
                stufe4 = Nothing
                stufe3 = Nothing
                stufe2 = Nothing
                stufe1 = Nothing
                ch_stufe4 = False
                ch_stufe3 = False
                ch_stufe2 = False
                ch_stufe1 = False
            Else
                ' No slot at this depth, so the value is retried one level shallower; e.g. with
                ' tiefe_s2 = 4, a value at depth 5 is stored as level 2.
                tiefe -= 1
                Return stufe_laden(wert)
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Moves the text in stufe_kurztext_texte into the buffer of the level whose depth is tiefe or
    ''' one less, checking level 5 first so the first match wins; e.g. tiefe_s3 = 4 with tiefe = 5
    ''' files it under level 3. The shared buffer and kt_anz are then reset.
    ''' </summary>
    Public Function stufe_text() As Boolean
        If stufe_aktuell = 0 Then stufe_aktuell = 1
        Dim ww As Integer = stufen - stufe_aktuell
        stufe_aktuell += 1
        If tiefe_s5 = tiefe Or tiefe_s5 + 1 = tiefe Then
            stufe5_kurztext_texte.Remove(0, stufe5_kurztext_texte.Length)
            stufe5_kurztext_texte.Append(stufe_kurztext_texte)
        ElseIf tiefe_s4 = tiefe Or tiefe_s4 + 1 = tiefe Then
            stufe4_kurztext_texte.Remove(0, stufe4_kurztext_texte.Length)
            stufe4_kurztext_texte.Append(stufe_kurztext_texte)
        ElseIf tiefe_s3 = tiefe Or tiefe_s3 + 1 = tiefe Then
            stufe3_kurztext_texte.Remove(0, stufe3_kurztext_texte.Length)
            stufe3_kurztext_texte.Append(stufe_kurztext_texte)
        ElseIf tiefe_s2 = tiefe Or tiefe_s2 + 1 = tiefe Then
            stufe2_kurztext_texte.Remove(0, stufe2_kurztext_texte.Length)
            stufe2_kurztext_texte.Append(stufe_kurztext_texte)
        ElseIf tiefe_s1 = tiefe Or tiefe_s1 + 1 = tiefe Then
            stufe1_kurztext_texte.Remove(0, stufe1_kurztext_texte.Length)
            stufe1_kurztext_texte.Append(stufe_kurztext_texte)
        End If
        If stufe_kurztext_texte.Length > 0 Then stufe_kurztext_texte.Remove(0, stufe_kurztext_texte.Length) : kt_anz = 0
        Return True
    End Function

    ''' <summary>
    ''' Writes one grid row per level that has a number but no row yet, from level 5 down to 1, so
    ''' parents precede children. Each row carries its own number and those of all higher levels,
    ''' with "   " in the lower slots.
    ''' </summary>
    Public Function stufen_schreiben() As Boolean
        If deb Or deb_phaseOZ Then
            Write(2, "Phase:" & CStr(phase) & " / " & TYP_PS & " in ZL:" & CStr(Zeile) & CStr(kabpos_schreiben) & ControlChars.Tab & "Stufen:" & CStr(stufe5) & "|" & CStr(stufe4) & "|" & CStr(stufe3) & "|" & CStr(stufe2) & "|" & CStr(stufe1) & "|" & ControlChars.CrLf)
        End If
        ' Not binds looser than =, so this reads: stufe5 is non-empty and its row is not yet
        ' written.
        If Not stufe5 = "" And ch_stufe5 = False Then
            stufe_grid()
            If stufeX_laden(tiefe_s5, stufe5, "   ", "   ", "   ", "   ", "        ", "   ", "Stufe5", stufe5, stufe5_kurztext_texte) Then
                zeile_plus()
                ch_stufe5 = True
            Else
                ' A failed write stops at once; this level and the lower ones stay unwritten and
                ' are retried at the next item.
                Return False
            End If
        End If
        If Not stufe4 = "" And ch_stufe4 = False Then
            stufe_grid()
            If stufeX_laden(tiefe_s4, stufe5, stufe4, "   ", "   ", "   ", "        ", "   ", "Stufe4", stufe4, stufe4_kurztext_texte) Then
                zeile_plus()
                ch_stufe4 = True
            Else
                Return False
            End If
        End If

        If Not stufe3 = "" And ch_stufe3 = False Then
            stufe_grid()
            If stufeX_laden(tiefe_s3, stufe5, stufe4, stufe3, "   ", "   ", "        ", "   ", "Stufe3", stufe3, stufe3_kurztext_texte) Then
                zeile_plus()
                ch_stufe3 = True
            Else
                Return False
            End If
        End If
        If Not stufe2 = "" And ch_stufe2 = False Then
            stufe_grid()
            If stufeX_laden(tiefe_s2, stufe5, stufe4, stufe3, stufe2, "   ", "        ", "   ", "Stufe2", stufe2, stufe2_kurztext_texte) Then
                zeile_plus()
                ch_stufe2 = True
            Else
                Return False
            End If
        End If
        If Not stufe1 = "" And ch_stufe1 = False Then
            stufe_grid()
            ' Level 1 is written without zeile_plus.
            If stufeX_laden(tiefe_s1, stufe5, stufe4, stufe3, stufe2, stufe1, "        ", "   ", "Stufe1", stufe1, stufe1_kurztext_texte) Then
                ch_stufe1 = True
            Else
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Advances Zeile only while it equals zeile_oz; e.g. both 12 gives 13, and further calls
    ''' change nothing until zeile_oz changes.
    ''' </summary>
    Public Function zeile_plus() As Boolean
        If Zeile = zeile_oz Then Zeile += 1
        Return True
    End Function
    ''' <summary>
    ''' Has no body, so it returns the default False; its callers ignore the result.
    ''' </summary>
    Public Function stufe_grid() As Boolean

    End Function

    ''' <summary>
    ''' Loads the level's short text into the grid and sets element_last to "Kurztext". It returns
    ''' kabpos_write's result for the five level numbers, which stufen_schreiben uses to decide
    ''' whether to go on.
    ''' </summary>
    Public Function stufeX_laden(ByVal _tiefe As Integer, ByVal _stufe5 As String, ByVal _stufe4 As String, ByVal _stufe3 As String, ByVal _stufe2 As String, ByVal _stufe1 As String, ByRef _position As String, ByRef _index As String, ByVal stufe_bez As String, ByVal stufe_nr As String, ByVal text As Text.StringBuilder) As Boolean
        element_last = "Kurztext"
        grid_laden(text.ToString)
        ' StringBuilder is a reference type, so the level's text is copied into a new builder.
        ' Clearing sb_kurztext_texte later leaves that level's text intact.
        sb_kurztext_texte = New Text.StringBuilder(text.ToString())
        Return kabpos_write(_stufe5, _stufe4, _stufe3, _stufe2, _stufe1, "", "")
    End Function
End Class
