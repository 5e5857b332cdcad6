' Builds a BPO project export from the form's current project row and coordinates, writes it as an
' XML text file to the temp directory, shows it in a text editor and uploads it to a server. L_BPO
' first asks the user to confirm, then checks the coordinates, client and site manager, and looks
' up the client's name in GLADRES. It then builds the XML line by line in dtBPO, writes and opens
' the file, uploads it and finally calls L_SETZE_BPO. L_HOLE_BPO loads or creates the stored
' upload settings in KAVOR and fills the toolbar text boxes, and L_BPO later reads its upload user
' and password from those boxes.
Option Strict Off
Option Explicit On

#Region "Imports"
Imports System.IO
Imports System.Xml
Imports System.Data
Imports System.Data.Odbc
Imports GL
Imports GL.GLModule
Imports System.Text
#End Region

Partial Friend Class KABAD111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Variablen + Konstanten + Datasets"
#Region "Connections"
    ' Variable für ODBC-Verbindung
#End Region

    ' Variable für die Daten-Adapter

    ' Variable für die Data-Tables

    ' Variable für die Data-Rows

    ' Steuerelemente
#End Region

#Region "Subs"

#Region "Sub L_BPO"
    ''' <summary>
    ''' Needs dtKABPRO to hold at least one row, since every check and value below reads Rows(0)
    ''' without testing the count.
    ''' </summary>
    Private Sub L_BPO()
        Dim BPO_Server As String = ""
        ' The target is picked by a substring of the lower-cased company name. If neither
        ' substring matches, BPO_Server stays empty, so the confirmation shows an empty target and
        ' the upload later falls back to the built-in default.
        If AppVar.BEZ_FIRMA.ToLower.IndexOf("calvavel") >= 0 Then BPO_Server = "ftp://maps.bpo-asphalt.de"
        If AppVar.BEZ_FIRMA.ToLower.IndexOf("musterbau") >= 0 Then BPO_Server = "ftp://upload.example/www.upload.example"

        '*****************************************************************************************************************
        ' lade die Infos
        '*****************************************************************************************************************
        ASKText = ""
        ' Dialogs are built as keyed items: T0 to T5 are text lines, B0 to B5 are buttons and BI
        ' takes a one-character marker that differs by message kind. ASK shows the dialog and
        ' reports the choice in DollarStatus.
        PutItemID(ASKText, "T0", "Sollen die Auftragsdaten jetzt zu BPO übertragen werden?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "Senden an '" & BPO_Server & "'")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Nein")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        ' Reset before ASK so the value tested afterwards comes from this dialog.
        DollarStatus = 0
        ASK()
        ' Any result above 1 aborts. The upload error dialog below tests for 2 on its second
        ' button, so "Nein" ends the method here.
        If DollarStatus > 1 Then Exit Sub

        '*****************************************************************************************************************
        ' Projektdaten BPO ermitteln
        '*****************************************************************************************************************
        If BREITENGRAD.Value = 0 Or LAENGENGRAD.Value = 0 Then
            ' A zero in either field counts as a missing coordinate, and focus goes back to the
            ' latitude field.
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine Übergabe möglich, die Koordinaten sind unvollständig!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            BREITENGRAD.Focus()
            Exit Sub
        End If

        ' A client id of zero means no client is assigned.
        If iBSInt(dtKABPRO.Rows(0)("BAUHERR1")) = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine Übergabe möglich, es ist kein Bauherr (=AG) vorhanden!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            F7.Focus()
            Exit Sub
        End If
        ' The site manager is stored as free text, so an entry that is blank after trimming counts
        ' as missing.
        If iBSStr(dtKABPRO.Rows(0)("BAUFUEHRER")).Trim = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine Übergabe möglich, es ist kein Bauleiter vorhanden!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            F7.Focus()
            Exit Sub
        End If

        Dim cmdIBS As New OdbcCommand                       ' Neues SQL-Kommandos-Objekt anlegen damit die Daten fertiggemacht werden können
        Try
            ' Lade den Bauherrn aus VBIBS DB
            cmdIBS.Parameters.Clear()
            cmdIBS.Connection = cnnPGMDBIBS                     ' Verbindung zur DB herstellen
            ' The id is passed as an ODBC parameter, so it is never pasted into the SQL text.
            cmdIBS.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
            cmdIBS.Parameters.Add("IDENT", OdbcType.Int).Value = iBSInt(dtKABPRO.Rows(0)("BAUHERR1"))

            cmdIBS.CommandType = CommandType.Text               ' SQL-Command als "Text" deklarieren
            daGLADRES.SelectCommand = cmdIBS                     ' Diesen Befehl in den Adapter einfüllen
            ' A fresh table is used so that no rows from an earlier run mix with this lookup.
            dtGLADRES = New DataTable                    ' Speicher für diesen Datensatz anlegen
            daGLADRES.Fill(dtGLADRES)                    ' Datentabelle mit angeforderten Sätzen fuellen
            ' Catches a client id that is set on the project but has no address row.
            If dtGLADRES.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Übergabe möglich, es ist kein Bauherr (=AG) vorhanden!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Identnummer=" & iBSInt(dtKABPRO.Rows(0)("BAUHERR1")))
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "!")
                DollarStatus = 0
                ASK()
                F7.Focus()
                Exit Sub
            End If
        Catch ex As Exception
            ' Any database error is reported and ends the method. The Finally block still disposes
            ' the command on this path and on the Exit Sub above.
            Dim FEHLER_DB As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            If Not cmdIBS Is Nothing Then cmdIBS.Dispose()
        End Try

        ' Alle Sonderzeichen in der Benennung entfernen
        Dim BEZEICHNUNG As String = (iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;"))
        ' After the XML escaping on the line above, only the name has its umlauts, ß and the
        ' superscripts transliterated. For example, "Straße & Platz" becomes "Straße &amp; Platz"
        ' and then "Strasse &amp; Platz". Ampersand goes first so the entities added after it are
        ' not escaped again.
        BEZEICHNUNG = BEZEICHNUNG.Replace("ä", "ae")
        BEZEICHNUNG = BEZEICHNUNG.Replace("ö", "oe")
        BEZEICHNUNG = BEZEICHNUNG.Replace("ü", "ue")
        BEZEICHNUNG = BEZEICHNUNG.Replace("Ä", "Ae")
        BEZEICHNUNG = BEZEICHNUNG.Replace("Ö", "Oe")
        BEZEICHNUNG = BEZEICHNUNG.Replace("Ü", "Ue")
        BEZEICHNUNG = BEZEICHNUNG.Replace("ß", "ss")
        BEZEICHNUNG = BEZEICHNUNG.Replace("m²", "m2")
        BEZEICHNUNG = BEZEICHNUNG.Replace("m³", "m3")

        ' The site manager and client name get only the three XML escapes, with no
        ' transliteration.
        Dim BAUFUEHRER As String = iBSStr(dtKABPRO.Rows(0)("BAUFUEHRER")).Trim.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;")
        Dim BAUHERR1 As String = (iBSStr(dtGLADRES.Rows(0)("NAME1")).Trim.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;"))
        ' CStr follows the current culture, which may use a decimal comma. For example, 51,2345
        ' becomes 51.2345 so the XML always carries a dot.
        Dim BREITENGRAD_TEXT As String = CStr(BREITENGRAD.Value)
        BREITENGRAD_TEXT = BREITENGRAD_TEXT.Replace(",", ".")
        Dim LAENGENGRAD_TEXT As String = CStr(LAENGENGRAD.Value)
        LAENGENGRAD_TEXT = LAENGENGRAD_TEXT.Replace(",", ".")
        Dim jetzt_datum As Date = DateTime.Now
        Dim jetzt As String = CStr(iBSDate(jetzt_datum))
        ' Expects iBSDate to produce the layout DD.MM.YYYY hh:mm:ss. Its slices are reordered into
        ' YYYY-MM-DD hh:mm:ss; for example, characters 6 to 9 give the year and 11 to 18 the time.
        Dim jetzt_datetime As String = jetzt.Substring(6, 4) & "-" & jetzt.Substring(3, 2) & "-" & jetzt.Substring(0, 2) & " " & jetzt.Substring(11, 8) ' Für das Einfügen in die SQLServer
        ' ZEIT is made usable in file names. For example, "12:30:05" becomes "12.30.05", spaces
        ' become "_" and slashes become dots.
        Dim ZEIT As String = CStr(ZeitMarke)
        ZEIT = ZEIT.Replace(":", ".")
        ZEIT = ZEIT.Replace(" ", "_")
        ZEIT = ZEIT.Replace("/", ".")

        ' dtBPO serves as a line buffer: each row is one output line, written in the order the
        ' rows are added.
        dtBPO = New DataTable("BPO")
        dtBPO.Columns.Add("TEXT", GetType(System.String))

        drBPO = dtBPO.NewRow
        ' The literal is written with apostrophes, and Chr(34) turns them into double quotes. The
        ' same trick is used for the id attribute below.
        drBPO.Item("TEXT") = "<?xml version='1.0' encoding='UTF-8'?>".Replace("'", Chr(34))
        dtBPO.Rows.Add(drBPO)
        drBPO = dtBPO.NewRow
        drBPO.Item("TEXT") = "<Projects>"
        dtBPO.Rows.Add(drBPO)
        drBPO = dtBPO.NewRow
        ' The id combines project number, time stamp and user, so repeated exports of one project
        ' get distinct ids. Replace runs only on the literal pieces, not on the inserted values.
        drBPO.Item("TEXT") = "  <Project id='".Replace("'", Chr(34)) & PROJEKT_NR & "_" & ZEIT & "_" & AppVar.BENUTZER & "'>".Replace("'", Chr(34))
        dtBPO.Rows.Add(drBPO)
        drBPO = dtBPO.NewRow
        drBPO.Item("TEXT") = "    <SiteNumber>" & PROJEKT_NR & "</SiteNumber>"
        dtBPO.Rows.Add(drBPO)
        drBPO = dtBPO.NewRow
        ' The cost centre value is inserted without any escaping.
        drBPO.Item("TEXT") = "    <CostBase>" & KOSTENSTELLE.Value & "</CostBase>"
        dtBPO.Rows.Add(drBPO)
        drBPO = dtBPO.NewRow
        drBPO.Item("TEXT") = "    <Name>" & BEZEICHNUNG & "</Name>"
        dtBPO.Rows.Add(drBPO)
        drBPO = dtBPO.NewRow
        drBPO.Item("TEXT") = "    <Client>" & BAUHERR1 & "</Client>"
        dtBPO.Rows.Add(drBPO)
        drBPO = dtBPO.NewRow
        drBPO.Item("TEXT") = "    <Location>"
        dtBPO.Rows.Add(drBPO)
        drBPO = dtBPO.NewRow
        drBPO.Item("TEXT") = "      <Latitude>" & BREITENGRAD_TEXT & "</Latitude>"
        dtBPO.Rows.Add(drBPO)
        drBPO = dtBPO.NewRow
        drBPO.Item("TEXT") = "      <Longitude>" & LAENGENGRAD_TEXT & "</Longitude>"
        dtBPO.Rows.Add(drBPO)
        drBPO = dtBPO.NewRow
        drBPO.Item("TEXT") = "    </Location>"
        dtBPO.Rows.Add(drBPO)
        drBPO = dtBPO.NewRow
        drBPO.Item("TEXT") = "    <SiteManager>" & BAUFUEHRER & "</SiteManager>"
        dtBPO.Rows.Add(drBPO)
        drBPO = dtBPO.NewRow
        ' CreatedAt and UpdatedAt both get the export time, and DeletedAt is always written empty.
        drBPO.Item("TEXT") = "    <CreatedAt>" & jetzt_datetime & "</CreatedAt>"
        dtBPO.Rows.Add(drBPO)
        drBPO = dtBPO.NewRow
        drBPO.Item("TEXT") = "    <UpdatedAt>" & jetzt_datetime & "</UpdatedAt>"
        dtBPO.Rows.Add(drBPO)
        drBPO = dtBPO.NewRow
        drBPO.Item("TEXT") = "    <DeletedAt></DeletedAt>"
        dtBPO.Rows.Add(drBPO)
        drBPO = dtBPO.NewRow
        drBPO.Item("TEXT") = "  </Project>"
        dtBPO.Rows.Add(drBPO)
        drBPO = dtBPO.NewRow
        drBPO.Item("TEXT") = "</Projects>"
        dtBPO.Rows.Add(drBPO)

        ' These boxes are filled by L_HOLE_BPO from the stored settings. Whatever they hold at
        ' this moment is used for the upload.
        Dim BPO_Benutzer As String = tstb_BN.Text
        Dim BPO_Passwort As String = tstb_PW.Text
        Dim FileZilla_Pfad As String = tstb_FileZilla.Text

        Dim txtDATEI As IO.StreamWriter
        Dim Filename As String = ""
        Try
            ' The local name includes the user, but the remote name built later does not.
            ' Collapsing a doubled backslash covers a TMPDIR that already ends with one.
            Filename = TMPDIR & "\BPO_" & PROJEKT_NR & "_" & ZEIT & "_" & AppVar.BENUTZER & ".XML"
            Filename = Filename.Replace("\\", "\")
            ' CreateText overwrites an existing file of the same name and writes UTF-8, which
            ' matches the declaration in the first line.
            txtDATEI = File.CreateText(Filename)
            For Each dr As DataRow In dtBPO.Rows
                txtDATEI.Write(dr.Item("TEXT") & vbNewLine)
            Next
            txtDATEI.Close()

            ' OPEN Aufrufen mit NOTEPADE++

            If AppVar.BENUTZER = "dev" Then
                Try
                    Process.Start("C:\Program Files\Notepad++\notepad++.exe", CStr(Filename))
                Catch ex As Exception
                    Process.Start("notepad.exe", CStr(Filename))
                End Try
            Else
                Process.Start("notepad.exe", CStr(Filename))
            End If

        Catch ex As Exception
            ' Failures in writing the file or starting the editor end the method here, before the
            ' upload and before L_SETZE_BPO.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Erzeugen der Ausgabedatei:")
            PutItemID(ASKText, "T1", "'" & Filename & "'")
            PutItemID(ASKText, "T2", "Eventuell ist ein nicht erlaubtes Zeichen in der Rechnungsnummer vorhanden?")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            Exit Sub
        End Try

        ' Übertrage die Datei auf Server 
        Try
            ' The status text and Refresh make the message visible before the upload call, which
            ' blocks the form until it finishes.
            iBS_SetStatusText("FTP Upload: " & Filename)
            Me.Refresh()

            ' An empty server, meaning no company match, switches to the built-in default server
            ' and credentials, replacing the values from the text boxes.
            If BPO_Server = "" Then
                BPO_Server = "ftp://maps.bpo-asphalt.de"
                BPO_Benutzer = "ftpuser1"
                BPO_Passwort = "<FTP_PASSWORD>"
            End If
            ' The remote file name leaves out the user part that the local name carries.
            My.Computer.Network.UploadFile(Filename, BPO_Server & "/BPO_" & PROJEKT_NR & "_" & ZEIT & ".XML", BPO_Benutzer, BPO_Passwort)
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Datei wurde hochgeladen:")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", Filename)
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", BPO_Server)
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
        Catch ex As Exception
            ' The second button lets the user start an external transfer program from the program
            ' directory instead of seeing the detailed error.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Hochladen der Ausgabedatei:")
            PutItemID(ASKText, "T1", "'" & Filename & "'")
            PutItemID(ASKText, "T2", "Ein erweiterte Fehlermeldung erhalten Sie im Anschluss")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "WINSCP starten")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            If DollarStatus = 2 Then
                Try
                    Try
                        Dim winscp_Process As New Process
                        winscp_Process.StartInfo.FileName = ProgrammVerzeichnis & "\WinSCP.exe"
                        winscp_Process.Start()
                    Catch exStart As Exception
                        Dim FEHLER_START As New Fehlermeldung(New StackTrace, exStart)
                    End Try
                Catch exWinscp As Exception
                    Dim FEHLER_WINSCP As New Fehlermeldung(New StackTrace, exWinscp)
                End Try
                ' Leaving the Try here skips the detailed error report. Otherwise the next line
                ' shows the extended message the dialog promised.
                Exit Try
            End If
            Dim FEHLER As New Fehlermeldung(New StackTrace, ex)
        End Try

        ' Reached after a successful upload and after either upload failure branch. Only the
        ' earlier Exit Sub paths skip it.
        L_SETZE_BPO()
    End Sub

#End Region

#Region "Sub L_HOLE_BPO"
    ''' <summary>
    ''' Reads the upload settings row for this form and fills the server, user, password and tool
    ''' path boxes. A missing row is first created with company-specific defaults and saved.
    ''' </summary>
    Private Sub L_HOLE_BPO()
        Dim cmdIBS As New OdbcCommand                       ' Neues SQL-Kommandos-Objekt anlegen damit die Daten fertiggemacht werden können

        cmdIBS.Parameters.Clear()
        Try
            cmdIBS.Connection = cnnPGMKAIBS                     ' Verbindung zur DB herstellen
            ' The settings row is keyed by the form name plus the fixed BENUTZER value "BPO".
            cmdIBS.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdIBS.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmdIBS.Parameters.Add("BENUTZER", OdbcType.Char).Value = "BPO"

            cmdIBS.CommandType = CommandType.Text               ' SQL-Command als "Text" deklarieren
            daKAVOR.SelectCommand = cmdIBS                     ' Diesen Befehl in den Adapter einfüllen
            ' Cleared so that Fill does not append to rows from an earlier call.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)                    ' Datentabelle mit angeforderten Sätzen fuellen
            ' The command builder derives insert, update and delete commands from the select. With
            ' True, parameter names come from the column names. Update below needs the insert
            ' command.
            Dim KAVOR_CB As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = KAVOR_CB.GetInsertCommand(True)
            daKAVOR.UpdateCommand = KAVOR_CB.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = KAVOR_CB.GetDeleteCommand(True)

            Dim DRVOR As String = ""
            ' On first use a row is created. If the company name matches neither substring, DRVOR
            ' stays empty and the boxes end up blank, except for the default tool path.
            If dtKAVOR.Rows.Count = 0 Then
                Dim drKAVOR As DataRow = dtKAVOR.NewRow

                If AppVar.BEZ_FIRMA.ToLower.IndexOf("calvavel") >= 0 Then
                    PutItemID(DRVOR, "Server", "ftp://maps.bpo-asphalt.de")
                    PutItemID(DRVOR, "Benutzer", "ftpuser1")
                    PutItemID(DRVOR, "Passwort", "<FTP_PASSWORD>")
                ElseIf AppVar.BEZ_FIRMA.ToLower.IndexOf("musterbau") >= 0 Then
                    PutItemID(DRVOR, "Server", "ftp://upload.example/www.upload.example")
                    PutItemID(DRVOR, "Benutzer", "ftpuser2")
                    PutItemID(DRVOR, "Passwort", "")
                End If

                drKAVOR.Item("DRVOR") = DRVOR
                drKAVOR.Item("PROGRAMM") = Me.Name
                drKAVOR.Item("BENUTZER") = "BPO"

                dtKAVOR.Rows.Add(drKAVOR)
                ' Saved at once so that later calls find the row and take the Else branch.
                daKAVOR.Update(dtKAVOR)
            Else
                DRVOR = CStr(dtKAVOR.Rows(0).Item("DRVOR"))
            End If

            tstb_SE.Text = iBSStr(GetItemID(DRVOR, "Server")).Trim
            tstb_SE.BackColor = HeaderFarbe
            tstb_BN.Text = iBSStr(GetItemID(DRVOR, "Benutzer")).Trim
            tstb_BN.BackColor = HeaderFarbe
            tstb_PW.Text = iBSStr(GetItemID(DRVOR, "Passwort")).Trim
            tstb_PW.BackColor = HeaderFarbe
            tstb_FileZilla.Text = iBSStr(GetItemID(DRVOR, "FileZilla")).Trim
            tstb_FileZilla.BackColor = HeaderFarbe
            ' The default path is only shown in the box and is not written back to KAVOR.
            If tstb_FileZilla.Text = "" Then tstb_FileZilla.Text = "C:\Program Files\FileZilla FTP Client\filezilla.exe"
        Catch ex As Exception
            ' Any error is reported, and boxes not yet filled keep their previous contents.
            Dim FEHLER As New Fehlermeldung(New StackTrace, ex)
        Finally
            If Not cmdIBS Is Nothing Then cmdIBS.Dispose()
        End Try
    End Sub
#End Region

#End Region
End Class
