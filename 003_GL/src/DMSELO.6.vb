' Archives one accounting document file in the ELO index server and writes the resulting object id
' back into the accounting database. ELOSoldevel_EinRng first finds the file, falling back to an
' InELO subfolder. It then reads either an invoice record from FIRECHBU or a journal posting from
' FIBUCH, together with company, address, tax rate and payment-term data, and maps these columns
' onto the index fields of a new archive entry. After uploading the file it stores "DMS-" plus the
' new object id in the source row. Only when that update changes exactly one row does it move the
' file and its optional companion .TXT into InELO. The ODBC connection, command and adapter
' variables are reused across the lookup, cost-centre and update steps, and the Finally block
' releases them all and logs out of the index server.
Imports EloixClient.IndexServer
Imports EloixClient.Security
Imports EloixClient.WorkFlowServer
Imports System.Data.Odbc
Imports System.IO
Imports iBSVariable
Imports EasyCrypt = sev.Util.EasyCrypt

Partial Public Module DMSELO

#Region "ELOSoldevel"

    '************************************************************************************************
    '* Name: ELOSoldevel_EinRng
    '* 
    '* Beschreibung:
    '*   Dokument in ELO-Server einlesen, ELO-Referenz in GL-Datenbank eintragen
    '*
    '* Parameter:
    '*   ue_FIRMA                Value                                                      Integer
    '*   ue_JOURNAL_NR           Value                                                      Integer
    '*   ue_BELKR                Value                                                      Integer
    '*   ue_USER_NR              Value                                                      Integer
    '*   ue_LFD_NR_USER          Value                                                      Integer
    '*   ue_FIRECHBU_ID          Value                                                      Long
    '*   ue_DokumentenPfad       Value                                                      String
    '*
    '* Rückgabewert:
    '*   True bei Erfolg
    '*
    '************************************************************************************************
    Public Function ELOSoldevel_EinRng(ByVal ue_FIRMA As Integer,
                                      ByVal ue_JOURNAL_NR As Integer, ByVal ue_BELKR As Integer, ByVal ue_USER_NR As Integer,
                                      ByVal ue_LFD_NR_USER As Integer, ByVal ue_FIRECHBU_ID As Long,
                                      ByVal ue_DokumentenPfad As String) As Boolean
        Dim IXConnF As IXConnFactory = Nothing
        Dim IXConn As IXConnection = Nothing

        Dim ODBC_CNN_IBS As OdbcConnection = Nothing
        Dim ODBC_CMD_IBS As OdbcCommand = Nothing
        Dim ODBC_DA_IBS As OdbcDataAdapter = Nothing
        ' Receives the posting or invoice row; only a result of exactly one row is accepted
        ' further down.
        Dim OdbcDt_Fibuch As New DataTable
        Dim OdbcDr_Fibuch As DataRow = Nothing

        ' Receives the distinct cost centres, used only when the main row has no cost centre of
        ' its own.
        Dim OdbcDt_FibuKost As New DataTable

        ' Path of the companion text file, reset to empty when it does not exist so the later move
        ' step knows to skip it.
        Dim strDateiname_TXT As String = ""

        ' Scratch string for every index value written, not just amounts.
        Dim strBetrag As String = ""
        ' Reused twice: first as the number of payment-term tiers, later as the number of payment
        ' dates present.
        Dim inWert1 As Integer

        Try

            '---------------------------------------------------------------------------------
            ' Spezialfunktionen aus DMS-Connect für SOLDEVEL
            '---------------------------------------------------------------------------------
            If GLDLLVar.KundenKuerzel <> "SOLDEVEL" Then Return True
            ' A blank path ends the call with True, so having nothing to archive is not reported
            ' as a failure.
            If ue_DokumentenPfad.Trim = "" Then Return True

            If My.Computer.FileSystem.FileExists(ue_DokumentenPfad) = False Then
                ' Looks for the same file name inside an InELO subfolder, which is where a
                ' successful call moves it. For example, C:\Scan\R1.pdf is retried as
                ' C:\Scan\InELO\R1.pdf.
                Dim strDateiAlternativ As String = Path.GetDirectoryName(ue_DokumentenPfad) & "\InELO\" & Path.GetFileName(ue_DokumentenPfad)
                If My.Computer.FileSystem.FileExists(strDateiAlternativ) Then
                    ue_DokumentenPfad = strDateiAlternativ
                Else
                    MessageBox.Show("Kann Dokument nicht finden [" & ue_DokumentenPfad & "].", "ELOSoldevel_EinRng", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            End If

            ' The connection is not opened here. OdbcDataAdapter.Fill opens and closes a closed
            ' connection by itself, and an explicit Open is needed only before the UPDATE.
            ODBC_CNN_IBS = New OdbcConnection(GLDLLVar.cnnStrgDBIBS)

            ODBC_CMD_IBS = New OdbcCommand
            ODBC_CMD_IBS.Connection = ODBC_CNN_IBS

            ' A positive invoice id selects the FIRECHBU path and reads only its head row
            ' (ID_LFDNR = 0). Zero or a negative value uses the five-part journal key against
            ' FIBUCH instead.
            If ue_FIRECHBU_ID > 0 Then
                Dim strKey As String = ""
                Dim inLP As Integer = 0
                Dim inErrorId As Integer = 0
                Dim strErrorDesc As String = ""

                myHole_FIGRP(ue_FIRMA, strKey, inLP, strErrorDesc, inErrorId)

                ODBC_CMD_IBS.CommandText = "SELECT " &
                                           "FIRECHBU.*, " &
                                           "RTRIM(GLFIRMA.BEZ1) AS GLFIRMA_BEZ1, " &
                                           "RTRIM(GLADRES.NAME1) AS GLADRES_NAME1, " &
                                           "RTRIM(GLADRES.STR) AS GLADRES_STR, " &
                                           "RTRIM(GLADRES.PLZ_STR) AS GLADRES_PLZ_STR, " &
                                           "RTRIM(GLADRES.ORT) AS GLADRES_ORT, " &
                                           "GLSL_UST.SATZ AS GLSL_UST_SATZ, " &
                                           "RTRIM(GLZB.BEZ) AS GLZB_BEZ, " &
                                           "GLZB.TAGE1 AS GLZB_TAGE1, " &
                                           "GLZB.TAGE2 AS GLZB_TAGE2, " &
                                           "GLZB.TAGE3 AS GLZB_TAGE3, " &
                                           "GLZB.PROZ1 AS GLZB_PROZ1, " &
                                           "GLZB.PROZ2 AS GLZB_PROZ2, " &
                                           "GLZB.PROZ3 AS GLZB_PROZ3 " &
                                           "FROM FIRECHBU " &
                                           "LEFT JOIN GLFIRMA ON GLFIRMA.FIRMA = FIRECHBU.FIRMA " &
                                           "LEFT JOIN FIPERS ON FIPERS.FIRMA = FIRECHBU.FIRMA AND RTRIM(FIPERS.KTOA) = RTRIM(FIRECHBU.KTOA) AND FIPERS.KTO = FIRECHBU.KTO " &
                                           "LEFT JOIN GLADRES ON GLADRES.IDENT = FIPERS.IDENT_ADRESSE " &
                                           "LEFT JOIN GLSL_UST ON GLSL_UST.FIRMA = ? AND GLSL_UST.SL_UST = FIRECHBU.SL_UST AND GLSL_UST.GRP = ? " &
                                           "LEFT JOIN GLZB ON GLZB.FIRMA = ? AND GLZB.ZB = FIRECHBU.ZB AND GLZB.GRP = ? " &
                                           "WHERE FIRECHBU.FIRMA = ? " &
                                           "  AND FIRECHBU.ID = ? " &
                                           "  AND FIRECHBU.ID_LFDNR = 0"
                ODBC_CMD_IBS.CommandType = CommandType.Text
                ' ODBC binds parameters by position, so the Add order must match the order of the
                ' ? markers: tax firm and group, payment-term firm and group, then the WHERE
                ' values.
                ODBC_CMD_IBS.Parameters.Add("GLSL_UST_FIRMA", OdbcType.Int).Value = GLDLLVar.FIGRP_SL_UST_FIRMA
                ODBC_CMD_IBS.Parameters.Add("GLSL_UST_GRP", OdbcType.Char).Value = GLDLLVar.FIGRP_SL_UST
                ODBC_CMD_IBS.Parameters.Add("GLZB_FIRMA", OdbcType.Int).Value = inErrorId
                ODBC_CMD_IBS.Parameters.Add("GLZB_GRP", OdbcType.Char).Value = strErrorDesc
                ODBC_CMD_IBS.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
                ODBC_CMD_IBS.Parameters.Add("ID", OdbcType.Numeric).Value = ue_FIRECHBU_ID

            Else
                ODBC_CMD_IBS.CommandText = "SELECT " &
                                           "FIBUCH.*, " &
                                           "RTRIM(GLFIRMA.BEZ1) AS GLFIRMA_BEZ1, " &
                                           "RTRIM(GLADRES.NAME1) AS GLADRES_NAME1, " &
                                           "RTRIM(GLADRES.STR) AS GLADRES_STR, " &
                                           "RTRIM(GLADRES.PLZ_STR) AS GLADRES_PLZ_STR, " &
                                           "RTRIM(GLADRES.ORT) AS GLADRES_ORT, " &
                                           "GLSL_UST.SATZ AS GLSL_UST_SATZ, " &
                                           "RTRIM(GLZB.BEZ) AS GLZB_BEZ, " &
                                           "GLZB.TAGE1 AS GLZB_TAGE1, " &
                                           "GLZB.TAGE2 AS GLZB_TAGE2, " &
                                           "GLZB.TAGE3 AS GLZB_TAGE3, " &
                                           "GLZB.PROZ1 AS GLZB_PROZ1, " &
                                           "GLZB.PROZ2 AS GLZB_PROZ2, " &
                                           "GLZB.PROZ3 AS GLZB_PROZ3 " &
                                           "FROM FIBUCH " &
                                           "LEFT JOIN GLFIRMA ON GLFIRMA.FIRMA = FIBUCH.FIRMA " &
                                           "LEFT JOIN FIPERS ON FIPERS.FIRMA = FIBUCH.FIRMA AND RTRIM(FIPERS.KTOA) = RTRIM(FIBUCH.SA) AND FIPERS.KTO = FIBUCH.KTO " &
                                           "LEFT JOIN GLADRES ON GLADRES.IDENT = FIPERS.IDENT_ADRESSE " &
                                           "LEFT JOIN GLSL_UST ON GLSL_UST.FIRMA = ? AND GLSL_UST.SL_UST = FIBUCH.SL_UST AND GLSL_UST.GRP = ? " &
                                           "LEFT JOIN GLZB ON GLZB.FIRMA = ? AND GLZB.ZB = FIBUCH.ZB AND GLZB.GRP = ? " &
                                           "WHERE FIBUCH.FIRMA = ? " &
                                           "  AND FIBUCH.JOURNAL_NR = ? " &
                                           "  AND FIBUCH.BELKR = ? " &
                                           "  AND FIBUCH.USER_NR = ? " &
                                           "  AND FIBUCH.LFD_NR_USER = ?"
                ODBC_CMD_IBS.CommandType = CommandType.Text
                ' Same positional binding as the invoice branch. Here the payment-term join uses
                ' the group settings from GLDLLVar, and the five key parts follow in WHERE order.
                ODBC_CMD_IBS.Parameters.Add("GLSL_UST_FIRMA", OdbcType.Int).Value = GLDLLVar.FIGRP_SL_UST_FIRMA
                ODBC_CMD_IBS.Parameters.Add("GLSL_UST_GRP", OdbcType.Char).Value = GLDLLVar.FIGRP_SL_UST
                ODBC_CMD_IBS.Parameters.Add("GLZB_FIRMA", OdbcType.Int).Value = GLDLLVar.FIGRP_ZB_FIRMA
                ODBC_CMD_IBS.Parameters.Add("GLZB_GRP", OdbcType.Char).Value = GLDLLVar.FIGRP_ZB
                ODBC_CMD_IBS.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
                ODBC_CMD_IBS.Parameters.Add("JOURNAL_NR", OdbcType.Int).Value = ue_JOURNAL_NR
                ODBC_CMD_IBS.Parameters.Add("BELKR", OdbcType.Int).Value = ue_BELKR
                ODBC_CMD_IBS.Parameters.Add("USER_NR", OdbcType.Int).Value = ue_USER_NR
                ODBC_CMD_IBS.Parameters.Add("LFD_NR_USER", OdbcType.Int).Value = ue_LFD_NR_USER

            End If

            ODBC_DA_IBS = New OdbcDataAdapter(ODBC_CMD_IBS)
            ODBC_DA_IBS.Fill(OdbcDt_Fibuch)

            ' Zero rows and duplicate rows both stop the call with a message and False, before any
            ' connection to the index server is made.
            If OdbcDt_Fibuch.Rows.Count <> 1 Then
                If ue_FIRECHBU_ID > 0 Then
                    MessageBox.Show("Kann Rechnungsbuchsatz nicht finden [" & ue_FIRECHBU_ID.ToString & "].", "ELOSoldevel_EinRng", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Kann Buchung nicht finden [" &
                                    ue_JOURNAL_NR.ToString("0000") & "-" &
                                    ue_BELKR.ToString("00") & "-" &
                                    ue_USER_NR.ToString("00") & "-" &
                                    ue_LFD_NR_USER.ToString("0000") & "-].", "ELOSoldevel_EinRng", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                Return False
            End If

            OdbcDr_Fibuch = OdbcDt_Fibuch.Rows(0)

            ' The index server session is created only after the source row is confirmed. It is
            ' released again in the Finally block on every path.
            IXConnF = New IXConnFactory(GLDLLVar.ELO_IndexserverURL, "ELO-Soldevel", "1.0")
            IXConn = IXConnF.Create(GLDLLVar.ELO_Benutzer, GLDLLVar.ELO_Passwort, "SOLDEVELix", GLDLLVar.ELO_RunAs)

            Dim objParentSord As EditInfo

            ' Creates a new, not yet checked-in entry in the configured folder with the configured
            ' mask. The returned sord carries the index field array objKeys, whose positions are
            ' fixed by that mask.
            objParentSord = IXConn.ix.createDoc(GLDLLVar.ELO_Soldevel_EINRNG_Ordner_Id, GLDLLVar.ELO_Soldevel_EINRNG_Mask_Id, Nothing, EditInfoC.mbSordDocAtt)

            Dim OBJ_SORD As Sord = objParentSord.sord
            ' The entry is named after the file name without its extension.
            OBJ_SORD.name = Path.GetFileNameWithoutExtension(ue_DokumentenPfad)

            ' Belegdatum
            OBJ_SORD.XDateIso = iBSDate(OdbcDr_Fibuch.Item("DAT_BELEG")).ToString("yyyyMMdd")

            ' Beleg
            strBetrag = iBSLng(OdbcDr_Fibuch.Item("BELEG")).ToString
            ' Each objKeys position is a mask field, and assigning a one-element array sets a
            ' single value. Positions 12, 13, 15, 16 and 18 may instead get several values further
            ' down.
            OBJ_SORD.objKeys(0).data = New String() {strBetrag}
            ' Beleg (Datumsschlüssel)
            strBetrag = iBSDate(OdbcDr_Fibuch.Item("DAT_BELEG")).ToString("yyyyMMdd")
            OBJ_SORD.objKeys(1).data = New String() {strBetrag}
            ' Betriebsnummer
            strBetrag = iBSInt(OdbcDr_Fibuch.Item("FIRMA")).ToString("000")
            OBJ_SORD.objKeys(2).data = New String() {strBetrag}
            ' Betriebsname
            strBetrag = iBSStr(OdbcDr_Fibuch.Item("GLFIRMA_BEZ1"))
            OBJ_SORD.objKeys(3).data = New String() {strBetrag}
            ' Empfaenger-Nummer
            strBetrag = iBSLng(OdbcDr_Fibuch.Item("KTO")).ToString
            OBJ_SORD.objKeys(4).data = New String() {strBetrag}
            ' Empfaenger-Name
            strBetrag = iBSStr(OdbcDr_Fibuch.Item("GLADRES_NAME1"))
            OBJ_SORD.objKeys(5).data = New String() {strBetrag}
            ' Empfaenger-Strasse
            strBetrag = iBSStr(OdbcDr_Fibuch.Item("GLADRES_STR"))
            OBJ_SORD.objKeys(6).data = New String() {strBetrag}
            ' Empfaenger-PLZ
            strBetrag = iBSStr(OdbcDr_Fibuch.Item("GLADRES_PLZ_STR"))
            OBJ_SORD.objKeys(7).data = New String() {strBetrag}
            ' Empfaenger-Ort
            strBetrag = iBSStr(OdbcDr_Fibuch.Item("GLADRES_ORT"))
            OBJ_SORD.objKeys(8).data = New String() {strBetrag}
            ' Betrag (Rech: netto; Beleg: brutto)
            If (ue_FIRECHBU_ID = 0 AndAlso iBSInt(OdbcDr_Fibuch.Item("KZ_UST")) = 0) OrElse
               (ue_FIRECHBU_ID > 0 AndAlso iBSInt(OdbcDr_Fibuch.Item("KZ_UST_KTO")) <> 4) OrElse
               (iBSStr(OdbcDr_Fibuch.Item("UST_BETRAG_EU")) = "") Then
                ' Writes the gross amount unless a tax-bearing row has a tax amount, in which case
                ' the net amount is written. N2 formatting followed by removing "." strips the
                ' group separator under a culture that uses "." for grouping: 1234.5 becomes
                ' "1.234,50", then "1234,50". Example for the net branch: BETRAG_EU 119 minus
                ' UST_BETRAG_EU 19 gives "100,00".
                strBetrag = iBSDbl(OdbcDr_Fibuch.Item("BETRAG_EU")).ToString("N2").Replace(".", "")

            Else
                strBetrag = (iBSDbl(OdbcDr_Fibuch.Item("BETRAG_EU")) - iBSDbl(OdbcDr_Fibuch.Item("UST_BETRAG_EU"))).ToString("N2").Replace(".", "")
            End If
            OBJ_SORD.objKeys(9).data = New String() {strBetrag}
            ' Brutto
            strBetrag = iBSDbl(OdbcDr_Fibuch.Item("BETRAG_EU")).ToString("N2").Replace(".", "")
            ' Field 11 always receives the full BETRAG_EU, whatever field 9 received.
            OBJ_SORD.objKeys(11).data = New String() {strBetrag}
            ' Mehrwertsteuer
            strBetrag = iBSDbl(OdbcDr_Fibuch.Item("GLSL_UST_SATZ")).ToString
            ' The tax rate uses plain ToString rather than N2, so no fixed decimals are forced.
            OBJ_SORD.objKeys(10).data = New String() {strBetrag}

            inWert1 = 0
            ' Picks the highest tier whose day count is above zero. If TAGE3 is 30, the tier is 3
            ' even when TAGE2 is 0. With all three at zero, fields 12 and 13 are left unset.
            If iBSInt(OdbcDr_Fibuch.Item("GLZB_TAGE3")) > 0 Then
                inWert1 = 3
            ElseIf iBSInt(OdbcDr_Fibuch.Item("GLZB_TAGE2")) > 0 Then
                inWert1 = 2
            ElseIf iBSInt(OdbcDr_Fibuch.Item("GLZB_TAGE1")) > 0 Then
                inWert1 = 1
            End If

            If inWert1 = 1 Then
                ' A single tier writes one percentage into field 12 and one day count into field
                ' 13.
                strBetrag = iBSDbl(OdbcDr_Fibuch.Item("GLZB_PROZ1")).ToString("N2").Replace(".", "")
                OBJ_SORD.objKeys(12).data = New String() {strBetrag}
                ' Zahlungsbedingung (Tage 1)
                strBetrag = iBSInt(OdbcDr_Fibuch.Item("GLZB_TAGE1"))
                OBJ_SORD.objKeys(13).data = New String() {strBetrag}

            ElseIf inWert1 > 1 Then
                ' Sizes the array to the tier count. With three tiers, indexes 0 to 2 hold PROZ1
                ' to PROZ3, and field 13 below gets TAGE1 to TAGE3 in the same order.
                ReDim OBJ_SORD.objKeys(12).data(inWert1 - 1)
                ' Zahlungsbedingung (Prozent 1, 2, 3)
                OBJ_SORD.objKeys(12).data(0) = iBSDbl(OdbcDr_Fibuch.Item("GLZB_PROZ1")).ToString("N2").Replace(".", "")
                If inWert1 >= 2 Then
                    OBJ_SORD.objKeys(12).data(1) = iBSDbl(OdbcDr_Fibuch.Item("GLZB_PROZ2")).ToString("N2").Replace(".", "")
                End If
                If inWert1 = 3 Then
                    OBJ_SORD.objKeys(12).data(2) = iBSDbl(OdbcDr_Fibuch.Item("GLZB_PROZ3")).ToString("N2").Replace(".", "")
                End If
                ' Zahlungsbedingung (Tage 1, 2, 3)
                ReDim OBJ_SORD.objKeys(13).data(inWert1 - 1)
                OBJ_SORD.objKeys(13).data(0) = iBSInt(OdbcDr_Fibuch.Item("GLZB_TAGE1"))
                If inWert1 >= 2 Then
                    OBJ_SORD.objKeys(13).data(1) = iBSInt(OdbcDr_Fibuch.Item("GLZB_TAGE2"))
                End If
                If inWert1 = 3 Then
                    OBJ_SORD.objKeys(13).data(2) = iBSInt(OdbcDr_Fibuch.Item("GLZB_TAGE3"))
                End If
            End If

            ' Applies only to invoice records with both a discountable amount and a first discount
            ' percentage. Example: SKONTOF_EU 1000 and SKONTO_PROZ1 2 give 1000 / 100 * 2 = 20,
            ' written as "20,00". Rounding is away from zero at two decimals.
            If ue_FIRECHBU_ID > 0 AndAlso
               iBSDbl(OdbcDr_Fibuch.Item("SKONTOF_EU")) <> 0 AndAlso
               iBSDbl(OdbcDr_Fibuch.Item("SKONTO_PROZ1")) <> 0 Then
                ' Skontobetrag (Skontofaehig * Proz 1)
                strBetrag = (Math.Round(iBSDbl(OdbcDr_Fibuch.Item("SKONTOF_EU")) / 100 * iBSDbl(OdbcDr_Fibuch.Item("SKONTO_PROZ1")), 2, MidpointRounding.AwayFromZero)).ToString("N2").Replace(".", "")
                OBJ_SORD.objKeys(14).data = New String() {strBetrag}
            End If

            ' A cost centre on the row itself is used directly. Otherwise all distinct positive
            ' cost centres of the document are collected.
            If iBSLng(OdbcDr_Fibuch.Item("KOSTENSTELLE")) > 0 Then
                ' Kostenstelle
                strBetrag = iBSLng(OdbcDr_Fibuch.Item("KOSTENSTELLE")).ToString
                OBJ_SORD.objKeys(15).data = New String() {strBetrag}
            Else
                ' The lookup command and adapter are disposed before the variables are pointed at
                ' new objects. The connection object stays shared.
                ODBC_CMD_IBS.Dispose()
                ODBC_DA_IBS.Dispose()

                ODBC_CMD_IBS = New OdbcCommand
                ODBC_CMD_IBS.Connection = ODBC_CNN_IBS

                If ue_FIRECHBU_ID > 0 Then
                    ODBC_CMD_IBS.CommandText = "SELECT DISTINCT KOSTENSTELLE FROM FIRECHBU WHERE FIRMA = ? " &
                                               "  AND ID = ? " &
                                               "  AND KOSTENSTELLE > 0 ORDER BY KOSTENSTELLE ASC"
                    ODBC_CMD_IBS.CommandType = CommandType.Text
                    ODBC_CMD_IBS.Parameters.Add("FIRMA", OdbcType.Int).Value = iBSInt(OdbcDr_Fibuch.Item("FIRMA"))
                    ' For the invoice path the cost centres come from every FIRECHBU row with this
                    ' ID, not only the head row read earlier.
                    ODBC_CMD_IBS.Parameters.Add("ID", OdbcType.Numeric).Value = iBSInt(OdbcDr_Fibuch.Item("ID"))
                Else
                    ODBC_CMD_IBS.CommandText = "SELECT DISTINCT KOSTENSTELLE FROM FIBUCH WHERE FIRMA = ? " &
                                               "  AND JOURNAL_NR = ? " &
                                               "  AND BELKR = ? " &
                                               "  AND USER_NR = ? " &
                                               "  AND (LFD_NR_USER = ? OR LFD_NR_USER_PR = ?) " &
                                               "  AND KOSTENSTELLE > 0 ORDER BY KOSTENSTELLE ASC"
                    ODBC_CMD_IBS.CommandType = CommandType.Text
                    ODBC_CMD_IBS.Parameters.Add("FIRMA", OdbcType.Int).Value = iBSInt(OdbcDr_Fibuch.Item("FIRMA"))
                    ODBC_CMD_IBS.Parameters.Add("JOURNAL_NR", OdbcType.Int).Value = iBSInt(OdbcDr_Fibuch.Item("JOURNAL_NR"))
                    ODBC_CMD_IBS.Parameters.Add("BELKR", OdbcType.Int).Value = iBSInt(OdbcDr_Fibuch.Item("BELKR"))
                    ODBC_CMD_IBS.Parameters.Add("USER_NR", OdbcType.Int).Value = iBSInt(OdbcDr_Fibuch.Item("USER_NR"))
                    ODBC_CMD_IBS.Parameters.Add("LFD_NR_USER", OdbcType.Int).Value = iBSInt(OdbcDr_Fibuch.Item("LFD_NR_USER"))
                    ODBC_CMD_IBS.Parameters.Add("LFD_NR_USER_PR", OdbcType.Int).Value = iBSInt(OdbcDr_Fibuch.Item("LFD_NR_USER"))
                End If

                ODBC_DA_IBS = New OdbcDataAdapter(ODBC_CMD_IBS)
                ODBC_DA_IBS.Fill(OdbcDt_FibuKost)

                ' No result leaves field 15 unset. Several results become a multi-value field in
                ' ascending cost-centre order, for example 100 and 250 give {"100","250"}.
                If OdbcDt_FibuKost.Rows.Count = 1 Then
                    ' Kostenstelle
                    strBetrag = iBSLng(OdbcDt_FibuKost.Rows(0).Item("KOSTENSTELLE")).ToString
                    OBJ_SORD.objKeys(15).data = New String() {strBetrag}

                ElseIf OdbcDt_FibuKost.Rows.Count > 1 Then
                    ' Kostenstelle
                    ReDim OBJ_SORD.objKeys(15).data(OdbcDt_FibuKost.Rows.Count - 1)
                    For i As Integer = 0 To OdbcDt_FibuKost.Rows.Count - 1
                        OBJ_SORD.objKeys(15).data(i) = iBSLng(OdbcDt_FibuKost.Rows(i).Item("KOSTENSTELLE")).ToString
                    Next
                End If

            End If

            ' Waehrung
            strBetrag = "EUR"
            ' The currency field is always the fixed text EUR.
            OBJ_SORD.objKeys(17).data = New String() {strBetrag}

            inWert1 = 0
            ' Counts how many of the three date columns are non-empty. For example, SKONTO_TERMIN1
            ' and FAELLIG_TERMIN set gives 2.
            If iBSStr(OdbcDr_Fibuch.Item("SKONTO_TERMIN1")) <> "" Then inWert1 += 1
            If iBSStr(OdbcDr_Fibuch.Item("SKONTO_TERMIN2")) <> "" Then inWert1 += 1
            If iBSStr(OdbcDr_Fibuch.Item("FAELLIG_TERMIN")) <> "" Then inWert1 += 1

            ' With a count of one, the due date column is the one written.
            If inWert1 = 1 Then
                ' Faelligkeitstermin
                strBetrag = iBSDate(OdbcDr_Fibuch.Item("FAELLIG_TERMIN")).ToString("dd.MM.yyyy")
                OBJ_SORD.objKeys(18).data = New String() {strBetrag}

            ElseIf inWert1 > 1 Then
                ' A count of 2 writes SKONTO_TERMIN1 and FAELLIG_TERMIN. A count of 3 writes both
                ' discount dates followed by FAELLIG_TERMIN. All dates use dd.MM.yyyy.
                ReDim OBJ_SORD.objKeys(18).data(inWert1 - 1)
                OBJ_SORD.objKeys(18).data(0) = iBSDate(OdbcDr_Fibuch.Item("SKONTO_TERMIN1")).ToString("dd.MM.yyyy")
                If inWert1 = 2 Then
                    OBJ_SORD.objKeys(18).data(1) = iBSDate(OdbcDr_Fibuch.Item("FAELLIG_TERMIN")).ToString("dd.MM.yyyy")
                Else
                    OBJ_SORD.objKeys(18).data(1) = iBSDate(OdbcDr_Fibuch.Item("SKONTO_TERMIN2")).ToString("dd.MM.yyyy")
                    OBJ_SORD.objKeys(18).data(2) = iBSDate(OdbcDr_Fibuch.Item("FAELLIG_TERMIN")).ToString("dd.MM.yyyy")
                End If
            End If


            ' Sachkonto
            If ue_FIRECHBU_ID > 0 Then
                strBetrag = iBSStr(OdbcDr_Fibuch.Item("KTOA"))
            Else
                strBetrag = iBSStr(OdbcDr_Fibuch.Item("SA"))
            End If
            ' The account type column differs by source table: KTOA in FIRECHBU, SA in FIBUCH.
            OBJ_SORD.objKeys(19).data = New String() {strBetrag}

            If ue_FIRECHBU_ID > 0 Then
                ' Field 24 marks the source: one fixed text for invoice records and "gebucht" for
                ' journal postings.
                strBetrag = "EINMAL2EinRng"
            Else
                strBetrag = "gebucht"
            End If
            OBJ_SORD.objKeys(24).data = New String() {strBetrag}

            strBetrag = iBSStr(OdbcDr_Fibuch.Item("BELKR"))
            ' Fields 25 to 28 take the raw column text for the document type, document code,
            ' payment term and tax key.
            OBJ_SORD.objKeys(25).data = New String() {strBetrag}

            strBetrag = iBSStr(OdbcDr_Fibuch.Item("BELA"))
            OBJ_SORD.objKeys(26).data = New String() {strBetrag}

            strBetrag = iBSStr(OdbcDr_Fibuch.Item("ZB"))
            OBJ_SORD.objKeys(27).data = New String() {strBetrag}

            strBetrag = iBSStr(OdbcDr_Fibuch.Item("SL_UST"))
            OBJ_SORD.objKeys(28).data = New String() {strBetrag}

            ' Leistungsmonat
            strBetrag = iBSInt(OdbcDr_Fibuch.Item("BUMO_MM")).ToString("00") & "." & iBSInt(OdbcDr_Fibuch.Item("BUMO_JJJJ")).ToString("0000")
            ' Builds the accounting month as a two-digit month, a dot, and a four-digit year, for
            ' example month 3 becomes "03." followed by the year.
            OBJ_SORD.objKeys(29).data = New String() {strBetrag}


            ' The companion text file sits in the same folder with the same base name and a .TXT
            ' extension.
            strDateiname_TXT = Path.GetDirectoryName(ue_DokumentenPfad) & "\" & Path.GetFileNameWithoutExtension(ue_DokumentenPfad) & ".TXT"
            If My.Computer.FileSystem.FileExists(strDateiname_TXT) Then
                Dim strTXT As String = My.Computer.FileSystem.ReadAllText(strDateiname_TXT)
                ' Removing CR first lets both CRLF and LF files split cleanly on LF.
                strTXT = strTXT.Replace(vbCr, "")
                Dim strVWZ As String() = strTXT.Split(vbLf)
                For i As Integer = 0 To strVWZ.Length - 1
                    If strVWZ(i).StartsWith("LSNR=") Then
                        ' Mid from position 6 drops the five characters "LSNR=". For example
                        ' "LSNR=A1;B2" yields {"A1","B2"} for field 16. A later LSNR line
                        ' overwrites an earlier one.
                        Dim strLSNRn As String() = Mid(strVWZ(i), 6).Split(";")
                        ' Lieferscheinnummer
                        If strLSNRn.Length = 1 Then
                            strBetrag = strLSNRn(0)
                            OBJ_SORD.objKeys(16).data = New String() {strBetrag}
                        ElseIf strLSNRn.Length > 1 Then
                            ReDim OBJ_SORD.objKeys(16).data(strLSNRn.Length - 1)
                            For ii As Integer = 0 To strLSNRn.Length - 1
                                OBJ_SORD.objKeys(16).data(ii) = strLSNRn(ii)
                            Next
                        End If
                    End If
                Next
            Else
                strDateiname_TXT = ""
            End If

            ' The upload follows the index server's fixed order. checkinDocBegin returns an upload
            ' URL for the version, Upload sends the file there, and checkinDocEnd saves the sord
            ' with its index fields and returns the document with its new objId.
            Dim objDoc As New Document
            ReDim objDoc.docs(0)
            objDoc.docs(0) = New DocVersion
            ' The version takes the storage path and encryption set from the new sord.
            objDoc.docs(0).pathId = OBJ_SORD.path
            objDoc.docs(0).encryptionSet = OBJ_SORD.details.encryptionSet
            ' The file extension is taken from the local path by the connection helper.
            objDoc.docs(0).ext = IXConn.GetFileExt(ue_DokumentenPfad)
            objDoc = IXConn.ix.checkinDocBegin(objDoc)
            objDoc.docs(0).uploadResult = IXConn.Upload(objDoc.docs(0).url, ue_DokumentenPfad)
            objDoc = IXConn.ix.checkinDocEnd(OBJ_SORD, SordC.mbAll, objDoc, LockC.NO)
            ' *** ### *** ### *** ### ***
            ' ***  Referenz in FIBUCH  **
            ' *** ### *** ### *** ### ***
            ODBC_CMD_IBS.Dispose()

            ODBC_CMD_IBS = New OdbcCommand
            ODBC_CMD_IBS.Connection = ODBC_CNN_IBS
            ' ExecuteNonQuery needs an open connection, unlike the earlier Fill calls. The Finally
            ' block closes it again.
            ODBC_CNN_IBS.Open()

            If ue_FIRECHBU_ID > 0 Then
                ODBC_CMD_IBS.CommandText = "UPDATE FIRECHBU SET IDENT_ARCHIV = ? WHERE FIRMA = ? " &
                                           "  AND ID = ? " &
                                           "  AND ID_LFDNR = 0"
                ODBC_CMD_IBS.CommandType = CommandType.Text
                ' The reference stored is "DMS-" followed by the new object id. Invoice records
                ' keep it in IDENT_ARCHIV, and postings in TEXT2 below.
                ODBC_CMD_IBS.Parameters.Add("IDENT_ARCHIV", OdbcType.Char).Value = "DMS-" & objDoc.objId
                ODBC_CMD_IBS.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
                ODBC_CMD_IBS.Parameters.Add("ID", OdbcType.Numeric).Value = ue_FIRECHBU_ID
            Else
                ODBC_CMD_IBS.CommandText = "UPDATE FIBUCH SET TEXT2 = ? WHERE FIRMA = ? " &
                                           "  AND JOURNAL_NR = ? " &
                                           "  AND BELKR = ? " &
                                           "  AND USER_NR = ? " &
                                           "  AND LFD_NR_USER = ?"
                ODBC_CMD_IBS.CommandType = CommandType.Text
                ODBC_CMD_IBS.Parameters.Add("TEXT2", OdbcType.Char).Value = "DMS-" & objDoc.objId
                ODBC_CMD_IBS.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
                ODBC_CMD_IBS.Parameters.Add("JOURNAL_NR", OdbcType.Int).Value = ue_JOURNAL_NR
                ODBC_CMD_IBS.Parameters.Add("BELKR", OdbcType.Int).Value = ue_BELKR
                ODBC_CMD_IBS.Parameters.Add("USER_NR", OdbcType.Int).Value = ue_USER_NR
                ODBC_CMD_IBS.Parameters.Add("LFD_NR_USER", OdbcType.Int).Value = ue_LFD_NR_USER
            End If

            ' Only exactly one updated row counts as success. Any other count, including zero or
            ' several, shows a message and returns False. The document is already archived at that
            ' point.
            If ODBC_CMD_IBS.ExecuteNonQuery = 1 Then
                Try
                    ' A file found through the InELO fallback is already there and is not moved
                    ' again.
                    If InStr(ue_DokumentenPfad, "\InELO\") = 0 Then
                        If My.Computer.FileSystem.DirectoryExists(Path.GetDirectoryName(ue_DokumentenPfad) & "\InELO") = False Then
                            My.Computer.FileSystem.CreateDirectory(Path.GetDirectoryName(ue_DokumentenPfad) & "\InELO")
                        End If

                        ' Moves with overwrite so a same-named file already in InELO is replaced.
                        ' The companion .TXT follows only when it existed.
                        My.Computer.FileSystem.MoveFile(ue_DokumentenPfad, Path.GetDirectoryName(ue_DokumentenPfad) & "\InELO\" & Path.GetFileName(ue_DokumentenPfad), True)
                        If strDateiname_TXT <> "" Then
                            My.Computer.FileSystem.MoveFile(strDateiname_TXT, Path.GetDirectoryName(strDateiname_TXT) & "\InELO\" & Path.GetFileName(strDateiname_TXT), True)
                        End If
                    End If
                Catch ex As Exception
                End Try

                ' Any exception during the moves is caught and ignored, so the result stays True
                ' once the reference is written.
                Return True
            Else
                If ue_FIRECHBU_ID > 0 Then
                    MessageBox.Show("Kann ELO-Referenz (ObjectId) nicht in Rechnungsbuchsatz schreiben [" & ue_FIRECHBU_ID.ToString & "].", "ELOSoldevel_EinRng", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Kann ELO-Referenz (ObjectId) nicht in Buchung schreiben [" &
                                    ue_JOURNAL_NR.ToString("0000") & "-" &
                                    ue_BELKR.ToString("00") & "-" &
                                    ue_USER_NR.ToString("00") & "-" &
                                    ue_LFD_NR_USER.ToString("0000") & "-].", "ELOSoldevel_EinRng", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                Return False
            End If

        Catch ex As Exception
            ' Any exception in the whole flow is handed with the current stack trace to
            ' Fehlermeldung, and the call returns False.
            Dim objStackTrace As New StackTrace
            Dim Fehler As New Fehlermeldung(objStackTrace, ex, False, "")
            Return False

        Finally
            ' Runs on every exit, including the early Return statements, so tables, adapter,
            ' connection and command are disposed wherever the flow stopped.
            OdbcDt_Fibuch.Dispose()
            OdbcDt_FibuKost.Dispose()
            If ODBC_DA_IBS IsNot Nothing Then ODBC_DA_IBS.Dispose()

            If Not ODBC_CNN_IBS Is Nothing Then
                ' The connection is closed only when its state is non-zero, that is not Closed,
                ' and it is disposed in any case.
                If ODBC_CNN_IBS.State Then ODBC_CNN_IBS.Close()
                ODBC_CNN_IBS.Dispose()
            End If
            If ODBC_CMD_IBS IsNot Nothing Then ODBC_CMD_IBS.Dispose()

            If IXConn IsNot Nothing Then
                ' Ends the index server session whenever one was created, including after a failed
                ' upload or database update.
                IXConn.Logout()
                IXConn = Nothing
            End If

            If IXConnF IsNot Nothing Then
                IXConnF = Nothing
            End If
        End Try
    End Function

#End Region ' "ELOSoldevel"



End Module
