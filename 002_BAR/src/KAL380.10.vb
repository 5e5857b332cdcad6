' Reads a VAT rate and the terms of a payment condition into form fields, and copies the header of
' an existing invoice into a new invoice with a protocol line. Both readers first read the firm's
' FISTAMM parameter record (PARA/FIGLOBAL, user "*") to decide whether to look up their table by
' firm or, in global mode, by group with firm 0. Results go into shared form state: mwst_satz, the
' glzb_* fields, the dtFISTAMM/dtGLSL_UST/dtGLZB/dtKABRKO tables and the dtPROTO log. Missing rows
' are reported to the user through ASKText and ASK(), and database errors through
' GL.Fehlermeldung.
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports combit.ListLabel27
Imports Infragistics.Documents.Excel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports ZUGFeRD

Partial Public Class KAL380
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Protokoll 

    'Umsatzsteuer

    Public Sub L_LESE_MW(ByVal _ustnr As Integer)
        ' The rate is set to 19 before anything else, so every early exit and every failed lookup
        ' below leaves 19 as the result.
        mwst_satz = 19
        If _ustnr = 0 Then
            Exit Sub
        End If

        Dim BTL611 As Boolean = False
        Dim BTL611_SL_UST As String = ""
        ' Default lookup key: the firm in US_FIRMA with group "GLOBAL". The FISTAMM record below
        ' can switch this to firm 0 and a named group.
        Dim SL_UST_FIRMA As Integer = US_FIRMA
        Dim SL_UST_GRP As String = "GLOBAL"

        Dim CBL As Odbc.OdbcCommand

        CBL = New Odbc.OdbcCommand
        ' Errors in this parameter read are swallowed, so the default firm and group stay in force
        ' and the rate lookup still runs.
        Try
            With CBL
                .Parameters.Clear()
                .Connection = cnnPGMDBIBS
                .CommandText = "SELECT * FROM FISTAMM WHERE " _
                    & "FIRMA = ? AND IDENT = ? AND SO_NR = ? AND BENUTZER = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = SL_UST_FIRMA
                .Parameters.Add("IDENT", Odbc.OdbcType.Char).Value = "PARA"
                .Parameters.Add("SO_NR", Odbc.OdbcType.Char).Value = "FIGLOBAL"
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "*"
                .CommandType = CommandType.Text
            End With
            daFISTAMM.SelectCommand = CBL
            dtFISTAMM = New DataTable
            daFISTAMM.Fill(dtFISTAMM)

            If dtFISTAMM.Rows.Count > 0 Then
                Dim SA As String = dtFISTAMM.Rows(0)("DATEN")
                ' Group mode is used only when the GLOBAL item is "T" and SL_UST is "G". For
                ' example, GLOBAL=T with SL_UST=F keeps the default firm and the "GLOBAL" group.
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(SA, "GLOBAL")).Trim = "T" Then BTL611 = True Else BTL611 = False
                BTL611_SL_UST = GL.GLModule.iBSStr(GL.UFModule.GetItemID(SA, "SL_UST")).Trim

                If BTL611 And BTL611_SL_UST = "G" Then
                    SL_UST_GRP = GL.GLModule.iBSStr(GL.UFModule.GetItemID(SA, "SL_UST_GRP")).Trim
                    ' In group mode the rate table is keyed by firm 0, so the warning below then
                    ' shows firm '0'.
                    SL_UST_FIRMA = 0
                End If
            End If

        Catch ex As Exception

        Finally
            If Not CBL Is Nothing Then
                CBL.Dispose()
            End If
        End Try

        CBL = New Odbc.OdbcCommand
        Try
            With CBL
                .Parameters.Clear()
                .Connection = cnnPGMDBIBS
                .CommandText = "SELECT * FROM GLSL_UST WHERE " _
                    & "FIRMA = ? AND GRP = ? AND SL_UST = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = SL_UST_FIRMA
                .Parameters.Add("GRP", Odbc.OdbcType.Char).Value = SL_UST_GRP
                .Parameters.Add("SL_UST", Odbc.OdbcType.Int).Value = _ustnr
                .CommandType = CommandType.Text
            End With
            daGLSL_UST.SelectCommand = CBL
            dtGLSL_UST = New DataTable
            daGLSL_UST.Fill(dtGLSL_UST)

            ' The missing-rate warning does not leave the method. The later Rows(0) access then
            ' throws, and its Catch sets the rate back to 19.
            If dtGLSL_UST.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Umsatzsteuerdaten in der [US]-Firma: '" & SL_UST_FIRMA & "'gefunden!")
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
            End If


        Catch ex As Exception
            ' A failed query is reported and the method exits with mwst_satz still at the default
            ' 19.
            Dim st As New StackTrace(True)
            Dim Fm As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            If Not CBL Is Nothing Then
                CBL.Dispose()
            End If
        End Try

        ' The rate comes from the SATZ column of the first matching row. A missing row or a value
        ' that cannot be converted falls back to 19.
        Try
            mwst_satz = GL.GLModule.iBSDec(dtGLSL_UST.Rows(0)("SATZ"))
        Catch ex As Exception
            mwst_satz = 19
        End Try

    End Sub


    ''' <summary>
    ''' Loads the text, the three day counts and the three percentages of payment condition _zbnr
    ''' into the glzb_* fields. All of them are cleared first, so a condition of 0, a failed query
    ''' or a missing condition leaves empty or zero values rather than those of a previous call.
    ''' </summary>
    Private Sub L_LESE_ZB(ByVal _zbnr As Integer)
        glzb_text = ""
        glzb_tag1 = 0
        glzb_tag2 = 0
        glzb_tag3 = 0
        glzb_pro1 = 0
        glzb_pro2 = 0
        glzb_pro3 = 0
        glzb_erg1 = 0
        glzb_erg2 = 0
        glzb_erg3 = 0
        If _zbnr = 0 Then
            Exit Sub
        End If

        Dim BTL611 As Boolean = False
        Dim BTL611_ZB As String = ""
        ' The firm comes from BAR_Global.ZB_FIRMA, not from US_FIRMA as in L_LESE_MW.
        Dim ZB_FIRMA As Integer = BAR_Global.ZB_FIRMA
        Dim ZB_GRP As String = "GLOBAL"
        Dim CBL As Odbc.OdbcCommand

        CBL = New Odbc.OdbcCommand
        Try
            With CBL
                .Parameters.Clear()
                .Connection = cnnPGMDBIBS
                .CommandText = "SELECT * FROM FISTAMM WHERE " _
                    & "FIRMA = ? AND IDENT = ? AND SO_NR = ? AND BENUTZER = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ZB_FIRMA
                .Parameters.Add("IDENT", Odbc.OdbcType.Char).Value = "PARA"
                .Parameters.Add("SO_NR", Odbc.OdbcType.Char).Value = "FIGLOBAL"
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "*"
                .CommandType = CommandType.Text
            End With
            daFISTAMM.SelectCommand = CBL
            dtFISTAMM = New DataTable
            daFISTAMM.Fill(dtFISTAMM)

            If dtFISTAMM.Rows.Count > 0 Then
                Dim SA As String = dtFISTAMM.Rows(0)("DATEN")
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(SA, "GLOBAL")).Trim = "T" Then BTL611 = True Else BTL611 = False
                BTL611_ZB = GL.GLModule.iBSStr(GL.UFModule.GetItemID(SA, "ZB")).Trim

                ' Group mode is chosen by the ZB item being "G", but the group name is read from
                ' the SL_UST_GRP item, the same key the VAT lookup uses.
                If BTL611 And BTL611_ZB = "G" Then
                    ZB_GRP = GL.GLModule.iBSStr(GL.UFModule.GetItemID(SA, "SL_UST_GRP")).Trim
                    ZB_FIRMA = 0
                End If
            End If

        Catch ex As Exception

        Finally
            If Not CBL Is Nothing Then
                CBL.Dispose()
            End If
        End Try

        CBL = New Odbc.OdbcCommand
        Try
            With CBL
                .Parameters.Clear()
                .Connection = cnnPGMDBIBS
                .CommandText = "SELECT * FROM GLZB WHERE " _
                    & "FIRMA = ? AND GRP = ? AND ZB = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ZB_FIRMA
                .Parameters.Add("GRP", Odbc.OdbcType.Char).Value = ZB_GRP
                .Parameters.Add("ZB", Odbc.OdbcType.Int).Value = _zbnr
                .CommandType = CommandType.Text
            End With
            daGLZB.SelectCommand = CBL
            dtGLZB = New DataTable
            daGLZB.Fill(dtGLZB)

            ' If no condition is found, the user is warned and the method exits. Only the text is
            ' filled, as "????" plus the number (for example "????7" for condition 7); the days
            ' and percentages stay 0.
            If dtGLZB.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Zahlungsbedingung [=" & _zbnr & "] in der [ZB]-Firma: '" & ZB_FIRMA & "'gefunden!")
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
                glzb_text = "????" & _zbnr
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Fm As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            If Not CBL Is Nothing Then
                CBL.Dispose()
            End If
        End Try

        ' ZUTEXT takes precedence, and BEZ is used only when ZUTEXT is blank after trimming.
        If GL.GLModule.iBSStr(dtGLZB.Rows(0)("ZUTEXT")).Trim = "" Then
            glzb_text = GL.GLModule.iBSStr(dtGLZB.Rows(0)("BEZ")).Trim
        Else
            glzb_text = GL.GLModule.iBSStr(dtGLZB.Rows(0)("ZUTEXT")).Trim
        End If
        ' Days and percentages are read in three parallel pairs, and columns that cannot be
        ' converted go through iBSInt and iBSDec.
        glzb_tag1 = GL.GLModule.iBSInt(dtGLZB.Rows(0)("TAGE1"))
        glzb_tag2 = GL.GLModule.iBSInt(dtGLZB.Rows(0)("TAGE2"))
        glzb_tag3 = GL.GLModule.iBSInt(dtGLZB.Rows(0)("TAGE3"))

        glzb_pro1 = GL.GLModule.iBSDec(dtGLZB.Rows(0)("PROZ1"))
        glzb_pro2 = GL.GLModule.iBSDec(dtGLZB.Rows(0)("PROZ2"))
        glzb_pro3 = GL.GLModule.iBSDec(dtGLZB.Rows(0)("PROZ3"))
    End Sub


    ''' <summary>
    ''' Copies the KABRKO header row of invoice _qrn (type "R", firm ALF_FNR) into a new row
    ''' numbered _zrn and writes it to the database. It then calls L_KOMO_DA with the same arguments
    ''' and appends one protocol line to dtPROTO, including a hint when the customer has a remark.
    ''' </summary>
    Private Sub L_KOMO(ByVal _qrn As String, ByVal _zrn As String, ByVal _jahr As Integer, ByVal _bkr As Integer)
        'Kopiert die Kopfdaten einer Salden-Rechnung in eine neue Rechnung!
        'Die Werte werden jedoch mit oder ohne BesonderenBeleg voreingestellt werden
        '---------------------------------------------------------------------------
        '- Quellrechnung '_qrn' muss vorhanden sein!

        'Die Quellrechnung '_qrn' muss vorhanden sein!
        '-----------------------------------------------------------
        Dim CBL As Odbc.OdbcCommand
        CBL = New Odbc.OdbcCommand
        Try
            With CBL
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABRKO WHERE " _
                   & "FIRMA = ? AND TYP = ? AND NUMMER = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ALF_FNR
                .Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "R"
                .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _qrn
                .CommandType = CommandType.Text
            End With
            daKABRKO.SelectCommand = CBL
            dtKABRKO = New DataTable
            daKABRKO.Fill(dtKABRKO)
            ' If the source invoice is missing, the user is warned and the failure is also logged
            ' to dtPROTO, so a batch of copies still records this entry.
            If dtKABRKO.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Rechnung '" & _qrn & "' ist nicht vorhanden!")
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
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = "Kopiere: '" & _qrn & "'-->'" & _zrn & "' Achtung: Quellrechnung '" & _qrn & "' ist nicht vorhanden!"
                dtPROTO.Rows.Add(drPROTO)
                CBL.Dispose()
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Fm As New GL.Fehlermeldung(st, ex, False)
            CBL.Dispose()
            Exit Sub
        Finally
        End Try

        ' The source is the first fetched row. The new row is appended after it, so Rows(0) keeps
        ' pointing at the source for the rest of the method.
        Dim dr_SOURCE As DataRow
        dr_SOURCE = dtKABRKO.Rows(0)


        Dim dr_kabrko As DataRow
        dr_kabrko = dtKABRKO.NewRow
        ' Every column is copied first, and the fields below then overwrite the ones that must
        ' differ for the new invoice.
        For Each dc As DataColumn In dtKABRKO.Columns
            dr_kabrko(dc.ColumnName) = dr_SOURCE(dc.ColumnName)
        Next

        'Allgemeine Werte neu für die neue Rechnung setzen
        Try
            ' The new invoice gets the target year, BKR and number, KZ "N", today's date, a zero
            ' ZSUMME, an empty ZDATUM and KZ_SAMMEL "M".
            dr_kabrko("JAHR") = _jahr
            dr_kabrko("BKR") = _bkr
            dr_kabrko("NUMMER") = _zrn
            dr_kabrko("KZ") = "N"
            dr_kabrko("RDATUM") = Date.Today
            dr_kabrko("ZSUMME") = 0
            dr_kabrko("ZDATUM") = DBNull.Value
            dr_kabrko("KZ_SAMMEL") = "M"
            ' When CB_BTL is checked, TEXT_01 is cleared, so any RTF built below from it contains
            ' no text.
            If CB_BTL.Checked Then dr_kabrko("TEXT_01") = ""

            ' The RTF is checked by loading it into RichTextBox. If it shows no plain text, or
            ' cannot be loaded at all, it is replaced by a small Arial RTF that holds the trimmed
            ' TEXT_01 underlined.
            Try
                RichTextBox.Rtf = dr_kabrko("RTF_TEXT")
                If RichTextBox.Text = "" Then
                    dr_kabrko("RTF_TEXT") = "{\rtf1\ansi\ansicpg1252\deff0{\fonttbl{\f0\fswiss\fprq2\fcharset0 Arial;}}  \viewkind4\uc1\pard\lang1031\ul\f0\fs20" & GL.GLModule.iBSStr(dr_kabrko("TEXT_01")).Trim & "\ulnone\fs16\par  }"
                End If
            Catch ex As Exception
                dr_kabrko("RTF_TEXT") = "{\rtf1\ansi\ansicpg1252\deff0{\fonttbl{\f0\fswiss\fprq2\fcharset0 Arial;}}  \viewkind4\uc1\pard\lang1031\ul\f0\fs20" & GL.GLModule.iBSStr(dr_kabrko("TEXT_01")).Trim & "\ulnone\fs16\par  }"
            End Try


            Try
                ' The VAT number is replaced only by a positive DD_UST selection. Otherwise, or if
                ' reading DD_UST fails, the copied USTNR stays.
                If GL.GLModule.iBSInt(DD_UST.Value) > 0 Then dr_kabrko("USTNR") = GL.GLModule.iBSInt(DD_UST.Value)
            Catch ex As Exception

            End Try


            ' Only the new row is in the Added state, so the following Update inserts just the
            ' copy and leaves the source row as it is.
            dtKABRKO.Rows.Add(dr_kabrko)

            Try
                ' A failed update reports the error and leaves, and L_KOMO_DA is not run.
                daKABRKO.Update(dtKABRKO)
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim Fm As New GL.Fehlermeldung(st, ex, False)
                Exit Sub
            End Try

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Fm As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            If Not CBL Is Nothing Then
                CBL.Dispose()
            End If
        End Try

        ' This runs only after the header insert succeeded, because every failure path above exits
        ' first.
        L_KOMO_DA(_qrn, _zrn, _jahr, _bkr)

        Dim AG_NAME As String = ""
        Dim TEXT_01 As String = ""
        Dim AddedText As String = ""

        ' The customer's remark is checked only when AG is greater than 0. AG, KD and the texts
        ' below are taken from the source row, so a cleared TEXT_01 does not affect the log.
        If dtKABRKO.Rows(0)("AG") > 0 Then
            Dim CBL2 As Odbc.OdbcCommand
            CBL2 = New Odbc.OdbcCommand
            With CBL2
                .Parameters.Clear()
                Try
                    .Connection = cnnPGMDBIBS
                    .CommandText = "SELECT * FROM FIPERS WHERE " _
                   & "FIRMA = ? AND KTOA = ? AND KTO = ?"
                    .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
                    .Parameters.Add("KTOA", Odbc.OdbcType.Char).Value = "D"
                    .Parameters.Add("KTO", Odbc.OdbcType.Int).Value = dtKABRKO.Rows(0)("KD")
                    .CommandType = CommandType.Text
                    daFIPERS.SelectCommand = CBL2
                    ' Fill adds to the existing dtFIPERS without clearing it, so the loop below
                    ' picks the row whose KTO matches KD instead of trusting Rows(0).
                    daFIPERS.Fill(dtFIPERS)

                    If dtFIPERS.Rows.Count > 0 Then
                        For ii = 0 To dtFIPERS.Rows.Count - 1
                            If dtFIPERS.Rows(ii)("KTO") = dtKABRKO.Rows(0)("KD") Then
                                RichTextBox1.Rtf = GL.GLModule.iBSStr(dtFIPERS.Rows(ii)("BEMERKUNG")).Trim
                                ' A remark that renders to empty text adds no hint, and any other
                                ' remark adds the "Kundenbemerkung" hint. Errors in this lookup
                                ' are swallowed, so the log line is still written.
                                If GL.GLModule.iBSStr(RichTextBox1.Text = "").Trim Then
                                    AddedText = ""
                                Else
                                    AddedText = "Hinweis: Kundenbemerkung vorhanden!"
                                End If
                                Exit For
                            End If
                        Next
                    End If

                Catch ex As Exception

                Finally
                    CBL2.Dispose()
                End Try
            End With
        End If

        drPROTO = dtPROTO.NewRow

        AG_NAME = GL.GLModule.iBSStr(dtKABRKO.Rows(0)("AG_NAME1")).Trim
        ' Name and text are cut to 40 characters, and line breaks become spaces only in that cut
        ' branch. A 55-character name therefore keeps its first 40 characters, while a shorter one
        ' keeps any line breaks.
        If AG_NAME.Length > 40 Then
            AG_NAME = AG_NAME.Substring(0, 40).Replace(vbCrLf, " ")
        End If

        TEXT_01 = GL.GLModule.iBSStr(dtKABRKO.Rows(0)("TEXT_01")).Trim
        If TEXT_01.Length > 40 Then
            TEXT_01 = TEXT_01.Substring(0, 40).Replace(vbCrLf, " ")
        End If

        ' The log line has the form "Kopiere: 'Q'-->'Z'-->name-->text", and "====>" plus the hint
        ' is appended only when the customer has a remark.
        If AddedText = "" Then
            drPROTO("TEXT") = "Kopiere: '" & _qrn & "'-->'" & _zrn & "'-->" & AG_NAME & "-->" & TEXT_01
        Else
            drPROTO("TEXT") = "Kopiere: '" & _qrn & "'-->'" & _zrn & "'-->" & AG_NAME & "-->" & TEXT_01 & "====>" & GL.GLModule.iBSStr(AddedText).Trim
        End If
        dtPROTO.Rows.Add(drPROTO)
    End Sub

End Class
