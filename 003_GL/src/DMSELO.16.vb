' Archives a booking's scanned document in the ELO index server and writes the new ELO object id
' back onto the booking. It only acts when the customer code is "OAT" and a document path is
' given. It first resolves the file, either at the given path or in an "InELO" subfolder beside
' it, then loads the booking from FIBUCH through ODBC. It then creates a document under a
' configured folder and mask, checks the file in, and stores "DMS-" plus the object id in
' FIBUCH.TEXT2. Only after that update succeeds is the file moved into the "InELO" subfolder.
Imports System.Data.Odbc
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Web
Imports System.IO
Imports EloixClient.IndexServer

Partial Public Module DMSELO


#Region "ELOExportSonstRngCoBox"
    Public Function ELOOAT_AusRng(ByVal ue_FIRMA As Integer, ByVal ue_JOURNAL_NR As Integer, ByVal ue_BELKR As Integer, ByVal ue_USER_NR As Integer, ByVal ue_LFD_NR_USER As Integer, ByVal ue_DokumentenPfad As String) As Boolean
        Dim IXConnF As EloixClient.IndexServer.IXConnFactory = Nothing
        Dim IXConn As EloixClient.IndexServer.IXConnection = Nothing
        Dim cnnCMD As OdbcConnection = Nothing
        Dim cmdCMD As OdbcCommand = Nothing
        Dim adpCMD As OdbcDataAdapter = Nothing
        Dim dtbCMD As New DataTable
        Dim drwCMD As DataRow = Nothing
        Dim dtbSRCH As New DataTable

        Dim CreditCardImport_DokumentenPfad As String = ""
        Dim BackupPath As String = ""
        Dim CreditCardImport_Zahlungsart As String = ""

        Try
            ' A different customer code or a blank path is not an error, so the caller gets True
            ' and nothing is archived.
            If (iBSVariable.GLDLLVar.KundenKuerzel <> "OAT") OrElse (ue_DokumentenPfad.Trim = "") Then
                Return True
            End If

            If My.Computer.FileSystem.FileExists(ue_DokumentenPfad) Then
                ' ok
            Else
                ' A file archived earlier was moved into the "InELO" subfolder, so that location
                ' is tried second; for example, C:\Scan\a.pdf becomes C:\Scan\InELO\a.pdf.
                Dim ue_DokumentenPfadNeu = Path.GetDirectoryName(ue_DokumentenPfad) & "\InELO\" & Path.GetFileName(ue_DokumentenPfad)
                If My.Computer.FileSystem.FileExists(ue_DokumentenPfadNeu) Then
                    ue_DokumentenPfad = ue_DokumentenPfadNeu
                Else
                    MessageBox.Show("Kann Dokument nicht finden [" & ue_DokumentenPfad & "].", "ELOOAT_AusRng", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            End If

            ' The connection stays closed here, because the data adapter opens and closes it
            ' itself during Fill.
            cnnCMD = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            cmdCMD = New OdbcCommand

            cmdCMD.Connection = cnnCMD
            cmdCMD.CommandText = "SELECT FIBUCH.*," _
                                    & " RTRIM(GLFIRMA.BEZ1) AS GLFIRMA_BEZ1," _
                                    & " RTRIM(GLADRES.NAME1) AS GLADRES_NAME1," _
                                    & " RTRIM(GLADRES.STR) AS GLADRES_STR," _
                                    & " RTRIM(GLADRES.PLZ_STR) AS GLADRES_PLZ_STR," _
                                    & " RTRIM(GLADRES.ORT) AS GLADRES_ORT," _
                                    & " GLSL_UST.SATZ AS GLSL_UST_SATZ," _
                                    & " RTRIM(GLZB.BEZ) AS GLZB_BEZ" _
                                & " FROM FIBUCH" _
                                    & " LEFT JOIN GLFIRMA ON GLFIRMA.FIRMA = FIBUCH.FIRMA" _
                                    & " LEFT JOIN FIPERS ON FIPERS.FIRMA = FIBUCH.FIRMA AND FIPERS.KTOA = FIBUCH.SA AND FIPERS.KTO = FIBUCH.KTO" _
                                    & " LEFT JOIN GLADRES ON GLADRES.IDENT = FIPERS.IDENT_ADRESSE" _
                                    & " LEFT JOIN GLSL_UST ON GLSL_UST.FIRMA = ? AND GLSL_UST.SL_UST = FIBUCH.SL_UST AND GLSL_UST.GRP = ?" _
                                    & " LEFT JOIN GLZB ON GLZB.FIRMA = ? AND GLZB.ZB = FIBUCH.ZB AND GLZB.GRP = ?" _
                                & " WHERE FIBUCH.FIRMA = ?" _
                                & "   AND FIBUCH.JOURNAL_NR = ?" _
                                & "   AND FIBUCH.BELKR = ?" _
                                & "   AND FIBUCH.USER_NR = ?" _
                                & "   AND FIBUCH.LFD_NR_USER = ?"
            cmdCMD.CommandType = CommandType.Text
            ' ODBC binds "?" markers by position, not by name, so these Add calls must follow the
            ' order of the markers in the SQL: the two GLSL_UST join values, then the two GLZB
            ' join values, then the five key columns.
            cmdCMD.Parameters.Add("GLSL_UST_FIRMA", OdbcType.Int).Value = iBSVariable.GLDLLVar.FIGRP_SL_UST_FIRMA
            cmdCMD.Parameters.Add("GLSL_UST_GRP", OdbcType.Char).Value = iBSVariable.GLDLLVar.FIGRP_SL_UST
            cmdCMD.Parameters.Add("GLZB_FIRMA", OdbcType.Int).Value = iBSVariable.GLDLLVar.FIGRP_ZB_FIRMA
            cmdCMD.Parameters.Add("GLZB_GRP", OdbcType.Char).Value = iBSVariable.GLDLLVar.FIGRP_ZB
            cmdCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
            cmdCMD.Parameters.Add("JOURNAL_NR", OdbcType.Int).Value = ue_JOURNAL_NR
            cmdCMD.Parameters.Add("BELKR", OdbcType.Int).Value = ue_BELKR
            cmdCMD.Parameters.Add("USER_NR", OdbcType.Int).Value = ue_USER_NR
            cmdCMD.Parameters.Add("LFD_NR_USER", OdbcType.Int).Value = ue_LFD_NR_USER

            adpCMD = New OdbcDataAdapter(cmdCMD)
            adpCMD.Fill(dtbCMD)

            ' The five key values name one booking, so a missing row and several matching rows are
            ' both rejected.
            If dtbCMD.Rows.Count <> 1 Then
                ' The key is shown zero-padded; for example, journal 12, BELKR 3, user 5 and
                ' sequence 7 appear as 0012-03-05-0007-.
                MessageBox.Show("Kann Buchung nicht finden [" & ue_JOURNAL_NR.ToString("0000") & "-" & ue_BELKR.ToString("00") & "-" & ue_USER_NR.ToString("00") & "-" & ue_LFD_NR_USER.ToString("0000") & "-].", "ELOOAT_AusRng", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            drwCMD = dtbCMD.Rows(0)

            IXConnF = New IXConnFactory(iBSVariable.GLDLLVar.ELO_IndexserverURL, "ELO-OAT", "1.0")
            IXConn = IXConnF.Create(iBSVariable.GLDLLVar.ELO_Benutzer, iBSVariable.GLDLLVar.ELO_Passwort, "OATix", iBSVariable.GLDLLVar.ELO_RunAs)
            ' createDoc only prepares an unsaved entry in the configured folder with the
            ' configured mask; nothing is stored until checkinDocEnd runs.
            Dim newEditInfo As EditInfo = IXConn.Ix.createDoc(iBSVariable.GLDLLVar.ELO_OAT_AUSRNG_Ordner_Id, iBSVariable.GLDLLVar.ELO_OAT_AUSRNG_Mask_Id, Nothing, EditInfoC.mbSordDocAtt)
            Dim newSord As Sord = newEditInfo.sord

            newSord.name = Path.GetFileNameWithoutExtension(ue_DokumentenPfad)
            ' The booking's DAT_BELEG becomes the document date as an eight-digit year-month-day
            ' string.
            newSord.XDateIso = iBSDate(drwCMD("DAT_BELEG")).ToString("yyyyMMdd")
            CreditCardImport_Zahlungsart = "Unbezahlt"
            ' The first index field of the mask is set to "Unbezahlt" and the sixth to an empty
            ' value.
            newSord.objKeys(0).data = {CreditCardImport_Zahlungsart}
            CreditCardImport_Zahlungsart = ""
            newSord.objKeys(5).data = {CreditCardImport_Zahlungsart}

            Dim newDocument As EloixClient.IndexServer.Document = New EloixClient.IndexServer.Document With {
                                    .docs = New EloixClient.IndexServer.DocVersion() {New EloixClient.IndexServer.DocVersion}
                                          }
            ' The single document version takes its storage path and encryption set from the new
            ' entry, and its extension from the source file.
            newDocument.docs(0).pathId = newSord.path
            newDocument.docs(0).encryptionSet = newSord.details.encryptionSet
            newDocument.docs(0).ext = IXConn.GetFileExt(ue_DokumentenPfad)
            ' The check-in has to run in this order: checkinDocBegin returns the upload URL,
            ' Upload sends the file there, and checkinDocEnd saves the entry together with the
            ' uploaded version without leaving a lock. checkinDocEnd also returns the document
            ' that carries the new objId.
            newDocument = IXConn.Ix.checkinDocBegin(newDocument)
            newDocument.docs(0).uploadResult = IXConn.Upload(newDocument.docs(0).url, ue_DokumentenPfad)
            newDocument = IXConn.Ix.checkinDocEnd(newSord, SordC.mbAll, newDocument, LockC.NO)

            ' A fresh command is built for the update so that the nine parameters of the query are
            ' not carried over into it.
            cmdCMD.Dispose()
            cmdCMD = New OdbcCommand
            cmdCMD.Connection = cnnCMD
            ' The connection is opened explicitly here, because ExecuteNonQuery, unlike Fill,
            ' needs an open connection.
            cnnCMD.Open()
            cmdCMD.CommandText = "UPDATE FIBUCH SET TEXT2 = ? WHERE FIRMA = ?" _
                                & "   AND JOURNAL_NR = ?" _
                                & "   AND BELKR = ?" _
                                & "   AND USER_NR = ?" _
                                & "   AND LFD_NR_USER = ?"
            cmdCMD.CommandType = CommandType.Text
            ' For example, object id 4711 is stored as "DMS-4711" in TEXT2.
            cmdCMD.Parameters.Add("TEXT2", OdbcType.Char).Value = "DMS-" & newDocument.objId
            cmdCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
            cmdCMD.Parameters.Add("JOURNAL_NR", OdbcType.Int).Value = ue_JOURNAL_NR
            cmdCMD.Parameters.Add("BELKR", OdbcType.Int).Value = ue_BELKR
            cmdCMD.Parameters.Add("USER_NR", OdbcType.Int).Value = ue_USER_NR
            cmdCMD.Parameters.Add("LFD_NR_USER", OdbcType.Int).Value = ue_LFD_NR_USER
            ' The write-back counts as successful only if exactly one booking row was changed.
            If cmdCMD.ExecuteNonQuery = 1 Then
                Try
                    ' A path that already points into "InELO" came from the fallback above and is
                    ' left where it is. Any other file is moved there, overwriting a file of the
                    ' same name, and errors from the move are ignored, so the result stays True.
                    If InStr(ue_DokumentenPfad, "\InELO\") = 0 Then
                        If My.Computer.FileSystem.DirectoryExists(Path.GetDirectoryName(ue_DokumentenPfad) & "\InELO") = False Then
                            My.Computer.FileSystem.CreateDirectory(Path.GetDirectoryName(ue_DokumentenPfad) & "\InELO")
                        End If
                        My.Computer.FileSystem.MoveFile(ue_DokumentenPfad, Path.GetDirectoryName(ue_DokumentenPfad) & "\InELO\" & Path.GetFileName(ue_DokumentenPfad), True)
                        If CreditCardImport_DokumentenPfad <> "" Then
                            My.Computer.FileSystem.MoveFile(CreditCardImport_DokumentenPfad, Path.GetDirectoryName(CreditCardImport_DokumentenPfad) & "\InELO\" & Path.GetFileName(CreditCardImport_DokumentenPfad), True)
                        End If
                    End If
                Catch ex As Exception
                End Try
                Return True
            Else
                MessageBox.Show("Kann ELO-Referenz (ObjectId) nicht in Buchung schreiben [" & ue_JOURNAL_NR.ToString("0000") & "-" & ue_BELKR.ToString("00") & "-" & ue_USER_NR.ToString("00") & "-" & ue_LFD_NR_USER.ToString("0000") & "-].", "ELOOAT_AusRng", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

        Catch ex As Exception
            Dim st As New StackTrace
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
            ' Assigning to the function name sets the return value to False; the error itself is
            ' reported through Fehlermeldung.
            ELOOAT_AusRng = False
        Finally
            dtbCMD.Dispose()
            dtbSRCH.Dispose()

            If Not adpCMD Is Nothing Then adpCMD.Dispose()
            If Not cnnCMD Is Nothing Then
                ' State is used as a number here: Closed is zero, so any other state counts as
                ' true and leads to Close.
                If cnnCMD.State Then cnnCMD.Close()
                cnnCMD.Dispose()
            End If
            If Not cmdCMD Is Nothing Then cmdCMD.Dispose()

            ' Logging out ends the index server session on every path through the method,
            ' including the early returns above.
            If Not IXConn Is Nothing Then : IXConn.Logout() : IXConn = Nothing : End If
            If Not IXConnF Is Nothing Then IXConnF = Nothing
        End Try
    End Function
#End Region


End Module
