''' <summary>
''' Links program records to an external document management system through identifiers that start
''' with "DMS-". Two Friend functions test that prefix and start the configured viewer with the part
''' after it, building the command line according to iBSVariable.GLDLLVar.KundenKuerzel. Three
''' public writers are each gated on one customer code and a positive object id. Each turns its
''' structure into a chain of KEY:=value pairs ended by ¿, and stores it in GLDOCUWARE under
''' OBJECTID and FUNKTION. Exceptions from the main body of each function are caught there, reported
''' through Fehlermeldung or SchreibeADLOGBUCH, and turned into a False result.
''' </summary>
Public Module DMSDOCUWARE
    Friend Function DocuWareDokumentDa(ByVal ue_Suchwert As String) As Boolean
        '   Rückgabewert    True = im DMS-System gefunden / False = nicht gefunden
        '   Übergabeparameter:  1. Suchwert als String
        '
        Try
            ' Only the prefix is tested, and the test is case-sensitive; no archive is queried, so
            ' "DMS-" alone counts as found and "dms-1" does not. A Nothing argument throws here,
            ' lands in the Catch and yields False.
            If ue_Suchwert.StartsWith("DMS-") Then
                DocuWareDokumentDa = True
            Else
                DocuWareDokumentDa = False
            End If
        Catch ex As Exception
            Dim exFehler As Exception = ex
            Dim stkFehler As StackTrace = New StackTrace
            Dim clsError As New Fehlermeldung(stkFehler, exFehler, False)

            DocuWareDokumentDa = False
        End Try

    End Function

    Friend Function DocuWareDokumentAnzeigen(ByVal ue_IDENT_ARCHIV As String) As Boolean
        Dim mStr_cmdLine As String = ""

        'Rückgabewert    True   = Ok 
        '                  False  = Fehler
        '   Übergabeparameter:  1. Ident-Archiv als String
        '
        Try

            ' A value without the prefix returns False without starting anything. Every branch
            ' below strips the prefix with Mid(..., 5), which is 1-based: "DMS-4711  " trims to
            ' "DMS-4711" and yields "4711".
            If Not ue_IDENT_ARCHIV.StartsWith("DMS-") Then
                DocuWareDokumentAnzeigen = False
            Else
                If iBSVariable.GLDLLVar.KundenKuerzel = "RALTEVAN" Then
                    mStr_cmdLine = iBSVariable.GLDLLVar.DOCUWARE_PARAMETER1 & "," & Mid(ue_IDENT_ARCHIV.TrimEnd, 5)
                    ' For this customer code the identifier is appended directly to
                    ' DOCUWARE_AUFRUFEXE, and the result is passed to Process.Start as a single
                    ' file name. The setting plus the identifier must therefore form something the
                    ' shell can start as a whole.
                    System.Diagnostics.Process.Start(iBSVariable.GLDLLVar.DOCUWARE_AUFRUFEXE & Mid(ue_IDENT_ARCHIV.TrimEnd, 5))
                    Call SchreibeADLOGBUCH("", "DMS-DOCUWARE", "Aufrufparameter", iBSVariable.GLDLLVar.DOCUWARE_AUFRUFEXE & Mid(ue_IDENT_ARCHIV.TrimEnd, 5))
                ElseIf iBSVariable.GLDLLVar.KundenKuerzel = "VALVORIA" Then
                    ' Here the placeholder ##FC## in DOCUWARE_AUFRUFEXE is replaced by
                    ' DOCUWARE_ARCHIVNAME before the identifier is appended. For example, the
                    ' setting "X##FC##Y" with archive name "A" and "DMS-4711" gives "XAY4711",
                    ' which again is started as a single string.
                    mStr_cmdLine = iBSVariable.GLDLLVar.DOCUWARE_AUFRUFEXE.Replace("##FC##", iBSVariable.GLDLLVar.DOCUWARE_ARCHIVNAME) & Mid(ue_IDENT_ARCHIV.TrimEnd, 5)
                    System.Diagnostics.Process.Start(mStr_cmdLine)
                    Call SchreibeADLOGBUCH("", "DMS-DOCUWARE", "Aufruf", mStr_cmdLine)
                Else
                    ' In the default case the executable and its arguments stay separate, and the
                    ' arguments are DOCUWARE_PARAMETER1, a comma and the identifier, e.g.
                    ' "P1,4711".
                    mStr_cmdLine = iBSVariable.GLDLLVar.DOCUWARE_PARAMETER1 & "," & Mid(ue_IDENT_ARCHIV.TrimEnd, 5)
                    System.Diagnostics.Process.Start(iBSVariable.GLDLLVar.DOCUWARE_AUFRUFEXE, mStr_cmdLine)
                    Call SchreibeADLOGBUCH("", "DMS-DOCUWARE", "Aufrufparameter", mStr_cmdLine)
                End If
                ' True is set only after the process start and the log entry have both succeeded,
                ' so any exception before this point leaves the result at its default False.
                DocuWareDokumentAnzeigen = True

            End If

        Catch ex As Exception
            Dim exFehler As Exception = ex

            ' The Catch repeats the branch choice so the logged and displayed command matches the
            ' form that was attempted. The two modal message boxes block until they are dismissed,
            ' so this path needs an interactive session.
            If iBSVariable.GLDLLVar.KundenKuerzel = "RALTEVAN" Then
                Call SchreibeADLOGBUCH("", "DMS-DOCUWARE", "Aufrufparameter", iBSVariable.GLDLLVar.DOCUWARE_AUFRUFEXE & Mid(ue_IDENT_ARCHIV.TrimEnd, 5))
                MessageBox.Show("Fehler beim Aufruf des DMS-Systems. [" & exFehler.Message & "]", "DMSDocuWare", MessageBoxButtons.OK, MessageBoxIcon.Error)
                MessageBox.Show("Aufruf: " & iBSVariable.GLDLLVar.DOCUWARE_AUFRUFEXE & Mid(ue_IDENT_ARCHIV.TrimEnd, 5), "DMSDocuWare", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf iBSVariable.GLDLLVar.KundenKuerzel = "VALVORIA" Then
                Call SchreibeADLOGBUCH("", "DMS-DOCUWARE", "Aufruf", mStr_cmdLine)
                MessageBox.Show("Fehler beim Aufruf des DMS-Systems. [" & exFehler.Message & "]", "DMSDocuWare", MessageBoxButtons.OK, MessageBoxIcon.Error)
                MessageBox.Show("Aufruf: " & mStr_cmdLine, "DMSDocuWare", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                Call SchreibeADLOGBUCH("", "DMS-DOCUWARE", "Aufrufparameter", mStr_cmdLine)
                MessageBox.Show("Fehler beim Aufruf des DMS-Systems. [" & exFehler.Message & "]", "DMSDocuWare", MessageBoxButtons.OK, MessageBoxIcon.Error)
                MessageBox.Show("Aufruf: " & iBSVariable.GLDLLVar.DOCUWARE_AUFRUFEXE & " " & mStr_cmdLine, "DMSDocuWare", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Writes the ZAHLUNG row for an object and never updates it. If the insert raises an
    ''' exception, which the log text treats as an existing row, the stored row is left as it was
    ''' and the function still returns True.
    ''' </summary>
    Public Function DocuWareRaltevanZAHLUNG(ByVal ue_ObjectId As String, ByVal ue_DocuWareRaltevanZAHLUNG As structDocuWareRaltevanZAHLUNG) As Boolean
        Dim mCNN_dbibsquery As System.Data.Odbc.OdbcConnection = Nothing
        Dim mCMD_dbibsquery As System.Data.Odbc.OdbcCommand = Nothing
        Dim mStr_WERT As String = ""

        'Rückgabewert    True   = Ok 
        '                  False  = Fehler
        '   Übergabeparameter:  1. Objectid als String
        '                       2. structDocuWareRaltevanZAHLUNG
        '
        Try

            ' Any other customer code, or an object id for which iBSLng gives zero or less, skips
            ' all database work and still returns True.
            If iBSVariable.GLDLLVar.KundenKuerzel = "RALTEVAN" AndAlso iBSLng(ue_ObjectId) > 0 Then
                ' The date is written as dd.MM.yyyy, so day and month always have two digits. The
                ' amounts use current-culture N2, so the decimal separator follows the machine's
                ' settings. A Nothing BEZ_BV concatenates as an empty value, giving "BEZ_BV:=¿".
                mStr_WERT = "DAT_ZAHL:=" & ue_DocuWareRaltevanZAHLUNG.DAT_ZAHL.ToString("dd.MM.yyyy") & "¿"
                mStr_WERT = mStr_WERT & "BETRAG:=" & ue_DocuWareRaltevanZAHLUNG.BETRAG.ToString("N2") & "¿"
                mStr_WERT = mStr_WERT & "SKONTO:=" & ue_DocuWareRaltevanZAHLUNG.SKONTO.ToString("N2") & "¿"
                mStr_WERT = mStr_WERT & "BEZ_BV:=" & ue_DocuWareRaltevanZAHLUNG.BEZ_BV & "¿"

                ' The connection and command are created per call, and Finally closes and disposes
                ' whichever of them was created, also when a later step throws.
                mCNN_dbibsquery = New System.Data.Odbc.OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
                mCNN_dbibsquery.Open()
                mCMD_dbibsquery = New System.Data.Odbc.OdbcCommand

                With mCMD_dbibsquery
                    .Connection = mCNN_dbibsquery
                    .CommandText = "INSERT INTO GLDOCUWARE (OBJECTID, FUNKTION, WERT, USER_ANL, DAT_ANL) VALUES (?, ?, ?, ?, ?)"
                    .CommandType = CommandType.Text
                    ' OdbcCommand binds parameters by position, not by name, so the order of the
                    ' Add calls must match the five ? markers in the column list.
                    .Parameters.Add("OBJECTID", Odbc.OdbcType.Numeric).Value = iBSLng(ue_ObjectId)
                    .Parameters.Add("FUNKTION", Odbc.OdbcType.VarChar).Value = "ZAHLUNG"
                    .Parameters.Add("WERT", Odbc.OdbcType.VarChar).Value = mStr_WERT
                    .Parameters.Add("USER_ANL", Odbc.OdbcType.VarChar).Value = iBSVariable.GLDLLVar.Benutzer
                    .Parameters.Add("DAT_ANL", Odbc.OdbcType.DateTime).Value = ZeitMarke()

                    ' Insert errors are caught here and only logged, with text that assumes the
                    ' row already exists. They never reach the outer Catch, so the function
                    ' returns True.
                    Try
                        .ExecuteNonQuery()
                    Catch ex As Exception
                        Call SchreibeADLOGBUCH("DocuWare-Raltevan", "DocuWareRaltevanZAHLUNG", "ObjectiD=" & ue_ObjectId & "-FUNKTION=" & "ZAHLUNG: bereits vorhanden", "")
                    End Try

                End With
            End If

            DocuWareRaltevanZAHLUNG = True

        Catch ex As Exception
            Dim exFehler As Exception = ex
            Dim stkFehler As StackTrace = New StackTrace
            Dim clsError As New Fehlermeldung(stkFehler, exFehler, False)

            DocuWareRaltevanZAHLUNG = False

        Finally
            If mCMD_dbibsquery IsNot Nothing Then mCMD_dbibsquery.Dispose()
            If mCNN_dbibsquery IsNot Nothing Then
                If Not mCNN_dbibsquery.State = ConnectionState.Closed Then mCNN_dbibsquery.Close()
                mCNN_dbibsquery.Dispose()
            End If
        End Try
        Return DocuWareRaltevanZAHLUNG

    End Function


    ''' <summary>
    ''' Upserts the REBU2FIBUCH row for an object. A COUNT query on the same connection decides
    ''' between INSERT and UPDATE, so a repeated call replaces WERT, USER_ANL and DAT_ANL instead of
    ''' adding a second row.
    ''' </summary>
    Public Function DocuWareValvoriaREBU2FIBUCH(ByVal ue_ObjectId As String, ByVal ue_DocuWareValvoriaREBU2FIBUCH As structDocuWareValvoriaREBU2FIBUCH) As Boolean

        Dim mCNN_dbibsquery As System.Data.Odbc.OdbcConnection = Nothing
        Dim mCMD_dbibsquery As System.Data.Odbc.OdbcCommand = Nothing
        Dim mInsert As Boolean = True
        Dim mStr_WERT As String = ""

        'Rückgabewert    True   = Ok 
        '                  False  = Fehler
        '   Übergabeparameter:  1. Objectid als String
        '                       2. structDocuWareValvoriaREBU2FIBUCH
        '
        Try

            If iBSVariable.GLDLLVar.KundenKuerzel = "VALVORIA" AndAlso iBSLng(ue_ObjectId) > 0 Then
                mCNN_dbibsquery = New System.Data.Odbc.OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
                mCNN_dbibsquery.Open()
                mCMD_dbibsquery = New System.Data.Odbc.OdbcCommand

                With mCMD_dbibsquery
                    .Connection = mCNN_dbibsquery
                    .CommandText = "SELECT COUNT(*) FROM GLDOCUWARE WHERE OBJECTID = ? " & _
                        "  AND FUNKTION = ?"
                    .CommandType = CommandType.Text
                    .Parameters.Add("OBJECTID", Odbc.OdbcType.Numeric).Value = iBSLng(ue_ObjectId)
                    .Parameters.Add("FUNKTION", Odbc.OdbcType.VarChar).Value = "REBU2FIBUCH"

                    ' Any count above zero selects the UPDATE path; with no matching row, mInsert
                    ' keeps its initial True.
                    If iBSInt(.ExecuteScalar) > 0 Then mInsert = False

                End With

                ' FIRMA is zero-padded to at least three digits but never cut: 7 gives
                ' MANDANT:=007¿, while 1234 stays 1234.
                mStr_WERT = "MANDANT:=" & ue_DocuWareValvoriaREBU2FIBUCH.FIRMA.ToString("000") & "¿"
                ' Only the first letter of KTOA is tested, case-insensitively: "d…" writes DEBITOR
                ' and "k…" writes KREDITOR. Anything else becomes the key itself, e.g. KTOA "S"
                ' with KTO 4711 gives S:=4711¿, and an empty KTOA gives :=4711¿. A Nothing KTOA
                ' throws here and ends in the outer Catch with False.
                If ue_DocuWareValvoriaREBU2FIBUCH.KTOA.ToUpper.StartsWith("D") Then
                    mStr_WERT = mStr_WERT & "DEBITOR:=" & ue_DocuWareValvoriaREBU2FIBUCH.KTO & "¿"
                ElseIf ue_DocuWareValvoriaREBU2FIBUCH.KTOA.ToUpper.StartsWith("K") Then
                    mStr_WERT = mStr_WERT & "KREDITOR:=" & ue_DocuWareValvoriaREBU2FIBUCH.KTO & "¿"
                Else
                    mStr_WERT = mStr_WERT & ue_DocuWareValvoriaREBU2FIBUCH.KTOA & ":=" & ue_DocuWareValvoriaREBU2FIBUCH.KTO & "¿"
                End If
                mStr_WERT = mStr_WERT & "DAT_BELEG:=" & ue_DocuWareValvoriaREBU2FIBUCH.DAT_BELEG.ToString("dd.MM.yyyy") & "¿"

                ' A fresh command is used for the write so the two parameters of the count query
                ' are not carried into the insert or update.
                mCMD_dbibsquery = New System.Data.Odbc.OdbcCommand
                mCMD_dbibsquery.Connection = mCNN_dbibsquery
                If mInsert Then
                    mCMD_dbibsquery.CommandText = "INSERT INTO GLDOCUWARE (OBJECTID, FUNKTION, WERT, USER_ANL, DAT_ANL) VALUES (?, ?, ?, ?, ?)"
                    mCMD_dbibsquery.CommandType = CommandType.Text
                    mCMD_dbibsquery.Parameters.Add("OBJECTID", Odbc.OdbcType.Numeric).Value = iBSLng(ue_ObjectId)
                    mCMD_dbibsquery.Parameters.Add("FUNKTION", Odbc.OdbcType.VarChar).Value = "REBU2FIBUCH"
                    mCMD_dbibsquery.Parameters.Add("WERT", Odbc.OdbcType.VarChar).Value = mStr_WERT
                    mCMD_dbibsquery.Parameters.Add("USER_ANL", Odbc.OdbcType.VarChar).Value = iBSVariable.GLDLLVar.Benutzer
                    mCMD_dbibsquery.Parameters.Add("DAT_ANL", Odbc.OdbcType.DateTime).Value = ZeitMarke()
                Else
                    ' The WHERE values are added last because the positional parameters must
                    ' follow the order of the ? markers: WERT, USER_ANL, DAT_ANL, OBJECTID,
                    ' FUNKTION.
                    mCMD_dbibsquery.CommandText = "UPDATE GLDOCUWARE SET WERT = ?, USER_ANL = ?, DAT_ANL = ? WHERE OBJECTID = ? " & _
                        "  AND FUNKTION = ?"
                    mCMD_dbibsquery.CommandType = CommandType.Text
                    mCMD_dbibsquery.Parameters.Add("WERT", Odbc.OdbcType.VarChar).Value = mStr_WERT
                    mCMD_dbibsquery.Parameters.Add("USER_ANL", Odbc.OdbcType.VarChar).Value = iBSVariable.GLDLLVar.Benutzer
                    mCMD_dbibsquery.Parameters.Add("DAT_ANL", Odbc.OdbcType.DateTime).Value = ZeitMarke()
                    mCMD_dbibsquery.Parameters.Add("OBJECTID", Odbc.OdbcType.Numeric).Value = iBSLng(ue_ObjectId)
                    mCMD_dbibsquery.Parameters.Add("FUNKTION", Odbc.OdbcType.VarChar).Value = "REBU2FIBUCH"
                End If

                ' A failing write is only logged, here together with the exception message, and
                ' the function still returns True. Callers therefore cannot tell from the result
                ' whether the row was stored.
                Try
                    mCMD_dbibsquery.ExecuteNonQuery()
                Catch ex As Exception
                    Call SchreibeADLOGBUCH("DocuWare-Valvoria", "DocuWareValvoriaREBU2FIBUCH", "ObjectiD=" & ue_ObjectId & "-FUNKTION=" & "REBU2FIBUCH: Fehler beim Schreiben", ex.Message)

                End Try

            End If

            DocuWareValvoriaREBU2FIBUCH = True

        Catch ex As Exception
            Dim exFehler As Exception = ex
            Dim stkFehler As StackTrace = New StackTrace
            Dim clsError As New Fehlermeldung(stkFehler, exFehler, False)

            ' Only exceptions from opening the connection, the count query or building WERT reach
            ' this path; write errors are handled by the inner Catch above.
            DocuWareValvoriaREBU2FIBUCH = False

        Finally
            If mCMD_dbibsquery IsNot Nothing Then mCMD_dbibsquery.Dispose()
            If mCNN_dbibsquery IsNot Nothing Then
                If Not mCNN_dbibsquery.State = ConnectionState.Closed Then mCNN_dbibsquery.Close()
                mCNN_dbibsquery.Dispose()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Same insert-or-update pattern as REBU2FIBUCH, with DAT_ZAHL and FUNKTION "ZAHLUNG". It
    ''' shares FUNKTION "ZAHLUNG" with DocuWareRaltevanZAHLUNG, but each is gated on a different
    ''' customer code.
    ''' </summary>
    Public Function DocuWareValvoriaZAHLUNG(ByVal ue_ObjectId As String, ByVal ue_DocuWareValvoriaZAHLUNG As structDocuWareValvoriaZAHLUNG) As Boolean

        Dim mCNN_dbibsquery As System.Data.Odbc.OdbcConnection = Nothing
        Dim mCMD_dbibsquery As System.Data.Odbc.OdbcCommand = Nothing
        Dim mInsert As Boolean = True
        Dim mStr_WERT As String = ""

        'Rückgabewert    True   = Ok 
        '                  False  = Fehler
        '   Übergabeparameter:  1. Objectid als String
        '                       2. structDocuWareValvoriaZAHLUNG
        '
        Try

            ' This writer is gated on the customer code of the second branch. For the first
            ' customer code it returns True without touching GLDOCUWARE, because ZAHLUNG rows
            ' there come from the insert-only writer above.
            If iBSVariable.GLDLLVar.KundenKuerzel = "VALVORIA" AndAlso iBSLng(ue_ObjectId) > 0 Then
                mCNN_dbibsquery = New System.Data.Odbc.OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
                mCNN_dbibsquery.Open()
                mCMD_dbibsquery = New System.Data.Odbc.OdbcCommand

                With mCMD_dbibsquery
                    .Connection = mCNN_dbibsquery
                    .CommandText = "SELECT COUNT(*) FROM GLDOCUWARE WHERE OBJECTID = ? " & _
                        "  AND FUNKTION = ?"
                    .CommandType = CommandType.Text
                    .Parameters.Add("OBJECTID", Odbc.OdbcType.Numeric).Value = iBSLng(ue_ObjectId)
                    .Parameters.Add("FUNKTION", Odbc.OdbcType.VarChar).Value = "ZAHLUNG"

                    If iBSInt(.ExecuteScalar) > 0 Then mInsert = False

                End With

                mStr_WERT = "MANDANT:=" & ue_DocuWareValvoriaZAHLUNG.FIRMA.ToString("000") & "¿"
                If ue_DocuWareValvoriaZAHLUNG.KTOA.ToUpper.StartsWith("D") Then
                    mStr_WERT = mStr_WERT & "DEBITOR:=" & ue_DocuWareValvoriaZAHLUNG.KTO & "¿"
                ElseIf ue_DocuWareValvoriaZAHLUNG.KTOA.ToUpper.StartsWith("K") Then
                    mStr_WERT = mStr_WERT & "KREDITOR:=" & ue_DocuWareValvoriaZAHLUNG.KTO & "¿"
                Else
                    mStr_WERT = mStr_WERT & ue_DocuWareValvoriaZAHLUNG.KTOA & ":=" & ue_DocuWareValvoriaZAHLUNG.KTO & "¿"
                End If
                mStr_WERT = mStr_WERT & "DAT_ZAHL:=" & ue_DocuWareValvoriaZAHLUNG.DAT_ZAHL.ToString("dd.MM.yyyy") & "¿"

                mCMD_dbibsquery = New System.Data.Odbc.OdbcCommand
                mCMD_dbibsquery.Connection = mCNN_dbibsquery
                If mInsert Then
                    mCMD_dbibsquery.CommandText = "INSERT INTO GLDOCUWARE (OBJECTID, FUNKTION, WERT, USER_ANL, DAT_ANL) VALUES (?, ?, ?, ?, ?)"
                    mCMD_dbibsquery.CommandType = CommandType.Text
                    mCMD_dbibsquery.Parameters.Add("OBJECTID", Odbc.OdbcType.Numeric).Value = iBSLng(ue_ObjectId)
                    mCMD_dbibsquery.Parameters.Add("FUNKTION", Odbc.OdbcType.VarChar).Value = "ZAHLUNG"
                    mCMD_dbibsquery.Parameters.Add("WERT", Odbc.OdbcType.VarChar).Value = mStr_WERT
                    mCMD_dbibsquery.Parameters.Add("USER_ANL", Odbc.OdbcType.VarChar).Value = iBSVariable.GLDLLVar.Benutzer
                    mCMD_dbibsquery.Parameters.Add("DAT_ANL", Odbc.OdbcType.DateTime).Value = ZeitMarke()
                Else
                    mCMD_dbibsquery.CommandText = "UPDATE GLDOCUWARE SET WERT = ?, USER_ANL = ?, DAT_ANL = ? WHERE OBJECTID = ? " & _
                        "  AND FUNKTION = ?"
                    mCMD_dbibsquery.CommandType = CommandType.Text
                    mCMD_dbibsquery.Parameters.Add("WERT", Odbc.OdbcType.VarChar).Value = mStr_WERT
                    mCMD_dbibsquery.Parameters.Add("USER_ANL", Odbc.OdbcType.VarChar).Value = iBSVariable.GLDLLVar.Benutzer
                    mCMD_dbibsquery.Parameters.Add("DAT_ANL", Odbc.OdbcType.DateTime).Value = ZeitMarke()
                    mCMD_dbibsquery.Parameters.Add("OBJECTID", Odbc.OdbcType.Numeric).Value = iBSLng(ue_ObjectId)
                    mCMD_dbibsquery.Parameters.Add("FUNKTION", Odbc.OdbcType.VarChar).Value = "ZAHLUNG"
                End If

                ' As in the booking writer, write errors are logged and swallowed. True is
                ' returned whenever the connection, the count query and the building of WERT
                ' succeed.
                Try
                    mCMD_dbibsquery.ExecuteNonQuery()
                Catch ex As Exception
                    Call SchreibeADLOGBUCH("DocuWare-Valvoria", "DocuWareValvoriaZAHLUNG", "ObjectiD=" & ue_ObjectId & "-FUNKTION=" & "ZAHLUNG: Fehler beim Schreiben", ex.Message)

                End Try

            End If

            DocuWareValvoriaZAHLUNG = True

        Catch ex As Exception
            Dim exFehler As Exception = ex
            Dim stkFehler As StackTrace = New StackTrace
            Dim clsError As New Fehlermeldung(stkFehler, exFehler, False)

            DocuWareValvoriaZAHLUNG = False

        Finally
            If mCMD_dbibsquery IsNot Nothing Then mCMD_dbibsquery.Dispose()
            If mCNN_dbibsquery IsNot Nothing Then
                If Not mCNN_dbibsquery.State = ConnectionState.Closed Then mCNN_dbibsquery.Close()
                mCNN_dbibsquery.Dispose()
            End If
        End Try

    End Function

#Region "Structure"
    ''' <summary>
    ''' Payment values formatted into WERT by DocuWareRaltevanZAHLUNG. BETRAG and SKONTO are written
    ''' with two decimals in the current culture.
    ''' </summary>
    Public Structure structDocuWareRaltevanZAHLUNG

        Dim DAT_ZAHL As Date
        Dim BETRAG As Double
        Dim SKONTO As Double
        Dim BEZ_BV As String

    End Structure

    ''' <summary>
    ''' Booking index for DocuWareValvoriaREBU2FIBUCH. KTOA selects the account key, and KTO is
    ''' written with default Long formatting.
    ''' </summary>
    Public Structure structDocuWareValvoriaREBU2FIBUCH

        Dim FIRMA As Integer
        Dim KTOA As String
        Dim KTO As Long
        Dim DAT_BELEG As Date

    End Structure

    ''' <summary>
    ''' Payment index for DocuWareValvoriaZAHLUNG, with the same FIRMA/KTOA/KTO rules as the booking
    ''' structure.
    ''' </summary>
    Public Structure structDocuWareValvoriaZAHLUNG

        Dim FIRMA As Integer
        Dim KTOA As String
        Dim KTO As Long
        Dim DAT_ZAHL As Date

    End Structure

#End Region

End Module
