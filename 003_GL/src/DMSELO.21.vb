' Pushes invoice data from the accounting side to an ELO server through its REST endpoint under
' /api/misc/functions. Each public function logs in with ELOAPI_LOGIN, posts an indented JSON body
' with the ticket in a Cookie header, and logs out with ELOAPI_LOGOUT. On any exception it logs
' out if a ticket was obtained and returns False. ELOAPI_Update_IBS_INVOICE first reads the
' posting rows from FIBUCH over ODBC and takes the target object id from the TEXT2 column. It then
' sends header index fields from the first row and one numbered map-field request for each further
' row.
Imports System.IO
Imports System.Net
Imports System.Xml

Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports System.Threading
Imports WinSCP
Imports Infragistics.Documents.Excel
Imports System.Diagnostics
Imports System.Reflection
Imports combit.ListLabel27
Imports System.Web
Imports Newtonsoft.Json
Imports System.Threading.Thread
Imports iBSScan
Imports System.Runtime.InteropServices
Imports System.Security.Principal

Partial Public Module DMSELO

    ''' <summary>
    ''' Property holder for a guid, a numeric id and a description text.
    ''' </summary>
    Private Class Tortatix_info
        Public Property guid As String
        Public Property id As Integer
        Public Property desc As String
    End Class

    ''' <summary>
    ''' Outer holder pairing a mask id and mask name with a nested fields object of type
    ''' Tortatix_Rechnung_INV_fields.
    ''' </summary>
    Private Class Tortatix_Rechnung_INV
        Public Property maskId As Integer
        Public Property maskNameOriginal As String
        Public Property fields As Tortatix_Rechnung_INV_fields
    End Class

    ''' <summary>
    ''' String values for the three fields carried by Tortatix_Rechnung_INV.
    ''' </summary>
    Private Class Tortatix_Rechnung_INV_fields
        Public Property RESACHKONTEN As String
        Public Property BUKOLIST As String
        Public Property IBS_ROUTINGSTATUS As String
    End Class

    ''' <summary>
    ''' Same mask-id and mask-name shape as Tortatix_Rechnung_INV, but its nested fields object
    ''' carries only IBSSTATUS.
    ''' </summary>
    Private Class VelreNix_Rechnung_INV_IBSSTATUS
        Public Property maskId As Integer
        Public Property maskNameOriginal As String
        Public Property fields As VelreNix_Rechnung_INV_fields_IBSSTATUS
    End Class

    Private Class VelreNix_Rechnung_INV_fields_IBSSTATUS
        Public Property IBSSTATUS As String
    End Class

    ''' <summary>
    ''' Sends the paid state of an invoice, as described by ue_SetInvoicePaid, to the server
    ''' function RF_gallatia_ibs_function_SetInvoicePaid. It returns True once the POST completes
    ''' without an exception. It returns False when login yields a blank ticket or any step throws.
    ''' </summary>
    Public Function ELOAPI_SetInvoicePaid(ByRef ue_ELOAPITicket As String,
                                          ByVal ue_SetInvoicePaid As jsonELOAPI_SetInvoicePaid,
                                          ByVal ue_ELOAPI_SetInvoicePaid As structELOAPI_SetInvoicePaid) As Boolean
        Dim GLHttpWebRequest As System.Net.HttpWebRequest = Nothing
        Dim GLHttpWebResponse As System.Net.HttpWebResponse = Nothing
        Dim GLStreamReader As StreamReader = Nothing

        Dim CurrentRESTcall As String = ""
        Dim RestInfo_guid As String = ""
        Dim RestInfo_nodeId As String = ""

        Dim ELOTicket As String = ""

        Try
            ' Each call obtains its own ticket. A blank result means login failed, so nothing is
            ' sent; the Finally block still runs on this early exit.
            ELOTicket = ELOAPI_LOGIN(True)

            If ELOTicket.Trim = "" Then
                ELOAPI_SetInvoicePaid = False
                Exit Function
            End If

            ' The caller's vendorNo is overwritten before serialization with the address ident
            ' looked up by FIRMA, KTOA and KTO from ue_ELOAPI_SetInvoicePaid, so the JSON always
            ' carries the looked-up value.
            ue_SetInvoicePaid.vendorNo = GLModule.iBSStr(DBZugriff.GetFIPERS_IDENT_ADRESSE(ue_ELOAPI_SetInvoicePaid.FIRMA, ue_ELOAPI_SetInvoicePaid.KTOA, ue_ELOAPI_SetInvoicePaid.KTO))

            Dim PostData As String

            PostData = Newtonsoft.Json.JsonConvert.SerializeObject(ue_SetInvoicePaid, Newtonsoft.Json.Formatting.Indented)

            CurrentRESTcall = iBSVariable.GLDLLVar.ELO_HTTPrequest & "/api/misc/functions/RF_gallatia_ibs_function_SetInvoicePaid"

            ' With extended logging switched on, the full request body is written to the log book
            ' before it is sent.
            If iBSVariable.GLDLLVar.ELO_ProtokollErweitert = True Then
                VerwalteADLOGBUCH.SchreibeADLOGBUCH("DMSELO", "ELOAPI", "RF_gallatia_ibs_function_SetInvoicePaid", PostData)
            End If

            GLHttpWebRequest = DirectCast(WebRequest.Create(CurrentRESTcall), System.Net.HttpWebRequest)
            ' The timeout is only applied when positive; zero or a negative setting keeps the
            ' HttpWebRequest default of 100 seconds.
            If iBSVariable.GLDLLVar.ELO_RESTtimeout > 0 Then
                GLHttpWebRequest.Timeout = iBSVariable.GLDLLVar.ELO_RESTtimeout
            End If
            ' The ticket travels as a raw Cookie header named ticket rather than through a
            ' CookieContainer.
            GLHttpWebRequest.Headers.Add("Cookie", "ticket=" & ELOTicket)
            GLHttpWebRequest.Method = "POST"
            GLHttpWebRequest.ContentType = "application/json"
            ' Disposing the writer closes the request stream, which completes the body;
            ' GetResponse must only be called after this block.
            Using GLStreamWriter As New StreamWriter(GLHttpWebRequest.GetRequestStream())
                GLStreamWriter.Write(PostData)
            End Using

            ' HttpWebRequest throws a WebException for error status codes, so a server-side
            ' rejection lands in the Catch and yields False.
            GLHttpWebResponse = DirectCast(GLHttpWebRequest.GetResponse(), System.Net.HttpWebResponse)
            GLStreamReader = New StreamReader(GLHttpWebResponse.GetResponseStream())

            Dim ResponseData As String

            ' The response text is read but not evaluated, so success here means only that the
            ' HTTP call returned a non-error status.
            ResponseData = GLStreamReader.ReadToEnd()

            ' Setting the field to Nothing after closing keeps the Finally block from closing the
            ' response a second time.
            GLHttpWebResponse.Close()
            GLHttpWebResponse = Nothing

            ELOAPI_LOGOUT(ELOTicket)

            ELOAPI_SetInvoicePaid = True


        Catch exp As Exception
            ' The exception is handed to Fehlermeldung together with the current stack trace; no
            ' message is returned to the caller beyond False.
            Dim MeinFehler As New Fehlermeldung(New StackTrace, exp)

            ' Logout only runs when login already produced a ticket, so a failure inside
            ' ELOAPI_LOGIN itself does not trigger a logout.
            If ELOTicket <> "" Then
                ELOAPI_LOGOUT(ELOTicket)
            End If

            ELOAPI_SetInvoicePaid = False
        Finally
            ' Closes a response that is still open when an exception occurred between GetResponse
            ' and the explicit Close.
            If GLHttpWebResponse IsNot Nothing Then
                GLHttpWebResponse.Close()
                GLHttpWebResponse = Nothing
            End If
        End Try

    End Function

    ''' <summary>
    ''' Sends a cancellation, described by ue_SetStorno, to RF_gallatia_ibs_function_SetStorno. It
    ''' follows the same login, POST, logout sequence as ELOAPI_SetInvoicePaid, but posts the object
    ''' exactly as passed in, with no database lookup.
    ''' </summary>
    Public Function ELOAPI_SetStorno(ByRef ue_ELOAPITicket As String,
                                     ByVal ue_SetStorno As jsonELOAPI_SetStorno) As Boolean
        Dim GLHttpWebRequest As System.Net.HttpWebRequest = Nothing
        Dim GLHttpWebResponse As System.Net.HttpWebResponse = Nothing
        Dim GLStreamReader As StreamReader = Nothing

        Dim CurrentRESTcall As String = ""
        Dim RestInfo_guid As String = ""
        Dim RestInfo_nodeId As String = ""

        Dim ELOTicket As String = ""

        Try
            ' A blank ticket aborts before any request is built and returns False.
            ELOTicket = ELOAPI_LOGIN(True)

            If ELOTicket.Trim = "" Then
                ELOAPI_SetStorno = False
                Exit Function
            End If

            Dim PostData As String

            PostData = Newtonsoft.Json.JsonConvert.SerializeObject(ue_SetStorno, Newtonsoft.Json.Formatting.Indented)

            CurrentRESTcall = iBSVariable.GLDLLVar.ELO_HTTPrequest & "/api/misc/functions/RF_gallatia_ibs_function_SetStorno"

            If iBSVariable.GLDLLVar.ELO_ProtokollErweitert = True Then
                VerwalteADLOGBUCH.SchreibeADLOGBUCH("DMSELO", "ELOAPI", "RF_gallatia_ibs_function_SetStorno", PostData)
            End If

            GLHttpWebRequest = DirectCast(WebRequest.Create(CurrentRESTcall), System.Net.HttpWebRequest)
            If iBSVariable.GLDLLVar.ELO_RESTtimeout > 0 Then
                GLHttpWebRequest.Timeout = iBSVariable.GLDLLVar.ELO_RESTtimeout
            End If
            GLHttpWebRequest.Headers.Add("Cookie", "ticket=" & ELOTicket)
            GLHttpWebRequest.Method = "POST"
            GLHttpWebRequest.ContentType = "application/json"
            Using GLStreamWriter As New StreamWriter(GLHttpWebRequest.GetRequestStream())
                GLStreamWriter.Write(PostData)
            End Using

            ' Error status codes raise a WebException here and end in the Catch with a False
            ' result.
            GLHttpWebResponse = DirectCast(GLHttpWebRequest.GetResponse(), System.Net.HttpWebResponse)
            GLStreamReader = New StreamReader(GLHttpWebResponse.GetResponseStream())

            Dim ResponseData As String

            ResponseData = GLStreamReader.ReadToEnd()

            GLHttpWebResponse.Close()
            GLHttpWebResponse = Nothing

            ' The ticket is released on the success path; the Catch releases it on failure.
            ELOAPI_LOGOUT(ELOTicket)

            ELOAPI_SetStorno = True


        Catch exp As Exception
            Dim MeinFehler As New Fehlermeldung(New StackTrace, exp)

            If ELOTicket <> "" Then
                ELOAPI_LOGOUT(ELOTicket)
            End If

            ELOAPI_SetStorno = False
        Finally
            If GLHttpWebResponse IsNot Nothing Then
                GLHttpWebResponse.Close()
                GLHttpWebResponse = Nothing
            End If
        End Try

    End Function


    ''' <summary>
    ''' Mirrors one booked invoice onto its ELO document. The posting is identified by company,
    ''' journal number, document circle, user number and sequence number. It returns True without
    ''' any server call when the posting carries no DMS link in TEXT2. It returns False when the
    ''' posting is missing, login fails or any request throws.
    ''' </summary>
    Public Function ELOAPI_Update_IBS_INVOICE(ByVal ue_FIRMA As Integer,
                                              ByVal ue_JOURNAL_NR As Integer,
                                              ByVal ue_BELKR As Integer,
                                              ByVal ue_USER_NR As Integer,
                                              ByVal ue_LFD_NR_USER As Integer) As Boolean
        Dim FibuchConnection As Odbc.OdbcConnection = Nothing
        Dim FibuchCommand As Odbc.OdbcCommand = Nothing
        Dim FibuchAdapter As Odbc.OdbcDataAdapter = Nothing
        Dim FibuchTable As New DataTable

        Dim GLHttpWebRequest As System.Net.HttpWebRequest = Nothing
        Dim GLHttpWebResponse As System.Net.HttpWebResponse = Nothing
        Dim GLStreamReader As StreamReader = Nothing

        Dim CurrentRESTcall As String = ""
        Dim RestInfo_guid As String = ""
        Dim RestInfo_nodeId As String = ""
        Dim ELOTicket As String = ""

        Try

            ' The connection is never opened explicitly; OdbcDataAdapter.Fill opens a closed
            ' connection itself and closes it again afterwards.
            FibuchConnection = New Odbc.OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)

            FibuchCommand = New Odbc.OdbcCommand
            FibuchCommand.Connection = FibuchConnection

            FibuchCommand.CommandText = ""

            ' Selects every FIBUCH column plus trimmed descriptions from the joined tables. LEFT
            ' JOINs keep a posting row even when a lookup finds nothing, and the missing columns
            ' then come back as DBNull.
            FibuchCommand.CommandText &= "SELECT FIBUCH.*, "

            FibuchCommand.CommandText &= "RTRIM(GLFIRMA.BEZ1) AS GLFIRMA_BEZ1, "

            FibuchCommand.CommandText &= "RTRIM(GLADRES.NAME1) AS GLADRES_NAME1, "
            FibuchCommand.CommandText &= "RTRIM(GLADRES.STR) AS GLADRES_STR, "
            FibuchCommand.CommandText &= "RTRIM(GLADRES.PLZ_STR) AS GLADRES_PLZ_STR, "
            FibuchCommand.CommandText &= "RTRIM(GLADRES.ORT) AS GLADRES_ORT, "

            FibuchCommand.CommandText &= "RTRIM(FISACH.BEZ) AS FISACH_BEZ, "
            FibuchCommand.CommandText &= "RTRIM(FISACH.KTOA) AS FISACH_KTOA, "
            FibuchCommand.CommandText &= "RTRIM(FISACH.KZ_KORE) AS FISACH_KZ_KORE, "

            FibuchCommand.CommandText &= "RTRIM(BBKSTK.TEXT3) AS BBKSTK_TEXT3, "

            FibuchCommand.CommandText &= "GLSL_UST.SATZ AS GLSL_UST_SATZ, "

            FibuchCommand.CommandText &= "RTRIM(GLZB.BEZ) AS GLZB_BEZ "

            FibuchCommand.CommandText &= "FROM FIBUCH "
            FibuchCommand.CommandText &= "LEFT JOIN GLFIRMA ON GLFIRMA.FIRMA = FIBUCH.FIRMA "
            FibuchCommand.CommandText &= "LEFT JOIN FIPERS ON FIPERS.FIRMA = FIBUCH.FIRMA AND FIPERS.KTOA = FIBUCH.SA AND FIPERS.KTO = FIBUCH.KTO "
            FibuchCommand.CommandText &= "LEFT JOIN GLADRES ON GLADRES.IDENT = FIPERS.IDENT_ADRESSE "

            FibuchCommand.CommandText &= "LEFT JOIN FISACH ON FISACH.FIRMA = FIBUCH.FIRMA AND FISACH.KTO = FIBUCH.KTO "

            FibuchCommand.CommandText &= "LEFT JOIN BBKSTK ON BBKSTK.FIRMA = FIBUCH.FIRMA AND BBKSTK.KST = FIBUCH.KOSTENSTELLE "

            ' The tax-rate and payment-terms tables are matched on the company and group from
            ' global settings, not on the posting's own company.
            FibuchCommand.CommandText &= "LEFT JOIN GLSL_UST ON GLSL_UST.FIRMA = ? AND GLSL_UST.SL_UST = FIBUCH.SL_UST AND GLSL_UST.GRP = ? "

            FibuchCommand.CommandText &= "LEFT JOIN GLZB ON GLZB.FIRMA = ? AND GLZB.ZB = FIBUCH.ZB AND GLZB.GRP = ? "


            ' ODBC binds the ? markers by position, not by name. The Parameters.Add calls below
            ' must therefore stay in this order: tax firm and group, terms firm and group, FIRMA,
            ' JOURNAL_NR, BELKR, USER_NR, both sequence numbers, and KZ_SB last.
            FibuchCommand.CommandText &= "WHERE FIBUCH.FIRMA = ?  "
            FibuchCommand.CommandText &= " AND FIBUCH.JOURNAL_NR = ?  "
            FibuchCommand.CommandText &= " AND FIBUCH.BELKR = ?  "
            FibuchCommand.CommandText &= " AND FIBUCH.USER_NR = ?  "
            ' Matches the posting with the given sequence number as well as every row whose
            ' LFD_NR_USER_PR points to it, so one call gathers the invoice together with its split
            ' lines.
            FibuchCommand.CommandText &= " AND (FIBUCH.LFD_NR_USER = ? OR FIBUCH.LFD_NR_USER_PR = ?)  "
            FibuchCommand.CommandText &= " AND FIBUCH.KZ_GBU IN (0, 1)  "

            FibuchCommand.CommandText &= " AND FIBUCH.KZ_SB = ? "


            ' Sorting by LFD_NR_USER decides which row becomes row 0; the code treats that
            ' lowest-numbered row as the invoice header.
            FibuchCommand.CommandText &= "ORDER BY FIBUCH.LFD_NR_USER"

            FibuchCommand.CommandType = CommandType.Text

            FibuchCommand.Parameters.Add("GLSL_UST_FIRMA", Odbc.OdbcType.Int).Value = iBSVariable.GLDLLVar.FIGRP_SL_UST_FIRMA
            FibuchCommand.Parameters.Add("GLSL_UST_GRP", Odbc.OdbcType.Char).Value = iBSVariable.GLDLLVar.FIGRP_SL_UST

            FibuchCommand.Parameters.Add("GLZB_FIRMA", Odbc.OdbcType.Int).Value = iBSVariable.GLDLLVar.FIGRP_ZB_FIRMA
            FibuchCommand.Parameters.Add("GLZB_GRP", Odbc.OdbcType.Char).Value = iBSVariable.GLDLLVar.FIGRP_ZB

            FibuchCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ue_FIRMA
            FibuchCommand.Parameters.Add("JOURNAL_NR", Odbc.OdbcType.Int).Value = ue_JOURNAL_NR
            FibuchCommand.Parameters.Add("BELKR", Odbc.OdbcType.Int).Value = ue_BELKR
            FibuchCommand.Parameters.Add("USER_NR", Odbc.OdbcType.Int).Value = ue_USER_NR
            FibuchCommand.Parameters.Add("LFD_NR_USER", Odbc.OdbcType.Int).Value = ue_LFD_NR_USER
            ' The same sequence number is bound twice because it fills both markers in the OR
            ' condition.
            FibuchCommand.Parameters.Add("LFD_NR_USER_PR", Odbc.OdbcType.Int).Value = ue_LFD_NR_USER

            ' KZ_SB is bound as a boolean false through the helper and must remain the last
            ' parameter added.
            DBZugriff.MacheCmdParameterBool(FibuchCommand, "KZ_SB", False)

            FibuchAdapter = New Odbc.OdbcDataAdapter(FibuchCommand)

            FibuchAdapter.Fill(FibuchTable)

            If FibuchTable.Rows.Count < 1 Then
                ' Shows the key zero-padded: journal 12, circle 3, user 5 and sequence 7 give
                ' "[0012-03-05-0007-]".
                MessageBox.Show("Kann Buchung nicht finden [" & ue_JOURNAL_NR.ToString("0000") & "-" & ue_BELKR.ToString("00") & "-" & ue_USER_NR.ToString("00") & "-" & ue_LFD_NR_USER.ToString("0000") & "-].", "ELOAPI_Update_IBS_INVOICE", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ELOAPI_Update_IBS_INVOICE = False
                Exit Function
            End If

            ' Only postings whose TEXT2 starts with "DMS-" are linked to an ELO object. Any other
            ' posting counts as nothing to do, returns True and never logs in.
            If Not GLModule.iBSStr(FibuchTable.Rows(0)("TEXT2")).StartsWith("DMS-") Then
                ELOAPI_Update_IBS_INVOICE = True
                Exit Function
            End If

            ' Mid is 1-based, so starting at position 5 drops the four characters "DMS-". For
            ' example "DMS-4711  " yields the object id "4711" after TrimEnd.
            RestInfo_nodeId = Mid(GLModule.iBSStr(FibuchTable.Rows(0)("TEXT2")), 5).TrimEnd()

            ' Login happens only after the database checks, so postings that are missing or
            ' unlinked never open an ELO session.
            ELOTicket = ELOAPI_LOGIN(True)

            If ELOTicket.Trim = "" Then
                ELOAPI_Update_IBS_INVOICE = False
                Exit Function
            End If

            Dim PostData As String

            CurrentRESTcall = iBSVariable.GLDLLVar.ELO_HTTPrequest & "/api/misc/functions/RF_gallatia_ibs_function_SetMetada"

            ' The first request carries only indexfields; the map fields for the remaining rows
            ' follow in separate requests against the same object id.
            Dim setMetada As New jsonsetMetada_Update_TELLERIO_INVOICE
            Dim setMetada_Indexfields As New jsonsetMetada_Update_TELLERIO_INVOICE_Indexfield

            setMetada.objId = RestInfo_nodeId
            setMetada.indexfields = setMetada_Indexfields

            ' Fixed-width codes: document type 7 becomes "007" and circle 3 becomes "03".
            setMetada.indexfields.TELLERIO_BELEGART = GLModule.iBSInt(FibuchTable.Rows(0)("BELA")).ToString("000")
            setMetada.indexfields.TELLERIO_BELEGKR = GLModule.iBSInt(FibuchTable.Rows(0)("BELKR")).ToString("00")
            setMetada.indexfields.TELLERIO_BUMO = GLModule.iBSStr(FibuchTable.Rows(0)("BUMO"))
            setMetada.indexfields.TELLERIO_RECHNO = GLModule.iBSStr(FibuchTable.Rows(0)("REF")).TrimEnd()
            ' The invoice and due dates use dd.MM.yyyy, while the maturity date below uses
            ' yyyyMMdd.
            setMetada.indexfields.TELLERIO_RECHDAT = GLModule.iBSDate(FibuchTable.Rows(0)("DAT_BELEG")).ToString("dd.MM.yyyy")
            setMetada.indexfields.TELLERIO_STMO = GLModule.iBSStr(FibuchTable.Rows(0)("BUMO_UST"))

            ' When FAELLIG_TERMIN is empty the maturity property is left unset rather than sent as
            ' an empty string.
            If GLModule.iBSStr(FibuchTable.Rows(0)("FAELLIG_TERMIN")) <> "" Then
                setMetada.indexfields.TELLERIO_MATURITYDATE = GLModule.iBSDate(FibuchTable.Rows(0)("FAELLIG_TERMIN")).ToString("yyyyMMdd")
            End If

            ' "N2" formats with the current culture including group separators; under a German
            ' culture 1234.5 becomes "1.234,50".
            setMetada.indexfields.TELLERIO_MONEYBRUT = GLModule.iBSDbl(FibuchTable.Rows(0)("BETRAG_EU")).ToString("N2")
            setMetada.indexfields.TELLERIO_TAX = GLModule.iBSDbl(FibuchTable.Rows(0)("UST_BETRAG_EU")).ToString("N2")

            ' A KZ_UST of 0 makes net equal to gross. Otherwise the tax is subtracted: gross
            ' 119.00 with tax 19.00 gives net "100.00" before culture formatting.
            If GLModule.iBSInt(FibuchTable.Rows(0)("KZ_UST")) = 0 Then
                setMetada.indexfields.TELLERIO_MONEYNET = GLModule.iBSDbl(FibuchTable.Rows(0)("BETRAG_EU")).ToString("N2")
            Else
                setMetada.indexfields.TELLERIO_MONEYNET = (GLModule.iBSDbl(FibuchTable.Rows(0)("BETRAG_EU")) - GLModule.iBSDbl(FibuchTable.Rows(0)("UST_BETRAG_EU"))).ToString("N2")
            End If

            ' Unlike the maturity date, a missing value date is sent explicitly as an empty
            ' string.
            If GLModule.iBSStr(FibuchTable.Rows(0)("DAT_VALUTA")) <> "" Then
                setMetada.indexfields.TELLERIO_DUEDATE = GLModule.iBSDate(FibuchTable.Rows(0)("DAT_VALUTA")).ToString("dd.MM.yyyy")
            Else
                setMetada.indexfields.TELLERIO_DUEDATE = ""
            End If

            PostData = Newtonsoft.Json.JsonConvert.SerializeObject(setMetada, Newtonsoft.Json.Formatting.Indented)

            If iBSVariable.GLDLLVar.ELO_ProtokollErweitert = True Then
                VerwalteADLOGBUCH.SchreibeADLOGBUCH("DMSELO", "ELOAPI", "RF_gallatia_ibs_function_SetMetada [Update_IBS_INVOICE]", PostData)
            End If

            GLHttpWebRequest = DirectCast(WebRequest.Create(CurrentRESTcall), System.Net.HttpWebRequest)
            If iBSVariable.GLDLLVar.ELO_RESTtimeout > 0 Then
                GLHttpWebRequest.Timeout = iBSVariable.GLDLLVar.ELO_RESTtimeout
            End If
            GLHttpWebRequest.Headers.Add("Cookie", "ticket=" & ELOTicket)
            GLHttpWebRequest.Method = "POST"
            GLHttpWebRequest.ContentType = "application/json"
            Using GLStreamWriter As New StreamWriter(GLHttpWebRequest.GetRequestStream())
                GLStreamWriter.Write(PostData)
            End Using

            ' The response body is not read; a non-error status is enough to continue with the
            ' line rows.
            GLHttpWebResponse = DirectCast(GLHttpWebRequest.GetResponse(), System.Net.HttpWebResponse)

            GLHttpWebResponse.Close()
            GLHttpWebResponse = Nothing

            Dim i As Integer

            ' The loop starts at 1 because row 0 was already sent as the header. With a single
            ' row, no map-field request is made. Each pass builds a fresh object, so index fields
            ' are not sent again.
            For i = 1 To FibuchTable.Rows.Count - 1

                setMetada = New jsonsetMetada_Update_TELLERIO_INVOICE
                setMetada.objId = RestInfo_nodeId

                Dim setMetada_Mapfields As New jsonsetMetada_Update_TELLERIO_INVOICE_Mapfield

                setMetada.mapfields = setMetada_Mapfields

                ' Property names carry the token XYNRYX, which is replaced in the serialized JSON
                ' with the row index. For row 2, BELA_XYNRYX becomes BELA_2 and KZ_KOREXYNRYX
                ' becomes KZ_KORE2.
                setMetada.mapfields.BELA_XYNRYX = GLModule.iBSInt(FibuchTable.Rows(i)("BELA")).ToString("000")

                setMetada.mapfields.SKTO_XYNRYX = GLModule.iBSLng(FibuchTable.Rows(i)("KTO")).ToString

                setMetada.mapfields.SKTODESC_XYNRYX = GLModule.iBSStr(FibuchTable.Rows(i)("FISACH_BEZ"))

                setMetada.mapfields.KONTOART_XYNRYX = GLModule.iBSStr(FibuchTable.Rows(i)("FISACH_KTOA"))
                setMetada.mapfields.KZ_KOREXYNRYX = GLModule.iBSStr(FibuchTable.Rows(i)("FISACH_KZ_KORE"))

                ' Cost unit and cost centre, the latter with its description, are only filled when
                ' their number is above zero.
                If GLModule.iBSLng(FibuchTable.Rows(i)("KSTR")) > 0 Then
                    setMetada.mapfields.COSTUNIT_XYNRYX = GLModule.iBSLng(FibuchTable.Rows(i)("KSTR")).ToString
                End If

                If GLModule.iBSLng(FibuchTable.Rows(i)("KOSTENSTELLE")) > 0 Then
                    setMetada.mapfields.KST_XYNRYX = GLModule.iBSLng(FibuchTable.Rows(i)("KOSTENSTELLE")).ToString
                    setMetada.mapfields.KSTDESC_XYNRYX = GLModule.iBSStr(FibuchTable.Rows(i)("BBKSTK_TEXT3"))
                End If

                setMetada.mapfields.BETRAG_XYNRYX = GLModule.iBSDbl(FibuchTable.Rows(i)("BETRAG_EU")).ToString("N2")

                ' Quantity and unit are sent only when the quantity is non-zero.
                If GLModule.iBSDbl(FibuchTable.Rows(i)("MENGE")) <> 0 Then
                    setMetada.mapfields.MENGE_XYNRYX = GLModule.iBSDbl(FibuchTable.Rows(i)("MENGE")).ToString("N2")
                    setMetada.mapfields.EINHEIT_XYNRYX = GLModule.iBSStr(FibuchTable.Rows(i)("ME")).TrimEnd()
                End If

                setMetada.mapfields.STSCH_XYNRYX = GLModule.iBSInt(FibuchTable.Rows(i)("SL_UST")).ToString
                setMetada.mapfields.TELLERIO_TAXPERCENT_XYNRYX = GLModule.iBSInt(FibuchTable.Rows(i)("GLSL_UST_SATZ")).ToString

                setMetada.mapfields.TEXT_XYNRYX = GLModule.iBSStr(FibuchTable.Rows(i)("TEXT")).TrimEnd()

                PostData = Newtonsoft.Json.JsonConvert.SerializeObject(setMetada, Newtonsoft.Json.Formatting.Indented)
                ' The replacement runs over the whole JSON text after serialization, since the row
                ' number cannot be part of a fixed property name.
                PostData = PostData.Replace("XYNRYX", i.ToString)
                If iBSVariable.GLDLLVar.ELO_ProtokollErweitert = True Then
                    VerwalteADLOGBUCH.SchreibeADLOGBUCH("DMSELO", "ELOAPI", "RF_gallatia_ibs_function_SetMetada [Update_IBS_INVOICE]", PostData)
                End If

                GLHttpWebRequest = DirectCast(WebRequest.Create(CurrentRESTcall), System.Net.HttpWebRequest)
                If iBSVariable.GLDLLVar.ELO_RESTtimeout > 0 Then
                    GLHttpWebRequest.Timeout = iBSVariable.GLDLLVar.ELO_RESTtimeout
                End If
                GLHttpWebRequest.Headers.Add("Cookie", "ticket=" & ELOTicket)
                GLHttpWebRequest.Method = "POST"
                GLHttpWebRequest.ContentType = "application/json"
                Using GLStreamWriter As New StreamWriter(GLHttpWebRequest.GetRequestStream())
                    GLStreamWriter.Write(PostData)
                End Using

                GLHttpWebResponse = DirectCast(GLHttpWebRequest.GetResponse(), System.Net.HttpWebResponse)

                GLHttpWebResponse.Close()
                GLHttpWebResponse = Nothing
            Next

            ' The logout comes after the last row. If a later row throws, the earlier requests
            ' have already been applied on the server, even though the function returns False.
            ELOAPI_LOGOUT(ELOTicket)

            ELOAPI_Update_IBS_INVOICE = True


        Catch exp As Exception
            Dim MeinFehler As New Fehlermeldung(New StackTrace, exp)

            If ELOTicket <> "" Then
                ELOAPI_LOGOUT(ELOTicket)
            End If

            ELOAPI_Update_IBS_INVOICE = False
        Finally
            ' The Finally block disposes the table, adapter, connection and command on every path,
            ' including the early Exit Function returns.
            FibuchTable.Dispose()

            If FibuchAdapter IsNot Nothing Then
                FibuchAdapter.Dispose()
            End If

            If FibuchConnection IsNot Nothing Then
                ' Close is only called on a connection that is not already closed before it is
                ' disposed.
                If FibuchConnection.State <> ConnectionState.Closed Then
                    FibuchConnection.Close()
                End If

                FibuchConnection.Dispose()
            End If

            If FibuchCommand IsNot Nothing Then
                FibuchCommand.Dispose()
            End If

            If GLHttpWebResponse IsNot Nothing Then
                GLHttpWebResponse.Close()
                GLHttpWebResponse = Nothing
            End If
        End Try

    End Function
End Module
