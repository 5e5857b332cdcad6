' Copies posting data from an invoice-booking table into a document-archive entry, so that the
' entry's keywords and description match the booking. The function checks the customer code and
' sorts the rows by ID_LFDNR. It then takes the archive object id from the first row and follows
' one of two routes. The REST route logs in with a ticket cookie, reads and PATCHes the
' keywording, posts a map-field update, then reads and PATCHes the file info. The index-server
' route checks out the Sord, sets keys 15 and 35 and the description, and checks it back in.
Imports telleRioWindowsControls2
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTabControl
Imports Microsoft
Imports System.IO
Imports System.Linq
Imports System.Data.Odbc
Imports System.Security.Permissions
Imports EloixClient
Imports EloixClient.IndexServer
Imports System.Web.Services.Protocols
Imports Newtonsoft.Json
Imports GL.iBSVariable

Partial Module DMSELO

    ''' <summary>
    ''' Returns True when there is nothing to do or every step ran. Returns False when the REST
    ''' login fails, when the REST route finds another mask id, or when any exception is caught. All
    ''' rows of ue_dtFIRECHBU are read through its DefaultView, so the sort set below decides which
    ''' row counts as the first one.
    ''' </summary>
    Public Function ELOTortatix_EinRng_FIRECHBU2FIBUCH(ue_dtFIRECHBU As DataTable) As Boolean
        Dim cnSQL As OdbcConnection = Nothing
        Dim cmdSQL As OdbcCommand = Nothing
        Dim myIXConnFactory As IXConnFactory = Nothing
        Dim myIXConnection As IXConnection = Nothing
        Dim strElektrArchivID As String


        Dim strPostUrl As String = ""
        Dim objRequest As System.Net.HttpWebRequest = Nothing
        Dim objResponse As System.Net.HttpWebResponse = Nothing
        Dim objReader As System.IO.StreamReader = Nothing
        Dim strJsonResponseFromRequest As String = ""
        Dim strTicket As String = ""

        Dim strHaupt_ID_Ident As String = ""
        Dim CopyBuKoListe As String = ""
        Dim strKostenst As String = ""
        Dim strResaKconten As String = ""

        Try
            ' Only the TORTATIX customer uses this export; for every other customer the call counts
            ' as a success and nothing is touched.
            If GLDLLVar.KundenKuerzel <> "TORTATIX" Then Return True

            ' An empty table is treated as success, so no archive call or database insert happens.
            If ue_dtFIRECHBU.Rows.Count <= 0 Then Return True
            ' Sorting by ID_LFDNR ascending puts the row with the lowest ID_LFDNR at view position
            ' 0. That row drives IDENT_ARCHIV, FIRMA and the single-value cases below.
            ue_dtFIRECHBU.DefaultView.Sort = "ID_LFDNR ASC"
            strElektrArchivID = iBSStr(ue_dtFIRECHBU.DefaultView(0)("IDENT_ARCHIV"))


            ' Only archive ids that carry the "DMS-" prefix are handled; any other id returns
            ' success without changes.
            If Not strElektrArchivID.StartsWith("DMS-") Then Return True
            ' Mid from position 5 drops the four-character prefix and TrimEnd removes trailing
            ' blanks. For example, "DMS-12345  " becomes "12345", which is then used in every URL
            ' and as OBJECTID.
            strHaupt_ID_Ident = Mid(strElektrArchivID, 5).TrimEnd
            ' Prüfen ob Dokument einem EIngang entspricht
            If GLDLLVar.ELO_NWBC = True AndAlso GLDLLVar.ELO_HTTPrequest <> "" Then
                ' An empty ticket means the login did not succeed. The function returns False
                ' here, and because no ticket was set the Finally block does not log out.
                strTicket = ELOAPI_LOGIN(True)
                If strTicket.Trim = "" Then
                    Return False
                End If

                strPostUrl = GLDLLVar.ELO_HTTPrequest + "/api/files/" + strHaupt_ID_Ident + "/keywording"
                objRequest = DirectCast(System.Net.WebRequest.Create(strPostUrl), System.Net.HttpWebRequest)
                ' Every request in this route authenticates with the same ticket passed as a
                ' cookie.
                objRequest.Headers.Add("Cookie", "ticket=" & strTicket)
                objRequest.Method = "GET"
                objRequest.ContentType = "application/json"
                ' HttpWebRequest.GetResponse throws a WebException for error status codes, so a
                ' missing file or a rejected request ends in the outer Catch and returns False.
                objResponse = DirectCast(objRequest.GetResponse(), System.Net.HttpWebResponse)
                objReader = New System.IO.StreamReader(objResponse.GetResponseStream())
                strJsonResponseFromRequest = objReader.ReadToEnd()

                Dim rootObject As Tortatix_Rechnung_INV = JsonConvert.DeserializeObject(Of Tortatix_Rechnung_INV)(strJsonResponseFromRequest)
                ' In the REST route a document with another mask is a failure (False). The
                ' index-server route below returns True in the same case.
                If rootObject.maskId <> iBSInt(GLDLLVar.ELO_Tortatix_EINRNG_Mask_Id) Then Return False

                cnSQL = New OdbcConnection(GLDLLVar.cnnStrgDBIBS)
                cnSQL.Open()
                cmdSQL = New OdbcCommand
                cmdSQL.Connection = cnSQL
                ' The OBJECTID/REFERENZ row is inserted before any archive field is changed. It is
                ' the only database write in the function.
                cmdSQL.CommandText = "INSERT INTO GLELOFUNKTION (OBJECTID, FUNKTION, USER_ANL, DAT_ANL) VALUES (?, ?, ?, ?)"
                cmdSQL.CommandType = CommandType.Text
                cmdSQL.Parameters.Add("OBJECTID", OdbcType.Numeric).Value = iBSLng(strHaupt_ID_Ident)
                cmdSQL.Parameters.Add("FUNKTION", OdbcType.VarChar).Value = "REFERENZ"
                cmdSQL.Parameters.Add("USER_ANL", OdbcType.VarChar).Value = GLDLLVar.Benutzer
                cmdSQL.Parameters.Add("DAT_ANL", OdbcType.DateTime).Value = ZeitMarke()
                Try
                    cmdSQL.ExecuteNonQuery()
                Catch ex As Exception
                    ' Any exception from the insert is logged as an already existing entry and
                    ' processing continues, so a repeated call for the same object does not stop
                    ' the export.
                    SchreibeADLOGBUCH("ELO-Tortatix", "ELOTortatix_EinRng_FIRECHBU2FIBUCH", "ObjectiD=" & strHaupt_ID_Ident & "-FUNKTION=REFERENZ: bereits vorhanden", "")
                End Try

                ' A cost centre on the first row wins alone, giving a value such as "4711| "
                ' followed by the TEXT3 text of that cost centre. Otherwise the list is built from
                ' the remaining rows.
                If iBSLng(ue_dtFIRECHBU.DefaultView(0)("KOSTENSTELLE")) > 0 Then
                    rootObject.fields.BUKOLIST = iBSLng(ue_dtFIRECHBU.DefaultView(0)("KOSTENSTELLE")).ToString + "|"
                    Dim rowBBKSTK As DataRow = GetBBKSTK_1ROW(iBSInt(ue_dtFIRECHBU.DefaultView(0)("FIRMA")), iBSLng(ue_dtFIRECHBU.DefaultView(0)("KOSTENSTELLE")))
                    If rowBBKSTK IsNot Nothing Then
                        rootObject.fields.BUKOLIST += " " + iBSStr(rowBBKSTK("TEXT3")).TrimEnd
                    End If
                Else
                    rootObject.fields.BUKOLIST = ""
                    ' The loop starts at view position 1, so the first row never contributes here.
                    ' Entries are joined with Chr(182): rows 1 and 2 with cost centres 100 and 200
                    ' give "100| A" + Chr(182) + "200| B", where A and B are their TEXT3 texts.
                    For i As Integer = 1 To ue_dtFIRECHBU.DefaultView.Count - 1
                        If i > 1 Then
                            rootObject.fields.BUKOLIST += Chr(182)
                        End If
                        rootObject.fields.BUKOLIST += iBSLng(ue_dtFIRECHBU.DefaultView(i)("KOSTENSTELLE")).ToString + "|"
                        Dim rowBBKSTK As DataRow = GetBBKSTK_1ROW(iBSInt(ue_dtFIRECHBU.DefaultView(i)("FIRMA")), iBSLng(ue_dtFIRECHBU.DefaultView(i)("KOSTENSTELLE")))
                        If rowBBKSTK IsNot Nothing Then
                            rootObject.fields.BUKOLIST += " " + iBSStr(rowBBKSTK("TEXT3")).TrimEnd
                        End If
                    Next i
                End If

                ' A single counter-account entry is used only when the first row's KTOA_GKTO is
                ' "S" and its GKTO is positive. The loop below does not filter on KTOA_GKTO.
                If iBSStr(ue_dtFIRECHBU.DefaultView(0)("KTOA_GKTO")).TrimEnd = "S" AndAlso iBSLng(ue_dtFIRECHBU.DefaultView(0)("GKTO")) > 0 Then
                    rootObject.fields.RESACHKONTEN = iBSLng(ue_dtFIRECHBU.DefaultView(0)("GKTO")).ToString + "|"
                    Dim rowFISACH As DataRow = GetFISACH_1ROW(iBSInt(ue_dtFIRECHBU.DefaultView(0)("FIRMA")), iBSLng(ue_dtFIRECHBU.DefaultView(0)("GKTO")))
                    If rowFISACH IsNot Nothing Then
                        rootObject.fields.RESACHKONTEN += " " + iBSStr(rowFISACH("BEZ")).TrimEnd
                    End If
                Else
                    rootObject.fields.RESACHKONTEN = ""
                    For i As Integer = 1 To ue_dtFIRECHBU.DefaultView.Count - 1
                        If i > 1 Then
                            rootObject.fields.RESACHKONTEN += Chr(182)
                        End If
                        rootObject.fields.RESACHKONTEN += iBSLng(ue_dtFIRECHBU.DefaultView(i)("GKTO")).ToString + "|"
                        Dim rowFISACH As DataRow = GetFISACH_1ROW(iBSInt(ue_dtFIRECHBU.DefaultView(i)("FIRMA")), iBSLng(ue_dtFIRECHBU.DefaultView(i)("GKTO")))
                        If rowFISACH IsNot Nothing Then
                            rootObject.fields.RESACHKONTEN += " " + iBSStr(rowFISACH("BEZ")).TrimEnd
                        End If
                    Next i
                End If

                ' This PATCH reuses strPostUrl, which still holds the keywording address. The
                ' response itself is not read.
                objRequest = DirectCast(System.Net.WebRequest.Create(strPostUrl), System.Net.HttpWebRequest)
                objRequest.Headers.Add("Cookie", "ticket=" & strTicket)
                objRequest.Method = "PATCH"
                objRequest.ContentType = "application/json"

                ' The whole deserialized object is sent back, so keyword fields not touched above
                ' are written with the values just read.
                Dim newStrJsonResponseFromRequest As String = JsonConvert.SerializeObject(rootObject, Formatting.Indented)
                Dim strByte As Byte() = System.Text.Encoding.UTF8.GetBytes(newStrJsonResponseFromRequest)
                Dim streamOut As Stream = objRequest.GetRequestStream
                streamOut.Write(strByte, 0, strByte.Length)
                streamOut.Close()
                objResponse = DirectCast(objRequest.GetResponse(), System.Net.HttpWebResponse)

                ' After the keywording PATCH the archive function RF_UpdateMapfields is called.
                ' Its body is the bare object id text, not a JSON document.
                strPostUrl = GLDLLVar.ELO_HTTPrequest + "/api/misc/functions/RF_UpdateMapfields"
                objRequest = DirectCast(System.Net.WebRequest.Create(strPostUrl), System.Net.HttpWebRequest)
                objRequest.Headers.Add("Cookie", "ticket=" & strTicket)
                objRequest.Method = "POST"
                objRequest.ContentType = "application/json"
                Using streamWriter As Object = New StreamWriter(objRequest.GetRequestStream)
                    streamWriter.Write(strHaupt_ID_Ident)
                End Using
                objResponse = DirectCast(objRequest.GetResponse(), System.Net.HttpWebResponse)


                ' The file info is read separately because the description string built below goes
                ' into the desc of this object, not into the keywording.
                strPostUrl = GLDLLVar.ELO_HTTPrequest + "/api/files/" + strHaupt_ID_Ident + "/info"

                objRequest = DirectCast(System.Net.WebRequest.Create(strPostUrl), System.Net.HttpWebRequest)
                objRequest.Headers.Add("Cookie", "ticket=" & strTicket)
                objRequest.Method = "GET"
                objRequest.ContentType = "application/json"
                objResponse = DirectCast(objRequest.GetResponse(), System.Net.HttpWebResponse)
                objReader = New System.IO.StreamReader(objResponse.GetResponseStream())
                strJsonResponseFromRequest = objReader.ReadToEnd()

                Dim rootObjectInfo As Tortatix_info = JsonConvert.DeserializeObject(Of Tortatix_info)(strJsonResponseFromRequest)
                ' Rows are joined with "|". A row is written when it has ID_LFDNR 0 or KTOA_GKTO
                ' "S", and when its GKTO is positive. Its fields follow in a fixed order separated
                ' by ";": cost centre [TEXT3], GKTO [BEZ], amount, 19, BELA value, SL_UST,
                ' quantity, unit and block flag.
                For i As Integer = 0 To ue_dtFIRECHBU.DefaultView.Count - 1
                    ' The separator is added before the skip tests. Once the string is non-empty,
                    ' a row that is skipped afterwards still contributes a "|".
                    If strResaKconten <> "" Then strResaKconten += "|"
                    If iBSInt(ue_dtFIRECHBU.DefaultView(i)("ID_LFDNR")) <> 0 AndAlso iBSStr(ue_dtFIRECHBU.DefaultView(i)("KTOA_GKTO")).TrimEnd <> "S" Then Continue For
                    If iBSLng(ue_dtFIRECHBU.DefaultView(i)("GKTO")) <= 0 Then Continue For
                    strResaKconten += iBSLng(ue_dtFIRECHBU.DefaultView(i)("KOSTENSTELLE")).ToString
                    Dim rowBBKSTK As DataRow = GetBBKSTK_1ROW(iBSInt(ue_dtFIRECHBU.DefaultView(i)("FIRMA")), iBSLng(ue_dtFIRECHBU.DefaultView(i)("KOSTENSTELLE")))
                    If rowBBKSTK IsNot Nothing Then
                        strResaKconten += " " + iBSStr(rowBBKSTK("TEXT3")).TrimEnd
                    End If
                    strResaKconten += ";"
                    strResaKconten += iBSLng(ue_dtFIRECHBU.DefaultView(i)("GKTO")).ToString
                    Dim rowFISACH As DataRow = GetFISACH_1ROW(iBSInt(ue_dtFIRECHBU.DefaultView(i)("FIRMA")), iBSLng(ue_dtFIRECHBU.DefaultView(i)("GKTO")))
                    If rowFISACH IsNot Nothing Then
                        strResaKconten += " " + iBSStr(rowFISACH("BEZ")).TrimEnd
                    End If
                    strResaKconten += ";"

                    Dim dblOBetrag As Double = iBSDbl(ue_dtFIRECHBU.DefaultView(i)("BETRAG_EU"))
                    ' For rows with ID_LFDNR 0 the UST_BETRAG_EU amount is subtracted from
                    ' BETRAG_EU before formatting. For example, 119.00 minus 19.00 gives 100.00.
                    If iBSInt(ue_dtFIRECHBU.DefaultView(i)("ID_LFDNR")) = 0 Then
                        dblOBetrag -= iBSDbl(ue_dtFIRECHBU.DefaultView(i)("UST_BETRAG_EU"))
                    End If
                    ' With a culture that groups digits with "." and marks decimals with ",", N2
                    ' gives "1.234,50". Removing "." and turning "," into "." yields "1234.50".
                    strResaKconten += dblOBetrag.ToString("N2").Replace(".", "").Replace(",", ".")
                    strResaKconten += ";"
                    strResaKconten += "19;"
                    ' For the ID_LFDNR 0 row with KTOA other than "S", the BELA_GEGEN value is
                    ' looked up in GLBELA and written with a leading blank. If that lookup finds
                    ' nothing, the field stays empty. All other rows write their own BELA.
                    If iBSInt(ue_dtFIRECHBU.DefaultView(i)("ID_LFDNR")) = 0 AndAlso iBSStr(ue_dtFIRECHBU.DefaultView(i)("KTOA")).TrimEnd <> "S" Then
                        Dim rowGLBELA As DataRow = GetGLBELA_1ROW(iBSInt(ue_dtFIRECHBU.DefaultView(i)("FIRMA")), iBSInt(ue_dtFIRECHBU.DefaultView(i)("BELA")))
                        If rowGLBELA IsNot Nothing Then
                            strResaKconten += " " + iBSInt(rowGLBELA("BELA_GEGEN")).ToString
                        End If
                    Else
                        strResaKconten += iBSInt(ue_dtFIRECHBU.DefaultView(i)("BELA")).ToString
                    End If
                    strResaKconten += ";"
                    strResaKconten += iBSInt(ue_dtFIRECHBU.DefaultView(i)("SL_UST")).ToString
                    strResaKconten += ";"
                    ' A zero quantity writes "none;none;" for both quantity and unit. A quantity
                    ' with a blank unit writes the number followed by "none;".
                    If iBSDbl(ue_dtFIRECHBU.DefaultView(i)("MENGE")) <> 0 Then
                        strResaKconten += iBSDbl(ue_dtFIRECHBU.DefaultView(i)("MENGE")).ToString("N2").Replace(".", "").Replace(",", ".")
                        strResaKconten += ";"
                        If iBSStr(ue_dtFIRECHBU.DefaultView(i)("ME")).Trim <> "" Then
                            strResaKconten += iBSStr(ue_dtFIRECHBU.DefaultView(i)("ME")).TrimEnd
                            strResaKconten += ";"
                        Else
                            strResaKconten += "none;"
                        End If
                    Else
                        strResaKconten += "none;none;"
                    End If
                    ' A blank or "N" block flag is written as "none"; any other value is written
                    ' trimmed at the end.
                    If iBSStr(ue_dtFIRECHBU.DefaultView(i)("KZ_SPERRE")).Trim <> "" AndAlso iBSStr(ue_dtFIRECHBU.DefaultView(i)("KZ_SPERRE")).Trim <> "N" Then
                        strResaKconten += iBSStr(ue_dtFIRECHBU.DefaultView(i)("KZ_SPERRE")).TrimEnd
                    Else
                        strResaKconten += "none"
                    End If

                Next i
                ' If no row qualified, the string stays empty and the info object keeps the desc
                ' it had.
                If strResaKconten <> "" Then
                    rootObjectInfo.desc = strResaKconten
                End If
                ' strPostUrl still holds the /info address, so the changed info object is PATCHed
                ' back to the resource it was read from.
                objRequest = DirectCast(System.Net.WebRequest.Create(strPostUrl), System.Net.HttpWebRequest)
                objRequest.Headers.Add("Cookie", "ticket=" & strTicket)
                objRequest.Method = "PATCH"
                objRequest.ContentType = "application/json"

                newStrJsonResponseFromRequest = JsonConvert.SerializeObject(rootObjectInfo, Formatting.Indented)
                strByte = System.Text.Encoding.UTF8.GetBytes(newStrJsonResponseFromRequest)
                streamOut = objRequest.GetRequestStream
                streamOut.Write(strByte, 0, strByte.Length)
                streamOut.Close()
                objResponse = DirectCast(objRequest.GetResponse(), System.Net.HttpWebResponse)
            Else
                ' With neither REST settings nor an index-server URL configured, the function
                ' returns success and does nothing.
                If GLDLLVar.ELO_IndexserverURL = "" Then Return True
                ' Verbindung zum Server aufbauen
                myIXConnFactory = New IXConnFactory(GLDLLVar.ELO_IndexserverURL, "ELO-Tortatix", "1.0")
                myIXConnection = myIXConnFactory.Create(GLDLLVar.ELO_Benutzer, GLDLLVar.ELO_Passwort, "REUTERix", GLDLLVar.ELO_RunAs)

                ' Dokumentdaten auslesen
                Dim sordEditInfo As EditInfo = CType(myIXConnection.Ix, IXServicePortIFAuth).checkoutSord(strHaupt_ID_Ident, EditInfoC.mbSord, LockC.NO)
                Dim sordZ As Sord = sordEditInfo.sord

                ' A document with another mask is skipped as a success in this route.
                If sordZ.mask <> CDbl(GLDLLVar.ELO_Tortatix_EINRNG_Mask_Id) Then Return True

                cnSQL = New OdbcConnection(GLDLLVar.cnnStrgDBIBS)
                cnSQL.Open()
                cmdSQL = New OdbcCommand
                cmdSQL.Connection = cnSQL
                cmdSQL.CommandText = "INSERT INTO GLELOFUNKTION (OBJECTID, FUNKTION, USER_ANL, DAT_ANL) VALUES (?, ?, ?, ?)"
                cmdSQL.CommandType = CommandType.Text
                cmdSQL.Parameters.Add("OBJECTID", OdbcType.Numeric).Value = iBSLng(strHaupt_ID_Ident)
                cmdSQL.Parameters.Add("FUNKTION", OdbcType.VarChar).Value = "REFERENZ"
                cmdSQL.Parameters.Add("USER_ANL", OdbcType.VarChar).Value = GLDLLVar.Benutzer
                cmdSQL.Parameters.Add("DAT_ANL", OdbcType.DateTime).Value = ZeitMarke()
                Try
                    cmdSQL.ExecuteNonQuery()
                Catch ex As Exception
                    SchreibeADLOGBUCH("ELO-Tortatix", "ELOTortatix_EinRng_FIRECHBU2FIBUCH", "ObjectiD=" & strHaupt_ID_Ident & "-FUNKTION=REFERENZ: bereits vorhanden", "")
                End Try

                ' Key 15 takes the first row's cost centre alone when it is positive. Otherwise it
                ' takes the distinct positive cost centres from view position 1 onwards.
                If iBSLng(ue_dtFIRECHBU.DefaultView(0)("KOSTENSTELLE")) > 0 Then
                    strKostenst = iBSLng(ue_dtFIRECHBU.DefaultView(0)("KOSTENSTELLE")).ToString
                    sordZ.objKeys(15).data = {strKostenst}
                Else
                    CopyBuKoListe = ""
                    For i As Integer = 1 To ue_dtFIRECHBU.DefaultView.Count - 1
                        If iBSLng(ue_dtFIRECHBU.DefaultView(i)("KOSTENSTELLE")) <= 0 Then Continue For

                        ' Each value is stored with a trailing "¿", and InStr on "value¿" keeps a
                        ' cost centre from being added twice.
                        If InStr(CopyBuKoListe, iBSStr(ue_dtFIRECHBU.DefaultView(i)("KOSTENSTELLE")) + "¿") = 0 Then
                            CopyBuKoListe += iBSStr(ue_dtFIRECHBU.DefaultView(i)("KOSTENSTELLE")) + "¿"
                        End If
                    Next i

                    ' The trailing separator is removed before Split. An empty list still gives
                    ' one empty element, so key 15 then receives a single empty value.
                    If CopyBuKoListe.EndsWith("¿") Then
                        CopyBuKoListe = Mid(CopyBuKoListe, 1, CopyBuKoListe.Length - 1)
                    End If
                    Dim teilen() As String = CopyBuKoListe.Split("¿")
                    If teilen.Length = 1 Then
                        strKostenst = teilen(0)
                        sordZ.objKeys(15).data = {strKostenst}
                    ElseIf teilen.Length > 1 Then
                        ' ReDim sizes the key's data array to the number of distinct values before
                        ' they are copied in, one per slot.
                        ReDim sordZ.objKeys(15).data(teilen.Length - 1)
                        For i As Integer = 0 To teilen.Length - 1
                            sordZ.objKeys(15).data(i) = teilen(i)
                        Next i
                    End If
                End If

                ' Key 35 follows the same pattern with GKTO. In the loop, only rows whose
                ' KTOA_GKTO is "S" and whose GKTO is positive are collected.
                If iBSStr(ue_dtFIRECHBU.DefaultView(0)("KTOA_GKTO")).TrimEnd = "S" AndAlso iBSLng(ue_dtFIRECHBU.DefaultView(0)("GKTO")) > 0 Then
                    strKostenst = iBSLng(ue_dtFIRECHBU.DefaultView(0)("GKTO")).ToString
                    sordZ.objKeys(35).data = {strKostenst}
                Else
                    CopyBuKoListe = ""
                    For i As Integer = 1 To ue_dtFIRECHBU.DefaultView.Count - 1
                        If iBSStr(ue_dtFIRECHBU.DefaultView(i)("KTOA_GKTO")).TrimEnd <> "S" Then Continue For
                        If iBSLng(ue_dtFIRECHBU.DefaultView(i)("GKTO")) <= 0 Then Continue For

                        If InStr(CopyBuKoListe, iBSStr(ue_dtFIRECHBU.DefaultView(i)("GKTO")) + "¿") = 0 Then
                            CopyBuKoListe += iBSStr(ue_dtFIRECHBU.DefaultView(i)("GKTO")) + "¿"
                        End If
                    Next i

                    If CopyBuKoListe.EndsWith("¿") Then
                        CopyBuKoListe = Mid(CopyBuKoListe, 1, CopyBuKoListe.Length - 1)
                    End If
                    Dim teilen() As String = CopyBuKoListe.Split("¿")
                    If teilen.Length = 1 Then
                        strKostenst = teilen(0)
                        sordZ.objKeys(35).data = {strKostenst}
                    ElseIf teilen.Length > 1 Then
                        ReDim sordZ.objKeys(35).data(teilen.Length - 1)
                        For i As Integer = 0 To teilen.Length - 1
                            sordZ.objKeys(35).data(i) = teilen(i)
                        Next i
                    End If
                End If
                ' Builds the same "|"-joined, ";"-separated description as the REST route, using
                ' the same row filter and field order.
                For i As Integer = 0 To ue_dtFIRECHBU.DefaultView.Count - 1
                    If strResaKconten <> "" Then strResaKconten += "|"
                    If iBSInt(ue_dtFIRECHBU.DefaultView(i)("ID_LFDNR")) <> 0 AndAlso iBSStr(ue_dtFIRECHBU.DefaultView(i)("KTOA_GKTO")).TrimEnd <> "S" Then Continue For
                    If iBSLng(ue_dtFIRECHBU.DefaultView(i)("GKTO")) <= 0 Then Continue For
                    strResaKconten += iBSLng(ue_dtFIRECHBU.DefaultView(i)("KOSTENSTELLE")).ToString
                    Dim rowBBKSTK As DataRow = GetBBKSTK_1ROW(iBSInt(ue_dtFIRECHBU.DefaultView(i)("FIRMA")), iBSLng(ue_dtFIRECHBU.DefaultView(i)("KOSTENSTELLE")))
                    If rowBBKSTK IsNot Nothing Then
                        strResaKconten += " " + iBSStr(rowBBKSTK("TEXT3")).TrimEnd
                    End If
                    strResaKconten += ";"
                    strResaKconten += iBSLng(ue_dtFIRECHBU.DefaultView(i)("GKTO")).ToString
                    Dim rowFISACH As DataRow = GetFISACH_1ROW(iBSInt(ue_dtFIRECHBU.DefaultView(i)("FIRMA")), iBSLng(ue_dtFIRECHBU.DefaultView(i)("GKTO")))
                    If rowFISACH IsNot Nothing Then
                        strResaKconten += " " + iBSStr(rowFISACH("BEZ")).TrimEnd
                    End If
                    strResaKconten += ";"

                    Dim dblOBetrag As Double = iBSDbl(ue_dtFIRECHBU.DefaultView(i)("BETRAG_EU"))
                    If iBSInt(ue_dtFIRECHBU.DefaultView(i)("ID_LFDNR")) = 0 Then
                        dblOBetrag -= iBSDbl(ue_dtFIRECHBU.DefaultView(i)("UST_BETRAG_EU"))
                    End If
                    strResaKconten += dblOBetrag.ToString("N2").Replace(".", "").Replace(",", ".")
                    strResaKconten += ";"
                    strResaKconten += "19;"

                    If iBSInt(ue_dtFIRECHBU.DefaultView(i)("ID_LFDNR")) = 0 AndAlso iBSStr(ue_dtFIRECHBU.DefaultView(i)("KTOA")).TrimEnd <> "S" Then
                        Dim rowGLBELA As DataRow = GetGLBELA_1ROW(iBSInt(ue_dtFIRECHBU.DefaultView(i)("FIRMA")), iBSInt(ue_dtFIRECHBU.DefaultView(i)("BELA")))
                        If rowGLBELA IsNot Nothing Then
                            strResaKconten += " " + iBSInt(rowGLBELA("BELA_GEGEN")).ToString
                        End If
                    Else
                        strResaKconten += iBSInt(ue_dtFIRECHBU.DefaultView(i)("BELA")).ToString
                    End If
                    strResaKconten += ";"
                    strResaKconten += iBSInt(ue_dtFIRECHBU.DefaultView(i)("SL_UST")).ToString
                    strResaKconten += ";"
                    If iBSDbl(ue_dtFIRECHBU.DefaultView(i)("MENGE")) <> 0 Then
                        strResaKconten += iBSDbl(ue_dtFIRECHBU.DefaultView(i)("MENGE")).ToString("N2").Replace(".", "").Replace(",", ".")
                        strResaKconten += ";"
                        If iBSStr(ue_dtFIRECHBU.DefaultView(i)("ME")).Trim <> "" Then
                            strResaKconten += iBSStr(ue_dtFIRECHBU.DefaultView(i)("ME")).TrimEnd
                            strResaKconten += ";"
                        Else
                            strResaKconten += "none;"
                        End If
                    Else
                        strResaKconten += "none;none;"
                    End If
                    If iBSStr(ue_dtFIRECHBU.DefaultView(i)("KZ_SPERRE")).Trim <> "" AndAlso iBSStr(ue_dtFIRECHBU.DefaultView(i)("KZ_SPERRE")).Trim <> "N" Then
                        strResaKconten += iBSStr(ue_dtFIRECHBU.DefaultView(i)("KZ_SPERRE")).TrimEnd
                    Else
                        strResaKconten += "none"
                    End If

                Next i
                ' The description is replaced only when at least one row produced text.
                If strResaKconten <> "" Then
                    sordZ.desc = strResaKconten
                End If

                ' Checking in with SordC.mbAll writes keys 15 and 35 and desc in one call.
                CType(myIXConnection.Ix, IXServicePortIFAuth).checkinSord(sordZ, SordC.mbAll, LockC.NO)

            End If

            Return True
        Catch ex2 As Exception
            ' Any exception from either route is passed to Fehlermeldung with the current stack
            ' trace, and the function reports False.
            Dim st As New StackTrace()
            Dim fehler As New Fehlermeldung(st, ex2, False, "")
            Return False
        Finally
            ' The Finally block runs on every return path, including the early ones. It closes the
            ' ODBC objects, logs out the index-server connection, and ends the REST ticket if one
            ' was obtained.
            If cmdSQL IsNot Nothing Then
                cmdSQL.Dispose()
            End If
            If cnSQL IsNot Nothing Then
                If cnSQL.State <> ConnectionState.Closed Then
                    cnSQL.Close()
                End If
                cnSQL.Dispose()
            End If
            If myIXConnection IsNot Nothing Then
                myIXConnection.Logout()
                myIXConnection = Nothing
            End If
            If myIXConnFactory IsNot Nothing Then
                myIXConnFactory = Nothing
            End If
            If strTicket <> "" Then ELOAPI_LOGOUT(strTicket)
        End Try
    End Function

End Module
