' Loads project, address, company and tax data for the KAL280 form and records one bidder per
' project in KABPRI. The methods share class-level adapters and tables, the bi_, ab_, bh_ and pl_
' fields, mwst_satz and DollarStatus. Each lookup sets DollarStatus to 0 at the start and to -1
' when no row is found, so callers can check it. L_LESE_AD with art "BI" fills bi_ident and
' bi_name1, and L_BILI writes those two fields into KABPRI. Query errors are reported through
' Fehlermeldung and end the method early, so later steps don't run on missing data.
Option Strict Off
Option Explicit On

Imports Ionic.Zip
Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders
Imports GL

Partial Public Class KAL280
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Inserts or updates the KABPRI row for the current bidder (bi_ident) in project
    ''' PR_FIRMA/PROJEKT_NR. The comment column is stamped with today's date and the passed _gwnr
    ''' and _gwbez.
    ''' </summary>
    Private Sub L_BILI(ByVal _gwnr As String, ByVal _gwbez As String)
        ' A bidder ident of 0 means no bidder is set, so nothing is written.
        If bi_ident = 0 Then Exit Sub
        ' Names longer than 80 characters are cut to their first 79 characters.
        If bi_name1.Length > 80 Then
            bi_name1 = bi_name1.Substring(0, 79)
        End If

        '   KABPRI push
        Dim cmdKABPRI As New Odbc.OdbcCommand
        Try
            cmdKABPRI.Parameters.Clear()
            cmdKABPRI.Connection = cnnPGMKAIBS
            ' First looks for an existing row for this bidder's address in the project, to decide
            ' between update and insert.
            cmdKABPRI.CommandText = "SELECT * FROM KABPRI WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
            cmdKABPRI.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABPRI.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdKABPRI.Parameters.Add("ADRESSE", Odbc.OdbcType.Int).Value = bi_ident
            cmdKABPRI.CommandType = CommandType.Text
            daKABPRI.SelectCommand = cmdKABPRI
            dtKABPRI = New DataTable
            daKABPRI.Fill(dtKABPRI)
        Catch ex As Exception
            Dim objHF1 As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try
        ' The builder derives the insert, update and delete commands from the adapter's current
        ' SelectCommand, which is the KABPRI query above. Update needs these commands to write the
        ' table back.
        Dim KABPRIBuilder As New Odbc.OdbcCommandBuilder(daKABPRI)
        daKABPRI.InsertCommand = KABPRIBuilder.GetInsertCommand(True)
        daKABPRI.UpdateCommand = KABPRIBuilder.GetUpdateCommand(True)
        daKABPRI.DeleteCommand = KABPRIBuilder.GetDeleteCommand(True)
        ' With an existing row, only BIETER and KOMMENTAR change, so Update sends an UPDATE for
        ' that row only.
        If dtKABPRI.Rows.Count > 0 Then
            ' Bieter vorhanden, Kommentar aktualisieren
            dtKABPRI.Rows(0)("BIETER") = bi_name1
            ' With _gwnr "12" and _gwbez "Rohbau", the text becomes "[" plus today's date plus
            ' "-12/Rohbau]". The date is formatted by the current culture.
            dtKABPRI.Rows(0)("KOMMENTAR") = "[" & Date.Today & "-" & _gwnr & "/" & _gwbez & "]"
        Else
            ' Bieter nicht vorhanden, neu einfügen
            Try
                cmdKABPRI.Parameters.Clear()
                cmdKABPRI.Connection = cnnPGMKAIBS
                ' Reloads every row of the project sorted by NUMMER, so the last row holds the
                ' highest number.
                cmdKABPRI.CommandText = "SELECT * FROM KABPRI WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER"
                cmdKABPRI.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdKABPRI.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdKABPRI.CommandType = CommandType.Text
                daKABPRI.SelectCommand = cmdKABPRI
                dtKABPRI = New DataTable
                daKABPRI.Fill(dtKABPRI)
                ' The new NUMMER is one above the highest NUMMER already on the project. With
                ' rows numbered 1, 2 and 5 it becomes 6.
                Dim _nr As Integer = 1
                ' An empty project leaves _nr at 1.
                If dtKABPRI.Rows.Count > 0 Then _nr = iBSInt(dtKABPRI.Rows(dtKABPRI.Rows.Count - 1)("NUMMER")) + 1
                Dim NewRow As DataRow = dtKABPRI.NewRow()
                NewRow("FIRMA") = PR_FIRMA
                NewRow("PROJEKT") = PROJEKT_NR
                NewRow("NUMMER") = _nr
                NewRow("BIETER") = bi_name1
                NewRow("ADRESSE") = bi_ident
                NewRow("KOMMENTAR") = "[" & Date.Today & "-" & _gwnr & "/" & _gwbez & "]"
                ' The new row has state Added, so Update inserts only it. The rows just loaded
                ' stay Unchanged and are not written.
                dtKABPRI.Rows.Add(NewRow)
            Catch ex As Exception
                Dim objHF1 As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            Finally
            End Try
        End If
        Try
            ' Sends the pending insert or update to the database. A failure is reported and the
            ' row is not saved.
            daKABPRI.Update(dtKABPRI)
        Catch ex As Exception
            Dim objHF1 As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not cmdKABPRI Is Nothing Then cmdKABPRI.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Looks up a position type of the project by number or short code. It returns its trimmed
    ''' BEZEICHNUNG in _posart only when DRUCKBEZ is set, and an empty string otherwise.
    ''' </summary>
    Private Sub L_LESE_PA(ByVal _part As String, ByRef _posart As String)
        _posart = ""
        DollarStatus = 0
        Dim cmdKABPOA As New Odbc.OdbcCommand
        Try
            cmdKABPOA.Connection = cnnPGMKAIBS
            cmdKABPOA.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND (NUMMER = ? OR KURZ = ?)"
            cmdKABPOA.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABPOA.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            ' The same input is matched against both NUMMER and KURZ. When several rows match,
            ' only the first one is used.
            cmdKABPOA.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = iBSInt(_part)
            cmdKABPOA.Parameters.Add("KURZ", Odbc.OdbcType.Char).Value = _part
            cmdKABPOA.CommandType = CommandType.Text
            daKABPOA.SelectCommand = cmdKABPOA
            dtKABPOA = New DataTable
            daKABPOA.Fill(dtKABPOA)

            ' -1 tells the caller that no position type matched. _posart is then already empty.
            If dtKABPOA.Rows.Count = 0 Then
                DollarStatus = -1
                Exit Sub
            End If
        Catch ex As Exception
            ' On a query error, DollarStatus stays 0 and _posart stays empty.
            Dim objHF1 As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not cmdKABPOA Is Nothing Then cmdKABPOA.Dispose()
        End Try

        If iBSBool(dtKABPOA.Rows(0)("DRUCKBEZ")) Then
            _posart = iBSStr(dtKABPOA.Rows(0)("BEZEICHNUNG")).Trim
        Else
            _posart = ""
        End If
    End Sub

    ''' <summary>
    ''' Reads one GLADRES address by ident and builds a multi-line address block. The block and some
    ''' fields go to the bidder, BH, PL or AB fields, as chosen by _art.
    ''' </summary>
    Private Sub L_LESE_AD(ByVal _ident As Integer, ByVal _art As String)
        DollarStatus = 0
        Dim cmdGLADRES As New Odbc.OdbcCommand
        Try
            cmdGLADRES.Parameters.Clear()
            cmdGLADRES.Connection = cnnPGMDBIBS
            cmdGLADRES.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
            cmdGLADRES.Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = _ident
            cmdGLADRES.CommandType = CommandType.Text
            daGLADRES.SelectCommand = cmdGLADRES
            dtGLADRES = New DataTable
            daGLADRES.Fill(dtGLADRES)
            ' An unknown ident gives DollarStatus -1 and leaves all target fields unchanged.
            If dtGLADRES.Rows.Count = 0 Then
                DollarStatus = -1
                Exit Sub
            End If
        Catch ex As Exception
            Dim objHF1 As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not cmdGLADRES Is Nothing Then cmdGLADRES.Dispose()
        End Try

        Dim _anrede As String = iBSStr(dtGLADRES.Rows(0)("ANREDE")).Trim
        Dim _vorname As String = iBSStr(dtGLADRES.Rows(0)("VNAME")).Trim
        Dim _name1 As String = iBSStr(dtGLADRES.Rows(0)("NAME1")).Trim
        Dim _name2 As String = iBSStr(dtGLADRES.Rows(0)("NAME2")).Trim
        Dim _str As String = iBSStr(dtGLADRES.Rows(0)("STR")).Trim
        Dim _lkz As String = iBSStr(dtGLADRES.Rows(0)("LKZ")).Trim
        Dim _plzstr As String = iBSStr(dtGLADRES.Rows(0)("PLZ_STR")).Trim
        Dim _ort As String = iBSStr(dtGLADRES.Rows(0)("ORT")).Trim
        Dim _plzpf As String = iBSStr(dtGLADRES.Rows(0)("PLZ_PF")).Trim
        Dim _ortpf As String = iBSStr(dtGLADRES.Rows(0)("ORT_PF")).Trim
        Dim _postfach As String = iBSStr(dtGLADRES.Rows(0)("PF")).Trim
        Dim _name3 As String = iBSStr(dtGLADRES.Rows(0)("NAME3")).Trim
        Dim _name4 As String = iBSStr(dtGLADRES.Rows(0)("NAME4")).Trim

        ' The block is the salutation if present, the first name and NAME1, any non-empty NAME2 to
        ' NAME4, then two location lines; each line ends in CRLF. Example: VNAME "A", NAME1 "B",
        ' STR "S 1", no LKZ, PLZ_STR "10115", ORT "O" gives "A B", "S 1" and "10115 O".
        Dim _adres As String = ""
        If _anrede <> "" Then
            _adres &= _anrede & vbCrLf
        End If
        If _vorname = "" Then
            _adres &= _name1 & vbCrLf
        Else
            _adres &= _vorname & " " & _name1 & vbCrLf
        End If
        If _name2 <> "" Then
            _adres &= _name2 & vbCrLf
        End If
        If _name3 <> "" Then
            _adres &= _name3 & vbCrLf
        End If
        If _name4 <> "" Then
            _adres &= _name4 & vbCrLf
        End If
        ' A non-empty PF field replaces the street lines with the postbox and its own postal code
        ' and town. A country code, when present, is put before the postal code in either case.
        If _postfach = "" Then
            If _lkz = "" Then
                _adres &= _str & vbCrLf
                _adres &= _plzstr & " " & _ort & vbCrLf
            Else
                _adres &= _str & vbCrLf
                _adres &= _lkz & " " & _plzstr & " " & _ort & vbCrLf
            End If
        Else
            If _lkz = "" Then
                _adres &= "Postfach " & _postfach & vbCrLf
                _adres &= _plzpf & " " & _ortpf & vbCrLf
            Else
                _adres &= "Postfach " & _postfach & vbCrLf
                _adres &= _lkz & " " & _plzpf & " " & _ortpf & vbCrLf
            End If
        End If
        ' Any other _art builds the block but stores nothing. "BI" also sets the mail recipient
        ' and the bidder contact fields that L_BILI and other code read.
        If _art = "BI" Then
            BIETER.Value = _adres
            mail_an = iBSStr(dtGLADRES.Rows(0)("E_MAIL1")).Trim
            bi_name1 = _name1
            bi_ident = _ident
            bi_mail_ = iBSStr(dtGLADRES.Rows(0)("E_MAIL1")).Trim
            bi_tel__ = iBSStr(dtGLADRES.Rows(0)("TEL")).Trim
            bi_fax__ = iBSStr(dtGLADRES.Rows(0)("FAX")).Trim
        ElseIf _art = "BH" Then
            bh_adresse = _adres
            bh_name1 = _name1
        ElseIf _art = "PL" Then
            pl_adresse = _adres
            pl_name1 = _name1
        ElseIf _art = "AB" Then
            ' The lines are joined with " · ". The trailing CRLF becomes a trailing " · ".
            ab_ganz = _adres.Replace(vbCrLf, " · ")
            ab_name1 = _name1
        End If
    End Sub

    ''' <summary>
    ''' Sets the sender name and one-line sender address from the GLFIRMA row of FA_FIRMA. It also
    ''' takes phone, fax and mail from the ADUSER row of the logged-in user.
    ''' </summary>
    Private Sub L_LESE_FI()
        Dim cmdGLFIRMA As New Odbc.OdbcCommand
        Try
            cmdGLFIRMA.Parameters.Clear()
            cmdGLFIRMA.Connection = cnnPGMDBIBS
            cmdGLFIRMA.CommandText = "SELECT * FROM GLFIRMA WHERE FIRMA = ?"
            cmdGLFIRMA.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = FA_FIRMA
            cmdGLFIRMA.CommandType = CommandType.Text
            daGLFIRMA.SelectCommand = cmdGLFIRMA
            dtGLFIRMA = New DataTable
            daGLFIRMA.Fill(dtGLFIRMA)
            ' Without a company row, all ab_ fields keep their previous values.
            If dtGLFIRMA.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim objHF1 As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not cmdGLFIRMA Is Nothing Then cmdGLFIRMA.Dispose()
        End Try

        Dim bez1 As String = iBSStr(dtGLFIRMA.Rows(0)("BEZ1")).Trim
        Dim bez2 As String = iBSStr(dtGLFIRMA.Rows(0)("BEZ2")).Trim
        Dim strasse As String = iBSStr(dtGLFIRMA.Rows(0)("STRASSE")).Trim
        Dim lkz As String = iBSStr(dtGLFIRMA.Rows(0)("LKZ")).Trim
        Dim plz As String = iBSStr(dtGLFIRMA.Rows(0)("PLZ")).Trim
        Dim ort As String = iBSStr(dtGLFIRMA.Rows(0)("ORT")).Trim

        ab_name1 = bez1
        ' The contact fields are cleared first. A missing user row or a failed user query then
        ' leaves them empty instead of keeping older values.
        ab_tel__ = ""
        ab_fax__ = ""
        ab_mail_ = ""

        Dim cmdADUSER As New Odbc.OdbcCommand
        Try
            cmdADUSER.Parameters.Clear()
            cmdADUSER.Connection = cnnPGMDBIBS
            cmdADUSER.CommandText = "SELECT * FROM ADUSER WHERE BENUTZER = ?"
            cmdADUSER.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdADUSER.CommandType = CommandType.Text
            daADUSER.SelectCommand = cmdADUSER
            dtADUSER = New DataTable
            daADUSER.Fill(dtADUSER)
            If dtADUSER.Rows.Count > 0 Then
                ab_tel__ = iBSStr(dtADUSER.Rows(0)("BEARBEITER_TELEFON")).Trim
                ab_fax__ = iBSStr(dtADUSER.Rows(0)("BEARBEITER_FAX")).Trim
                ab_mail_ = iBSStr(dtADUSER.Rows(0)("BEARBEITER_EMAIL")).Trim
            End If
        Catch ex As Exception
        Finally
            If Not cmdADUSER Is Nothing Then cmdADUSER.Dispose()
        End Try

        ' BEZ2 is always included, even when empty. That gives "BEZ1 ·  · street · ..." with an
        ' empty segment.
        If lkz = "" Then
            ab_ganz = bez1 & " · " & bez2 & " · " & strasse & " · " & plz & " " & ort
        Else
            ab_ganz = bez1 & " · " & bez2 & " · " & strasse & " · " & lkz & " " & plz & " " & ort
        End If

    End Sub

    ''' <summary>
    ''' Sets mwst_satz to the VAT rate stored under key _ustnr. By default it searches the own firm
    ''' US_FIRMA in group "GLOBAL".
    ''' </summary>
    Private Sub L_LESE_MW(ByVal _ustnr As Integer)
        Dim ust_rabatt As Boolean = False
        Dim ust_global As String = ""
        Dim _firma As Integer = US_FIRMA
        Dim gaettung As String = "GLOBAL"

        Dim cmdFISTAMM1 As New Odbc.OdbcCommand
        Try
            cmdFISTAMM1.Parameters.Clear()
            cmdFISTAMM1.Connection = cnnPGMDBIBS
            cmdFISTAMM1.CommandText = "SELECT * FROM FISTAMM WHERE FIRMA = ? AND IDENT = ? AND SO_NR = ? AND BENUTZER = ?"
            cmdFISTAMM1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = _firma
            cmdFISTAMM1.Parameters.Add("IDENT", Odbc.OdbcType.Char).Value = "PARA"
            cmdFISTAMM1.Parameters.Add("SO_NR", Odbc.OdbcType.Char).Value = "FIGLOBAL"
            cmdFISTAMM1.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "*"
            cmdFISTAMM1.CommandType = CommandType.Text
            daFISTAMM.SelectCommand = cmdFISTAMM1
            dtFISTAMM = New DataTable
            daFISTAMM.Fill(dtFISTAMM)
            If dtFISTAMM.Rows.Count > 0 Then
                ' DATEN holds the global settings, read by key with GetItemID.
                Dim sbtext As String = dtFISTAMM.Rows(0)("DATEN")
                If iBSStr(GetItemID(sbtext, "GLOBAL")).Trim = "T" Then
                    ust_rabatt = True
                Else
                    ust_rabatt = False
                End If
                ust_global = iBSStr(GetItemID(sbtext, "SL_UST")).Trim
                ' With GLOBAL "T" and SL_UST "G", the rate is read from the group in SL_UST_GRP
                ' under firm 0 instead of the own firm.
                If ust_rabatt And ust_global = "G" Then
                    gaettung = iBSStr(GetItemID(sbtext, "SL_UST_GRP")).Trim
                    _firma = 0
                End If
            End If
        Catch ex As Exception
        Finally
            If Not cmdFISTAMM1 Is Nothing Then cmdFISTAMM1.Dispose()
        End Try

        Dim cmdGLSL_UST As New Odbc.OdbcCommand
        Try
            cmdGLSL_UST.Parameters.Clear()
            cmdGLSL_UST.Connection = cnnPGMDBIBS
            cmdGLSL_UST.CommandText = "SELECT * FROM GLSL_UST WHERE FIRMA = ? AND GRP = ? AND SL_UST = ?"
            cmdGLSL_UST.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = _firma
            cmdGLSL_UST.Parameters.Add("GRP", Odbc.OdbcType.Char).Value = gaettung
            cmdGLSL_UST.Parameters.Add("SL_UST", Odbc.OdbcType.Int).Value = _ustnr
            cmdGLSL_UST.CommandType = CommandType.Text
            daGLSL_UST.SelectCommand = cmdGLSL_UST
            dtGLSL_UST = New DataTable
            daGLSL_UST.Fill(dtGLSL_UST)
            ' When the key is not found, a single-button OK message is shown through ASK. The code
            ' then continues to the rate assignment below.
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
            Dim objHF1 As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not cmdGLSL_UST Is Nothing Then cmdGLSL_UST.Dispose()
        End Try

        Try
            ' With no matching row, Rows(0) throws, so a missing key ends with a rate of 19 after
            ' the message.
            mwst_satz = iBSDec(dtGLSL_UST.Rows(0)("SATZ"))
        Catch ex As Exception
            mwst_satz = 19
        End Try

    End Sub

    ''' <summary>
    ''' Lets the user pick an address and returns its ident in _ident. If the user cancels the
    ''' address dialog, _ident keeps the value it had on entry.
    ''' </summary>
    Private Sub L_GLADRES(ByRef _ident As Integer)
        ' Unless variant "002" is listed in VerboteneVarianten, the GLADRESSEN dialog is used.
        ' Otherwise the PASUCH search is used.
        If VerboteneVarianten.IndexOf("002") < 0 Then
            Dim GLADRESSEN As GLADRESSEN = Nothing
            Try
                GLADRESSEN = New GLADRESSEN() With {
                    .EinMitRueckgabe = True,
                    .EinReiter = ""
                }
                If GLADRESSEN.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' The ident is taken from the first column of the selected row.
                    _ident = iBSInt(GLADRESSEN.RueckdrGLADRES.ItemArray(0))
                End If
            Catch ex As Exception
                Dim objHF1 As New Fehlermeldung(New StackTrace, ex, False, "")
            Finally
                If Not GLADRESSEN Is Nothing Then
                    GLADRESSEN.Close()
                    GLADRESSEN.Dispose()
                End If
            End Try
        Else
            Dim MyPasuch As PASUCH
            Cursor.Current = Cursors.WaitCursor
            MyPasuch = New PASUCH With {
                .ShowInTaskbar = False
            }
            Try
                ' The form is disabled while PASUCH is open and enabled again in Finally, even
                ' when the dialog fails.
                Enabled = False
                MyPasuch.ShowDialog()
                MyPasuch.Dispose()
            Catch ex As Exception
                Dim objHF1 As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            Finally
                Enabled = True
            End Try
            ' PASUCH passes its result through DollarStatus. It is copied to _ident and reset so
            ' later status checks start from 0.
            _ident = DollarStatus
            DollarStatus = 0
        End If
    End Sub

End Class
