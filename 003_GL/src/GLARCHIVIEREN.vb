' Collects documents, either every file of a watched directory or files picked by hand, tags them
' with checked keywords, users, one to three addresses and a note, and hands them as rows of a
' table to SDSModule.SDS_Archivieren. Load opens the ODBC connections, InitPGM fills the keyword,
' user and address grids and the empty document table, and btnNeu puts every grid back to its
' start state. Saving commits pending grid edits, validates with PruefenEingaben on a fresh view
' of dtAdressen, and then archives either all documents in one call or each document in its own
' call. A FileSystemWatcher keeps dtDokumente in step with the chosen directory, and files can be
' deleted once they are archived. dtDokumente, dtAdressen and the two paths read from the INI file
' are the state shared between handlers.
Imports GL
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports GL.iBSVariable

Partial Public Class GLARCHIVIEREN
    ''' <summary>
    ''' Opened in Load with GLDLLVar.cnnStrgDBIBS and closed in FormClosing; the grid queries run on
    ''' it whenever DBIBS_DBTYP is not "MSS".
    ''' </summary>
    Private cnnDBIBS As New OdbcConnection
    ''' <summary>
    ''' Opened only when DBIBS_DBTYP is "MSS", with user sds and the decrypted SDS password; the
    ''' queries on it use table names with the configured prefix filled in.
    ''' </summary>
    Private cnnSDS As New OdbcConnection
    ''' <summary>
    ''' Holds the columns XAW (checked) and PFAD (full file path) and is bound to ugDokumente;
    ''' InitPGM replaces this instance, and file dialogs, directory reads and watcher events add or
    ''' remove its rows.
    ''' </summary>
    Private dtDokumente As New DataTable
    ''' <summary>
    ''' Filled once in InitPGM, with an XAW column added; dvAdressen and the view built in
    ''' btnSpeichern both sit over it, so the search filter and the XAW filter never overwrite each
    ''' other.
    ''' </summary>
    Private dtAdressen As New DataTable
    ''' <summary>
    ''' Bound to ugAdressen and filtered only by the search text; it stays Nothing until InitPGM has
    ''' run.
    ''' </summary>
    Private dvAdressen As DataView

    ''' <summary>
    ''' Read from key WINARCHIV in section Pfade of the INI file at GLDLLVar.SDSPfadINI.
    ''' </summary>
    Private SDS_ArchivPfad As String = ""
    ''' <summary>
    ''' Read from key WINARCHIVSCAN, with a backslash and the user name appended; directory mode
    ''' opens this folder first when it exists.
    ''' </summary>
    Private SDS_ArchivScanPfad As String = ""

    ''' <summary>
    ''' True until Load has finished successfully; Load sets it to False after the initial reset
    ''' through btnNeu.
    ''' </summary>
    Private KeineEvents As Boolean = True

    ''' <summary>
    ''' Maps function keys to form actions: F2 clicks a selection menu entry of the focused control,
    ''' F7 or Escape ends, and F8 saves. Keys not handled here go to the base implementation.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.F1 Then
            ' F1 always returns True after creating the telleRioGlobal instance, so the key never
            ' reaches the base handler.
            Dim iBSG As New telleRioGlobal

            Return True
        ElseIf keyData = Keys.F2 Then
            Dim MM As Integer

            '-> Alle Activ-Elemente finden
            If Not Me.ActiveControl.ContextMenuStrip Is Nothing Then
                For MM = 0 To Me.ActiveControl.ContextMenuStrip.Items.Count - 1
                    ' The name is uppercased and cut to its first 11 characters, so for example
                    ' "tsmiAuswahlKunde" matches; only the first match is clicked.
                    If Mid(Me.ActiveControl.ContextMenuStrip.Items(MM).Name.ToUpper, 1, 11) = "TSMIAUSWAHL" Then
                        Me.ActiveControl.ContextMenuStrip.Items(MM).PerformClick()
                        Return True
                    End If
                Next
            End If
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            ' Escape and F7 take the same path as the button, so closing always runs FormClosing.
            btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            ' While the save button is disabled, F8 is not consumed and goes to the base handler.
            If btnSpeichern.Enabled Then
                btnSpeichern.PerformClick()
                Return True
            End If
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Turns Enter into Tab, but only when the message LParam equals this exact value; any other
    ''' Enter press goes through unchanged.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        '-> Wird durch die RETURN-Taste ausgelöst
        If keyData = System.Windows.Forms.Keys.Enter Then
            '-> Wurde die Enter-Taste im Grid oder Editor betätigt, return true
            If CInt(msg.LParam) = 18612225 Then
                ' SendKeys queues a Tab so focus moves on, and returning True keeps the Enter
                ' itself from reaching the control.
                System.Windows.Forms.SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        '-> Sonst Base aufrufen
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Win32 ANSI call that copies the value of a key in an INI section into the preallocated
    ''' buffer lpReturnedString, at most nSize characters, and falls back to lpDefault when the key
    ''' is missing.
    ''' </summary>
    Private Declare Function GetPrivateProfileString _
       Lib "kernel32" Alias "GetPrivateProfileStringA" _
      (ByVal lpApplicationName As String, _
      ByVal lpSchlüsselName As String, _
      ByVal lpDefault As String, _
      ByVal lpReturnedString As String, _
      ByVal nSize As Int32, _
      ByVal lpFileName As String) As Int32

    ''' <summary>
    ''' Archives every checked document in one call, with the same addresses, note, users and
    ''' keywords for all of them. It expects ue_dvAdressen to be filtered to checked addresses
    ''' already, which PruefenEingaben does.
    ''' </summary>
    Private Sub Archivieren(ByVal ue_dvAdressen As DataView)
        Dim objSDS As New SDSModule

        Try
            Dim dt As DataTable
            Dim intZeile As Integer

            ' SDS_Mache_Archiv_Tabelle supplies the table layout; each row added below is the
            ' entry kind from enumSDS_ARCHIV, DBNull, and the value.
            dt = objSDS.SDS_Mache_Archiv_Tabelle
            '-> Adr schreiben
            For intZeile = 0 To ue_dvAdressen.Count - 1
                ' Every row of the view is passed on; with the XAW=True filter set by validation
                ' that means one to three address keys.
                dt.Rows.Add(SDSModule.enumSDS_ARCHIV.ADRESSE, System.DBNull.Value, ue_dvAdressen.Item(intZeile)("SDS_KEY").ToString)
            Next

            '-> Notiz schreiben
            If Not uteKommentar.Text.StartsWith("***") Then
                dt.Rows.Add(SDSModule.enumSDS_ARCHIV.KURZTEXT, System.DBNull.Value, RTrim(uteKommentar.Text))
            Else
                dt.Rows.Add(SDSModule.enumSDS_ARCHIV.KURZTEXT, System.DBNull.Value, Mid(RTrim(uteKommentar.Text), 4))
                '-> Personen-Ident übergeben
                dt.Rows.Add(SDSModule.enumSDS_ARCHIV.IDENT, System.DBNull.Value, Mid(RTrim(uteKommentar.Text), 4))
            End If

            '-> Benuzter
            Dim e As UltraGridRow
            For Each e In ugBenutzer.Rows
                ' XAW is used as a Boolean by implicit conversion; unchecked users are left out.
                If e.Cells("XAW").Value Then
                    dt.Rows.Add(SDSModule.enumSDS_ARCHIV.PERSON, System.DBNull.Value, e.Cells("SDS_ID").Value.ToString)
                End If
            Next e

            '-> Kennworte
            For Each e In ugKennwort.Rows
                If e.Cells("XAW").Value Then
                    dt.Rows.Add(SDSModule.enumSDS_ARCHIV.KENNWORT, System.DBNull.Value, e.Cells("SDS_KEY").Value.ToString)
                End If
            Next e

            '-> Anlage
            For Each e In ugDokumente.Rows
                If e.Cells("XAW").Value Then
                    ' The full path from PFAD is what is passed as ANLAGE, one row per checked
                    ' document.
                    dt.Rows.Add(SDSModule.enumSDS_ARCHIV.ANLAGE, System.DBNull.Value, e.Cells("PFAD").Value.ToString)
                End If
            Next e

            ' Files are deleted only when SDS_Archivieren returns True and uchkLoeschen is
            ' checked, and that box can only be checked in directory mode.
            If objSDS.SDS_Archivieren(GLDLLVar.SDSHandle, dt) Then
                If uchkLoeschen.Checked Then
                    ' Walks dtDokumente backwards so that removing a row does not shift the rows
                    ' not yet visited; XAW here matches the grid because btnSpeichern and
                    ' CellChange commit edits before this runs.
                    For intZeile = dtDokumente.Rows.Count - 1 To 0 Step -1
                        If dtDokumente.Rows(intZeile)("XAW") Then
                            ' A failed delete is swallowed, so that document stays in the list and
                            ' the loop goes on to the next one.
                            Try
                                My.Computer.FileSystem.DeleteFile(dtDokumente.Rows(intZeile)("PFAD").ToString)
                                dtDokumente.Rows.Remove(dtDokumente.Rows(intZeile))
                            Catch ex As Exception

                            End Try
                        End If
                    Next

                End If
            End If
        Catch ex As Exception
            ' Errors are handed to Fehlermeldung with the current StackTrace, and the method ends
            ' without rethrowing; the other handlers follow the same pattern.
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Archives each checked document by itself, with its file name as the note and the same
    ''' addresses, users and keywords on each call. uteKommentar plays no part here, since single
    ''' mode disables it.
    ''' </summary>
    Private Sub ArchivierenEinzeln(ByVal ue_dvAdressen As DataView)
        Dim objSDS As New SDSModule

        Try
            Dim dt As DataTable
            Dim e As UltraGridRow

            dt = objSDS.SDS_Mache_Archiv_Tabelle

            ' Goes backwards through the grid rows because e.Delete removes the row from
            ' ugDokumente.Rows while the loop is still running.
            For intZeile As Integer = ugDokumente.Rows.Count - 1 To 0 Step -1
                e = ugDokumente.Rows(intZeile)
                If e.Cells("XAW").Value Then
                    ' The table is reused, so it is cleared first and every call carries only this
                    ' document's rows; addresses, users and keywords are added again on each pass.
                    dt.Rows.Clear()
                    '-> Adr schreiben
                    For i As Integer = 0 To ue_dvAdressen.Count - 1
                        dt.Rows.Add(SDSModule.enumSDS_ARCHIV.ADRESSE, System.DBNull.Value, ue_dvAdressen.Item(i)("SDS_KEY").ToString)
                    Next
                    '-> Notiz schreiben
                    dt.Rows.Add(SDSModule.enumSDS_ARCHIV.KURZTEXT, System.DBNull.Value, IO.Path.GetFileNameWithoutExtension(e.Cells("PFAD").Value.ToString))

                    '-> Benuzter
                    For Each e1 As UltraGridRow In ugBenutzer.Rows
                        If e1.Cells("XAW").Value Then
                            dt.Rows.Add(SDSModule.enumSDS_ARCHIV.PERSON, System.DBNull.Value, e1.Cells("SDS_ID").Value.ToString)
                        End If
                    Next e1

                    '-> Kennworte
                    For Each e1 As UltraGridRow In ugKennwort.Rows
                        If e1.Cells("XAW").Value Then
                            dt.Rows.Add(SDSModule.enumSDS_ARCHIV.KENNWORT, System.DBNull.Value, e1.Cells("SDS_KEY").Value.ToString)
                        End If
                    Next e1

                    '-> Anlage
                    dt.Rows.Add(SDSModule.enumSDS_ARCHIV.ANLAGE, System.DBNull.Value, e.Cells("PFAD").Value.ToString)


                    ' Each document succeeds or fails on its own; when SDS_Archivieren returns
                    ' False, that document stays in the list and the next one is tried.
                    If objSDS.SDS_Archivieren(GLDLLVar.SDSHandle, dt) Then
                        If uchkLoeschen.Checked Then
                            Try
                                My.Computer.FileSystem.DeleteFile(e.Cells("PFAD").Value.ToString)
                                ' Delete(False) removes the row without a confirmation prompt, and
                                ' Update writes the removal through to dtDokumente.
                                e.Delete(False)
                                e.Update()
                            Catch ex As Exception

                            End Try
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds one row per file of the directory to dtDokumente, with XAW preset from single mode, and
    ''' then points the watcher at that directory. It does not clear the table, so both callers
    ''' clear it first. It returns False only when an exception was raised.
    ''' </summary>
    Private Function EinlesenVerzeichnis(ByVal ue_Verzeichnis As String) As Boolean
        EinlesenVerzeichnis = True
        Try
            ' The existence check tests ugDokumente.Text; both callers set that caption to the
            ' same directory just before calling, so it matches ue_Verzeichnis.
            If My.Computer.FileSystem.DirectoryExists(ugDokumente.Text) Then
                Dim d As IO.DirectoryInfo

                d = New IO.DirectoryInfo(ue_Verzeichnis)

                ' GetFiles without a pattern lists every file directly in the folder but not in
                ' its subfolders.
                For Each f In d.GetFiles
                    Dim dr As DataRow

                    dr = dtDokumente.NewRow
                    ' In single mode every document starts checked, the same as
                    ' uchkEinzeln_CheckedChanged does to rows already listed.
                    If uchkEinzeln.Checked Then
                        dr("XAW") = True
                    Else
                        dr("XAW") = False
                    End If

                    dr("PFAD") = f.FullName
                    dtDokumente.Rows.Add(dr)
                Next

                ' The watcher is started only after the listing, so files created, deleted or
                ' renamed from now on update the table; callers switch raising events off before
                ' reading a directory again.
                fswPGM.Path = ue_Verzeichnis
                fswPGM.EnableRaisingEvents = True
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex)
            EinlesenVerzeichnis = False
        End Try
    End Function

    ''' <summary>
    ''' Reads the two INI paths, loads keywords, users and addresses into their grids and creates
    ''' the empty document table. It returns False on any exception, and Load then closes the form.
    ''' </summary>
    Private Function InitPGM() As Boolean
        InitPGM = True

        Dim cmdDBIBS As OdbcCommand = Nothing
        Dim odaDBIBS As New OdbcDataAdapter
        Dim odaSDS_BKEY As New OdbcDataAdapter
        Dim odaSDS_ADRE As New OdbcDataAdapter

        Try
            Dim dt As DataTable
            Dim strRet As String

            utcPGM.Appearance.ThemedElementAlpha = Alpha.Transparent
            utcPGM.ClientAreaAppearance.ThemedElementAlpha = Alpha.Opaque

            ' The API writes the value followed by a null character into this 1000-space buffer,
            ' and the rest of the buffer stays spaces.
            strRet = Space(1000)
            Call GetPrivateProfileString("Pfade", "WINARCHIV", "", strRet, 1000, GLDLLVar.SDSPfadINI)
            ' Trim removes the trailing spaces but not the null character, so the loop copies
            ' every character except the last. Example: "D:\Scan" plus Chr(0) is 8 characters, and
            ' the loop copies positions 1 to 7. A missing key leaves only Chr(0), the loop does
            ' not run, and the path stays "".
            strRet = strRet.Trim
            SDS_ArchivPfad = ""
            For MyCount As Integer = 1 To strRet.Length - 1
                SDS_ArchivPfad = SDS_ArchivPfad & Mid(strRet, MyCount, 1)
            Next

            strRet = Space(1000)
            Call GetPrivateProfileString("Pfade", "WINARCHIVSCAN", "", strRet, 1000, GLDLLVar.SDSPfadINI)
            strRet = strRet.Trim
            SDS_ArchivScanPfad = ""
            For MyCount As Integer = 1 To strRet.Length - 1
                SDS_ArchivScanPfad = SDS_ArchivScanPfad & Mid(strRet, MyCount, 1)
            Next
            '-> Den Benutzer anhängen, aber erst wenn das Pfad nicht leer ist, denn sonst ist es TEMP
            If SDS_ArchivScanPfad <> "" Then
                If Not SDS_ArchivScanPfad.EndsWith("\") Then SDS_ArchivScanPfad = SDS_ArchivScanPfad & "\"
                SDS_ArchivScanPfad = SDS_ArchivScanPfad & GLDLLVar.Benutzer
            End If


            cmdDBIBS = New OdbcCommand
            ' For "MSS" the statement runs on cnnSDS, with #SDS_PRAEFIX# replaced by SDS_Praefix;
            ' any other type queries schema SDS on cnnDBIBS. The same split is used for users and
            ' addresses.
            If GLDLLVar.DBIBS_DBTYP = "MSS" Then
                cmdDBIBS.Connection = cnnSDS
                cmdDBIBS.CommandText = "SELECT RTRIM(SDS_KEY) AS SDS_KEY, RTRIM(SDS_BEZEICHNUNG) AS SDS_BEZEICHNUNG FROM #SDS_PRAEFIX#ORKWGR WHERE SDS_ART = 1"
                '-> Klein -> Kleinschreibung
                If GLDLLVar.SDS_KleinGross = "KLEIN" Then
                    cmdDBIBS.CommandText = cmdDBIBS.CommandText.ToLower
                    cmdDBIBS.CommandText = cmdDBIBS.CommandText.Replace("#sds_praefix#", GLDLLVar.SDS_Praefix)
                Else
                    cmdDBIBS.CommandText = cmdDBIBS.CommandText.Replace("#SDS_PRAEFIX#", GLDLLVar.SDS_Praefix)
                End If
            Else
                cmdDBIBS.Connection = cnnDBIBS
                cmdDBIBS.CommandText = "SELECT RTRIM(SDS_KEY) AS SDS_KEY, RTRIM(SDS_BEZEICHNUNG) AS SDS_BEZEICHNUNG FROM SDS.ORKWGR WHERE SDS_ART = 1"
            End If
            cmdDBIBS.CommandType = CommandType.Text
            odaDBIBS.SelectCommand = cmdDBIBS
            dt = New DataTable
            odaDBIBS.Fill(dt)
            ' XAW is added after Fill and set False on every row, and AcceptChanges leaves all
            ' rows Unchanged before binding.
            dt.Columns.Add("XAW", GetType(Boolean))
            For Each dr As DataRow In dt.Rows
                dr("XAW") = False
            Next
            dt.AcceptChanges()

            ' Binding raises ugKennwort_InitializeLayout, which expects the columns SDS_KEY,
            ' SDS_BEZEICHNUNG and XAW.
            ugKennwort.DataSource = dt

            '-> User
            cmdDBIBS = New OdbcCommand
            If GLDLLVar.DBIBS_DBTYP = "MSS" Then
                cmdDBIBS.Connection = cnnSDS
                cmdDBIBS.CommandText = "SELECT RTRIM(SDS_ID) AS SDS_ID, RTRIM(SDS_NAME) AS SDS_NAME FROM #SDS_PRAEFIX#ALPEGR WHERE SDS_STATUS = 0"

                If GLDLLVar.SDS_KleinGross = "KLEIN" Then
                    cmdDBIBS.CommandText = cmdDBIBS.CommandText.ToLower
                    cmdDBIBS.CommandText = cmdDBIBS.CommandText.Replace("#sds_praefix#", GLDLLVar.SDS_Praefix)
                Else
                    cmdDBIBS.CommandText = cmdDBIBS.CommandText.Replace("#SDS_PRAEFIX#", GLDLLVar.SDS_Praefix)
                End If
            Else
                cmdDBIBS.Connection = cnnDBIBS
                cmdDBIBS.CommandText = "SELECT RTRIM(SDS_ID) AS SDS_ID, RTRIM(SDS_NAME) AS SDS_NAME FROM SDS.ALPEGR WHERE SDS_STATUS = 0"
            End If
            cmdDBIBS.CommandType = CommandType.Text
            odaDBIBS.SelectCommand = cmdDBIBS
            dt = New DataTable
            odaDBIBS.Fill(dt)
            dt.Columns.Add("XAW", GetType(Boolean))
            For Each dr As DataRow In dt.Rows
                ' The logged-on user is checked by default (SDS_ID compared without regard to
                ' case), so the check for at least one user passes without a click when that user
                ' is active.
                If dr("SDS_ID").ToString.ToLower = GLDLLVar.Benutzer.ToLower Then
                    dr("XAW") = True
                Else
                    dr("XAW") = False
                End If
            Next
            dt.AcceptChanges()

            ugBenutzer.DataSource = dt

            '-> Adressen
            cmdDBIBS = New OdbcCommand
            If GLDLLVar.DBIBS_DBTYP = "MSS" Then
                cmdDBIBS.Connection = cnnSDS
                ' selConcat gets the eight columns and the alias XALLES; uteSuchen_TextChanged
                ' filters on that column only.
                cmdDBIBS.CommandText = "SELECT RTRIM(SDS_KEY) AS SDS_KEY, RTRIM(SDS_NAME1) AS SDS_NAME1, RTRIM(SDS_NAME2) AS SDS_NAME2, RTRIM(SDS_LAND) AS SDS_LAND, RTRIM(SDS_PLZ) AS SDS_PLZ, RTRIM(SDS_ORT) AS SDS_ORT, RTRIM(SDS_TELEFON) AS SDS_TELEFON, RTRIM(SDS_TELEFAX) AS SDS_TELEFAX," & selConcat(New String() {"SDS_KEY", "SDS_NAME1", "SDS_NAME2", "SDS_LAND", "SDS_PLZ", "SDS_ORT", "SDS_TELEFON", "SDS_TELEFAX"}, "XALLES") & " FROM #SDS_PRAEFIX#ORADGR"

                If GLDLLVar.SDS_KleinGross = "KLEIN" Then
                    cmdDBIBS.CommandText = cmdDBIBS.CommandText.ToLower
                    cmdDBIBS.CommandText = cmdDBIBS.CommandText.Replace("#sds_praefix#", GLDLLVar.SDS_Praefix)
                Else
                    cmdDBIBS.CommandText = cmdDBIBS.CommandText.Replace("#SDS_PRAEFIX#", GLDLLVar.SDS_Praefix)
                End If
            Else
                cmdDBIBS.Connection = cnnDBIBS
                cmdDBIBS.CommandText = "SELECT RTRIM(SDS_KEY) AS SDS_KEY, RTRIM(SDS_NAME1) AS SDS_NAME1, RTRIM(SDS_NAME2) AS SDS_NAME2, RTRIM(SDS_LAND) AS SDS_LAND, RTRIM(SDS_PLZ) AS SDS_PLZ, RTRIM(SDS_ORT) AS SDS_ORT, RTRIM(SDS_TELEFON) AS SDS_TELEFON, RTRIM(SDS_TELEFAX) AS SDS_TELEFAX," & selConcat(New String() {"SDS_KEY", "SDS_NAME1", "SDS_NAME2", "SDS_LAND", "SDS_PLZ", "SDS_ORT", "SDS_TELEFON", "SDS_TELEFAX"}, "XALLES") & " FROM SDS.ORADGR"
            End If
            cmdDBIBS.CommandType = CommandType.Text
            odaSDS_ADRE.SelectCommand = cmdDBIBS

            ' Filled into the field itself so that dvAdressen and the save view see the same rows
            ' and XAW values.
            odaSDS_ADRE.Fill(dtAdressen)
            dtAdressen.Columns.Add("XAW", GetType(Boolean))
            For Each dr As DataRow In dtAdressen.Rows
                dr("XAW") = False
            Next
            dtAdressen.AcceptChanges()

            ' Only dvAdressen is shown in the grid; saving builds its own view so that the search
            ' filter does not decide what gets archived.
            dvAdressen = New DataView(dtAdressen)
            ugAdressen.DataSource = dvAdressen

            ' A fresh table with just the two columns read by ugDokumente_InitializeLayout and the
            ' archive methods.
            dtDokumente = New DataTable
            dtDokumente.Columns.Add("XAW", GetType(Boolean))
            dtDokumente.Columns.Add("PFAD", GetType(String))
            ugDokumente.DataSource = dtDokumente
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex)
            InitPGM = False
        Finally
            ' Runs whether loading succeeded or failed; the connections stay open until
            ' FormClosing.
            If Not odaDBIBS Is Nothing Then odaDBIBS.Dispose()
            If Not cmdDBIBS Is Nothing Then cmdDBIBS.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Checks in this order: the note (not in single mode), at least one keyword, one user, one
    ''' document, then one to three addresses. The first failure shows a message, focuses the
    ''' control concerned and returns False. Its side effect, the XAW filter on ue_dvAdressen, is
    ''' what the archive methods rely on.
    ''' </summary>
    Private Function PruefenEingaben(ByVal ue_dvAdressen As DataView) As Boolean
        PruefenEingaben = True
        Try
            If Not uchkEinzeln.Checked Then
                ' In single mode each note comes from a file name, so no note is required.
                If uteKommentar.Text.Trim = "" Then
                    MessageBox.Show("Bitte geben Sie den Kommentar ein.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    uteKommentar.Focus()
                    Return False
                End If
            End If

            Dim blnXAW As Boolean = False
            Dim e As UltraGridRow
            For Each e In ugKennwort.Rows
                ' The search stops at the first checked row; the same check is repeated for users
                ' and documents.
                If e.Cells("XAW").Value Then
                    blnXAW = True
                    Exit For
                End If
            Next
            If Not blnXAW Then
                MessageBox.Show("Bitte wählen Sie mind. ein Kennwort aus.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ugKennwort.Focus()
                Return False
            End If

            blnXAW = False
            For Each e In ugBenutzer.Rows
                If e.Cells("XAW").Value Then
                    blnXAW = True
                    Exit For
                End If
            Next
            If Not blnXAW Then
                MessageBox.Show("Bitte wählen Sie mind. eine Benutzer aus.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ugBenutzer.Focus()
                Return False
            End If

            blnXAW = False
            For Each e In ugDokumente.Rows
                If e.Cells("XAW").Value Then
                    blnXAW = True
                    Exit For
                End If
            Next
            If Not blnXAW Then
                MessageBox.Show("Bitte wählen Sie mind. ein Dokument aus.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ugDokumente.Focus()
                Return False
            End If

            ' The filter stays on the view after returning; e.g. four checked addresses give Count
            ' 4, the message appears and the address tab is selected.
            ue_dvAdressen.RowFilter = "XAW=True"
            If Not (ue_dvAdressen.Count >= 1 AndAlso ue_dvAdressen.Count <= 3) Then
                MessageBox.Show("Bitte mindestens eine, jedoch höchstens drei Adressen zuordnen.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                utcPGM.SelectedTab = utcPGM.Tabs("ADRESSEN")
                ugAdressen.Focus()
                Return False
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex)
            ' Any exception counts as a failed check, so nothing is archived.
            PruefenEingaben = False
        End Try
    End Function

#Region "Form-Events"
    ''' <summary>
    ''' Positions the form, opens the connections, loads the data and resets the input through
    ''' btnNeu; if loading fails the form closes at once.
    ''' </summary>
    Private Sub GLARCHIVIEREN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The saved start position is used only for a non-modal form opened from the menu program.
        If Not Me.Modal AndAlso GLDLLVar.MitMenueProgramm Then
            Me.SetDesktopLocation(StartPosX, StartPosY)
        End If

        Me.Text = Me.Text & " [1.0]"

        Me.tipFTaste.SetToolTip(btnEnde, "F7")
        Me.tipFTaste.SetToolTip(btnSpeichern, "F8")


        cnnDBIBS.ConnectionString = GLDLLVar.cnnStrgDBIBS
        cnnDBIBS.Open()
        '-> SDS öffnen, wenn über Verlinkte Tabellen
        If GLDLLVar.DBIBS_DBTYP = "MSS" Then
            '-> SDS-User-Passwort entschlüsseln
            Dim objEnt As New iBSCrypt
            ' The password stored in GLDLLVar.SDS_Passwort is passed through iBSCrypt, and the
            ' result from DecryptedString goes into a connection string for user sds on DSN
            ' DBIBS_DSN.
            objEnt.Entschluesseln(True, GLDLLVar.SDS_Passwort, "SDS")

            Dim cnnStrg As String = "uid=sds;dsn=" & GLDLLVar.DBIBS_DSN & ";pwd=" & objEnt.DecryptedString

            cnnSDS.ConnectionString = cnnStrg
            cnnSDS.Open()
        End If

        ' After a failed InitPGM the form is closed and disposed; otherwise btnNeu sets the start
        ' state before KeineEvents becomes False.
        If Not InitPGM() Then
            Me.Close()
            Me.Dispose()
        Else
            btnNeu.PerformClick()

            KeineEvents = False
        End If
    End Sub
    Private Sub GLARCHIVIEREN_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Calls the myPGMEnde callback with the form name when one is set, then closes the
        ' connections opened in Load.
        If Not myPGMEnde Is Nothing Then Call myPGMEnde(Me.Name)

        If GLDLLVar.DBIBS_DBTYP = "MSS" Then
            ' State is tested as a number; ConnectionState.Closed is 0, so any other state counts
            ' as open and gets closed.
            If cnnSDS.State Then cnnSDS.Close()
        End If
        cnnDBIBS.Close()

    End Sub
    Private Sub GLARCHIVIEREN_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Minimizing hides the form instead of leaving it minimized.
        If Me.WindowState = FormWindowState.Minimized Then Me.Hide()
    End Sub
#End Region

#Region "Toolbar-Events"
    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        'Toolbar-Hardcopy
    End Sub

    ''' <summary>
    ''' The toolbar buttons only click the matching form buttons, so keys, toolbar and buttons run
    ''' the same code.
    ''' </summary>
    Private Sub tsbEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEnde.Click
        btnEnde.PerformClick()
    End Sub
    Private Sub tsbEnde_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEnde.MouseEnter
        ' The tooltip is copied from the button caption each time the mouse enters.
        Me.tsbEnde.ToolTipText = btnEnde.Text
    End Sub

    Private Sub tsbSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSpeichern.Click
        btnSpeichern.PerformClick()
    End Sub
    Private Sub tsbSpeichern_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSpeichern.MouseEnter
        Me.tsbSpeichern.ToolTipText = btnSpeichern.Text
    End Sub

    Private Sub tsbNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNeu.Click
        btnNeu.PerformClick()
    End Sub
#End Region

#Region "Button-Events"
    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        ' Closing raises FormClosing, which runs the callback and closes the connections.
        Me.Close()
    End Sub

    Private Sub btnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click
        Try
            ' Commits any grid edit still pending so the XAW values in the DataTables match the
            ' last click before validation reads them.
            ugKennwort.PerformAction(UltraGridAction.CommitRow)
            ugDokumente.PerformAction(UltraGridAction.CommitRow)
            ugAdressen.PerformAction(UltraGridAction.CommitRow)

            ' A new view over dtAdressen, given to validation to filter on XAW and then to the
            ' archive method that was chosen.
            Dim dv As New DataView(dtAdressen)
            If PruefenEingaben(dv) Then
                ' Single mode makes one archive call per document; otherwise all documents go out
                ' in one call.
                If uchkEinzeln.Checked Then
                    Call ArchivierenEinzeln(dv)
                Else
                    Call Archivieren(dv)
                End If
                ' The reset runs after either archive path, because neither method returns whether
                ' archiving worked.
                btnNeu.PerformClick()
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex)
        End Try
    End Sub

#Region "Grid-Events"
    ''' <summary>
    ''' Shared by all four grids: a change in an XAW cell reads the current Value, writes back its
    ''' inverse and commits the row at once, so the bound DataRow holds the new check state before
    ''' anything else reads it.
    ''' </summary>
    Private Sub ugFelder_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ugKennwort.CellChange, ugDokumente.CellChange, ugAdressen.CellChange, ugBenutzer.CellChange
        Try

            If e.Cell.Column.Key.ToUpper = "XAW" Then
                e.Cell.Value = Not CBool(e.Cell.Value)
                e.Cell.Row.Update()

                ' sender is whichever of the four grids raised the event.
                Dim u As UltraGrid = sender
                u.PerformAction(UltraGridAction.CommitRow)

            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Layout for the keyword grid. Every column starts not editable and without a tab stop; only
    ''' XAW is made editable, and any column not listed is hidden.
    ''' </summary>
    Private Sub ugKennwort_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugKennwort.InitializeLayout
        e.Layout.TabNavigation = TabNavigation.NextControlOnLastCell

        e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        e.Layout.UseFixedHeaders = True
        e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = ScrollBounds.ScrollToFill

        '-> User soll keine Zeilen anfügen, löschen, updaten
        e.Layout.Override.AllowAddNew = AllowAddNew.No
        e.Layout.Override.AllowDelete = DefaultableBoolean.False
        e.Layout.Override.AllowUpdate = DefaultableBoolean.True

        e.Layout.Override.AllowColSizing = AllowColSizing.Free


        '-> Zelleinstellungen
        e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
        e.Layout.Override.CellClickAction = CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = DefaultableBoolean.True

        e.Layout.Override.SelectTypeCell = SelectType.Extended
        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.SelectTypeRow = SelectType.None

        '-> Headerstyle
        e.Layout.Override.HeaderClickAction = HeaderClickAction.SortMulti
        e.Layout.Override.HeaderStyle = HeaderStyle.Default
        e.Layout.Override.RowAlternateAppearance.BackColor = Color.Gainsboro
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver


        '-> Style zum Selektieren, der Zeilen
        e.Layout.Override.ActiveRowAppearance.ForeColor = Color.FromKnownColor(KnownColor.HighlightText)
        e.Layout.Override.ActiveRowAppearance.BackColor = Color.FromKnownColor(KnownColor.Highlight)


        '-> Sortierung hinzufügen
        e.Layout.Bands(0).SortedColumns.Add(e.Layout.Bands(0).Columns("SDS_KEY"), False)

        For Each c As UltraGridColumn In e.Layout.Bands(0).Columns
            With c
                .CellActivation = Activation.NoEdit
                .TabStop = False

                Select Case c.Key.ToUpper
                    Case "XAW"
                        .Header.Caption = ""
                        .Width = 25
                        .TabStop = True
                        .CellClickAction = CellClickAction.Edit
                        .CellActivation = Activation.AllowEdit

                        .CellAppearance.TextHAlign = HAlign.Center
                        .Header.Appearance.TextHAlign = HAlign.Center
                    Case "SDS_KEY"
                        .Header.Caption = "Kennwort"
                        .Width = 120

                        .CellAppearance.TextHAlign = HAlign.Left
                        .Header.Appearance.TextHAlign = HAlign.Left
                    Case "SDS_BEZEICHNUNG"
                        .Header.Caption = "Bezeichnung"
                        ' Width 1 works with ExtendLastColumn: as the last visible column,
                        ' SDS_BEZEICHNUNG is stretched over the width that is left.
                        .Width = 1

                        .CellAppearance.TextHAlign = HAlign.Left
                        .Header.Appearance.TextHAlign = HAlign.Left
                    Case Else
                        .Hidden = True
                End Select
            End With
        Next

        '-> Spaltenreihenfolge
        Dim VPos As Integer

        ' VPos starts at 0, so the order is XAW 0, SDS_KEY 1, SDS_BEZEICHNUNG 2.
        e.Layout.Bands(0).Columns("XAW").Header.VisiblePosition = VPos
        VPos = VPos + 1
        e.Layout.Bands(0).Columns("SDS_KEY").Header.VisiblePosition = VPos
        VPos = VPos + 1
        e.Layout.Bands(0).Columns("SDS_BEZEICHNUNG").Header.VisiblePosition = VPos
        VPos = VPos + 1

    End Sub

    ''' <summary>
    ''' Fills the document list: directory mode clears it and reads a chosen folder, file mode adds
    ''' the files picked to what is already listed.
    ''' </summary>
    Private Sub btnDokumente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDokumente.Click
        ' The watcher is stopped first so no events from the old folder arrive while the list is
        ' rebuilt.
        fswPGM.EnableRaisingEvents = False

        If uchkVerzeichnis.Checked Then
            dtDokumente.Rows.Clear()

            Dim objFB As New FolderBrowserDialog

            ' The grid caption holds the current directory, so the dialog opens there when it
            ' still exists.
            If My.Computer.FileSystem.DirectoryExists(ugDokumente.Text) Then
                objFB.SelectedPath = ugDokumente.Text
            End If

            Try
                ' On Cancel the caption keeps the old path and the same folder is read again,
                ' which restores the cleared list; if the caption is not a directory, nothing is
                ' loaded and the watcher stays off.
                If objFB.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ugDokumente.Text = objFB.SelectedPath
                End If

                Call EinlesenVerzeichnis(ugDokumente.Text)
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim f As New Fehlermeldung(st, ex)
            End Try

        Else
            Dim o As New OpenFileDialog

            Try
                ' Several files can be picked at once; the list is not cleared, so repeated picks
                ' add to it.
                o.Multiselect = True
                If o.ShowDialog = Windows.Forms.DialogResult.OK Then
                    For MyCount As Integer = 0 To o.FileNames.Length - 1
                        Dim dr As DataRow
                        dr = dtDokumente.NewRow
                        ' Files picked by hand always start checked.
                        dr("XAW") = True
                        dr("PFAD") = o.FileNames(MyCount)
                        dtDokumente.Rows.Add(dr)
                    Next

                End If
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim f As New Fehlermeldung(st, ex)
            Finally
                If Not o Is Nothing Then o.Dispose()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Layout for the document grid, built like the keyword grid but without sorting; PFAD, as the
    ''' last column, is stretched to fill the width.
    ''' </summary>
    Private Sub ugDokumente_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugDokumente.InitializeLayout
        e.Layout.TabNavigation = TabNavigation.NextControlOnLastCell

        e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        e.Layout.UseFixedHeaders = True
        e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = ScrollBounds.ScrollToFill

        '-> User soll keine Zeilen anfügen, löschen, updaten
        e.Layout.Override.AllowAddNew = AllowAddNew.No
        e.Layout.Override.AllowDelete = DefaultableBoolean.False
        e.Layout.Override.AllowUpdate = DefaultableBoolean.True

        e.Layout.Override.AllowColSizing = AllowColSizing.Free


        '-> Zelleinstellungen
        e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
        e.Layout.Override.CellClickAction = CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = DefaultableBoolean.True

        e.Layout.Override.SelectTypeCell = SelectType.Extended
        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.SelectTypeRow = SelectType.None

        '-> Headerstyle
        e.Layout.Override.HeaderClickAction = HeaderClickAction.SortMulti
        e.Layout.Override.HeaderStyle = HeaderStyle.Default
        e.Layout.Override.RowAlternateAppearance.BackColor = Color.Gainsboro
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver


        '-> Style zum Selektieren, der Zeilen
        e.Layout.Override.ActiveRowAppearance.ForeColor = Color.FromKnownColor(KnownColor.HighlightText)
        e.Layout.Override.ActiveRowAppearance.BackColor = Color.FromKnownColor(KnownColor.Highlight)


        For Each c As UltraGridColumn In e.Layout.Bands(0).Columns
            With c
                .CellActivation = Activation.NoEdit
                .TabStop = False

                Select Case c.Key.ToUpper
                    Case "XAW"
                        .Header.Caption = ""
                        .Width = 25
                        .TabStop = True
                        .CellClickAction = CellClickAction.Edit
                        .CellActivation = Activation.AllowEdit

                        .CellAppearance.TextHAlign = HAlign.Center
                        .Header.Appearance.TextHAlign = HAlign.Center
                    Case "PFAD"
                        .Header.Caption = "Dokumentenpfad"
                        .Width = 1

                        .CellAppearance.TextHAlign = HAlign.Left
                        .Header.Appearance.TextHAlign = HAlign.Left
                    Case Else
                        .Hidden = True
                End Select
            End With
        Next

        '-> Spaltenreihenfolge
        Dim VPos As Integer

        ' The order is XAW 0, PFAD 1.
        e.Layout.Bands(0).Columns("XAW").Header.VisiblePosition = VPos
        VPos = VPos + 1
        e.Layout.Bands(0).Columns("PFAD").Header.VisiblePosition = VPos
        VPos = VPos + 1

    End Sub

#End Region

    ''' <summary>
    ''' Returns the form to its start state: note empty, keywords and addresses unchecked,
    ''' selections cleared, main tab shown. Users keep their check state, and the address search
    ''' text is left as it is.
    ''' </summary>
    Private Sub btnNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeu.Click
        Try
            uteKommentar.Text = ""

            ' Each row is committed on its own so every DataRow receives the False value.
            For Each dr As UltraGridRow In ugKennwort.Rows
                dr.Cells("XAW").Value = False
                dr.Update()
                ugKennwort.PerformAction(UltraGridAction.CommitRow)
            Next
            ugKennwort.ActiveRow = Nothing
            ugKennwort.Selected.Rows.Clear()

            ugBenutzer.ActiveRow = Nothing
            ugBenutzer.Selected.Rows.Clear()

            ' In directory mode the list mirrors the folder, so its rows stay and are only
            ' unchecked; in file mode the list is emptied.
            If uchkVerzeichnis.Checked Then
                For Each dr As UltraGridRow In ugDokumente.Rows
                    If dr.Cells("XAW").Value Then
                        dr.Cells("XAW").Value = False
                        dr.Update()
                        ugDokumente.PerformAction(UltraGridAction.CommitRow)
                    End If
                Next
            Else
                dtDokumente.Rows.Clear()
            End If
            ugDokumente.ActiveRow = Nothing
            ugDokumente.Selected.Rows.Clear()

            For Each dr As UltraGridRow In ugAdressen.Rows
                If dr.Cells("XAW").Value Then
                    dr.Cells("XAW").Value = False
                    dr.Update()
                    ugAdressen.PerformAction(UltraGridAction.CommitRow)
                End If
            Next
            ugAdressen.ActiveRow = Nothing
            ugAdressen.Selected.Rows.Clear()

            ' Validation may have switched to the address tab, so the main tab is selected again
            ' before focusing the note.
            utcPGM.SelectedTab = utcPGM.Tabs("HAUPT")

            uteKommentar.Focus()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Switches between directory mode and file mode; both branches stop the watcher and empty the
    ''' list first.
    ''' </summary>
    Private Sub uchkVerzeichnis_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uchkVerzeichnis.CheckedChanged
        fswPGM.EnableRaisingEvents = False
        dtDokumente.Rows.Clear()
        If uchkVerzeichnis.Checked Then
            btnDokumente.Text = "Verzeichnis auswählen"
            ugDokumente.Text = ""
            ' Deleting after archiving is offered only in directory mode.
            uchkLoeschen.Enabled = True

            ' An empty or missing scan path fails DirectoryExists and opens the folder dialog;
            ' btnDokumente then clears the list and stops the watcher once more, which changes
            ' nothing here.
            If My.Computer.FileSystem.DirectoryExists(SDS_ArchivScanPfad) Then
                ugDokumente.Text = SDS_ArchivScanPfad
                Call EinlesenVerzeichnis(SDS_ArchivScanPfad)
            Else
                btnDokumente.PerformClick()
            End If
        Else
            btnDokumente.Text = "Dokumente auswählen"
            ugDokumente.Text = "Dokumente"
            ' Leaving directory mode unchecks and disables deletion, so files picked by hand are
            ' not deleted after archiving.
            uchkLoeschen.Checked = False
            uchkLoeschen.Enabled = False

        End If
    End Sub
#End Region

#Region "Dateisystem-Events"
    ''' <summary>
    ''' A file created in the watched folder is added with XAW preset from single mode, the same as
    ''' a directory read.
    ''' </summary>
    Private Sub fswPGM_Created(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles fswPGM.Created
        Try
            Dim dr As DataRow
            dr = dtDokumente.NewRow
            If uchkEinzeln.Checked Then
                dr("XAW") = True
            Else
                dr("XAW") = False
            End If

            dr("PFAD") = e.FullPath
            dtDokumente.Rows.Add(dr)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the row of a deleted file, found by exact PFAD match.
    ''' </summary>
    Private Sub fswPGM_Deleted(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles fswPGM.Deleted
        Try
            Dim dv As DataView
            dv = New DataView(dtDokumente)
            ' Apostrophes are doubled for the filter literal, e.g. "C:\Scan\O'Neil.pdf" becomes
            ' PFAD='C:\Scan\O''Neil.pdf'.
            dv.RowFilter = "PFAD='" & e.FullPath.Replace("'", "''") & "'"
            ' The row is removed only when exactly one row matches; no match, for example after
            ' the archive methods removed it, leaves the table unchanged.
            If dv.Count = 1 Then
                dtDokumente.Rows.Remove(dv.Item(0).Row)
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handles a rename as a removal of the old path plus a new row for the new path; the earlier
    ''' check state is not carried over, and XAW comes from single mode again.
    ''' </summary>
    Private Sub fswPGM_Renamed(ByVal sender As Object, ByVal e As System.IO.RenamedEventArgs) Handles fswPGM.Renamed
        Try
            Dim dv As DataView
            dv = New DataView(dtDokumente)
            dv.RowFilter = "PFAD='" & e.OldFullPath.Replace("'", "''") & "'"
            ' The new row is added even when the old path was not in the list.
            If dv.Count = 1 Then
                dtDokumente.Rows.Remove(dv.Item(0).Row)
            End If

            Dim dr As DataRow
            dr = dtDokumente.NewRow
            If uchkEinzeln.Checked Then
                dr("XAW") = True
            Else
                dr("XAW") = False
            End If

            dr("PFAD") = e.FullPath
            dtDokumente.Rows.Add(dr)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex)
        End Try
    End Sub
#End Region


#Region "Adressen"
    ''' <summary>
    ''' Layout for the address grid. ResizeAllColumns fits all visible columns into the grid width,
    ''' only XAW is editable, and the search column XALLES falls under Case Else and is hidden.
    ''' </summary>
    Private Sub ugAdressen_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugAdressen.InitializeLayout
        e.Layout.TabNavigation = TabNavigation.NextControlOnLastCell

        e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
        e.Layout.UseFixedHeaders = True
        e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = ScrollBounds.ScrollToFill

        '-> User soll keine Zeilen anfügen, löschen, updaten
        e.Layout.Override.AllowAddNew = AllowAddNew.No
        e.Layout.Override.AllowDelete = DefaultableBoolean.False
        e.Layout.Override.AllowUpdate = DefaultableBoolean.True

        e.Layout.Override.AllowColSizing = AllowColSizing.Free

        '-> Zelleinstellungen
        e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
        e.Layout.Override.CellClickAction = CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = DefaultableBoolean.True

        e.Layout.Override.SelectTypeCell = SelectType.Extended
        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.SelectTypeRow = SelectType.None

        '-> Headerstyle
        e.Layout.Override.HeaderClickAction = HeaderClickAction.SortMulti
        e.Layout.Override.HeaderStyle = HeaderStyle.Default
        e.Layout.Override.RowAlternateAppearance.BackColor = Color.Gainsboro
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver


        '-> Style zum Selektieren, der Zeilen
        e.Layout.Override.ActiveRowAppearance.ForeColor = Color.FromKnownColor(KnownColor.HighlightText)
        e.Layout.Override.ActiveRowAppearance.BackColor = Color.FromKnownColor(KnownColor.Highlight)

        '-> Sortierung hinzufügen
        e.Layout.Bands(0).SortedColumns.Add("SDS_KEY", False)

        For Each c As UltraGridColumn In e.Layout.Bands(0).Columns
            With c
                .CellActivation = Activation.NoEdit
                .TabStop = False

                Select Case c.Key.ToUpper
                    Case "XAW"
                        .Header.Caption = ""
                        .Width = 25
                        .TabStop = True
                        .CellClickAction = CellClickAction.Edit
                        .CellActivation = Activation.AllowEdit

                        .CellAppearance.TextHAlign = HAlign.Center
                        .Header.Appearance.TextHAlign = HAlign.Center
                    Case "SDS_KEY"
                        .Header.Caption = "Suchbegriff"
                        .Width = 100

                        .CellAppearance.TextHAlign = HAlign.Left
                        .Header.Appearance.TextHAlign = HAlign.Left
                    Case "SDS_NAME1"
                        .Header.Caption = "Name/Firma"
                        .Width = 100

                        .CellAppearance.TextHAlign = HAlign.Left
                        .Header.Appearance.TextHAlign = HAlign.Left
                    Case "SDS_NAME2"
                        .Header.Caption = "..."
                        .Width = 100

                        .CellAppearance.TextHAlign = HAlign.Left
                        .Header.Appearance.TextHAlign = HAlign.Left
                    Case "SDS_LAND"
                        .Header.Caption = "Land"
                        .Width = 50

                        .CellAppearance.TextHAlign = HAlign.Left
                        .Header.Appearance.TextHAlign = HAlign.Left
                    Case "SDS_PLZ"
                        .Header.Caption = "PLZ"
                        .Width = 50

                        .CellAppearance.TextHAlign = HAlign.Left
                        .Header.Appearance.TextHAlign = HAlign.Left
                    Case "SDS_ORT"
                        .Header.Caption = "Ort"
                        .Width = 100

                        .CellAppearance.TextHAlign = HAlign.Left
                        .Header.Appearance.TextHAlign = HAlign.Left
                    Case "SDS_TELEFON"
                        .Header.Caption = "Telefon"
                        .Width = 100

                        .CellAppearance.TextHAlign = HAlign.Left
                        .Header.Appearance.TextHAlign = HAlign.Left
                    Case "SDS_TELEFAX"
                        .Header.Caption = "Telefax"
                        .Width = 100

                        .CellAppearance.TextHAlign = HAlign.Left
                        .Header.Appearance.TextHAlign = HAlign.Left
                    Case Else
                        .Hidden = True
                End Select
            End With
        Next

        '-> Spaltenreihenfolge
        Dim VPos As Integer

        ' The order runs from XAW at 0 to SDS_TELEFAX at 8.
        e.Layout.Bands(0).Columns("XAW").Header.VisiblePosition = VPos
        VPos = VPos + 1
        e.Layout.Bands(0).Columns("SDS_KEY").Header.VisiblePosition = VPos
        VPos = VPos + 1
        e.Layout.Bands(0).Columns("SDS_NAME1").Header.VisiblePosition = VPos
        VPos = VPos + 1
        e.Layout.Bands(0).Columns("SDS_NAME2").Header.VisiblePosition = VPos
        VPos = VPos + 1
        e.Layout.Bands(0).Columns("SDS_LAND").Header.VisiblePosition = VPos
        VPos = VPos + 1
        e.Layout.Bands(0).Columns("SDS_PLZ").Header.VisiblePosition = VPos
        VPos = VPos + 1
        e.Layout.Bands(0).Columns("SDS_ORT").Header.VisiblePosition = VPos
        VPos = VPos + 1
        e.Layout.Bands(0).Columns("SDS_TELEFON").Header.VisiblePosition = VPos
        VPos = VPos + 1
        e.Layout.Bands(0).Columns("SDS_TELEFAX").Header.VisiblePosition = VPos
        VPos = VPos + 1

    End Sub

    ''' <summary>
    ''' Filters the shown addresses so that every word typed must occur somewhere in XALLES. An
    ''' empty search removes the filter.
    ''' </summary>
    Private Sub uteSuchen_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uteSuchen.TextChanged
        Try
            Dim strDVR As String = ""
            Dim strSuchStrg As String = uteSuchen.Text.Trim
            If strSuchStrg <> "" Then
                '-> Herrauskriegen, ob der Benutzer mehrere aufeinanderfolgende " " eingegeben hat
                Do
                    ' Repeated because one pass only halves a run of spaces, e.g. four spaces
                    ' become two and then one.
                    strSuchStrg = strSuchStrg.Replace("  ", " ")
                Loop While InStr(strSuchStrg, "  ") <> 0

                Dim strSuchBegriff() As String = strSuchStrg.Split(" "c)

                For MyCount As Integer = 0 To strSuchBegriff.Length - 1
                    ' Wildcard and bracket characters are wrapped in brackets so they match
                    ' literally, e.g. "50%" becomes "50[%]", and quotes are doubled. Each term
                    ' adds " and XALLES like '%term%'".
                    strDVR = strDVR & " and XALLES like '%" & System.Text.RegularExpressions.Regex.Replace(strSuchBegriff(MyCount), "[\*%\[\]]", "[$0]").Replace("'", "''") & "%'"
                Next
            End If
            ' Mid from position 6 drops the leading " and ", e.g. "Muster Berlin" gives "XALLES
            ' like '%Muster%' and XALLES like '%Berlin%'"; with no terms the filter becomes "" and
            ' all rows show.
            dvAdressen.RowFilter = Mid(strDVR, 6)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex)
        End Try
    End Sub
#End Region

#Region "Benutzer"
    ''' <summary>
    ''' Layout for the user grid, sorted by SDS_NAME ascending; SDS_NAME is the last column and is
    ''' stretched to fill the width.
    ''' </summary>
    Private Sub ugBenutzer_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugBenutzer.InitializeLayout
        e.Layout.TabNavigation = TabNavigation.NextControlOnLastCell

        e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        e.Layout.UseFixedHeaders = True
        e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = ScrollBounds.ScrollToFill

        '-> User soll keine Zeilen anfügen, löschen, updaten
        e.Layout.Override.AllowAddNew = AllowAddNew.No
        e.Layout.Override.AllowDelete = DefaultableBoolean.False
        e.Layout.Override.AllowUpdate = DefaultableBoolean.True

        e.Layout.Override.AllowColSizing = AllowColSizing.Free


        '-> Zelleinstellungen
        e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
        e.Layout.Override.CellClickAction = CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = DefaultableBoolean.True

        e.Layout.Override.SelectTypeCell = SelectType.Extended
        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.SelectTypeRow = SelectType.None

        '-> Headerstyle
        e.Layout.Override.HeaderClickAction = HeaderClickAction.SortMulti
        e.Layout.Override.HeaderStyle = HeaderStyle.Default
        e.Layout.Override.RowAlternateAppearance.BackColor = Color.Gainsboro
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver


        '-> Style zum Selektieren, der Zeilen
        e.Layout.Override.ActiveRowAppearance.ForeColor = Color.FromKnownColor(KnownColor.HighlightText)
        e.Layout.Override.ActiveRowAppearance.BackColor = Color.FromKnownColor(KnownColor.Highlight)


        '-> Sortierung hinzufügen
        e.Layout.Bands(0).SortedColumns.Add(e.Layout.Bands(0).Columns("SDS_NAME"), False)

        For Each c As UltraGridColumn In e.Layout.Bands(0).Columns
            With c
                .CellActivation = Activation.NoEdit
                .TabStop = False

                Select Case c.Key.ToUpper
                    Case "XAW"
                        .Header.Caption = ""
                        .Width = 25
                        .TabStop = True
                        .CellClickAction = CellClickAction.Edit
                        .CellActivation = Activation.AllowEdit

                        .CellAppearance.TextHAlign = HAlign.Center
                        .Header.Appearance.TextHAlign = HAlign.Center
                    Case "SDS_ID"
                        .Header.Caption = "Benutzer"
                        .Width = 120

                        .CellAppearance.TextHAlign = HAlign.Left
                        .Header.Appearance.TextHAlign = HAlign.Left
                    Case "SDS_NAME"
                        .Header.Caption = "Name"
                        .Width = 1

                        .CellAppearance.TextHAlign = HAlign.Left
                        .Header.Appearance.TextHAlign = HAlign.Left
                    Case Else
                        .Hidden = True
                End Select
            End With
        Next

        '-> Spaltenreihenfolge
        Dim VPos As Integer

        ' The order is XAW 0, SDS_ID 1, SDS_NAME 2.
        e.Layout.Bands(0).Columns("XAW").Header.VisiblePosition = VPos
        VPos = VPos + 1
        e.Layout.Bands(0).Columns("SDS_ID").Header.VisiblePosition = VPos
        VPos = VPos + 1
        e.Layout.Bands(0).Columns("SDS_NAME").Header.VisiblePosition = VPos
        VPos = VPos + 1


    End Sub
#End Region

    ''' <summary>
    ''' Single mode disables the note and checks every listed document; leaving it enables the note
    ''' again but keeps the documents' checks.
    ''' </summary>
    Private Sub uchkEinzeln_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uchkEinzeln.CheckedChanged
        Try
            If uchkEinzeln.Checked Then
                '-> Kommentar deaktivieren
                uteKommentar.Enabled = False
                '-> Haken bei allen Dokumente setzen
                For Each r As DataRow In dtDokumente.Rows
                    ' Set on the DataRows directly, so the grid shows the change without a commit.
                    r("XAW") = True
                Next
            Else
                uteKommentar.Enabled = True
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows GLBARCODE as a modal dialog centered on this form; nothing is read back from it, and
    ''' it is closed and disposed in Finally even after an error.
    ''' </summary>
    Private Sub tsmiGLBARCODE_Click(sender As Object, e As EventArgs) Handles tsmiGLBARCODE.Click
        Dim BC As GLBARCODE = Nothing

        Try
            BC = New GLBARCODE
            BC.StartPosition = FormStartPosition.CenterParent
            BC.ShowDialog()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex)
        Finally
            If Not BC Is Nothing Then
                BC.Close()
                BC.Dispose()
            End If
        End Try
    End Sub
End Class
