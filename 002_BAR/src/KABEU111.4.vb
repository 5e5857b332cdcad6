' Imports the active row of the EXANZ grid as a KABPOS position keyed by firm, project and OZ. It
' can update only the target unit price, add the quantity to an existing position, or delete and
' re-create the position with its texts, unit, price and position type. L_OZ_UP instead appends
' the row's long text to a position that is already stored. Long texts above 7425 characters are
' split: KABPOS keeps the head plus a segment number, and OKABPOS_WRITE stores the rest in
' numbered OKABPOS rows. All methods share daKABPOS and dtKABPOS; each select replaces dtKABPOS
' and repoints the adapter's SelectCommand, so a later Update writes back whatever table was
' filled last.
Option Strict Off
' Import aus der Excel-Liste
Imports GL
Imports CYLARIA.ENTW
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Partial Class KABEU111
    Inherits iBS.iBSForm

    Sub L_IMPORT_OZ(ByVal ozneu As String, ByVal v_pos As String)

        If ozneu = "" Then Exit Sub
        Dim cmd As Odbc.OdbcCommand = Nothing
        ' EP-only mode touches nothing but EP_ZIEL of an existing row and always leaves the method
        ' afterwards, so no other column is imported in this mode, even when EP is 0.
        If CType(CB_EP, CheckBox).Checked = True Then                                   ' EP übertragen
            If iBSDec(EXANZ.ActiveRow.Cells("EP").Value) = 0 Then
            Else
                cmd = New Odbc.OdbcCommand
                cmd.Parameters.Clear()
                Try
                    With cmd
                        Try
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                            .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                            .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
                            .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = ozneu
                            .CommandType = CommandType.Text
                            daKABPOS.SelectCommand = cmd
                            dtKABPOS = New DataTable
                            daKABPOS.Fill(dtKABPOS)
                        Catch ex As Exception
                        End Try
                    End With
                Finally
                    cmd.Dispose()
                End Try
                ' When the OZ is not yet in the project, nothing changes and EinlesenEP is not
                ' counted; the Update then has no pending changes.
                If dtKABPOS.Rows.Count > 0 Then
                    dtKABPOS.Rows(0)("EP_ZIEL") = iBSDec(EXANZ.ActiveRow.Cells("EP").Value)
                    EinlesenEP = EinlesenEP + 1
                End If
                Try
                    daKABPOS.Update(dtKABPOS)
                Catch ex As Exception
                    Dim o As New Fehlermeldung(New StackTrace, ex, False, "")
                End Try
            End If
            Exit Sub
        End If
        ' A row with no short text, long text or unit is skipped before any delete runs, so an
        ' existing position stays untouched.
        If iBSStr(EXANZ.ActiveRow.Cells("KT").Value).Trim = "" And iBSStr(EXANZ.ActiveRow.Cells("LT").Value).Trim = "" And iBSStr(EXANZ.ActiveRow.Cells("ME").Value).Trim = "" Then
            Exit Sub
        End If
        ' In LV-add mode an existing position gets the row's quantity added, e.g. stored LV_MENGE
        ' 10 plus LV 2.5 gives 12.5, and EinlesenOZ is lowered by one. This lookup uses
        ' PROJEKT_NR, not PROJEKT_AKT. When no row is found, the method falls through to the
        ' normal delete-and-create path.
        If tsm_LVADD.Checked = True Then
            Dim cmd_LV_ADD As New Odbc.OdbcCommand
            cmd_LV_ADD.Parameters.Clear()
            Try
                With cmd_LV_ADD
                    Try
                        .Connection = cnnPGMKAIBS
                        .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                        .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = ozneu
                        .CommandType = CommandType.Text
                        daKABPOS.SelectCommand = cmd_LV_ADD
                        dtKABPOS = New DataTable
                        daKABPOS.Fill(dtKABPOS)
                        If dtKABPOS.Rows.Count > 0 Then
                            dtKABPOS.Rows(0)("LV_MENGE") += iBSDec(EXANZ.ActiveRow.Cells("LV").Value)
                            Try
                                daKABPOS.Update(dtKABPOS)
                            Catch ex As Exception
                                Dim o As New Fehlermeldung(New StackTrace, ex, False, "")
                            End Try
                            EinlesenOZ = EinlesenOZ - 1
                            Exit Sub
                        End If
                    Catch ex As Exception
                        Dim o As New Fehlermeldung(New StackTrace, ex, False, "")
                    End Try
                End With
            Finally
                cmd_LV_ADD.Dispose()
            End Try
        End If

        ' Removes any earlier version of the position so the following insert cannot clash on the
        ' key; zero deleted rows is the normal case for a new OZ. A failing delete stops the
        ' import of this row.
        cmd = New Odbc.OdbcCommand
        Try
            With cmd
                Try
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
                    .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = ozneu
                    .CommandType = CommandType.Text
                    If .ExecuteNonQuery = 0 Then
                    End If
                Catch ex As Exception
                    Dim o As New Fehlermeldung(New StackTrace, ex, False, "")
                    Exit Sub
                End Try
            End With
        Finally
            cmd.Dispose()
        End Try
        Try
            With cmd
                Try
                    ' NewRow takes its columns from the dtKABPOS filled by the last KABPOS select,
                    ' so a select must have run before. The key columns are set after
                    ' KAS113.KAS113_INIPOS, so these values take precedence over anything it
                    ' writes to them.
                    Dim dr As DataRow = dtKABPOS.NewRow
                    KAS113.KAS113_INIPOS(dr)
                    dr("FIRMA") = PR_FIRMA
                    dr("PROJEKT") = PROJEKT_AKT
                    dr("OZ") = ozneu
                    dtKABPOS.Rows.Add(dr)
                    daKABPOS.Update(dtKABPOS)
                    cmd.Parameters.Clear()
                    Try
                        .Connection = cnnPGMKAIBS
                        ' Reloads the row just inserted, so Rows(0) below is the stored record
                        ' that the following assignments edit and the final Update writes back.
                        .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
                        .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = ozneu
                        .CommandType = CommandType.Text
                        daKABPOS.SelectCommand = cmd
                        dtKABPOS = New DataTable
                        daKABPOS.Fill(dtKABPOS)
                    Catch ex As Exception
                        Dim o As New Fehlermeldung(New StackTrace, ex, False, "")
                        Exit Sub
                    Finally
                    End Try
                Catch ex As Exception
                    Dim o As New Fehlermeldung(New StackTrace, ex, False, "")
                    Exit Sub
                End Try
            End With
        Finally
            cmd.Dispose()
        End Try
        cmd = New Odbc.OdbcCommand
        Try
            With cmd
                Try
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    ' Clears overflow segments of an earlier long text for this OZ, so no stale
                    ' segments remain when the new text is shorter; failures here are ignored.
                    .CommandText = "DELETE FROM OKABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
                    .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = ozneu
                    .CommandType = CommandType.Text
                    If .ExecuteNonQuery = 0 Then
                    End If
                Catch ex As Exception
                End Try
            End With
        Finally
            cmd.Dispose()
        End Try
        ' A short text of 256 or more characters is cut to 254, e.g. 300 becomes 254. Exactly 255
        ' is kept whole.
        If iBSStr(EXANZ.ActiveRow.Cells("KT").Value).Trim.Length > 255 Then
            dtKABPOS.Rows(0)("TEXT") = iBSStr(EXANZ.ActiveRow.Cells("KT").Value).Trim.Substring(0, 254)
        Else
            dtKABPOS.Rows(0)("TEXT") = iBSStr(EXANZ.ActiveRow.Cells("KT").Value).Trim
        End If
        dtKABPOS.Rows(0)("LANG") = iBSStr(EXANZ.ActiveRow.Cells("LT").Value).Trim
        ' A blank DO column leaves DRUCK_OZ at the value the row was given on creation; more than
        ' 32 characters are cut to 31.
        If Not iBSStr(EXANZ.ActiveRow.Cells("DO").Value).Trim = "" Then
            If iBSStr(EXANZ.ActiveRow.Cells("DO").Value).Trim.Length > 32 Then
                dtKABPOS.Rows(0)("DRUCK_OZ") = iBSStr(EXANZ.ActiveRow.Cells("DO").Value).Trim.Substring(0, 31)
            Else
                dtKABPOS.Rows(0)("DRUCK_OZ") = iBSStr(EXANZ.ActiveRow.Cells("DO").Value).Trim
            End If
        End If
        ' Rows without a position part are stored with KZ_STUFE set and with quantity and price
        ' forced to zero; the unit and position type are then not written.
        If v_pos = "" Then
            dtKABPOS.Rows(0)("KZ_STUFE") = iBSDBBool(True)
            dtKABPOS.Rows(0)("LV_MENGE") = "0"
            dtKABPOS.Rows(0)("EP_ZIEL") = "0"
        Else
            dtKABPOS.Rows(0)("KZ_STUFE") = iBSDBBool(False)
            dtKABPOS.Rows(0)("LV_MENGE") = iBSDec(EXANZ.ActiveRow.Cells("LV").Value)
            dtKABPOS.Rows(0)("EP_ZIEL") = iBSDec(EXANZ.ActiveRow.Cells("EP").Value)
            ' Units longer than 4 characters are cut to the first 4, e.g. "Stück" becomes "Stüc".
            If iBSStr(EXANZ.ActiveRow.Cells("ME").Value).Trim.Length > 4 Then
                dtKABPOS.Rows(0)("DIM") = iBSStr(EXANZ.ActiveRow.Cells("ME").Value).Trim.Substring(0, 4)
            Else
                dtKABPOS.Rows(0)("DIM") = iBSStr(EXANZ.ActiveRow.Cells("ME").Value).Trim
            End If
            If Not iBSStr(EXANZ.ActiveRow.Cells("PA").Value).Trim = "" Then
                ' PA is matched trimmed and case-insensitively against PAEX1 and then PAEX2, and
                ' both checks always run, so a PA matching both gets PABAR2. Without a match
                ' POSART keeps its initial value. The "##0" format yields a plain integer such as
                ' "7".
                If iBSStr(PAEX1.Text).Trim.ToLower = iBSStr(EXANZ.ActiveRow.Cells("PA").Value).Trim.ToLower And Not iBSStr(PABAR1.Value).Trim = "" Then
                    dtKABPOS.Rows(0)("POSART") = iBSInt(PABAR1.Value).ToString("##0")
                End If
                If iBSStr(PAEX2.Text).Trim.ToLower = iBSStr(EXANZ.ActiveRow.Cells("PA").Value).Trim.ToLower And Not iBSStr(PABAR2.Value).Trim = "" Then
                    dtKABPOS.Rows(0)("POSART") = iBSInt(PABAR2.Value).ToString("##0")
                End If
            End If

            ' Keeps running maxima of the OZ part lengths over all imported positions, e.g. v_pos
            ' "12" followed by "123" raises oz_po from 2 to 3; shorter parts never lower a
            ' maximum.
            l5 = v_st5.Length
            If l5 > oz_s5 Then oz_s5 = l5
            l4 = v_st4.Length
            If l4 > oz_s4 Then oz_s4 = l4
            l3 = v_st3.Length
            If l3 > oz_s3 Then oz_s3 = l3
            l2 = v_st2.Length
            If l2 > oz_s2 Then oz_s2 = l2
            l1 = v_st1.Length
            If l1 > oz_s1 Then oz_s1 = l1
            lp = v_pos.Length
            If lp > oz_po Then oz_po = lp
            li = v_ind.Length
            If li > oz_ix Then oz_ix = li

        End If

        ' Only texts over 7425 characters are split. LANG then holds characters 1 to 7424 followed
        ' by the segment number returned by OKABPOS_WRITE. If writing the segments fails, LANG
        ' keeps the full text set above.
        Dim LTLEN As Int32 = 255
        Dim LT_OZ As Int32 = 7425
        Dim _segment As String = ""
        If iBSStr(EXANZ.ActiveRow.Cells("LT").Value).Trim.Length > LT_OZ Then
            If Not OKABPOS_WRITE(_segment, ozneu) Then 'überzähligen Text in OKABPOS
            Else
                dtKABPOS.Rows(0)("LANG") = Mid(iBSStr(EXANZ.ActiveRow.Cells("LT").Value).Trim, 1, LT_OZ - 1) & _segment
            End If
        Else
            dtKABPOS.Rows(0)("LANG") = iBSStr(EXANZ.ActiveRow.Cells("LT").Value).Trim
        End If
        Try
            daKABPOS.Update(dtKABPOS)
        Catch ex As Exception
            Dim o As New Fehlermeldung(New StackTrace, ex, False, "")
            ' A failed final update is reported and the user is asked whether to stop importing.
            ' DollarStatus is reset to 0 first, so a 1 can only come from this dialog, and it
            ' raises F7's click.
            ASKText = ""
            PutItemID(ASKText, "T0", "Importieren beenden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Fehler bei OZ: " & ozneu)
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Ja")
            PutItemID(ASKText, "B1", "Nein")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            If DollarStatus = 1 Then
                F7.PerformClick()
            End If
        End Try
    End Sub
#Region "Vorhandene OZ updated den aktuellsten Text @ Langtext"
    ''' <summary>
    ''' Works only on a position that already exists; without a stored row nothing happens. An empty
    ''' LT replaces LANG with the short text. Otherwise LT is appended after a line feed, e.g. "A"
    ''' and "B" give "A", LF, "B". No length splitting is done here.
    ''' </summary>
    Sub L_OZ_UP(ByVal ozneu As String)
        If ozneu = "" Then Exit Sub
        Dim cmd_LV_OZ As New Odbc.OdbcCommand

        Try
            With cmd_LV_OZ
                Try
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
                    .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = ozneu
                    .CommandType = CommandType.Text
                    daKABPOS.SelectCommand = cmd_LV_OZ
                    dtKABPOS = New DataTable
                    daKABPOS.Fill(dtKABPOS)
                Catch ex As Exception
                End Try
            End With
        Finally
            cmd_LV_OZ.Dispose()
        End Try
        If dtKABPOS.Rows.Count > 0 Then
            If iBSStr(EXANZ.ActiveRow.Cells("LT").Value).Trim = "" Then
                Try
                    dtKABPOS.Rows(0)("LANG") = iBSStr(EXANZ.ActiveRow.Cells("KT").Value).Trim
                Catch ex As Exception
                End Try
            Else
                Dim newtext As String = iBSStr(dtKABPOS.Rows(0)("LANG")).Trim & vbLf & iBSStr(EXANZ.ActiveRow.Cells("LT").Value).Trim
                dtKABPOS.Rows(0)("LANG") = newtext
            End If
            Try
                daKABPOS.Update(dtKABPOS)
            Catch ex As Exception
                Dim o As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If
    End Sub
#End Region
#Region "Die OKABPOS Sung auslagern"
    ''' <summary>
    ''' Writes the part of the long text from character 7425 onward as OKABPOS rows of up to 8138
    ''' characters, numbered from 0001. Each non-final segment ends with the next segment's number
    ''' and a NUL character. On success it returns True with _segment holding the last number
    ''' written: 20000 characters give segment 0001 with characters 7425–15562 plus "0002" and NUL,
    ''' then segment 0002 with the rest, and _segment "0002".
    ''' </summary>
    Function OKABPOS_WRITE(ByRef _segment As String, ByVal ozneu As String) As Boolean
        Dim MEDTITLE As String = "OKABPOS - Aktuelle Ordnungszahl:"
        Dim MEDBUTTON As MsgBoxStyle = vbOKCancel + vbAbortRetryIgnore + vbDefaultButton2
        Dim MEDANSW As MsgBoxResult
        Dim SEGMLAENGE As Int32 = 8138
        Dim TEXTSTART As Int32 = 7425

        Dim _length As Int32 = iBSStr(EXANZ.ActiveRow.Cells("LT").Value).Trim.Length
        Dim _totallen As Int32 = iBSStr(EXANZ.ActiveRow.Cells("LT").Value).Trim.Length
        Dim _cnt As Int32 = 0
        Dim lfdnr As Int32
        Dim SEGMSAV As String = ""
        ' An empty OZ asks first. Yes breaks into an attached debugger, Cancel returns False, and No goes
        ' on to write the segments.
        If ozneu = Nothing Or ozneu = "" Then
            MEDANSW = MsgBox("OZ_aktuell:" & ozneu & " J=Stop" & vbNewLine, MEDBUTTON, MEDTITLE)
            If MEDANSW = vbYes AndAlso System.Diagnostics.Debugger.IsAttached Then
                Stop
            End If
            If MEDANSW = vbCancel Then
                OKABPOS_WRITE = False
                Exit Function
            End If
        End If
        _cnt += 1
        lfdnr = 0
        _length = TEXTSTART
        While _totallen > 0
            Dim dr As DataRow = dtOKABPOS.NewRow
            dr("FIRMA") = PR_FIRMA
            dr("PROJEKT") = PROJEKT_NR
            dr("OZ") = ozneu
            lfdnr += 1
            ' "{0,4:d4}" zero-pads to four digits, e.g. 1 gives "0001" and 12 gives "0012".
            _segment = String.Format("{0,4:d4}", lfdnr)
            SEGMSAV = _segment
            dr("SEGM") = _segment
            _segment = String.Format("{0,4:d4}", lfdnr + 1)
            ' The start is 7425 + 8138 × (n − 1), so segment 1 continues directly after the 7424
            ' characters kept in LANG, and segment 2 starts at 15563.
            _length = TEXTSTART + SEGMLAENGE * (lfdnr - 1)
            ' A segment that would reach past the end of the text becomes the last one. With the
            ' numbers above, segment 2 takes 20000 - 15563 + 1 = 4438 characters and ends the loop.
            If (_length + SEGMLAENGE) > _totallen Then
                dr("DATA") = Mid(iBSStr(EXANZ.ActiveRow.Cells("LT").Value).Trim, _length, _totallen - _length + 1)
                _totallen = 0
            Else
                dr("DATA") = Mid(iBSStr(EXANZ.ActiveRow.Cells("LT").Value).Trim, _length, SEGMLAENGE) & _segment & ChrW(&H0)
            End If
            ' When adding a row fails, Cancel returns False; any other answer drops that segment
            ' and the loop goes on with the next one.
            Try
                dtOKABPOS.Rows.Add(dr)
            Catch ex As Exception
                MEDANSW = MsgBox("OZ_aktuell:" & ozneu & " Segment:" & _segment & " J=Stop" & vbNewLine & ex.Message, MEDBUTTON, MEDTITLE)
                If MEDANSW = vbYes AndAlso System.Diagnostics.Debugger.IsAttached Then
                    Stop
                End If
                If MEDANSW = vbCancel Then
                    OKABPOS_WRITE = False
                    Exit Function
                End If
            End Try

        End While
        Try
            ' All segments collected in dtOKABPOS are written in one Update; a failure reports the
            ' error and returns False, so the caller leaves LANG unsplit.
            daOKABPOS.Update(dtOKABPOS)
        Catch ex As Exception
            Dim o As New Fehlermeldung(New StackTrace, ex, False, "")
            OKABPOS_WRITE = False
            Exit Function
        End Try
        ' The loop leaves _segment at the number after the last segment, so it is set back to the
        ' last number actually written before it is returned.
        _segment = SEGMSAV
        OKABPOS_WRITE = True
    End Function
#End Region
End Class
