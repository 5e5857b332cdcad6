' Archives a document file in ELO for one FIBUCH booking, and reads or sets the archiving mode of
' an ELO entry, but only when GLDLLVar.KundenKuerzel matches the fixed customer code.
' ELOSoldevel_LagerAbgang finds the file, reads key=value stock fields from a same-named .TXT
' file, and loads the booking over ODBC. It then fills the index fields of a new ELO entry,
' uploads the file, writes "DMS-" plus the returned object id into FIBUCH.TEXT2, and moves the
' files into an InELO subfolder. The other two functions take such a TEXT2 value, strip the prefix
' and check out the entry. Every function opens its own index-server connection from GLDLLVar
' settings and logs out in Finally.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports System.Text
Imports sev.mwbase

Imports EloixClient.IndexServer
Imports combit.ListLabel27
Imports System.DirectoryServices

Imports telleRioWindowsControls2
Imports telleRioWindowsControls2.Controls
Imports telleRioWindowsControls2.Classes
Imports GL.iBSVariable

Partial Public Module DMSELO
    ''' <summary>
    ''' Returns True when nothing is to be done (other customer code or empty path) or when the
    ''' document is archived and linked; it returns False after any error message.
    ''' </summary>
    Public Function ELOSoldevel_LagerAbgang(ByVal ue_FIRMA As Integer, ByVal ue_JOURNAL_NR As Integer, ByVal ue_BELKR As Integer, ByVal ue_USER_NR As Integer, ByVal ue_LFD_NR_USER As Integer, ByVal ue_DokumentenPfad As String) As Boolean
        Dim lcfc As IXConnFactory = Nothing
        Dim lixc As IXConnection = Nothing
        Dim cnn As Odbc.OdbcConnection = Nothing
        Dim cmd As Odbc.OdbcCommand = Nothing
        Dim oDA As Odbc.OdbcDataAdapter = Nothing
        Dim oTab As New DataTable
        Dim oRow As DataRow = Nothing
        Dim dtKostenst As New DataTable

        Dim lPfad_Txt As String = ""

        Dim lLager_ArtNr As String = ""
        Dim lLager_Bez As String = ""
        Dim lLager_LsNum As String = ""
        Dim lLager_Menge As String = ""
        Dim lLager_EP As String = ""
        Dim lLager_Einheit As String = ""
        Dim lLager_GP As String = ""

        Dim lWert As String = ""

        ' The GLDLLVar checks come first, so bookings of other customers never touch the file
        ' system, the database or ELO.
        Try
            If GLDLLVar.KundenKuerzel <> "SOLDEVEL" Then
                Return True
            End If
            If ue_DokumentenPfad.Trim = "" Then
                Return True
            End If

            ' A file that is missing from the given path may already have been moved by an earlier
            ' successful run, so the InELO subfolder is tried: C:\Scan\A.pdf becomes
            ' C:\Scan\InELO\A.pdf.
            If Not My.Computer.FileSystem.FileExists(ue_DokumentenPfad) Then
                Dim lPfad_Quelle_InELO As String = Path.GetDirectoryName(ue_DokumentenPfad) & "\InELO\" & Path.GetFileName(ue_DokumentenPfad)
                If My.Computer.FileSystem.FileExists(lPfad_Quelle_InELO) Then
                    ue_DokumentenPfad = lPfad_Quelle_InELO
                Else
                    Windows.Forms.MessageBox.Show("Kann Dokument nicht finden [" & ue_DokumentenPfad & "].", "ELOSoldevel_LagerAbgang", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                    Return False
                End If
            End If

            ' The side file shares the document's folder and base name, so C:\Scan\InELO\A.pdf
            ' gives C:\Scan\InELO\A.TXT. When the fallback path was taken, the .TXT file is
            ' therefore looked for inside InELO as well.
            lPfad_Txt = Path.GetDirectoryName(ue_DokumentenPfad) & "\" & Path.GetFileNameWithoutExtension(ue_DokumentenPfad) & ".TXT"

            If My.Computer.FileSystem.FileExists(lPfad_Txt) Then
                ' Removing CR first lets CRLF and LF files both split cleanly on LF.
                ' Encoding.Default reads the file in the system's ANSI code page.
                Dim strTxtTemp As String = My.Computer.FileSystem.ReadAllText(lPfad_Txt, System.Text.Encoding.Default).Replace(vbCr, "")

                Dim txte() As String = strTxtTemp.Split(vbLf)
                ' Mid is 1-based and each start position is the key length plus one, so
                ' "LAGER_ARTNR=12-HP" yields "12-HP". A key that appears twice keeps its last
                ' value, and any key that is absent stays "".
                For n = 0 To txte.Length - 1
                    If txte(n).StartsWith("LAGER_ARTNR=") = True Then
                        lLager_ArtNr = Mid(txte(n), 13)
                    ElseIf txte(n).StartsWith("LAGER_BEZ=") = True Then
                        lLager_Bez = Mid(txte(n), 11)
                    ElseIf txte(n).StartsWith("LAGER_LSNUM=") = True Then
                        lLager_LsNum = Mid(txte(n), 13)
                    ElseIf txte(n).StartsWith("LAGER_MENGE=") = True Then
                        lLager_Menge = Mid(txte(n), 13)
                    ElseIf txte(n).StartsWith("LAGER_EP=") = True Then
                        lLager_EP = Mid(txte(n), 10)
                    ElseIf txte(n).StartsWith("LAGER_EINHEIT=") = True Then
                        lLager_Einheit = Mid(txte(n), 15)
                    ElseIf txte(n).StartsWith("LAGER_GP=") = True Then
                        lLager_GP = Mid(txte(n), 10)
                    End If
                Next
            End If

            ' The connection is not opened here: OdbcDataAdapter.Fill opens and closes a closed
            ' connection by itself, and only the UPDATE further down needs an explicit Open.
            cnn = New Odbc.OdbcConnection(GLDLLVar.cnnStrgDBIBS)
            cmd = New Odbc.OdbcCommand()
            cmd.Connection = cnn
            '
            cmd.CommandText = "SELECT FIBUCH.*, RTRIM(GLFIRMA.BEZ1) AS GLFIRMA_BEZ1" &
                ", RTRIM(GLADRES.NAME1) AS GLADRES_NAME1, RTRIM(GLADRES.STR) AS GLADRES_STR, RTRIM(GLADRES.PLZ_STR) AS GLADRES_PLZ_STR, RTRIM(GLADRES.ORT) AS GLADRES_ORT" &
                ", GLSL_UST.SATZ AS GLSL_UST_SATZ, RTRIM(GLZB.BEZ) AS GLZB_BEZ" &
                " FROM FIBUCH" &
                " LEFT JOIN GLFIRMA ON GLFIRMA.FIRMA = FIBUCH.FIRMA" &
                " LEFT JOIN FIPERS ON FIPERS.FIRMA = FIBUCH.FIRMA AND FIPERS.KTOA = FIBUCH.SA AND FIPERS.KTO = FIBUCH.KTO" &
                " LEFT JOIN GLADRES ON GLADRES.IDENT = FIPERS.IDENT_ADRESSE" &
                " LEFT JOIN GLSL_UST ON GLSL_UST.FIRMA = ? AND GLSL_UST.SL_UST = FIBUCH.SL_UST AND GLSL_UST.GRP = ?" &
                " LEFT JOIN GLZB ON GLZB.FIRMA = ? AND GLZB.ZB = FIBUCH.ZB AND GLZB.GRP = ?" &
                " WHERE FIBUCH.FIRMA = ?" &
                "   AND FIBUCH.JOURNAL_NR = ?" &
                "   AND FIBUCH.BELKR = ?" &
                "   AND FIBUCH.USER_NR = ?" &
                "   AND FIBUCH.LFD_NR_USER = ?"
            ' ODBC binds "?" placeholders by position, not by name. The Add calls must therefore
            ' follow the placeholder order: the two GLSL_UST join values, the two GLZB join
            ' values, then the five WHERE values.
            cmd.CommandType = CommandType.Text
            cmd.Parameters.Add("GLSL_UST_FIRMA", Odbc.OdbcType.Int).Value = GLDLLVar.FIGRP_SL_UST_FIRMA
            cmd.Parameters.Add("GLSL_UST_GRP", Odbc.OdbcType.Char).Value = GLDLLVar.FIGRP_SL_UST
            cmd.Parameters.Add("GLZB_FIRMA", Odbc.OdbcType.Int).Value = GLDLLVar.FIGRP_ZB_FIRMA
            cmd.Parameters.Add("GLZB_GRP", Odbc.OdbcType.Char).Value = GLDLLVar.FIGRP_ZB
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ue_FIRMA
            cmd.Parameters.Add("JOURNAL_NR", Odbc.OdbcType.Int).Value = ue_JOURNAL_NR
            cmd.Parameters.Add("BELKR", Odbc.OdbcType.Int).Value = ue_BELKR
            cmd.Parameters.Add("USER_NR", Odbc.OdbcType.Int).Value = ue_USER_NR
            cmd.Parameters.Add("LFD_NR_USER", Odbc.OdbcType.Int).Value = ue_LFD_NR_USER
            oDA = New Odbc.OdbcDataAdapter(cmd)
            oDA.Fill(oTab)
            ' Both zero rows and duplicate rows abort. The message shows the key zero-padded, so
            ' journal 12, BELKR 3, user 5 and running number 42 appear as "0012-03-05-0042-".
            If oTab.Rows.Count <> 1 Then
                Windows.Forms.MessageBox.Show("Kann Buchung nicht finden [" & ue_JOURNAL_NR.ToString("0000") & "-" & ue_BELKR.ToString("00") & "-" & ue_USER_NR.ToString("00") & "-" & ue_LFD_NR_USER.ToString("0000") & "-].", "ELOSoldevel_LagerAbgang", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                Return False
            End If
            oRow = oTab.Rows(0)

            '
            lcfc = New IXConnFactory(GLDLLVar.ELO_IndexserverURL, "ELO-Soldevel", "1.0")
            lixc = lcfc.Create(GLDLLVar.ELO_Benutzer, GLDLLVar.ELO_Passwort, "SOLDEVELix", GLDLLVar.ELO_RunAs)
            ' createDoc builds a new, not yet stored entry in the configured folder with the
            ' configured mask. The objKeys of its sord come from that mask, and the fixed indices
            ' 0 to 10 below rely on the mask's field order.
            Dim eiNew As EditInfo = lixc.Ix.createDoc(GLDLLVar.ELO_Soldevel_LAGER_AB_Ordner_Id, GLDLLVar.ELO_Soldevel_LAGER_AB_Mask_Id, Nothing, EditInfoC.mbSordDocAtt)
            Dim sord As Sord = eiNew.sord
            sord.name = Path.GetFileNameWithoutExtension(ue_DokumentenPfad)
            '
            'XDATE = Beleg-Datum
            sord.XDateIso = GLModule.iBSDate(oRow("DAT_BELEG")).ToString("yyyyMMdd")
            '
            '<DocMask lang="*">
            '	<ObjKey id="LAGER_ARTNR" name="Art.-Nr." type="TEXT" length="50" data="12-HP" />
            '	<ObjKey id="LAGER_BEZ" name="Bezeichnung" type="TEXT" length="150" data="ADAPTER WEIB   2-3" />
            '	<ObjKey id="LAGER_KONTO" name="Konto" type="TEXT" length="10" data="720099" />
            '	<ObjKey id="LAGER_PERIODE" name="Periode" type="TEXT" length="10" data="03.2023" />
            '	<ObjKey id="LAGER_LSNUM" name="Lieferschein" type="TEXT" length="12" data="341158" />
            '	<ObjKey id="LAGER_MENGE" name="Anzahl" type="TEXT" length="18" data="10,00" />
            '	<ObjKey id="LAGER_EP" name="Einzelpreis" type="TEXT" length="18" data="1,85" />
            '	<ObjKey id="LAGER_EINHEIT" name="Einheit" type="TEXT" length="18" data="Stk" />
            '	<ObjKey id="KOSTENSTELLE" name="Kostenstelle" type="TEXT" length="80" data="300" />
            '	<ObjKey id="LAGER_GP" name="Gesamtpreis" type="TEXT" length="18" data="18,50" />
            '	<ObjKey id="FILIALE" name="Filiale" type="TEXT" length="4" data="802" />
            '</DocMask>
            '
            lWert = lLager_ArtNr
            sord.objKeys(0).data = {lWert}
            lWert = lLager_Bez
            sord.objKeys(1).data = {lWert}
            lWert = GLModule.iBSLng(oRow("KTO")).ToString
            sord.objKeys(2).data = {lWert}
            ' Gives the period as a two-digit month, a dot and a four-digit year, so month 3
            ' becomes "03.".
            lWert = GLModule.iBSInt(oRow("BUMO_MM")).ToString("00") & "." & GLModule.iBSInt(oRow("BUMO_JJJJ")).ToString("0000")
            sord.objKeys(3).data = {lWert}
            lWert = lLager_LsNum
            sord.objKeys(4).data = {lWert}
            ' N2 uses the current culture. With "." as group separator and "," as decimal mark,
            ' 1234.5 becomes "1.234,50", and the Replace strips the group dot to give "1234,50",
            ' the format of the mask's sample values.
            lWert = GLModule.iBSDbl(lLager_Menge).ToString("N2").Replace(".", "")
            sord.objKeys(5).data = {lWert}
            lWert = GLModule.iBSDbl(lLager_EP).ToString("N2").Replace(".", "")
            sord.objKeys(6).data = {lWert}
            lWert = lLager_Einheit
            sord.objKeys(7).data = {lWert}

            ' A cost center on the booking row itself wins. Otherwise the distinct positive cost
            ' centers of this booking and of rows whose LFD_NR_USER_PR refers to it are collected.
            If GLModule.iBSLng(oRow("KOSTENSTELLE")) > 0 Then
                lWert = GLModule.iBSLng(oRow("KOSTENSTELLE")).ToString
                sord.objKeys(8).data = {lWert}
            Else
                ' The first command and adapter are released before being replaced; the connection
                ' object is reused.
                cmd.Dispose()
                oDA.Dispose()

                cmd = New Odbc.OdbcCommand()
                cmd.Connection = cnn
                '
                cmd.CommandText = "SELECT DISTINCT KOSTENSTELLE" &
                    " FROM FIBUCH" &
                    " WHERE FIRMA = ?" &
                    "   AND JOURNAL_NR = ?" &
                    "   AND BELKR = ?" &
                    "   AND USER_NR = ?" &
                    "   AND (LFD_NR_USER = ? OR LFD_NR_USER_PR = ?)" &
                    "   AND KOSTENSTELLE > 0" &
                    " ORDER BY KOSTENSTELLE ASC"
                cmd.CommandType = CommandType.Text
                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GLModule.iBSInt(oRow("FIRMA"))
                cmd.Parameters.Add("JOURNAL_NR", Odbc.OdbcType.Int).Value = GLModule.iBSInt(oRow("JOURNAL_NR"))
                cmd.Parameters.Add("BELKR", Odbc.OdbcType.Int).Value = GLModule.iBSInt(oRow("BELKR"))
                cmd.Parameters.Add("USER_NR", Odbc.OdbcType.Int).Value = GLModule.iBSInt(oRow("USER_NR"))
                cmd.Parameters.Add("LFD_NR_USER", Odbc.OdbcType.Int).Value = GLModule.iBSInt(oRow("LFD_NR_USER"))
                ' The same running number fills both placeholders, so the query matches the
                ' booking row and the rows that point to it.
                cmd.Parameters.Add("LFD_NR_USER_PR", Odbc.OdbcType.Int).Value = GLModule.iBSInt(oRow("LFD_NR_USER"))
                oDA = New Odbc.OdbcDataAdapter(cmd)
                oDA.Fill(dtKostenst)

                ' One result gives a single value, and several give a multi-value field in
                ' ascending order, for example {"300","410"}. With no result, key 8 keeps whatever
                ' createDoc put there.
                If dtKostenst.Rows.Count = 1 Then
                    lWert = GLModule.iBSLng(dtKostenst.Rows(0)("KOSTENSTELLE")).ToString
                    sord.objKeys(8).data = {lWert}
                ElseIf dtKostenst.Rows.Count > 1 Then
                    sord.objKeys(8).data = New String(dtKostenst.Rows.Count - 1) {}
                    For n = 0 To dtKostenst.Rows.Count - 1
                        sord.objKeys(8).data(n) = GLModule.iBSLng(dtKostenst.Rows(n)("KOSTENSTELLE")).ToString
                    Next
                End If
            End If

            lWert = GLModule.iBSDbl(lLager_GP).ToString("N2").Replace(".", "")
            sord.objKeys(9).data = {lWert}
            ' The company number doubles as the branch field, zero-padded to three digits, so
            ' company 8 becomes "008".
            lWert = GLModule.iBSInt(oRow("FIRMA")).ToString("000")
            sord.objKeys(10).data = {lWert}

            ' Upload takes three steps: checkinDocBegin returns an upload URL for a new version,
            ' Upload sends the file there, and checkinDocEnd stores the sord with all its index
            ' fields together with the version and returns the entry's objId.
            Dim aNewId As New Document
            aNewId.docs = {New DocVersion}
            aNewId.docs(0).pathId = sord.path
            aNewId.docs(0).encryptionSet = sord.details.encryptionSet
            aNewId.docs(0).ext = lixc.GetFileExt(ue_DokumentenPfad)
            aNewId = lixc.Ix.checkinDocBegin(aNewId)
            aNewId.docs(0).uploadResult = lixc.Upload(aNewId.docs(0).url, ue_DokumentenPfad)
            aNewId = lixc.Ix.checkinDocEnd(sord, SordC.mbAll, aNewId, LockC.NO)
            '
            cmd.Dispose()
            cmd = New Odbc.OdbcCommand()
            cmd.Connection = cnn
            ' The connection is opened explicitly because ExecuteNonQuery, unlike Fill, does not
            ' open it.
            cnn.Open()
            '
            cmd.CommandText = "UPDATE FIBUCH SET TEXT2 = ?" &
                " WHERE FIRMA = ?" &
                "   AND JOURNAL_NR = ?" &
                "   AND BELKR = ?" &
                "   AND USER_NR = ?" &
                "   AND LFD_NR_USER = ?"
            cmd.CommandType = CommandType.Text
            'Mit "DMS-" voran, kommt es nicht zur Verwechslung mit den Referenz-IDs von andocco (AT***** / ET*****)
            cmd.Parameters.Add("TEXT2", Odbc.OdbcType.Char).Value = "DMS-" & aNewId.objId
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ue_FIRMA
            cmd.Parameters.Add("JOURNAL_NR", Odbc.OdbcType.Int).Value = ue_JOURNAL_NR
            cmd.Parameters.Add("BELKR", Odbc.OdbcType.Int).Value = ue_BELKR
            cmd.Parameters.Add("USER_NR", Odbc.OdbcType.Int).Value = ue_USER_NR
            cmd.Parameters.Add("LFD_NR_USER", Odbc.OdbcType.Int).Value = ue_LFD_NR_USER
            ' Exactly one updated row counts as success. Zero or several rows show the error
            ' message, and the ELO entry created above is not removed here.
            If cmd.ExecuteNonQuery = 1 Then
                'Dokument nicht löschen -> MOVE
                Try
                    ' A document that was already found inside InELO is not moved again. MoveFile
                    ' overwrites an existing target, and CreateDirectory runs only when the
                    ' subfolder is missing.
                    If InStr(ue_DokumentenPfad, "\InELO\") = 0 Then
                        If Not My.Computer.FileSystem.DirectoryExists(Path.GetDirectoryName(ue_DokumentenPfad) & "\InELO") Then
                            My.Computer.FileSystem.CreateDirectory(Path.GetDirectoryName(ue_DokumentenPfad) & "\InELO")
                        End If

                        My.Computer.FileSystem.MoveFile(ue_DokumentenPfad, Path.GetDirectoryName(ue_DokumentenPfad) & "\InELO\" & Path.GetFileName(ue_DokumentenPfad), True)
                        ' Errors from either move land in the empty Catch, so the result stays
                        ' True once TEXT2 has been written.
                        If lPfad_Txt <> "" Then
                            My.Computer.FileSystem.MoveFile(lPfad_Txt, Path.GetDirectoryName(lPfad_Txt) & "\InELO\" & Path.GetFileName(lPfad_Txt), True)
                        End If
                    End If
                Catch ex As Exception
                End Try

                Return True
            Else
                Windows.Forms.MessageBox.Show("Kann ELO-Referenz (ObjectId) nicht in Buchung schreiben [" & ue_JOURNAL_NR.ToString("0000") & "-" & ue_BELKR.ToString("00") & "-" & ue_USER_NR.ToString("00") & "-" & ue_LFD_NR_USER.ToString("0000") & "-].", "ELOSoldevel_LagerAbgang", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                Return False
            End If

        Catch ex As Exception
            ' Any exception from the file system, ODBC or ELO ends here. It is passed with the
            ' current stack trace to Fehlermeldung, and the function returns False.
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex, False, "")
            Return False
        Finally
            '
            oTab.Dispose()
            dtKostenst.Dispose()
            If oDA IsNot Nothing Then
                oDA.Dispose()
            End If
            If cnn IsNot Nothing Then
                If cnn.State <> ConnectionState.Closed Then
                    cnn.Close()
                End If
                cnn.Dispose()
            End If
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
            '
            If lixc IsNot Nothing Then
                lixc.Logout()
                lixc = Nothing
            End If
            If lcfc IsNot Nothing Then
                lcfc = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns False both for another customer code and for a missing index-server URL, unlike
    ''' ELOSoldevel_MacheRevisionssicher, which returns True in those cases.
    ''' </summary>
    Public Function ELOSoldevel_IstRevisionssicher(ByVal ue_ObjectId As String) As Boolean
        Dim lcfc As IXConnFactory = Nothing
        Dim lixc As IXConnection = Nothing
        '
        Dim lObjId As String = ""

        Dim lWert As String = ""

        Try
            If GLDLLVar.KundenKuerzel <> "SOLDEVEL" Then
                Return False
            End If
            If GLDLLVar.ELO_IndexserverURL = "" Then
                Return False
            End If

            ' Mid from position 5 drops the "DMS-" prefix that ELOSoldevel_LagerAbgang writes into
            ' TEXT2, so "DMS-4711  " becomes "4711". TrimEnd removes trailing blanks, which a
            ' fixed-width column can return.
            lObjId = Mid(ue_ObjectId, 5).TrimEnd

            lcfc = New IXConnFactory(GLDLLVar.ELO_IndexserverURL, "ELO-Soldevel", "1.0")
            lixc = lcfc.Create(GLDLLVar.ELO_Benutzer, GLDLLVar.ELO_Passwort, "SOLDEVELix", GLDLLVar.ELO_RunAs)

            Dim eiNew As EditInfo
            ' The entry is read with LockC.NO, so no lock is left behind; only the archivingMode
            ' value 2002 counts as True.
            eiNew = lixc.Ix.checkoutSord(lObjId, EditInfoC.mbSord, LockC.NO)
            Dim sord As Sord = eiNew.sord

            If sord.details.archivingMode = 2002 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex, False, "")
            Return False
        Finally
            If lixc IsNot Nothing Then
                lixc.Logout()
                lixc = Nothing
            End If
            If lcfc IsNot Nothing Then
                lcfc = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Sets archivingMode to 2002 on the entry named by a "DMS-" TEXT2 value, then calls
    ''' ErzeugeStempelRebuFibu with the stripped id.
    ''' </summary>
    Public Function ELOSoldevel_MacheRevisionssicher(ByVal ue_ObjectId As String) As Boolean
        Dim lcfc As IXConnFactory = Nothing
        Dim lixc As IXConnection = Nothing
        '
        Dim lObjId As String = ""

        Dim lWert As String = ""

        Try
            If GLDLLVar.KundenKuerzel <> "SOLDEVEL" Then
                Return True
            End If
            If GLDLLVar.ELO_IndexserverURL = "" Then
                Return True
            End If

            ' Strips the prefix exactly as in ELOSoldevel_IstRevisionssicher, so the input must be
            ' the full TEXT2 value.
            lObjId = Mid(ue_ObjectId, 5).TrimEnd

            lcfc = New IXConnFactory(GLDLLVar.ELO_IndexserverURL, "ELO-Soldevel", "1.0")
            lixc = lcfc.Create(GLDLLVar.ELO_Benutzer, GLDLLVar.ELO_Passwort, "SOLDEVELix", GLDLLVar.ELO_RunAs)

            Dim eiNew As EditInfo
            eiNew = lixc.Ix.checkoutSord(lObjId, EditInfoC.mbSord, LockC.NO)
            Dim sord As Sord = eiNew.sord

            ' An entry that already has the value 2002 is not checked in again and not passed to
            ' ErzeugeStempelRebuFibu; the user sees a message, and the result is still True.
            If sord.details.archivingMode = 2002 Then
                Windows.Forms.MessageBox.Show("Dokument ist bereits revisionssicher.", "ELOSoldevel_MacheRevisionssicher", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                Return True
            Else
                ' Only the changed mode is new; checkinSord with SordC.mbAll writes the
                ' checked-out sord back without a lock.
                sord.details.archivingMode = 2002
                lixc.Ix.checkinSord(sord, SordC.mbAll, LockC.NO)
                ' ErzeugeStempelRebuFibu runs only after the check-in returned. If it throws, the
                ' function returns False even though the new mode is already stored.
                ErzeugeStempelRebuFibu(lObjId)
                Return True
            End If

        Catch ex As Exception
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex, False, "")
            Return False
        Finally
            If lixc IsNot Nothing Then
                lixc.Logout()
                lixc = Nothing
            End If
            If lcfc IsNot Nothing Then
                lcfc = Nothing
            End If
        End Try
    End Function
End Module
