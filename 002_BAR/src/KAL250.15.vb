' Fills parts of the form from the ODBC tables: a project part's designation and flags, a bidder's
' or client's or planner's address, and the firm's own address. It also copies the current values
' into the VON and BIS range fields and sets up the progress bar. The address readers write both
' to visible controls (BIETER, BAUHERR, PLANER) and to class-level variables such as the bi_, bh_
' and pl_ groups and mail_an. DollarStatus and mail_an are reset at the start of L_LESE_AD, so
' callers read them only after the call returns.
Imports GL.GLModule
Imports GL.UFModule
Imports System.Data.Odbc

Partial Public Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Copies the seven current values, st5_akt through ind_akt, into the matching _VON controls,
    ''' so the start of the range becomes the current entry.
    ''' </summary>
    Private Sub B_VON_Click(sender As Object, e As EventArgs) Handles B_VON.Click
        ST5_VON.Value = st5_akt
        ST4_VON.Value = st4_akt
        ST3_VON.Value = st3_akt
        ST2_VON.Value = st2_akt
        ST1_VON.Value = st1_akt
        POS_VON.Value = pos_akt
        IND_VON.Value = ind_akt
    End Sub
    ''' <summary>
    ''' Same as B_VON_Click, but it fills the _BIS controls, so the end of the range becomes the
    ''' current entry.
    ''' </summary>
    Private Sub B_BIS_Click(sender As Object, e As EventArgs) Handles B_BIS.Click
        ST5_BIS.Value = st5_akt
        ST4_BIS.Value = st4_akt
        ST3_BIS.Value = st3_akt
        ST2_BIS.Value = st2_akt
        ST1_BIS.Value = st1_akt
        POS_BIS.Value = pos_akt
        IND_BIS.Value = ind_akt
    End Sub
    ''' <summary>
    ''' ART "AUS" hides UPB and shows F5; any other value hides F5 and shows UPB reset to 0. In that
    ''' case V_MAX is reduced to a coarse step count for the bar's maximum rather than kept as the
    ''' raw item count. LB_Drucker and CB_GRAFIK are hidden in both cases.
    ''' </summary>
    Private Sub L_PB_ANZ(ART As String, V_MAX As Integer)
        LB_Drucker.Hide()
        CB_GRAFIK.Hide()
        If ART = "AUS" Then
            UPB.Hide()
            F5.Show()
        Else
            UPB.Show()
            UPB.Value = 0
            ' UPB takes F5's width before F5 is hidden, so the bar fills the same width.
            UPB.Width = F5.Width
            F5.Hide()

            UPB.Show()
            ' Below 50 the value is kept unchanged as the maximum.
            If V_MAX < 50 Then ' 1+
            ElseIf V_MAX < 100 Then ' 10+
                ' Each band divides by its own step, subtracts 1 and rounds halves away from zero.
                ' For example, 60 gives 60/10 - 1 = 5, and 750 gives 750/100 - 1 = 6.5, which
                ' rounds to 7.
                V_MAX = CInt(Math.Round(V_MAX / 10 - 1, 0, MidpointRounding.AwayFromZero))
            ElseIf V_MAX < 500 Then ' 50+
                V_MAX = CInt(Math.Round(V_MAX / 50 - 1, 0, MidpointRounding.AwayFromZero))
            ElseIf V_MAX < 1000 Then ' 100+
                V_MAX = CInt(Math.Round(V_MAX / 100 - 1, 0, MidpointRounding.AwayFromZero))
            ElseIf V_MAX < 2000 Then
                ' From 1000 upward the divisor grows with the band. For example, 2500 gives
                ' 2500/300 - 1 ≈ 7.33, which rounds to 7.
                V_MAX = CInt(Math.Round(V_MAX / 200 - 1, 0, MidpointRounding.AwayFromZero))
            ElseIf V_MAX < 3000 Then
                V_MAX = CInt(Math.Round(V_MAX / 300 - 1, 0, MidpointRounding.AwayFromZero))
            ElseIf V_MAX < 4000 Then
                V_MAX = CInt(Math.Round(V_MAX / 400 - 1, 0, MidpointRounding.AwayFromZero))
            ElseIf V_MAX < 5000 Then
                V_MAX = CInt(Math.Round(V_MAX / 500 - 1, 0, MidpointRounding.AwayFromZero))
            Else
                ' At 5000 and above the step is 1000, so 12000 gives a maximum of 11.
                V_MAX = CInt(Math.Round(V_MAX / 1000 - 1, 0, MidpointRounding.AwayFromZero))
            End If

            UPB.Maximum = V_MAX
            ' When UPB_WiN is set, the themed default look is kept. Otherwise alpha levels are
            ' switched on so that the colours UPB_FARBE_V and UPB_FARBE_H take effect.
            If UPB_WiN Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.UseAlphaLevel
                '-- Vordergrundfarbe PB
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                '-- Hintergrundfarbe PB
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If
            UPB.Step = 1
        End If
    End Sub

    ''' <summary>
    ''' Looks up a part of the current firm and project in KABPOA and returns its designation
    ''' through _pabez. It sets _nep to True if any of NEP, NURTEXT or FIKTIV is set. _nep is never
    ''' set back to False, so the caller's starting value survives when no flag is set or no row is
    ''' found.
    ''' </summary>
    Private Sub L_LESE_PA(_part As String, ByRef _pabez As String, ByRef _nep As Boolean)

        ' _pabez is cleared first, so every early exit, including the error path, returns an empty
        ' designation.
        _pabez = ""
        Dim cmdDBIBS As New OdbcCommand
        Try
            cmdDBIBS.Connection = cnnPGMKAIBS
            ' The OR lets _part match either the numeric NUMMER or the short code KURZ. Only the
            ' first returned row is used.
            cmdDBIBS.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND (NUMMER = ? OR KURZ = ?)"
            cmdDBIBS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDBIBS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdDBIBS.Parameters.Add("NUMMER", OdbcType.Int).Value = iBSInt(_part)
            cmdDBIBS.Parameters.Add("KURZ", OdbcType.Char).Value = _part
            cmdDBIBS.CommandType = CommandType.Text
            daKABPOA.SelectCommand = cmdDBIBS
            dtKABPOA = New DataTable
            daKABPOA.Fill(dtKABPOA)
            If dtKABPOA.Rows.Count = 0 Then
                Exit Sub
            End If
            If iBSBool(dtKABPOA.Rows(0)("NEP")) Then
                _nep = True
            End If
            If iBSBool(dtKABPOA.Rows(0)("NURTEXT")) Then
                _nep = True
            End If
            If iBSBool(dtKABPOA.Rows(0)("FIKTIV")) Then
                _nep = True
            End If
            ' This check comes after the flag checks, so _nep is still reported when DRUCKBEZ is
            ' off and the designation stays empty.
            If Not iBSBool(dtKABPOA.Rows(0)("DRUCKBEZ")) Then
                Exit Sub
            End If
            _pabez = iBSStr(dtKABPOA.Rows(0)("BEZEICHNUNG")).Trim
        Catch ex As Exception
            Dim FEHLER As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
            Exit Sub
        Finally
            cmdDBIBS.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Reads one GLADRES address by ident. _typ "BI" fills the one-line bidder text and the bi_
    ''' variables. "BH" fills BAUHERR and the bh_ variables. Any other value fills PLANER and the
    ''' pl_ variables. Any GLADPOST rows then replace the multi-line text. DollarStatus becomes -1
    ''' when the ident has no row.
    ''' </summary>
    Private Sub L_LESE_AD(_ident As Integer, _typ As String)

        Dim _anrede, _vname, _name1, _name2, _strase, _lkz, _plz_str, _ort, _plz_pf, _ort_pf, _pf As String
        Dim _name3, _name4 As String

        DollarStatus = 0
        mail_an = ""

        Dim cmdDBIBS As New OdbcCommand
        Try
            cmdDBIBS.Parameters.Clear()
            cmdDBIBS.Connection = cnnPGMDBIBS
            cmdDBIBS.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
            cmdDBIBS.Parameters.Add("IDENT", OdbcType.Int).Value = _ident
            cmdDBIBS.CommandType = CommandType.Text
            daGLADRES.SelectCommand = cmdDBIBS
            dtGLADRES = New DataTable
            daGLADRES.Fill(dtGLADRES)
            If dtGLADRES.Rows.Count = 0 Then
                DollarStatus = -1 ' nicht zuzuordnen
                Exit Sub
            End If
        Catch ex As Exception
            Dim FEHLER As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
            Exit Sub
        Finally
            cmdDBIBS.Dispose()
        End Try
        _anrede = iBSStr(dtGLADRES.Rows(0)("ANREDE")).Trim
        _vname = iBSStr(dtGLADRES.Rows(0)("VNAME")).Trim
        _name1 = iBSStr(dtGLADRES.Rows(0)("NAME1")).Trim
        _name2 = iBSStr(dtGLADRES.Rows(0)("NAME2")).Trim
        _strase = iBSStr(dtGLADRES.Rows(0)("STR")).Trim
        _lkz = iBSStr(dtGLADRES.Rows(0)("LKZ")).Trim
        _plz_str = iBSStr(dtGLADRES.Rows(0)("PLZ_STR")).Trim
        _ort = iBSStr(dtGLADRES.Rows(0)("ORT")).Trim
        _plz_pf = iBSStr(dtGLADRES.Rows(0)("PLZ_PF")).Trim
        _ort_pf = iBSStr(dtGLADRES.Rows(0)("ORT_PF")).Trim
        _pf = iBSStr(dtGLADRES.Rows(0)("PF")).Trim
        _name3 = ""
        _name4 = ""
        ' NAME3 and NAME4 are read in their own Try, so a missing column leaves them empty instead
        ' of aborting the whole address.
        Try
            _name3 = iBSStr(dtGLADRES.Rows(0)("NAME3")).Trim
            _name4 = iBSStr(dtGLADRES.Rows(0)("NAME4")).Trim
        Catch ex As Exception
        End Try

        ' For bidders the parts are joined on one line with " · ", and LKZ is placed before the
        ' postcode when present. For example, NAME1 "A", STR "B", PLZ_STR "1", ORT "C", with NAME2
        ' and LKZ empty, gives "A · B · 1 C".
        If _typ = "BI" Then
            '-- für Bieterliste haben wir noch anderes vor
            bi_name1 = iBSStr(dtGLADRES.Rows(0)("NAME1")).Trim
            bi_name2 = iBSStr(dtGLADRES.Rows(0)("NAME2")).Trim
            bi_ort__ = iBSStr(dtGLADRES.Rows(0)("ORT")).Trim
            bi_strase = iBSStr(dtGLADRES.Rows(0)("STR")).Trim
            bi_tel__ = iBSStr(dtGLADRES.Rows(0)("TEL")).Trim
            bi_fax__ = iBSStr(dtGLADRES.Rows(0)("FAX")).Trim
            bi_mail_ = iBSStr(dtGLADRES.Rows(0)("E_MAIL1")).Trim
            If _name2 = "" Then
                If _lkz = "" Then
                    BIETER.Value = _name1 & " · " & _strase & " · " & _plz_str & " " & _ort
                Else
                    BIETER.Value = _name1 & " · " & _strase & " · " & _lkz & " " & _plz_str & " " & _ort
                End If
            Else
                If _lkz = "" Then
                    BIETER.Value = _name1 & " · " & _name2 & " · " & _strase & " · " & _plz_str & " " & _ort
                Else
                    BIETER.Value = _name1 & " · " & _name2 & " · " & _strase & " · " & _lkz & " " & _plz_str & " " & _ort
                End If
            End If
            ' With tsm_BIE checked, only the two name variables are kept and the BIETER text is
            ' blanked.
            If tsm_BIE.Checked Then
                bi_name1 = iBSStr(dtGLADRES.Rows(0)("NAME1")).Trim
                bi_name2 = iBSStr(dtGLADRES.Rows(0)("NAME2")).Trim
                BIETER.Value = ""
            End If
            ' Bidders leave here, before mail_an is set, so mail_an stays empty for "BI".
            Exit Sub
        End If

        '-- Bauherr / Planer
        Dim _anschrift As String = ""
        ' Builds a CRLF-separated block: an optional salutation, the name line, optional NAME2 to
        ' NAME4, then the location.
        If _anrede <> "" Then _anschrift += _anrede & Chr(13) & Chr(10)
        If _vname = "" Then
            _anschrift += _name1 & Chr(13) & Chr(10)
        Else
            _anschrift += _vname & " " & _name1 & Chr(13) & Chr(10)
        End If
        If _name2 = "" Then
        Else
            _anschrift += _name2 & Chr(13) & Chr(10)
        End If
        If _name3 <> "" Then _anschrift += _name3 & Chr(13) & Chr(10)
        If _name4 <> "" Then _anschrift += _name4 & Chr(13) & Chr(10)

        ' A non-empty PF takes precedence. The block then shows "Postfach", PLZ_PF and ORT_PF
        ' instead of the street and PLZ_STR/ORT.
        If _pf = "" Then
            If _lkz = "" Then
                _anschrift += _strase & Chr(13) & Chr(10) & _plz_str & " " & _ort & Chr(13) & Chr(10)
            Else
                _anschrift += _strase & Chr(13) & Chr(10) & _lkz & " " & _plz_str & " " & _ort & Chr(13) & Chr(10)
            End If
        Else
            If _lkz = "" Then
                _anschrift += "Postfach " & _pf & Chr(13) & Chr(10) & _plz_pf & " " & _ort_pf & Chr(13) & Chr(10)
            Else
                _anschrift += "Postfach " & _pf & Chr(13) & Chr(10) & _lkz & " " & _plz_pf & " " & _ort_pf & Chr(13) & Chr(10)
            End If
        End If

        If _typ = "BH" Then
            BAUHERR.Text = _anschrift
            bh_name1 = _name1
            bh_ort__ = _ort
            bh_anrede = _anrede
            bh_vname = _vname
            bh_name2 = _name2
            bh_str = _strase
            bh_plz = _plz_str
            bh_lkz = _lkz
            bh_name3 = _name3
            bh_name4 = _name4
            bh_tel__ = iBSStr(dtGLADRES.Rows(0)("TEL")).Trim
            bh_fax__ = iBSStr(dtGLADRES.Rows(0)("FAX")).Trim
            bh_mail_ = iBSStr(dtGLADRES.Rows(0)("E_MAIL1")).Trim
        Else
            PLANER.Text = _anschrift
            pl_tel__ = iBSStr(dtGLADRES.Rows(0)("TEL")).Trim
            pl_fax__ = iBSStr(dtGLADRES.Rows(0)("FAX")).Trim
            pl_mail_ = iBSStr(dtGLADRES.Rows(0)("E_MAIL1")).Trim
        End If
        mail_an = iBSStr(dtGLADRES.Rows(0)("E_MAIL1")).Trim

        If _typ = "BI" Then Exit Sub

        '-- LESE POSTANSCHRIFT
        daGLADPOST = New OdbcDataAdapter
        ' GLADPOST rows ordered by ZL override the block built from GLADRES. If there are none,
        ' that block stays in place.
        Dim cmdDBIBS_02 As New OdbcCommand
        Try
            cmdDBIBS_02.Parameters.Clear()
            cmdDBIBS_02.Connection = cnnPGMDBIBS
            cmdDBIBS_02.CommandText = "SELECT * FROM GLADPOST WHERE IDENT = ? ORDER BY ZL"
            cmdDBIBS_02.Parameters.Add("IDENT", OdbcType.Int).Value = _ident
            cmdDBIBS_02.CommandType = CommandType.Text
            daGLADPOST.SelectCommand = cmdDBIBS_02
            dtGLADPOST = New DataTable
            daGLADPOST.Fill(dtGLADPOST)
            If dtGLADPOST.Rows.Count = 0 Then
                Exit Sub
            End If
            ' The target control is cleared only once rows are known to exist. Each trimmed TEXT
            ' is then appended on its own line.
            If _typ = "BH" Then
                BAUHERR.Text = ""
            End If
            If _typ = "PL" Then
                PLANER.Text = ""
            End If
            For MERK_zl As Integer = 0 To dtGLADPOST.Rows.Count - 1
                If _typ = "BH" Then
                    If BAUHERR.Text = "" Then
                        BAUHERR.Text = iBSStr(dtGLADPOST.Rows(MERK_zl)("TEXT")).Trim
                    Else
                        BAUHERR.Text += Chr(13) & Chr(10) & iBSStr(dtGLADPOST.Rows(MERK_zl)("TEXT")).Trim
                    End If
                Else
                    If PLANER.Text = "" Then
                        PLANER.Text = iBSStr(dtGLADPOST.Rows(MERK_zl)("TEXT")).Trim
                    Else
                        PLANER.Text += Chr(13) & Chr(10) & iBSStr(dtGLADPOST.Rows(MERK_zl)("TEXT")).Trim
                    End If
                End If
            Next
        Catch ex As Exception
            ' On a read failure the user gets a one-button message built from the T0 to T5, B0 to
            ' B5 and BI items and shown by ASK. The GLADRES data already assigned stays in place.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Lesen der Postanschrift!")
            PutItemID(ASKText, "T1", "Eventuell fehlt die Tabelle 'GLADPOST'!?")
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            Exit Sub
        Finally
            cmdDBIBS_02.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the GLFIRMA row for FA_FIRMA and shows it as the bidder. It uses the same " · " layout
    ''' as the "BI" branch of L_LESE_AD, and bi_tel__, bi_fax__ and bi_mail_ are cleared. If no row
    ''' is found or an error occurs, BIETER and the bi_ variables keep their previous values.
    ''' </summary>
    Private Sub L_LESE_FI()


        Dim _bez1, _bez2, _strasse, _lkz, _plz, _ort As String

        Dim cmdDBIBS As New OdbcCommand
        Try
            cmdDBIBS.Parameters.Clear()
            cmdDBIBS.Connection = cnnPGMDBIBS
            cmdDBIBS.CommandText = "SELECT * FROM GLFIRMA WHERE FIRMA = ?"
            cmdDBIBS.Parameters.Add("FIRMA", OdbcType.Int).Value = FA_FIRMA
            cmdDBIBS.CommandType = CommandType.Text
            daGLFIRMA.SelectCommand = cmdDBIBS
            dtGLFIRMA = New DataTable
            daGLFIRMA.Fill(dtGLFIRMA)
            If dtGLFIRMA.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim FEHLER As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
            Exit Sub
        Finally
            cmdDBIBS.Dispose()
        End Try
        _bez1 = iBSStr(dtGLFIRMA.Rows(0)("BEZ1")).Trim
        _bez2 = iBSStr(dtGLFIRMA.Rows(0)("BEZ2")).Trim
        _strasse = iBSStr(dtGLFIRMA.Rows(0)("STRASSE")).Trim
        _lkz = iBSStr(dtGLFIRMA.Rows(0)("LKZ")).Trim
        _plz = iBSStr(dtGLFIRMA.Rows(0)("PLZ")).Trim
        _ort = iBSStr(dtGLFIRMA.Rows(0)("ORT")).Trim
        bi_name1 = iBSStr(dtGLFIRMA.Rows(0)("BEZ1")).Trim
        bi_name2 = iBSStr(dtGLFIRMA.Rows(0)("BEZ2")).Trim
        bi_ort__ = iBSStr(dtGLFIRMA.Rows(0)("ORT")).Trim
        bi_tel__ = ""
        bi_fax__ = ""
        bi_mail_ = ""
        ' The layout depends on LKZ and BEZ2. For example, BEZ1 "A", BEZ2 "B", STRASSE "S", LKZ
        ' "L", PLZ "1", ORT "O" gives "A · B · S · L 1 O".
        If _lkz = "" Then
            If _bez2 = "" Then
                BIETER.Value = _bez1 & " · " & _strasse & " · " & _plz & " " & _ort
            Else
                BIETER.Value = _bez1 & " · " & _bez2 & " · " & _strasse & " · " & _plz & " " & _ort
            End If
        Else
            If _bez2 = "" Then
                BIETER.Value = _bez1 & " · " & _strasse & " · " & _lkz & " " & _plz & " " & _ort
            Else
                BIETER.Value = _bez1 & " · " & _bez2 & " · " & _strasse & " · " & _lkz & " " & _plz & " " & _ort
            End If
        End If
    End Sub

End Class
