' Loads company, bank, VAT, address and invoice data into this form through parameterized ODBC
' queries. Each loader builds an OdbcCommand, hands it to a form-level data adapter, refills a
' fresh DataTable and disposes the command in Finally. Results reach callers through form state,
' not return values: the ab_* address strings, mwst_satz, the dt* tables, the editor controls and
' DollarStatus. DollarStatus carries both status codes and the answers from the ASK dialog, which
' is driven by key/value pairs written into ASKText. Most failures are reported through
' Fehlermeldung or ASK.
Imports iBSDAO
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports Aloaha_ZUGFeRD
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Public Class KAL350
    Inherits iBSForm

    ''' <summary>
    ''' Reads the GLFIRMA row for FA_FIRMA and fills the ab_* sender fields, then builds the
    ''' one-line address ab_adres. If no row is found or the query fails, it returns early and
    ''' leaves every ab_* field as it was.
    ''' </summary>
    Private Sub L_LESE_FI()
        Dim mycmd As New OdbcCommand
        Try
            mycmd.Parameters.Clear()
            mycmd.Connection = cnnPGMDBIBS
            ' ODBC binds ? placeholders by position, so the order of Parameters.Add must match the
            ' order in the SQL text; the parameter names are not used for binding.
            mycmd.CommandText = ("SELECT * FROM GLFIRMA WHERE FIRMA = ?")
            mycmd.Parameters.Add("FIRMA", OdbcType.Int).Value = FA_FIRMA
            mycmd.CommandType = CommandType.Text
            daGLFIRMA.SelectCommand = mycmd
            dtGLFIRMA = New DataTable
            daGLFIRMA.Fill(dtGLFIRMA)
            ' Returning here keeps Rows(0) below from being read on an empty table.
            If dtGLFIRMA.Rows.Count = 0 Then
                Return
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim af As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If mycmd IsNot Nothing Then mycmd.Dispose()
        End Try

        ' Only the first row is used if several rows match.
        ab_name1 = iBSStr(dtGLFIRMA.Rows(0).Item("BEZ1")).Trim
        ab_name2 = iBSStr(dtGLFIRMA.Rows(0).Item("BEZ2")).Trim
        ab_str__ = iBSStr(dtGLFIRMA.Rows(0).Item("STRASSE")).Trim
        ab_lkz__ = iBSStr(dtGLFIRMA.Rows(0).Item("LKZ")).Trim
        ab_plz__ = iBSStr(dtGLFIRMA.Rows(0).Item("PLZ")).Trim
        ab_ort__ = iBSStr(dtGLFIRMA.Rows(0).Item("ORT")).Trim
        ' Phone, fax and mail are cleared rather than read from GLFIRMA.
        ab_tel__ = ""
        ab_fax__ = ""
        ab_mail_ = ""
        ab_ust_id = iBSStr(dtGLFIRMA.Rows(0).Item("UST_IDENT")).Trim
        ' There are four layouts: the name2 part is left out when it is empty, and the country
        ' code goes before the postal code when it is set. For example, name1 "A", name2 "",
        ' street "S 1", no country, postal code "12345", city "X" gives "A · S 1 · 12345 X".
        If ab_lkz__ = "" Then
            If ab_name2 = "" Then
                ab_adres = ab_name1 & " · " & ab_str__ & " · " & ab_plz__ & " " & ab_ort__
            Else
                ab_adres = ab_name1 & " · " & ab_name2 & " · " & ab_str__ & " · " & ab_plz__ & " " & ab_ort__
            End If
        Else
            If ab_name2 = "" Then
                ab_adres = ab_name1 & " · " & ab_str__ & " · " & ab_lkz__ & " " & ab_plz__ & " " & ab_ort__
            Else
                ab_adres = ab_name1 & " · " & ab_name2 & " · " & ab_str__ & " · " & ab_lkz__ & " " & ab_plz__ & " " & ab_ort__
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks up bank _nr for AppVar.FIRMA into dtFIBANK. DollarStatus is reset to 0 first, so -1
    ''' afterwards reliably means no row or a failed query.
    ''' </summary>
    Private Sub L_LESE_FIBANK(ByVal _nr As Integer)
        DollarStatus = 0
        Dim mycmd As New OdbcCommand
        Try
            mycmd.Parameters.Clear()
            mycmd.Connection = cnnPGMDBIBS
            mycmd.CommandText = ("SELECT * FROM FIBANK WHERE FIRMA = ? AND BANKNR = ?")
            mycmd.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
            mycmd.Parameters.Add("BANKNR", OdbcType.Int).Value = _nr
            mycmd.CommandType = CommandType.Text
            daFIBANK.SelectCommand = mycmd
            dtFIBANK = New DataTable
            daFIBANK.Fill(dtFIBANK)
            If dtFIBANK.Rows.Count = 0 Then
                DollarStatus = -1
            End If
        Catch ex As Exception
            ' The exception is not shown to the user; only DollarStatus = -1 signals it.
            DollarStatus = -1
            Return
        Finally
            If mycmd IsNot Nothing Then mycmd.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Sets mwst_satz and mwst_satz_projekt for VAT key _ustnr. The FIGLOBAL parameter record
    ''' decides where GLSL_UST is searched: by default company US_FIRMA and group "GLOBAL". When the
    ''' GLOBAL flag is "T" and SL_UST is "G", it uses company 0 and the group from SL_UST_GRP
    ''' instead.
    ''' </summary>
    Private Sub L_LESE_MW(ByVal _ustnr As Integer)
        Dim selbstentrechnung As Boolean = False
        Dim steuerschema As String = ""
        Dim usfirma = US_FIRMA
        Dim ussonr = "GLOBAL"
        Dim mycmd As New OdbcCommand
        Try
            ' SELBSTENTRECHNUNG        
            mycmd.Parameters.Clear()
            mycmd.Connection = cnnPGMDBIBS
            mycmd.CommandText = ("SELECT * FROM FISTAMM WHERE FIRMA = ? AND IDENT = ? AND SO_NR = ? AND BENUTZER = ?")
            mycmd.Parameters.Add("FIRMA", OdbcType.Int).Value = usfirma
            mycmd.Parameters.Add("IDENT", OdbcType.Char).Value = "PARA"
            mycmd.Parameters.Add("SO_NR", OdbcType.Char).Value = "FIGLOBAL"
            mycmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "*"
            mycmd.CommandType = CommandType.Text
            daFISTAMM.SelectCommand = mycmd
            dtFISTAMM = New DataTable
            daFISTAMM.Fill(dtFISTAMM)
            If dtFISTAMM.Rows.Count > 0 Then
                ' Each pass reads Rows(0), so only the first row's DATEN text decides the outcome.
                For Each rw As DataRow In dtFISTAMM.Rows
                    Dim [global] = CType(dtFISTAMM.Rows(0).Item("DATEN"), String)
                    ' The GLOBAL, SL_UST and SL_UST_GRP values are taken from the DATEN text by
                    ' key.
                    If iBSStr(GetItemID([global], "GLOBAL")).Trim = "T" Then
                        selbstentrechnung = True
                    Else
                        selbstentrechnung = False
                    End If
                    steuerschema = iBSStr(GetItemID([global], "SL_UST")).Trim
                    ' The group switch needs both conditions; if either is missing, the defaults
                    ' set above stay in place.
                    If selbstentrechnung And steuerschema = "G" Then
                        ussonr = iBSStr(GetItemID([global], "SL_UST_GRP")).Trim
                        usfirma = 0
                    End If
                Next
            End If
        Catch ex As Exception
        Finally
            ' A failure while reading the parameter record is swallowed, so the lookup below runs
            ' with US_FIRMA and "GLOBAL".
            If mycmd IsNot Nothing Then mycmd.Dispose()
        End Try
        '
        Dim mycmdust = New OdbcCommand
        Try
            mycmdust.Parameters.Clear()
            mycmdust.Connection = cnnPGMDBIBS
            mycmdust.CommandText = ("SELECT * FROM GLSL_UST WHERE FIRMA = ? AND GRP = ? AND SL_UST = ?")
            mycmdust.Parameters.Add("FIRMA", OdbcType.Int).Value = usfirma
            mycmdust.Parameters.Add("GRP", OdbcType.Char).Value = ussonr
            mycmdust.Parameters.Add("SL_UST", OdbcType.Int).Value = _ustnr
            mycmdust.CommandType = CommandType.Text
            daGLSL_UST.SelectCommand = mycmdust
            dtGLSL_UST = New DataTable
            daGLSL_UST.Fill(dtGLSL_UST)
            ' Fallback lookup: it matches on SL_UST alone across all companies and groups, and the
            ' first row returned is used below.
            If dtGLSL_UST.Rows.Count = 0 Then
                ' Default-Einstellungen greifen
                mycmdust = New OdbcCommand
                Try
                    mycmdust.Parameters.Clear()
                    mycmdust.Connection = cnnPGMDBIBS
                    mycmdust.CommandText = ("SELECT * FROM GLSL_UST WHERE SL_UST = ?")
                    mycmdust.Parameters.Add("SL_UST", OdbcType.Int).Value = _ustnr
                    mycmdust.CommandType = CommandType.Text
                    daGLSL_UST.SelectCommand = mycmdust
                    dtGLSL_UST = New DataTable
                    daGLSL_UST.Fill(dtGLSL_UST)
                    ' If this lookup also finds nothing, the user only gets an OK message.
                    ' dtGLSL_UST stays empty, so Rows(0) below throws and leads to the rate-choice
                    ' dialog.
                    If dtGLSL_UST.Rows.Count = 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Keine Umsatzsteuerdaten mit dem Schlüssel: '" & _ustnr & "' gefunden!")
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
                    End If
                Catch ex As Exception
                    ' If the fallback query itself fails, the rate is set to 19 and the method
                    ' ends; mwst_satz_projekt is left unchanged.
                    mwst_satz = 19
                    Exit Sub
                Finally
                    If mycmdust IsNot Nothing Then mycmdust.Dispose()
                End Try
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim af As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If mycmdust IsNot Nothing Then mycmdust.Dispose()
        End Try
        '
        Try
            ' On an empty table Rows(0) throws, and the Catch asks the user to choose a rate
            ' instead.
            mwst_satz = iBSDec(dtGLSL_UST.Rows(0).Item("SATZ"))
            mwst_satz_projekt = iBSDec(dtGLSL_UST.Rows(0).Item("SATZ"))
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Der Mehrwertsteuersatz '" & _ustnr & "' in der Tabelle 'GLSL_UST' wurde nicht gefunden!?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Mehrwertsteuersatz = 19 %")
            PutItemID(ASKText, "B1", "Mehrwertsteuersatz = 0 %")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            ' DollarStatus 1 after ASK selects 19 percent for both rates; any other value selects
            ' 0 percent.
            If DollarStatus = 1 Then
                mwst_satz = 19
                mwst_satz_projekt = 19
            Else
                mwst_satz = 0
                mwst_satz_projekt = 0
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Lets the user pick an address and writes its number back through ByRef _ident. When "002" is
    ''' not in VerboteneVarianten, it opens the GLADRESSEN dialog and takes the first column of the
    ''' returned row, but only on OK; otherwise _ident is unchanged. In the other case PASUCH is
    ''' shown and its result is read from DollarStatus.
    ''' </summary>
    Private Sub L_GLADRES(ByRef _ident As Integer)
        '
        ' Einstiegsdialog in die GLADRES
        '       
        If VerboteneVarianten.IndexOf("002") < 0 Then
            Dim _adres As GL.GLADRESSEN = Nothing
            Cursor.Current = Cursors.WaitCursor
            Try
                _adres = New GL.GLADRESSEN() With {
                .EinMitRueckgabe = True, .EinReiter = ""}
                If _adres.ShowDialog() = DialogResult.OK Then
                    _ident = iBSInt(_adres.RueckdrGLADRES.ItemArray(0))
                End If
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim af As New Fehlermeldung(st, ex, False, "")
            Finally
                ' Finally closes and disposes the dialog even when ShowDialog or reading the
                ' result throws.
                If Not _adres Is Nothing Then
                    _adres.Close()
                    _adres.Dispose()
                End If
            End Try
        Else
            Cursor.Current = Cursors.WaitCursor
            Dim _GLADRES As New PASUCH
            _GLADRES.ShowInTaskbar = False
            Try
                ' The form stays disabled while PASUCH is open, and Finally re-enables it even
                ' after an exception.
                Enabled = False
                _GLADRES.ShowDialog()
                _GLADRES.Dispose()
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim af As New Fehlermeldung(st, ex, False, "")
                ' On an exception the method exits before the DollarStatus copy below, so _ident
                ' keeps its value.
                Exit Sub
            Finally
                Enabled = True
            End Try
            ' DollarStatus is copied and then cleared so later code does not read a stale
            ' selection.
            _ident = DollarStatus
            DollarStatus = 0
        End If
    End Sub

    ''' <summary>
    ''' Reads the KABPRA invoice row for PR_FIRMA, PROJEKT_NR, cost unit _ktr and number _anr, and
    ''' fills the invoice header controls. DD_KTR is only set when _ktr is neither "0" nor empty. If
    ''' no row is found or the query fails, the controls are not touched.
    ''' </summary>
    Private Sub L_LESE_RN(ByVal _anr As Integer, ByVal _ktr As String)
        '
        ' RECA21-Rechnungsdaten lesen
        '
        If _ktr <> "0" And _ktr <> "" Then DD_KTR.Value = _ktr
        Dim mycmd As New OdbcCommand
        Try
            mycmd.Connection = cnnPGMKAIBS
            mycmd.CommandText = ("SELECT * FROM KABPRA WHERE FIRMA = ? AND PROJEKT = ? AND KTR = ? AND AZNR = ?")
            mycmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            mycmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            mycmd.Parameters.Add("KTR", OdbcType.Char).Value = _ktr
            mycmd.Parameters.Add("AZNR", OdbcType.Int).Value = _anr
            mycmd.CommandType = CommandType.Text
            daKABPRA.SelectCommand = mycmd
            dtKABPRA = New DataTable
            daKABPRA.Fill(dtKABPRA)
            If dtKABPRA.Rows.Count = 0 Then
                Return
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim af As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If mycmd IsNot Nothing Then mycmd.Dispose()
        End Try
        '
        SB_ARNR.Value = iBSInt(dtKABPRA.Rows(0).Item("ABNR"))
        H_BNR.Value = iBSStr(dtKABPRA.Rows(0).Item("BNR")).Trim
        DD_ART.Value = iBSStr(dtKABPRA.Rows(0).Item("ART")).Trim
        Try
            ' Fehler wenn Datum nicht belegt
            H_DATUM.Value = iBSDate(dtKABPRA.Rows(0).Item("RVOM"))
        Catch
            H_DATUM.Value = Date.Today
        End Try
        ' The delivery date falls back to today in the same way as the invoice date.
        Try
            H_LDATUM.Value = iBSDate(dtKABPRA.Rows(0).Item("LVOM"))
        Catch
            H_LDATUM.Value = Date.Today
        End Try
        '
        H_BLVON.Value = iBSStr(dtKABPRA.Rows(0).Item("BLVON")).Trim
        H_BLBIS.Value = iBSStr(dtKABPRA.Rows(0).Item("BLBIS")).Trim
        H_UZEI.Value = iBSStr(dtKABPRA.Rows(0).Item("UZEI")).Trim
        H_KOM1.Value = iBSStr(dtKABPRA.Rows(0).Item("AUSF")).Trim
        SB_ARNR.Value = iBSInt(dtKABPRA.Rows(0).Item("ABNR"))
        ' BD_GEW_NR is only overwritten when the stored trade number is positive.
        If iBSInt(dtKABPRA.Rows(0).Item("GEWERK_NR")) > 0 Then BD_GEW_NR = iBSInt(dtKABPRA.Rows(0).Item("GEWERK_NR"))
        ' ART selects the heading text; "S" also forces SB_ARNR to 999. Any other ART leaves
        ' H_TEXT unchanged.
        If DD_ART.Value = "N" Then
            H_TEXT.Value = Text_N
        ElseIf DD_ART.Value = "A" Then
            H_TEXT.Value = Text_A
        ElseIf DD_ART.Value = "S" Then
            H_TEXT.Value = Text_S
            SB_ARNR.Value = 999
        ElseIf DD_ART.Value = "T" Then
            H_TEXT.Value = Text_T
        ElseIf DD_ART.Value = "B" Then
            H_TEXT.Value = Text_B
        ElseIf DD_ART.Value = "G" Then
            H_TEXT.Value = Text_G
        ElseIf DD_ART.Value = "K" Then
            H_TEXT.Value = Text_K
        End If
        ' An AZNR of 0 overrides the heading chosen by ART with Text_V.
        If iBSInt(dtKABPRA.Rows(0).Item("AZNR")) = 0 Then
            H_TEXT.Value = Text_V
        End If
        ' For ART "A", "T" or "S", or when PauschalRechnung is set, the number field is enabled
        ' and CB_AEZ is checked.
        If DD_ART.Value = "A" Or PauschalRechnung Or DD_ART.Value = "T" Or DD_ART.Value = "S" Then
            SB_ARNR.Enabled = True
            CB_AEZ.Checked = True
        Else
            SB_ARNR.Enabled = False
            CB_AEZ.Checked = False
        End If

        Try
            ' If the MKZ value cannot be assigned, "3" is used instead.
            DD_MKZ.Value = dtKABPRA.Rows(0).Item("MKZ")
        Catch
            DD_MKZ.Value = "3"
        End Try

    End Sub

    ''' <summary>
    ''' Splits the DD_BKR value at the dot into a year and a document-number range, for example
    ''' "12.5" gives jj 12 and nn 5, and loads the matching KASBKR row into dtKASBKR. The value must
    ''' contain a dot, because kreis(1) is read outside the Try.
    ''' </summary>
    Private Sub L_LESE_BK()
        ' Belegkreis auflösen
        Dim kreis As String() = DD_BKR.Value.split(Chr(46))
        Dim jj As Integer = iBSInt(kreis(0))
        Dim nn As Integer = iBSInt(kreis(1))
        Dim nrmax As Integer = 0
        Dim dts As New DataTable

        Dim mycmd As New OdbcCommand
        Try
            mycmd.Connection = cnnPGMKAIBS
            mycmd.CommandText = ("SELECT * FROM KASBKR WHERE FIRMA = ? AND JAHR = ? AND BKR = ?")
            mycmd.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
            mycmd.Parameters.Add("JAHR", OdbcType.Int).Value = jj
            mycmd.Parameters.Add("BKR", OdbcType.Int).Value = nn
            mycmd.CommandType = CommandType.Text
            daKASBKR.SelectCommand = mycmd
            dtKASBKR = New DataTable
            daKASBKR.Fill(dtKASBKR)
            ' If the range is missing, the user is told and the method stops, leaving dtKASBKR
            ' empty.
            If dtKASBKR.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Kann den Belegkreise '" & DD_BKR.Value & "' nicht lesen!")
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
                PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()
                Exit Sub
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim af As New Fehlermeldung(st, ex, False, "")
        Finally
            If mycmd IsNot Nothing Then mycmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Forwards to the F3 button's click handling, so both buttons start a new invoice the same
    ''' way.
    ''' </summary>
    Private Sub B_NEU_Click(sender As Object, e As EventArgs) Handles B_NEU.Click
        '
        ' Neue RE (Zweithandschrift)
        '
        F3.PerformClick()

    End Sub


End Class
