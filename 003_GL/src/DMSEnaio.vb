Public Module DMSENAIO

#Region "PUBLIC FUNCTIONS"

    Friend Function enaioDokumentDa(ByVal ue_Suchwert As String) As Boolean
        Try

            If ue_Suchwert.StartsWith("DMS-") Then Return True

            Return False

        Catch ex As Exception
            Dim objFehlerMeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens an archived document by starting the configured enaio call with the id taken from
    ''' after the "DMS-" prefix.
    ''' </summary>
    Friend Function enaioDokumentAnzeigen(ByVal ue_IDENT_ARCHIV As String) As Boolean
        Dim strAufruf As String = ""

        Try

            If Not ue_IDENT_ARCHIV.StartsWith("DMS-") Then Return False

            ' Mid from position 5 drops "DMS-", e.g. "DMS-4711 " gives "4711", which replaces
            ' "##enaioid##" in ENAIO_AUFRUF.
            strAufruf = iBSVariable.GLDLLVar.ENAIO_AUFRUF.Replace("##enaioid##", Mid(ue_IDENT_ARCHIV.TrimEnd, 5))
            System.Diagnostics.Process.Start(strAufruf)

            VerwalteADLOGBUCH.SchreibeADLOGBUCH("", "DMS-enaio", "Aufruf", strAufruf)
            Return True

        Catch ex As Exception

            ' strAufruf is still empty here if the exception came before it was built; after the
            ' messages the function yields False.
            VerwalteADLOGBUCH.SchreibeADLOGBUCH("", "DMS-enaio", "Aufruf", strAufruf)
            MessageBox.Show("Fehler beim Aufruf des DMS-Systems. [" & ex.Message & "]", "DMSenaio", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MessageBox.Show("Aufruf: " & strAufruf, "DMSenaio", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function
    ''' <summary>
    ''' DMSENAIO = Brabeno: Schreiben von Zahlungsinformation
    ''' </summary>
    ''' <param name="ue_EnaioWelberenZAHLUNG">Struktur beinhaltet die zu schreibenden Daten</param>
    ''' <returns>True = OK, False = Fehler</returns>
    Public Function enaioWelberenZAHLUNG(ByVal ue_EnaioId As String, ByVal ue_EnaioWelberenZAHLUNG As structEnaioWelberenZAHLUNG) As Boolean
        ' Writes one payment line per call into GLENAIO, numbered per creating user, and returns
        ' True both on success and when the customer check skips the work.
        Dim csvDat As Data.Odbc.OdbcConnection = Nothing
        Dim objCommand As Odbc.OdbcCommand = Nothing
        Dim lngLfdNr As Int64 = 0
        Dim strKommentar As String = ""
        ' Customers other than BRABENO, or an id that is not above 0, leave without writing and
        ' still count as success.
        Try
            'Brabeno-Anpassung verlassen, wenn es NICHT um Kunden Brabeno geht
            If iBSVariable.GLDLLVar.KundenKuerzel <> "BRABENO" OrElse Not iBSLng(ue_EnaioId) > 0 Then Return True

            ' WERT is "ZAHLUNG|" followed by the payment date in dd.MM.yyyy and a trailing "|".
            strKommentar = "ZAHLUNG|" & ue_EnaioWelberenZAHLUNG.DAT_ZAHL.ToString("dd.MM.yyyy") & "|"

            csvDat = New System.Data.Odbc.OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            csvDat.Open()

            'freie lfd.Nr. ermitteln
            objCommand = New Odbc.OdbcCommand
            objCommand.Connection = csvDat
            ' The next number is the current highest LFDNR for this user plus 1, e.g. 41 becomes
            ' 42.
            objCommand.CommandText = "SELECT MAX(LFDNR) FROM GLENAIO WHERE USER_ANL = ?"
            objCommand.CommandType = CommandType.Text

            objCommand.Parameters.Add("USER_ANL", Odbc.OdbcType.VarChar).Value = iBSVariable.GLDLLVar.Benutzer
            Try
                lngLfdNr = iBSLng(objCommand.ExecuteScalar) + 1
            Catch ex As Exception
                SchreibeADLOGBUCH("enaio-Brabeno", "enaioWelberenZAHLUNG", "ObjectiD=" & ue_EnaioId & "-Fehler beim Ermitteln der lfd.Nr.", strKommentar)
                Return False
            End Try
            ' The first command is disposed before the variable is reused; Finally disposes only
            ' the second one.
            objCommand.Dispose()

            'neuer Eintrag in Tabelle GLENAIO
            objCommand = New Odbc.OdbcCommand
            objCommand.Connection = csvDat
            objCommand.CommandText = "INSERT INTO GLENAIO (LFDNR, ENAIOID, WERT, USER_ANL, DAT_ANL) " &
                                "VALUES (?, ?, ?, ?, ?)"
            objCommand.CommandType = CommandType.Text

            objCommand.Parameters.Add("LFDNR", Odbc.OdbcType.Numeric).Value = lngLfdNr
            ' Same conversion as in the entry check, so the stored id is the positive number that
            ' passed it.
            objCommand.Parameters.Add("ENAIOID", Odbc.OdbcType.Numeric).Value = iBSLng(ue_EnaioId)
            objCommand.Parameters.Add("WERT", Odbc.OdbcType.VarChar).Value = strKommentar
            objCommand.Parameters.Add("USER_ANL", Odbc.OdbcType.VarChar).Value = iBSVariable.GLDLLVar.Benutzer
            objCommand.Parameters.Add("DAT_ANL", Odbc.OdbcType.DateTime).Value = ZeitMarke()

            ' An insert error is logged and the function returns False.
            Try
                objCommand.ExecuteNonQuery()
            Catch ex As Exception
                SchreibeADLOGBUCH("enaio-Brabeno", "enaioWelberenZAHLUNG", "ObjectiD=" & ue_EnaioId & "-Fehler beim Schreiben.", strKommentar)
                Return False
            End Try

            Return True

        Catch ex As Exception
            Dim objFehlerMeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
            Return False
        Finally
            ' Finally runs on every exit, including the early returns, and closes the connection
            ' only if it is still open.
            If objCommand IsNot Nothing Then objCommand.Dispose()
            If csvDat IsNot Nothing Then
                If csvDat.State <> ConnectionState.Closed Then csvDat.Close()
                csvDat.Dispose()
            End If

        End Try
    End Function

#End Region

#Region "ENAIO_WELBEREN"
    ''' <summary>
    ''' Holds only the payment date that goes into WERT.
    ''' </summary>
    Public Structure structEnaioWelberenZAHLUNG
        Public DAT_ZAHL As Date     'EnaioWelberenZAHLUNG

    End Structure
#End Region
End Module
