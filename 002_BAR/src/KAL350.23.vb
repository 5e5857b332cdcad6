' Reads address, payment-term and parameter master data over the shared ODBC connection
' cnnPGMDBIBS into form controls and form-level fields. L_LESE_AD loads one GLADRES address,
' builds a multi-line postal block and routes it by type code into the BAUHERR or PLANER text box
' and the bh_, pl_ or ab_ fields; for BH it also reads FIPERS, and for types other than AB it
' checks GLADPOST for replacement text lines. L_LESE_ZB picks firm and group from a FISTAMM
' parameter record, then fills the glzb_ fields from GLZB. L_LESE_FIAMT returns the DATEN of a
' fixed FISTAMM record. Each routine reuses a class-level data adapter and replaces its DataTable,
' so those tables hold the last result after a call.
Imports GL

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Sets DollarStatus to -1 only when GLADRES has no row for _ident. On a query error it creates
    ''' a GL.Fehlermeldung and returns with DollarStatus still 0, so DollarStatus alone does not
    ''' separate an error from success.
    ''' </summary>
    Private Sub L_LESE_AD(ByVal _ident As Integer, ByVal _typ As String)
        Dim pvc As Odbc.OdbcCommand
        Dim fehler As GL.Fehlermeldung

        ' Both values are reset first, so a -1 or an e-mail address from an earlier call never
        ' carries over.
        DollarStatus = 0       'Fehler -1 --> Adresse kann nicht mehr gelesen werden
        mail_an = ""

        pvc = New Odbc.OdbcCommand
        Try

            pvc.Parameters.Clear()
            pvc.Connection = cnnPGMDBIBS
            pvc.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
            ' ODBC binds "?" markers by position, not by parameter name, so the Add calls must
            ' follow the order of the placeholders.
            pvc.Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = _ident
            pvc.CommandType = CommandType.Text

            daGLADRES.SelectCommand = pvc
            ' A fresh table on each call means Rows(0) below always belongs to this ident.
            dtGLADRES = New DataTable
            daGLADRES.Fill(dtGLADRES)

            If dtGLADRES.Rows.Count = 0 Then
                DollarStatus = -1
                ' Leaving here is required because the assembly below reads Rows(0) without
                ' checking the row count.
                Exit Sub
            End If

        Catch ex As Exception
            fehler = New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, 0, "")
            Exit Sub
        Finally
            If Not (pvc Is Nothing) Then
                pvc.Dispose()
            End If
        End Try

        '****************************************
        '*** ADRESSE ZUSAMMENTHUMMELN         ***
        '****************************************

        Dim anr As String = iBSStr(dtGLADRES.Rows(0).Item("ANREDE")).Trim
        ' Values are trimmed so the emptiness checks below treat blank-padded columns as empty.
        Dim vn As String = iBSStr(dtGLADRES.Rows(0).Item("VNAME")).Trim
        Dim n1 As String = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim
        Dim n2 As String = iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim
        Dim str As String = iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim
        Dim lkz As String = iBSStr(dtGLADRES.Rows(0).Item("LKZ")).Trim
        Dim Plz As String = iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim
        Dim Ort As String = iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
        Dim plzpf As String = iBSStr(dtGLADRES.Rows(0).Item("PLZ_PF")).Trim
        Dim ortpf As String = iBSStr(dtGLADRES.Rows(0).Item("ORT_PF")).Trim
        Dim pf As String = iBSStr(dtGLADRES.Rows(0).Item("PF")).Trim
        Dim n3 As String = iBSStr(dtGLADRES.Rows(0).Item("NAME3")).Trim
        Dim n4 As String = iBSStr(dtGLADRES.Rows(0).Item("NAME4")).Trim
        ' With this menu item checked, country code D is dropped. The blank code is also stored in
        ' bh_lkz, pl_lkz or ab_lkz__.
        If tsm_OHNE_D.Checked And lkz = "D" Then lkz = ""

        ' Example: ANREDE "Herrn", VNAME "Max", NAME1 "Muster", STR "Hauptstr. 1", LKZ "A",
        ' PLZ_STR "1010", ORT "Wien", no PF gives "Herrn / Max Muster / Hauptstr. 1 / A 1010
        ' Wien", each line ending in vbNewLine. The name line is added even when NAME1 is empty.
        Dim adr As String = ""
        If anr <> "" Then adr = adr & anr & vbNewLine
        If vn = "" Then
            adr = adr & n1 & vbNewLine
        Else
            adr = adr & vn & " " & n1 & vbNewLine
        End If
        If n2 <> "" Then adr = adr & n2 & vbNewLine
        If n3 <> "" Then adr = adr & n3 & vbNewLine
        If n4 <> "" Then adr = adr & n4 & vbNewLine
        ' A non-empty PF replaces the street line with "Postfach" plus PF, and uses PLZ_PF and
        ' ORT_PF instead of the street postcode and city.
        If pf = "" Then
            If lkz = "" Then
                adr = adr & str & vbNewLine & Plz & " " & Ort & vbNewLine
            Else
                adr = adr & str & vbNewLine & lkz & " " & Plz & " " & Ort & vbNewLine
            End If
        Else
            If lkz = "" Then
                adr = adr & "Postfach " & pf & vbNewLine & plzpf & " " & ortpf & vbNewLine
            Else
                adr = adr & "Postfach " & pf & vbNewLine & lkz & " " & plzpf & " " & ortpf & vbNewLine
            End If
        End If

        ' The three branches handle BH, PL and AB. For any other code, adr is built but not
        ' stored, and only the GLADPOST step below runs.
        If _typ = "BH" Then
            Me.BAUHERR.Text = adr

            bh_name1 = n1
            bh_name2 = n2
            bh_str = str
            bh_str = str
            bh_ort = Ort
            bh_vorname = vn
            bh_lkz = lkz

            bh_plz = Plz
            ' Here the PO-box postcode and city win whenever PLZ_PF is filled, even if PF is
            ' empty. The text block above instead switches on PF.
            If plzpf <> "" Then
                bh_ort = ortpf
                bh_plz = plzpf
            End If

            ' mail_an starts as the address e-mail and may be replaced by the FIPERS billing
            ' e-mail below.
            mail_an = iBSStr(dtGLADRES.Rows(0).Item("E_MAIL1")).Trim
            bh_mail_ = iBSStr(dtGLADRES.Rows(0).Item("E_MAIL1")).Trim
            bh_spr = iBSStr(dtGLADRES.Rows(0).Item("SPR")).Trim
            ' KURZ takes precedence over MC; with neither checked, the short name is blank.
            If tsm_KURZ.Checked Then
                bh_kurz = iBSStr(dtGLADRES.Rows(0).Item("NAME_KURZ")).Trim
            ElseIf tsm_MC.Checked Then
                bh_kurz = iBSStr(dtGLADRES.Rows(0).Item("MC")).Trim
            Else
                bh_kurz = ""
            End If
            bh_name3 = n3
            bh_name4 = n4
            bh_UST_ID = iBSStr(dtGLADRES.Rows(0).Item("UST_ID")).Trim

            '############################################################
            '### Personenkonto sowie Zahlungsbedingung aus FIPERS lesen
            '############################################################
            Dim pvcFipers As Odbc.OdbcCommand
            pvcFipers = New Odbc.OdbcCommand
            ' Exceptions in this lookup are caught without any action, so the address data already
            ' set stays in place.
            Try

                pvcFipers.Parameters.Clear()
                pvcFipers.Connection = cnnPGMDBIBS
                pvcFipers.CommandText = "SELECT * FROM FIPERS WHERE FIRMA = ? AND KTOA = ? AND IDENT_ADRESSE = ?"
                pvcFipers.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
                ' Only the debtor account (KTOA "D") of the current firm is looked up for this
                ' address.
                pvcFipers.Parameters.Add("KTOA", Odbc.OdbcType.Char).Value = "D"
                pvcFipers.Parameters.Add("IDENT_ADRESSE", Odbc.OdbcType.Int).Value = _ident
                pvcFipers.CommandType = CommandType.Text

                daFIPERS.SelectCommand = pvcFipers
                dtFIPERS = New DataTable
                daFIPERS.Fill(dtFIPERS)
                If dtFIPERS.Rows.Count > 0 Then
                    ' The all-# format prints the account as a whole number without grouping; a
                    ' value of 0 yields an empty string. When no FIPERS row exists,
                    ' BD_PERSONENKONTO keeps its earlier value.
                    BD_PERSONENKONTO = iBSDec(dtFIPERS.Rows(0).Item("KTO")).ToString("##########")
                    If iBSStr(dtFIPERS.Rows(0).Item("FAKT_E_MAIL")).Trim <> "" Then mail_an = iBSStr(dtFIPERS.Rows(0).Item("FAKT_E_MAIL")).Trim
                End If
            Catch ex As Exception
            Finally
                If Not (pvcFipers Is Nothing) Then
                    pvcFipers.Dispose()
                End If
            End Try
        ElseIf _typ = "PL" Then
            Me.PLANER.Text = adr

            pl_name1 = n1
            pl_name2 = n2
            pl_str = str
            pl_lkz = lkz
            pl_ort = Ort
            pl_plz = Plz
            pl_vorname = vn
            pl_UST_ID = iBSStr(dtGLADRES.Rows(0).Item("UST_ID")).Trim

            If plzpf <> "" Then
                pl_ort = ortpf
                pl_plz = plzpf
            End If


        ElseIf _typ = "AB" Then

            ab_name1 = n1
            ab_name2 = n2
            ab_str__ = str
            ab_lkz__ = lkz
            ab_plz__ = Plz
            ab_ort__ = Ort

            ab_tel__ = iBSStr(dtGLADRES.Rows(0).Item("TEL")).Trim
            ab_fax__ = iBSStr(dtGLADRES.Rows(0).Item("FAX")).Trim
            ab_mail_ = iBSStr(dtGLADRES.Rows(0).Item("E_MAIL1")).Trim
            ab_ust_id = iBSStr(dtGLADRES.Rows(0).Item("UST_ID")).Trim

            ' Builds a one-line sender address joined by " · ". Example: "Muster GmbH · Hauptstr.
            ' 1 · 1010 Wien". It goes into ab_adres when NAME2 is empty and into ab_adreo
            ' otherwise.
            If ab_name2 = "" Then
                If ab_lkz__ = "" Then
                    ab_adres = ab_name1 & " · " & ab_str__ & " · " & ab_plz__ & " " & ab_ort__
                Else
                    ab_adres = ab_name1 & " · " & ab_str__ & " · " & ab_lkz__ & " " & ab_plz__ & " " & ab_ort__
                End If
            Else
                If ab_lkz__ = "" Then
                    ab_adreo = ab_name1 & " · " & ab_str__ & " · " & ab_plz__ & " " & ab_ort__
                Else
                    ab_adreo = ab_name1 & " · " & ab_str__ & " · " & ab_lkz__ & " " & ab_plz__ & " " & ab_ort__
                End If

            End If


        End If

        'Zusatztexte zum Aufraggeber
        If _typ = "AB" Then
            ' ab_adres is not reset in this method. When NAME2 is set, it takes ab_adreo only if
            ' it is still empty from before.
            If ab_adres = "" Then ab_adres = ab_adreo

        Else
            Dim pvcGLADPOST As Odbc.OdbcCommand

            pvcGLADPOST = New Odbc.OdbcCommand
            Try

                pvcGLADPOST.Parameters.Clear()
                pvcGLADPOST.Connection = cnnPGMDBIBS
                ' GLADPOST holds free text lines for the address, ordered by ZL.
                pvcGLADPOST.CommandText = "SELECT * FROM GLADPOST WHERE IDENT = ? ORDER BY ZL"
                pvcGLADPOST.Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = _ident
                pvcGLADPOST.CommandType = CommandType.Text

                daGLADPOST.SelectCommand = pvcGLADPOST
                dtGLADPOST = New DataTable
                daGLADPOST.Fill(dtGLADPOST)

                ' With no text lines, the assembled address block stays in place. The Finally
                ' block still disposes the command.
                If dtGLADPOST.Rows.Count = 0 Then Exit Sub
                ' Any text lines replace the assembled block entirely instead of being appended to
                ' it.
                If _typ = "BH" Then Me.BAUHERR.Text = ""
                If _typ = "PL" Then Me.PLANER.Text = ""

                ' Lines are joined with vbNewLine, and the first line has no leading break. Every
                ' type other than BH writes into PLANER.
                For ix_flr As Integer = 0 To dtGLADPOST.Rows.Count - 1
                    If _typ = "BH" Then
                        If Me.BAUHERR.Text = "" Then
                            Me.BAUHERR.Text = iBSStr(dtGLADPOST.Rows(ix_flr).Item("TEXT")).Trim
                        Else
                            Me.BAUHERR.Text = Me.BAUHERR.Text & vbNewLine & iBSStr(dtGLADPOST.Rows(ix_flr).Item("TEXT")).Trim
                        End If
                    Else
                        If Me.PLANER.Text = "" Then
                            Me.PLANER.Text = iBSStr(dtGLADPOST.Rows(ix_flr).Item("TEXT")).Trim
                        Else
                            Me.PLANER.Text = Me.PLANER.Text & vbNewLine & iBSStr(dtGLADPOST.Rows(ix_flr).Item("TEXT")).Trim
                        End If
                    End If
                Next
            Catch ex As Exception
                fehler = New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, 0, "")
            Finally
                If Not (pvcGLADPOST Is Nothing) Then
                    pvcGLADPOST.Dispose()
                End If
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Loads payment term _zbnr into the glzb_ fields. A value of 0 means no term: the fields are
    ''' cleared and no query runs.
    ''' </summary>
    Private Sub L_LESE_ZB(ByVal _zbnr As Integer)
        Dim fehler As GL.Fehlermeldung

        Dim pvc As Odbc.OdbcCommand
        Dim pvcFISTAMM As Odbc.OdbcCommand

        Dim fehlermeldung As Boolean = False
        Dim grpflag As String = ""

        Dim fir As Integer = ZB_FIRMA
        Dim grp As String = "GLOBAL"

        ' The fields are cleared before any lookup, so a missing or failed term leaves zeros and
        ' at most a placeholder text. The glzb_erg fields are only ever zeroed here.
        glzb_text = ""
        glzb_tag1 = 0
        glzb_tag2 = 0
        glzb_tag3 = 0
        glzb_pro1 = 0.0
        glzb_pro2 = 0.0
        glzb_pro3 = 0.0
        glzb_erg1 = 0.0
        glzb_erg2 = 0.0
        glzb_erg3 = 0.0

        If _zbnr = 0 Then Exit Sub

        pvcFISTAMM = New Odbc.OdbcCommand
        Try

            pvcFISTAMM.Parameters.Clear()
            pvcFISTAMM.Connection = cnnPGMDBIBS
            ' Reads the global parameter record PARA/FIGLOBAL of ZB_FIRMA. Its DATEN is a keyed
            ' string read through GetItemID.
            pvcFISTAMM.CommandText = "SELECT * FROM FISTAMM WHERE FIRMA = ? AND IDENT = ? AND SO_NR = ? AND BENUTZER = ?"
            pvcFISTAMM.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = fir
            pvcFISTAMM.Parameters.Add("IDENT", Odbc.OdbcType.Char).Value = "PARA"
            pvcFISTAMM.Parameters.Add("SO_NR", Odbc.OdbcType.Char).Value = "FIGLOBAL"
            pvcFISTAMM.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "*"
            pvcFISTAMM.CommandType = CommandType.Text

            daFISTAMM.SelectCommand = pvcFISTAMM
            dtFISTAMM = New DataTable
            daFISTAMM.Fill(dtFISTAMM)

            If dtFISTAMM.Rows.Count > 0 Then
                Dim daten As String = dtFISTAMM.Rows(0).Item("DATEN")

                If iBSStr(GetItemID(daten, "GLOBAL")).Trim = "T" Then
                    fehlermeldung = True
                Else
                    fehlermeldung = False
                End If

                grpflag = iBSStr(GetItemID(daten, "ZB")).Trim

                ' Only when GLOBAL is "T" and ZB is "G" are the terms taken from the group in
                ' SL_UST_GRP under firm 0. Otherwise firm ZB_FIRMA with group "GLOBAL" is used,
                ' which is also the result if this lookup throws.
                If fehlermeldung And grpflag = "G" Then

                    grp = iBSStr(GetItemID(daten, "SL_UST_GRP")).Trim
                    fir = 0

                End If
            End If
        Catch ex As Exception

        Finally
            If Not (pvcFISTAMM Is Nothing) Then
                pvcFISTAMM.Dispose()
            End If
        End Try

        pvc = New Odbc.OdbcCommand
        Try

            pvc.Parameters.Clear()
            pvc.Connection = cnnPGMDBIBS
            pvc.CommandText = "SELECT * FROM GLZB WHERE FIRMA = ? AND GRP = ? AND ZB = ?"
            pvc.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = fir
            pvc.Parameters.Add("GRP", Odbc.OdbcType.Char).Value = grp
            pvc.Parameters.Add("ZB", Odbc.OdbcType.Int).Value = _zbnr
            pvc.CommandType = CommandType.Text

            daGLZB.SelectCommand = pvc
            dtGLZB = New DataTable
            daGLZB.Fill(dtGLZB)

            ' A missing term shows a message with a single OK button through ASK. glzb_text then
            ' becomes "????" followed by the number, for example "????14".
            If dtGLZB.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Zahlungsbedingung '" & _zbnr & "' ist nicht vorhanden!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "-->Weitere Projektdaten-->Auftragsdaten")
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
                glzb_text = "????" & _zbnr
                Exit Sub
            End If

        Catch ex As Exception
            ' Returns before the field assignments, which read Rows(0).
            fehler = New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, 0, "")
            Exit Sub
        Finally
            If Not (pvc Is Nothing) Then
                pvc.Dispose()
            End If
        End Try

        ' ZUTEXT takes precedence; BEZ is used only when ZUTEXT is blank.
        If iBSStr(dtGLZB.Rows(0).Item("ZUTEXT")).Trim = "" Then
            glzb_text = iBSStr(dtGLZB.Rows(0).Item("BEZ")).Trim
        Else
            glzb_text = iBSStr(dtGLZB.Rows(0).Item("ZUTEXT")).Trim
        End If
        ' Up to three discount tiers, each pairing a day count with a percentage.
        glzb_tag1 = iBSInt(dtGLZB.Rows(0).Item("TAGE1"))
        glzb_tag2 = iBSInt(dtGLZB.Rows(0).Item("TAGE2"))
        glzb_tag3 = iBSInt(dtGLZB.Rows(0).Item("TAGE3"))
        glzb_pro1 = iBSDec(dtGLZB.Rows(0).Item("PROZ1"))
        glzb_pro2 = iBSDec(dtGLZB.Rows(0).Item("PROZ2"))
        glzb_pro3 = iBSDec(dtGLZB.Rows(0).Item("PROZ3"))

    End Sub

    ''' <summary>
    ''' Copies DATEN of the FISTAMM record FIV00101/1 for the current firm into _fiamt. With no row
    ''' or on an error, _fiamt is left untouched, so callers should preset it.
    ''' </summary>
    Private Sub L_LESE_FIAMT(ByRef _fiamt As String)
        Dim pvcFISTAMM As Odbc.OdbcCommand
        pvcFISTAMM = New Odbc.OdbcCommand
        Try
            pvcFISTAMM.Parameters.Clear()
            pvcFISTAMM.Connection = cnnPGMDBIBS
            pvcFISTAMM.CommandText = "SELECT * FROM FISTAMM WHERE FIRMA = ? AND IDENT = ? AND SO_NR = ? AND BENUTZER = ?"
            pvcFISTAMM.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
            pvcFISTAMM.Parameters.Add("IDENT", Odbc.OdbcType.Char).Value = "FIV00101"
            pvcFISTAMM.Parameters.Add("SO_NR", Odbc.OdbcType.Char).Value = "1"
            pvcFISTAMM.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "*"
            pvcFISTAMM.CommandType = CommandType.Text

            daFISTAMM.SelectCommand = pvcFISTAMM
            dtFISTAMM = New DataTable
            daFISTAMM.Fill(dtFISTAMM)
            If dtFISTAMM.Rows.Count = 0 Then Exit Sub

            _fiamt = dtFISTAMM.Rows(0).Item("DATEN")

        Catch ex As Exception
            Exit Sub
        Finally
            If Not (pvcFISTAMM Is Nothing) Then
                pvcFISTAMM.Dispose()
            End If
        End Try
    End Sub

End Class
