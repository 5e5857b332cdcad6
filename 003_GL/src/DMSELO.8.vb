' Pushes the data of one posted invoice booking from the ODBC accounting database into the index
' fields of its document in the ELO index server. The single method reads the booking row, joined
' with firm, address, tax and payment-term data. It takes the ELO object id from that row and
' checks the document out. It fills the mask's index keys by position and checks the document back
' in. The result is True on success and on the skipped cases, and False when the booking is not
' found or any exception occurs; the Finally block always releases the database and ELO
' connections.
Imports System.Data.Odbc
Imports System.Drawing.Color
Imports System.IO
Imports System.Runtime.InteropServices.Marshal

Imports System.Windows.Forms.Cursors

Imports EloixClient.IndexServer
Imports Newtonsoft.Json
Imports System.Windows.Forms

Partial Public Module DMSELO

    Public Function ELOSoldevel_UpdateEinRng(ByVal ue_FIRMA As Integer, ByVal ue_JOURNAL_NR As Integer, ByVal ue_BELKR As Integer, ByVal ue_USER_NR As Integer, ByVal ue_LFD_NR_USER As Integer) As Boolean

        Dim cnSrc As OdbcConnection = Nothing
        Dim cmdSrc As OdbcCommand = Nothing
        Dim adp As OdbcDataAdapter = Nothing

        Dim dt_Buchung As New DataTable
        Dim ds_Buchung As DataRow = Nothing

        Dim dt_KoSt As New DataTable

        Dim connFactory As IXConnFactory = Nothing
        Dim conn As IXConnection = Nothing

        Dim objId As String = ""
        Dim sMaskId As String = ""
        Dim sMaskName As String = ""

        Dim sWert As String = ""


        Try

            ' Skipped cases count as success, so callers cannot tell a no-op from a real update;
            ' nothing is opened yet, so Finally finds every handle Nothing.
            If GLDLLVar.KundenKuerzel <> "SOLDEVEL" OrElse GLDLLVar.ELO_IndexserverURL = "" Then Return True


            cnSrc = New OdbcConnection(GLDLLVar.cnnStrgDBIBS)
            cmdSrc = New OdbcCommand
            cmdSrc.Connection = cnSrc
            ' ODBC binds "?" placeholders by position, not by name, so the parameters below must
            ' be added in exactly this order: tax firm and group, payment-term firm and group,
            ' then the five booking keys.
            cmdSrc.CommandText = "SELECT FIBUCH.*, " _
                               & "RTRIM(GLFIRMA.BEZ1) AS GLFIRMA_BEZ1, " _
                               & "RTRIM(GLADRES.NAME1) AS GLADRES_NAME1, " _
                               & "RTRIM(GLADRES.NAME2) AS GLADRES_NAME2, " _
                               & "RTRIM(GLADRES.STR) AS GLADRES_STR, " _
                               & "RTRIM(GLADRES.PLZ_STR) AS GLADRES_PLZ_STR, " _
                               & "RTRIM(GLADRES.ORT) AS GLADRES_ORT, " _
                               & "GLSL_UST.SATZ AS GLSL_UST_SATZ, " _
                               & "RTRIM(GLZB.BEZ) AS GLZB_BEZ, " _
                               & "GLZB.TAGE1 AS GLZB_TAGE1, " _
                               & "GLZB.TAGE2 AS GLZB_TAGE2, " _
                               & "GLZB.TAGE3 AS GLZB_TAGE3, " _
                               & "GLZB.PROZ1 AS GLZB_PROZ1, " _
                               & "GLZB.PROZ2 AS GLZB_PROZ2, " _
                               & "GLZB.PROZ3 AS GLZB_PROZ3 " _
                               & "FROM FIBUCH " _
                               & "LEFT JOIN GLFIRMA ON GLFIRMA.FIRMA = FIBUCH.FIRMA " _
                               & "LEFT JOIN FIPERS ON FIPERS.FIRMA = FIBUCH.FIRMA AND RTRIM(FIPERS.KTOA) = RTRIM(FIBUCH.SA) AND FIPERS.KTO = FIBUCH.KTO " _
                               & "LEFT JOIN GLADRES ON GLADRES.IDENT = FIPERS.IDENT_ADRESSE " _
                               & "LEFT JOIN GLSL_UST ON GLSL_UST.FIRMA = ? AND GLSL_UST.SL_UST = FIBUCH.SL_UST AND GLSL_UST.GRP = ? " _
                               & "LEFT JOIN GLZB ON GLZB.FIRMA = ? AND GLZB.ZB = FIBUCH.ZB AND GLZB.GRP = ? " _
                               & "WHERE FIBUCH.FIRMA = ? " & _
                               "  AND FIBUCH.JOURNAL_NR = ? " & _
                               "  AND FIBUCH.BELKR = ? " & _
                               "  AND FIBUCH.USER_NR = ? " & _
                               "  AND FIBUCH.LFD_NR_USER = ?"
            cmdSrc.CommandType = CommandType.Text
            cmdSrc.Parameters.Add("GLSL_UST_FIRMA", OdbcType.Int).Value = GLDLLVar.FIGRP_SL_UST_FIRMA
            cmdSrc.Parameters.Add("GLSL_UST_GRP", OdbcType.Char).Value = GLDLLVar.FIGRP_SL_UST
            cmdSrc.Parameters.Add("GLZB_FIRMA", OdbcType.Int).Value = GLDLLVar.FIGRP_ZB_FIRMA
            cmdSrc.Parameters.Add("GLZB_GRP", OdbcType.Char).Value = GLDLLVar.FIGRP_ZB
            cmdSrc.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
            cmdSrc.Parameters.Add("JOURNAL_NR", OdbcType.Int).Value = ue_JOURNAL_NR
            cmdSrc.Parameters.Add("BELKR", OdbcType.Int).Value = ue_BELKR
            cmdSrc.Parameters.Add("USER_NR", OdbcType.Int).Value = ue_USER_NR
            cmdSrc.Parameters.Add("LFD_NR_USER", OdbcType.Int).Value = ue_LFD_NR_USER
            adp = New OdbcDataAdapter(cmdSrc)
            adp.Fill(dt_Buchung)
            If dt_Buchung.Rows.Count <> 1 Then
                MessageBox.Show("Kann Buchung nicht finden [" & ue_JOURNAL_NR.ToString("0000") & "-" & ue_BELKR.ToString("00") & "-" & ue_USER_NR.ToString("00") & "-" & ue_LFD_NR_USER.ToString("0000") & "-].", "ELOSoldevel_UpdateEinRng", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            Else
                ds_Buchung = dt_Buchung.Rows(0)
            End If

            ' Mid is 1-based, so the object id is TEXT2 from its fifth character on with trailing
            ' blanks cut; "ABCD4711  " gives "4711".
            objId = Mid(iBSStr(ds_Buchung("TEXT2")), 5).TrimEnd

            ' A fresh index server session is opened per call and logged out in Finally.
            connFactory = New IXConnFactory(GLDLLVar.ELO_IndexserverURL, "ELO-Soldevel", "1.0")
            conn = connFactory.Create(GLDLLVar.ELO_Benutzer, GLDLLVar.ELO_Passwort, "SOLDEVELix", GLDLLVar.ELO_RunAs)

            ' Checkout takes no lock (LockC.NO), matching the unlocked checkin at the end; a bad
            ' object id throws and ends in the Catch with False.
            Dim oEditInfo As EditInfo = conn.Ix.checkoutSord(objId, EloixClient.IndexServer.EditInfoC.mbSord, EloixClient.IndexServer.LockC.NO)
            Dim sord As Sord = oEditInfo.sord


            ' A document with another mask is reported but returns True, so the caller treats it
            ' as handled.
            If sord.mask <> GLDLLVar.ELO_Soldevel_EINRNG_Mask_Id Then
                MessageBox.Show("Keine Eingangsrechnung.", "ELOSoldevel_UpdateEinRng", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return True
            End If


            sord.XDateIso = iBSDate(ds_Buchung("DAT_BELEG")).ToString("yyyyMMdd")

            sWert = iBSStr(ds_Buchung("REF"))
            ' Index keys are addressed by position, so the ELO mask must keep this field order;
            ' keys 14, 16 and 20 to 23 are never touched and keep their stored values.
            sord.objKeys(0).data = {sWert}

            sWert = iBSDate(ds_Buchung("DAT_BELEG")).ToString("yyyyMMdd")
            sord.objKeys(1).data = {sWert}

            sWert = iBSInt(ds_Buchung("FIRMA")).ToString("000")
            sord.objKeys(2).data = {sWert}

            sWert = iBSStr(ds_Buchung("GLFIRMA_BEZ1"))
            sord.objKeys(3).data = {sWert}

            sWert = iBSLng(ds_Buchung("KTO")).ToString
            sord.objKeys(4).data = {sWert}

            sWert = iBSStr(ds_Buchung("GLADRES_NAME1"))
            If iBSStr(ds_Buchung("GLADRES_NAME2")) <> "" Then sWert &= " " & iBSStr(ds_Buchung("GLADRES_NAME2"))
            sord.objKeys(5).data = {sWert}

            sWert = iBSStr(ds_Buchung("GLADRES_STR"))
            sord.objKeys(6).data = {sWert}

            sWert = iBSStr(ds_Buchung("GLADRES_PLZ_STR"))
            sord.objKeys(7).data = {sWert}

            sWert = iBSStr(ds_Buchung("GLADRES_ORT"))
            sord.objKeys(8).data = {sWert}

            ' Net amount is gross minus tax, formatted with the current culture; under a German
            ' culture 1234.5 becomes "1.234,50" and, after the dots are removed, "1234,50".
            sWert = (iBSDbl(ds_Buchung("BETRAG_EU")) - iBSDbl(ds_Buchung("UST_BETRAG_EU"))).ToString("N2").Replace(".", "")
            sord.objKeys(9).data = {sWert}

            sWert = iBSDbl(ds_Buchung("BETRAG_EU")).ToString("N2").Replace(".", "")
            sord.objKeys(11).data = {sWert}

            sWert = iBSDbl(ds_Buchung("GLSL_UST_SATZ")).ToString
            sord.objKeys(10).data = {sWert}

            ' The tier count is the highest tier with positive days, checked from the top;
            ' TAGE1=10, TAGE2=30, TAGE3=0 gives 2. With no tier, keys 12 and 13 stay unchanged.
            Dim iZBZeilen As Integer = 0
            If iBSInt(ds_Buchung("GLZB_TAGE3")) > 0 Then
                iZBZeilen = 3
            ElseIf iBSInt(ds_Buchung("GLZB_TAGE2")) > 0 Then
                iZBZeilen = 2
            ElseIf iBSInt(ds_Buchung("GLZB_TAGE1")) > 0 Then
                iZBZeilen = 1
            End If
            If iZBZeilen = 1 Then
                sWert = iBSDbl(ds_Buchung("GLZB_PROZ1")).ToString("N2").Replace(".", "")
                sord.objKeys(12).data = {sWert}
                sWert = iBSInt(ds_Buchung("GLZB_TAGE1"))
                sord.objKeys(13).data = {sWert}
            ElseIf iZBZeilen > 1 Then
                ' ReDim without Preserve replaces the key's array with one slot per tier, so
                ' earlier values in ELO are dropped; keys 12 and 13 stay aligned index by index
                ' (percent i belongs to days i).
                ReDim sord.objKeys(12).data(iZBZeilen - 1)
                sord.objKeys(12).data(0) = iBSDbl(ds_Buchung("GLZB_PROZ1")).ToString("N2").Replace(".", "")
                If iZBZeilen >= 2 Then sord.objKeys(12).data(1) = iBSDbl(ds_Buchung("GLZB_PROZ2")).ToString("N2").Replace(".", "")
                If iZBZeilen = 3 Then sord.objKeys(12).data(2) = iBSDbl(ds_Buchung("GLZB_PROZ3")).ToString("N2").Replace(".", "")
                ReDim sord.objKeys(13).data(iZBZeilen - 1)
                sord.objKeys(13).data(0) = iBSInt(ds_Buchung("GLZB_TAGE1"))
                If iZBZeilen >= 2 Then sord.objKeys(13).data(1) = iBSInt(ds_Buchung("GLZB_TAGE2"))
                If iZBZeilen = 3 Then sord.objKeys(13).data(2) = iBSInt(ds_Buchung("GLZB_TAGE3"))
            End If


            ' A cost centre on this row wins; otherwise all distinct positive cost centres are
            ' collected from rows of the same document whose line number or LFD_NR_USER_PR equals
            ' this line.
            If iBSLng(ds_Buchung("KOSTENSTELLE")) > 0 Then
                sWert = iBSLng(ds_Buchung("KOSTENSTELLE")).ToString
                sord.objKeys(15).data = {sWert}
            Else

                ' The first command and adapter are released before reuse while cnSrc is kept.
                ' Fill opens the closed connection and closes it again itself.
                cmdSrc.Dispose()
                adp.Dispose()

                cmdSrc = New OdbcCommand
                cmdSrc.Connection = cnSrc
                cmdSrc.CommandText = "SELECT DISTINCT KOSTENSTELLE FROM FIBUCH " _
                                   & "WHERE FIRMA = ? " & _
                                   "  AND JOURNAL_NR = ? " & _
                                   "  AND BELKR = ? " & _
                                   "  AND USER_NR = ? " & _
                                   "  AND (LFD_NR_USER = ? OR LFD_NR_USER_PR = ?) " & _
                                   "  AND KOSTENSTELLE > 0 " & _
                                   "ORDER BY KOSTENSTELLE ASC"
                cmdSrc.CommandType = CommandType.Text
                cmdSrc.Parameters.Add("FIRMA", OdbcType.Int).Value = iBSInt(ds_Buchung("FIRMA"))
                cmdSrc.Parameters.Add("JOURNAL_NR", OdbcType.Int).Value = iBSInt(ds_Buchung("JOURNAL_NR"))
                cmdSrc.Parameters.Add("BELKR", OdbcType.Int).Value = iBSInt(ds_Buchung("BELKR"))
                cmdSrc.Parameters.Add("USER_NR", OdbcType.Int).Value = iBSInt(ds_Buchung("USER_NR"))
                cmdSrc.Parameters.Add("LFD_NR_USER", OdbcType.Int).Value = iBSInt(ds_Buchung("LFD_NR_USER"))
                ' The same line number is bound twice because each positional "?" needs its own
                ' parameter.
                cmdSrc.Parameters.Add("LFD_NR_USER_PR", OdbcType.Int).Value = iBSInt(ds_Buchung("LFD_NR_USER"))
                adp = New OdbcDataAdapter(cmdSrc)
                adp.Fill(dt_KoSt)

                ' One cost centre is stored as a single value and several as a multi-value key in
                ' ascending order. No match leaves key 15 as stored in ELO.
                If dt_KoSt.Rows.Count = 1 Then
                    sWert = iBSLng(dt_KoSt.Rows(0)("KOSTENSTELLE")).ToString
                    sord.objKeys(15).data = {sWert}
                ElseIf dt_KoSt.Rows.Count > 1 Then
                    ReDim sord.objKeys(15).data(dt_KoSt.Rows.Count - 1)

                    For i As Integer = 0 To dt_KoSt.Rows.Count - 1
                        sord.objKeys(15).data(i) = iBSLng(dt_KoSt.Rows(i)("KOSTENSTELLE")).ToString
                    Next
                End If


            End If

            ' Currency, the "gebucht" status in key 24 and "IBSOK" in key 30 are fixed strings
            ' written on every update.
            sWert = "EUR"
            sord.objKeys(17).data = {sWert}

            ' The counter is reused to count non-empty date fields among SKONTO_TERMIN1,
            ' SKONTO_TERMIN2 and FAELLIG_TERMIN.
            iZBZeilen = 0
            If iBSStr(ds_Buchung("SKONTO_TERMIN1")) <> "" Then iZBZeilen += 1
            If iBSStr(ds_Buchung("SKONTO_TERMIN2")) <> "" Then iZBZeilen += 1
            If iBSStr(ds_Buchung("FAELLIG_TERMIN")) <> "" Then iZBZeilen += 1

            ' With one date the value always comes from FAELLIG_TERMIN. Two give SKONTO_TERMIN1
            ' then FAELLIG_TERMIN, and three give all fields in order, each as dd.MM.yyyy.
            If iZBZeilen = 1 Then
                sWert = iBSDate(ds_Buchung("FAELLIG_TERMIN")).ToString("dd.MM.yyyy")
                sord.objKeys(18).data = {sWert}
            ElseIf iZBZeilen > 1 Then
                ReDim sord.objKeys(18).data(iZBZeilen - 1)
                sord.objKeys(18).data(0) = iBSDate(ds_Buchung("SKONTO_TERMIN1")).ToString("dd.MM.yyyy")
                If iZBZeilen = 2 Then
                    sord.objKeys(18).data(1) = iBSDate(ds_Buchung("FAELLIG_TERMIN")).ToString("dd.MM.yyyy")
                Else
                    sord.objKeys(18).data(1) = iBSDate(ds_Buchung("SKONTO_TERMIN2")).ToString("dd.MM.yyyy")
                    sord.objKeys(18).data(2) = iBSDate(ds_Buchung("FAELLIG_TERMIN")).ToString("dd.MM.yyyy")
                End If
            End If
            sWert = iBSStr(ds_Buchung("SA"))
            sord.objKeys(19).data = {sWert}

            sWert = "gebucht"
            sord.objKeys(24).data = {sWert}

            sWert = iBSStr(ds_Buchung("BELKR"))
            sord.objKeys(25).data = {sWert}

            sWert = iBSStr(ds_Buchung("BELA"))
            sord.objKeys(26).data = {sWert}

            sWert = iBSStr(ds_Buchung("ZB"))
            sord.objKeys(27).data = {sWert}

            sWert = iBSStr(ds_Buchung("SL_UST"))
            sord.objKeys(28).data = {sWert}

            ' Booking period as two-digit month, a dot and four-digit year; month 3 starts the
            ' value with "03.".
            sWert = iBSInt(ds_Buchung("BUMO_MM")).ToString("00") & "." & iBSInt(ds_Buchung("BUMO_JJJJ")).ToString("0000")
            sord.objKeys(29).data = {sWert}

            sWert = "IBSOK"
            sord.objKeys(30).data = {sWert}

            ' mbAll writes back every member of the checked-out sord, not only the keys set here,
            ' and True is returned only after this succeeds.
            conn.Ix.checkinSord(sord, EloixClient.IndexServer.SordC.mbAll, EloixClient.IndexServer.LockC.NO)
            Return True
        Catch ex As Exception
            ' Any failure in the database read, the ELO login, checkout, a missing key position or
            ' checkin ends here. The exception goes to Fehlermeldung with the current stack trace,
            ' and the call returns False.
            Dim objFehler As New Fehlermeldung(New StackTrace(), ex, False, "")
            Return False
        Finally
            ' Finally runs for every Return above, including the early ones, so each handle is
            ' checked for Nothing before release.
            If Not cmdSrc Is Nothing Then cmdSrc.Dispose()
            If Not cnSrc Is Nothing Then
                If cnSrc.State <> ConnectionState.Closed Then cnSrc.Close()
                cnSrc.Dispose()
            End If
            ' Logout ends the index server session opened for this call.
            If Not conn Is Nothing Then
                conn.Logout()
                conn = Nothing
            End If
            If Not connFactory Is Nothing Then connFactory = Nothing
        End Try
    End Function

End Module
