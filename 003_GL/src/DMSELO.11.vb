' Archives a scanned booking document in the ELO document store for the customer "EDV-PRIVITO",
' then records the resulting store reference in the booking. The function finds the file, falling
' back to an InELO subfolder, and loads the matching FIBUCH booking row over ODBC. It reads a root
' path from FISTAMM and resolves it to a target object id with GetItemID. It then hands the
' document and the booking fields to ELOPrivito_Dokument2ELO and writes "DMS-" plus the returned
' id into FIBUCH.TEXT2. One ODBC connection serves the fill, the scalar lookup and the update. The
' data adapter opens and closes it by itself, so it is opened explicitly only before the scalar
' query.
Imports System.Data.Odbc
Imports GL.iBSVariable

Partial Public Module DMSELO

    ''' <summary>
    ''' Returns True when the customer or path does not apply, when no target folder id is found, or
    ''' when archiving succeeds. Returns False after showing a message box, or after an exception.
    ''' </summary>
    Public Function ELOPrivito_AusRng(ue_FIRMA As Integer, ue_JOURNAL_NR As Integer, ue_BELKR As Integer, ue_USER_NR As Integer, ue_LFD_NR_USER As Integer, ue_DokumentenPfad As String) As Boolean

        Dim objIXSConnFact As EloixClient.IndexServer.IXConnFactory = Nothing
        Dim objIXSConn As EloixClient.IndexServer.IXConnection = Nothing

        Dim objDBConnDBIBS As System.Data.Odbc.OdbcConnection = Nothing
        Dim objDBCommDBIBS As System.Data.Odbc.OdbcCommand = Nothing
        Dim objDBDaDBIBS As System.Data.Odbc.OdbcDataAdapter = Nothing

        ' Holds the single booking row from the join query. The Finally block disposes of it on
        ' every exit path.
        Dim objDtBuch As New DataTable
        Dim objDrBuch As DataRow = Nothing

        Dim ELO_Name_Pfad_Kopfdaten As String = ""
        Dim ELO_Name_Pfad_Positionsdaten As String = ""
        Dim ELO_Name_Pfad_Root As String
        Dim ELO_ObjectId_Root As String = ""

        ' Filled from the booking row by EloLadeEloiBSFelder, then passed unchanged to
        ' ELOPrivito_Dokument2ELO.
        Dim EloBSFelder As New structEloiBSFelder
        Dim ELO_ObjectId_nu As Integer = 0

        Try

            ' Other customers and a blank path return True without touching the database, so
            ' callers treat them as success.
            If GLDLLVar.KundenKuerzel <> "EDV-PRIVITO" OrElse ue_DokumentenPfad.Trim = "" Then
                Return True
            End If

            If Not My.Computer.FileSystem.FileExists(ue_DokumentenPfad) Then

                ' A file may already have been moved on an earlier run. For example,
                ' C:\Scan\R1.pdf is retried as C:\Scan\InELO\R1.pdf, and the later move step skips
                ' it.
                Dim strInEloPfad As String = System.IO.Path.GetDirectoryName(ue_DokumentenPfad) & "\InELO\" & System.IO.Path.GetFileName(ue_DokumentenPfad)

                If My.Computer.FileSystem.FileExists(strInEloPfad) Then
                    ue_DokumentenPfad = strInEloPfad
                Else
                    MessageBox.Show("Kann Dokument nicht finden [" & ue_DokumentenPfad & "].", "ELOPrivito_AusRng", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

            End If

            objDBConnDBIBS = New OdbcConnection(GLDLLVar.cnnStrgDBIBS)
            objDBCommDBIBS = New OdbcCommand
            objDBCommDBIBS.Connection = objDBConnDBIBS
            ' LEFT JOINs keep the booking even when the company, address, tax rate or payment term
            ' is missing; those columns then come back null. FIPERS matches FIBUCH.SA against KTOA
            ' to find the address ident.
            objDBCommDBIBS.CommandText = "SELECT FIBUCH.*, " _
                                       & "RTRIM(GLFIRMA.BEZ1) AS GLFIRMA_BEZ1, " _
                                       & "RTRIM(GLADRES.NAME1) AS GLADRES_NAME1, " _
                                       & "RTRIM(GLADRES.STR) AS GLADRES_STR, " _
                                       & "RTRIM(GLADRES.PLZ_STR) AS GLADRES_PLZ_STR, " _
                                       & "RTRIM(GLADRES.ORT) AS GLADRES_ORT, " _
                                       & "GLSL_UST.SATZ AS GLSL_UST_SATZ, " _
                                       & "RTRIM(GLZB.BEZ) AS GLZB_BEZ " _
                                       & "FROM FIBUCH " _
                                       & "LEFT JOIN GLFIRMA " _
                                       & "ON GLFIRMA.FIRMA = FIBUCH.FIRMA " _
                                       & "LEFT JOIN FIPERS " _
                                       & "ON FIPERS.FIRMA = FIBUCH.FIRMA " _
                                       & "AND FIPERS.KTOA = FIBUCH.SA " _
                                       & "AND FIPERS.KTO = FIBUCH.KTO " _
                                       & "LEFT JOIN GLADRES " _
                                       & "ON GLADRES.IDENT = FIPERS.IDENT_ADRESSE " _
                                       & "LEFT JOIN GLSL_UST " _
                                       & "ON GLSL_UST.FIRMA = ? " _
                                       & "AND GLSL_UST.SL_UST = FIBUCH.SL_UST " _
                                       & "AND GLSL_UST.GRP = ? " _
                                       & "LEFT JOIN GLZB " _
                                       & "ON GLZB.FIRMA = ? " _
                                       & "AND GLZB.ZB = FIBUCH.ZB " _
                                       & "AND GLZB.GRP = ? " _
                                       & "WHERE FIBUCH.FIRMA = ? " _
                                       & "  AND FIBUCH.JOURNAL_NR = ? " _
                                       & "  AND FIBUCH.BELKR = ? " _
                                       & "  AND FIBUCH.USER_NR = ? " _
                                       & "  AND FIBUCH.LFD_NR_USER = ?"
            objDBCommDBIBS.CommandType = CommandType.Text
            ' ODBC binds "?" markers by position, not by name. These Adds must follow the SQL
            ' order: GLSL_UST company and group, GLZB company and group, then the five WHERE keys.
            objDBCommDBIBS.Parameters.Add("GLSL_UST_FIRMA", OdbcType.Int).Value = GLDLLVar.FIGRP_SL_UST_FIRMA
            objDBCommDBIBS.Parameters.Add("GLSL_UST_GRP", OdbcType.Char).Value = GLDLLVar.FIGRP_SL_UST
            objDBCommDBIBS.Parameters.Add("GLZB_FIRMA", OdbcType.Int).Value = GLDLLVar.FIGRP_ZB_FIRMA
            objDBCommDBIBS.Parameters.Add("GLZB_GRP", OdbcType.Char).Value = GLDLLVar.FIGRP_ZB
            objDBCommDBIBS.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
            objDBCommDBIBS.Parameters.Add("JOURNAL_NR", OdbcType.Int).Value = ue_JOURNAL_NR
            objDBCommDBIBS.Parameters.Add("BELKR", OdbcType.Int).Value = ue_BELKR
            objDBCommDBIBS.Parameters.Add("USER_NR", OdbcType.Int).Value = ue_USER_NR
            objDBCommDBIBS.Parameters.Add("LFD_NR_USER", OdbcType.Int).Value = ue_LFD_NR_USER
            objDBDaDBIBS = New OdbcDataAdapter(objDBCommDBIBS)
            objDBDaDBIBS.Fill(objDtBuch)

            ' Both zero rows and more than one row are rejected. For example, journal 12, BELKR 3,
            ' user 5, number 42 is shown as 0012-03-05-0042-.
            If objDtBuch.Rows.Count <> 1 Then
                MessageBox.Show("Kann Buchung nicht finden [" & ue_JOURNAL_NR.ToString("0000") & "-" & ue_BELKR.ToString("00") & "-" & ue_USER_NR.ToString("00") & "-" & ue_LFD_NR_USER.ToString("0000") & "-].",
                                "ELOPrivito_AusRng", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            objDrBuch = objDtBuch.Rows(0)

            objDBCommDBIBS = New OdbcCommand
            objDBCommDBIBS.Connection = objDBConnDBIBS
            ' The adapter closed the connection again after Fill, so it must be opened here for
            ' ExecuteScalar and the later ExecuteNonQuery.
            objDBConnDBIBS.Open()

            objDBCommDBIBS.CommandText = "SELECT DATEN FROM FISTAMM WHERE FIRMA = ? " _
                                       & "  AND IDENT = 'BELKR_SE' " _
                                       & "  AND SO_NR = '#' " _
                                       & "  AND BENUTZER = '*'"
            objDBCommDBIBS.CommandType = CommandType.Text
            ' Uses FIRMA from the fetched row rather than the argument; the WHERE clause makes
            ' both the same.
            objDBCommDBIBS.Parameters.Add("FIRMA", OdbcType.Int).Value = iBSInt(objDrBuch("FIRMA"))
            ELO_Name_Pfad_Root = iBSStr(objDBCommDBIBS.ExecuteScalar)

            ' Combines the FISTAMM root path with the booking's BELKR as text. Trailing blanks are
            ' trimmed so the empty check below works.
            ELO_ObjectId_Root = GetItemID(ELO_Name_Pfad_Root, iBSStr(objDrBuch("BELKR"))).TrimEnd()

            ' No target folder id means nothing is archived, and this still counts as success.
            If ELO_ObjectId_Root = "" Then Return True

            ' Exit Function without an assignment returns the Boolean default, False.
            If Not EloLadeEloiBSFelder(ELO_ObjectId_Root, "FIBUCH", objDrBuch, EloBSFelder) Then Exit Function

            ' ELO_ObjectId_nu starts at 0. Its value after this call becomes the reference written
            ' into TEXT2.
            If Not ELOPrivito_Dokument2ELO(EloBSFelder, ELO_ObjectId_nu, ue_DokumentenPfad, "D") Then
                Return False
            End If

            objDBCommDBIBS.Dispose()
            objDBCommDBIBS = New OdbcCommand
            objDBCommDBIBS.Connection = objDBConnDBIBS
            objDBCommDBIBS.CommandText = "UPDATE FIBUCH SET TEXT2 = ? " _
                                       & "WHERE FIRMA = ? " _
                                       & "  AND JOURNAL_NR = ? " _
                                       & "  AND BELKR = ? " _
                                       & "  AND USER_NR = ? " _
                                       & "  AND LFD_NR_USER = ?"
            objDBCommDBIBS.CommandType = CommandType.Text
            ' For example, an object id of 1234 is stored as "DMS-1234". The key parameters must
            ' stay in the same order as the "?" markers in the WHERE clause.
            objDBCommDBIBS.Parameters.Add("TEXT2", OdbcType.Char).Value = "DMS-" & CStr(ELO_ObjectId_nu)
            objDBCommDBIBS.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
            objDBCommDBIBS.Parameters.Add("JOURNAL_NR", OdbcType.Int).Value = ue_JOURNAL_NR
            objDBCommDBIBS.Parameters.Add("BELKR", OdbcType.Int).Value = ue_BELKR
            objDBCommDBIBS.Parameters.Add("USER_NR", OdbcType.Int).Value = ue_USER_NR
            objDBCommDBIBS.Parameters.Add("LFD_NR_USER", OdbcType.Int).Value = ue_LFD_NR_USER

            ' Only exactly one updated row counts as success. Otherwise the document is already in
            ' the store, but the booking carries no reference and the function returns False.
            If objDBCommDBIBS.ExecuteNonQuery = 1 Then

                ' Any move error is swallowed, so the function still returns True once the booking
                ' holds the reference.
                Try

                    ' InStr returns 0 only when the path is not already inside an InELO folder.
                    ' Files found through the fallback are therefore left where they are.
                    If InStr(ue_DokumentenPfad, "\InELO\") = 0 Then
                        If Not My.Computer.FileSystem.DirectoryExists(System.IO.Path.GetDirectoryName(ue_DokumentenPfad) & "\InELO") Then
                            My.Computer.FileSystem.CreateDirectory(System.IO.Path.GetDirectoryName(ue_DokumentenPfad) & "\InELO")
                        End If
                        ' Overwrite is True, so an older file with the same name in InELO is
                        ' replaced.
                        My.Computer.FileSystem.MoveFile(ue_DokumentenPfad, System.IO.Path.GetDirectoryName(ue_DokumentenPfad) & "\InELO\" & System.IO.Path.GetFileName(ue_DokumentenPfad), True)
                        If ELO_Name_Pfad_Kopfdaten <> "" Then
                            My.Computer.FileSystem.MoveFile(ELO_Name_Pfad_Kopfdaten, System.IO.Path.GetDirectoryName(ELO_Name_Pfad_Kopfdaten) & "\InELO\" & System.IO.Path.GetFileName(ELO_Name_Pfad_Kopfdaten), True)
                        End If
                        If ELO_Name_Pfad_Positionsdaten <> "" Then
                            My.Computer.FileSystem.MoveFile(ELO_Name_Pfad_Positionsdaten, System.IO.Path.GetDirectoryName(ELO_Name_Pfad_Positionsdaten) & "\InELO\" & System.IO.Path.GetFileName(ELO_Name_Pfad_Positionsdaten), True)
                        End If
                    End If

                Catch ex As Exception

                End Try

                Return True

            Else
                MessageBox.Show("Kann ELO-Referenz (ObjectId) nicht in Buchung schreiben [" & ue_JOURNAL_NR.ToString("0000") & "-" & ue_BELKR.ToString("00") & "-" & ue_USER_NR.ToString("00") & "-" & ue_LFD_NR_USER.ToString("0000") & "-].",
                                "ELOPrivito_AusRng", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False

            End If

        Catch ex As Exception
            ' Any exception during the lookup, the archiving or the update ends here. A
            ' Fehlermeldung is built from the stack trace and the exception, and the function
            ' returns False.
            Dim objTrace As StackTrace = New StackTrace()
            Dim objFehlermeldung As Fehlermeldung

            objFehlermeldung = New Fehlermeldung(objTrace, ex, False, "")
            ELOPrivito_AusRng = False
            Exit Function

        Finally

            ' Runs after every Return as well, so early exits release the table, the adapter, the
            ' connection and the last command.
            objDtBuch.Dispose()

            If Not objDBDaDBIBS Is Nothing Then
                objDBDaDBIBS.Dispose()
            End If

            If Not objDBConnDBIBS Is Nothing Then
                ' Early exits can leave the connection already closed, so Close is called only
                ' when its state says it is open.
                If objDBConnDBIBS.State <> ConnectionState.Closed Then objDBConnDBIBS.Close()
                objDBConnDBIBS.Dispose()
            End If

            If Not objDBCommDBIBS Is Nothing Then
                objDBCommDBIBS.Dispose()
            End If

            If Not objIXSConn Is Nothing Then
                objIXSConn.Logout()
                objIXSConn = Nothing
            End If

            If Not objIXSConnFact Is Nothing Then
                objIXSConnFact = Nothing
            End If

        End Try

    End Function

End Module
