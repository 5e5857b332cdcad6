' Builds and maintains the main menu window: a program tree read from the ADMEN and ADPG tables
' over ODBC or from an XML file, a favourites tree, the Administration, Fenster and FZ drop-down
' menus, and the start positions of program windows. Per-user settings live in GLEINSTELL rows
' whose DATEN column holds "¿"-separated entries, either "KEY=VALUE" pairs or bare program names.
' LadenMenu and LadenMenuAusXML empty and refill the shared GLDLLVar.dsIBS "PGM" table through
' ProgrammIndsiBS. LadenFavoriten only shows names found in that table, so a menu must be loaded
' before the favourites. Menu items carry a program or function name in Tag, and each click
' handler dispatches on that Tag, so a Tag and its handler's Case list must stay in step.
Imports CYLARIA.ENTW.iBS

Public Module GLiBSMenu

  ''' <summary>
  ''' Anzeigen, Suchen and Loeschen are 0, 1 and 2, and each alias equals one of them, so
  ''' LadenBild2IBSMENU handles a call with an alias exactly like one with the base value.
  ''' </summary>
  Enum enumBildAktion
    Anzeigen
    Suchen
    Loeschen
    ' Weitere Namen des Menüs für dieselben Aktionen
    eUrsprung = Anzeigen
    bilAendern = Suchen
    bilEntfernen = Loeschen
  End Enum

  ''' <summary>
  ''' Hinzufuegen equals Speichern and Entfernen equals Loeschen, so VerwaltenFavoriten runs the
  ''' same branch for each pair. For Hinzufuegen that branch moves nothing and just writes the
  ''' current tree.
  ''' </summary>
  Enum enumFavoritenAktion
    Speichern
    Loeschen
    NachOben
    NachUnten
    Verschieben
    ' Weitere Namen des Menüs: der Knoten ist schon im Baum eingefügt bzw. wird gelöscht
    Hinzufuegen = Speichern
    Entfernen = Loeschen
  End Enum

  ''' <summary>
  ''' The values start at 1. PGMStartInit only tests for ObenRechts, so every other value, including
  ''' an undefined 0, gets the Normal placement.
  ''' </summary>
  Enum enumStartPosition
    Normal = 1
    ObenRechts
    ' Weitere Namen des Menüs für dieselben Startpositionen
    oben = Normal
    eMaximierungVorPositionen = Normal
    eSpaltenObenRechts = ObenRechts
  End Enum


    ''' <summary>
    ''' Änderungsdokumente checken
    ''' </summary>
    Public Function CheckAenderungsDoku(Optional ue_MENU As Form = Nothing) As Boolean
        ' Collects the paths of qualifying documents; it is disposed in Finally on every path,
        ' including the early returns.
        Dim dt As New DataTable

        Dim fromDate As Integer
        Dim toDate As Integer
        Try

            ' Without a Mitteilungen folder under the procedure's home directory there is nothing
            ' to check, and the result is False.
            If My.Computer.FileSystem.DirectoryExists(GLDLLVar.Verfahren_HOME & "\Mitteilungen") = False Then
                Return False
            End If

            ' Sets a threshold for the four-character file-name prefix per procedure. Only BB and
            ' FI are checked; every other procedure returns False at once.
            Select Case GLDLLVar.VERFAHREN
                Case "BB"
                    fromDate = 2
                Case "FI"
                    fromDate = 18
                Case Else
                    Return False
            End Select

            dt.Columns.Add("PFAD", GetType(String))
            Dim dirMitteilungen As New IO.DirectoryInfo(GLDLLVar.Verfahren_HOME & "\Mitteilungen")
            Dim anzFiles() As IO.FileInfo

            ' The "*.PDF" pattern is matched against file names by the file system, so the case of
            ' the extension does not decide the match.
            anzFiles = dirMitteilungen.GetFiles("*.PDF")
            For Each fi As IO.FileInfo In anzFiles
                ' Files of 10000 bytes or less are skipped and never count as new.
                If fi.Length > 10000 Then
                    ' Only documents whose first four name characters, converted by iBSInt, exceed
                    ' the threshold count. Example for FI: if "0019 Änderungen.pdf" yields 19,
                    ' then 19 > 18 and the file counts.
                    If iBSInt(Mid(fi.Name, 1, 4)) > fromDate Then

                        ' toDate starts at 0 and keeps the highest qualifying prefix. Only
                        ' prefixes above fromDate reach this line, so toDate ends above fromDate
                        ' exactly when at least one document qualified.
                        If toDate < iBSInt(Mid(fi.Name, 1, 4)) Then
                            toDate = iBSInt(Mid(fi.Name, 1, 4))
                        End If

                        dt.Rows.Add(fi.FullName)
                    End If
                End If
            Next


            ' Gibt es neue Änderungsdokumente?
            If toDate > fromDate Then
                ' The message is shown once, however many documents qualified, and True tells the
                ' caller that there are new documents.
                MessageBox.Show("Es gibt neue Änderungsmitteilungen.", "CheckAenderungsDoku", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Return True
            End If

            Return False

        Catch ex As Exception
            ' Any exception, for example from reading the folder, is passed to Fehlermeldung and
            ' the result is False.
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")

            Return False
        Finally
            dt.Dispose()
        End Try

    End Function


  ''' <summary>
  ''' Findet die Position automatisch, wenn neben der Menüleiste noch Platz ist
  ''' </summary>
  ''' <param name="ue_PGMiBSForm">iBSForm des Programmes</param>
  Public Sub PGMStartInit( _
  ByRef ue_PGMiBSForm As iBSForm, _
  ByVal ue_PGM_StartPosition As enumStartPosition, _
  ByVal ue_iBSMENU As Form, _
  ByVal ue_iBSMENU_tlpRechts As TableLayoutPanel, _
  ByVal ue_iBSMENU_panMenu As Panel)

    ' Stays True only when no full-screen flag, saved maximized state or usable saved position
    ' applies. Only then does the automatic placement below run. The precedence is
    ' PGMStartVollbild, then the saved MAXIMIZED=JA, then a saved position, then automatic
    ' placement.
    Dim res_StartAutomatisch As Boolean = True
    Dim str_MAXIMIZED As String = ""
    Dim res_PosOK As Boolean = False

    Try
      ' The program window belongs to the menu form and gets no taskbar button of its own.
      ue_PGMiBSForm.ShowInTaskbar = False
      ue_PGMiBSForm.Owner = ue_iBSMENU

      If GLDLLVar.PGMStartVollbild Then

        res_StartAutomatisch = False
        ue_PGMiBSForm.WindowState = FormWindowState.Maximized

      Else

        ' Reads the user's "FENSTER" settings row keyed by the form's Name. Its DATEN text is
        ' queried key by key through LX_Wert with a default for missing keys.
        Dim dr As DataRow = GetGLEINSTELL_1ROW(0, "FENSTER", ue_PGMiBSForm.Name, GLDLLVar.Benutzer)
        If dr IsNot Nothing AndAlso dr("DATEN").ToString.Trim <> "" Then
          str_MAXIMIZED = LX_Wert(dr("DATEN").ToString, "MAXIMIZED", "NEIN")
          If str_MAXIMIZED = "JA" Then

            res_StartAutomatisch = False
            ue_PGMiBSForm.WindowState = FormWindowState.Maximized

          Else

            ' A missing TOP or LEFT falls back to "0", which the next test rejects.
            Dim iTop As Integer = iBSInt(LX_Wert(dr("DATEN").ToString, "TOP", "0"))
            Dim iLeft As Integer = iBSInt(LX_Wert(dr("DATEN").ToString, "LEFT", "0"))

            ' Both coordinates must be positive. A window saved at 0, or at a negative coordinate
            ' on a screen left of or above the primary one, is treated as having no saved
            ' position.
            If iTop > 0 AndAlso iLeft > 0 Then

              For Each S As Screen In Screen.AllScreens
                ' Only the right and bottom edges are compared. Example: LEFT=2500, TOP=300 is
                ' accepted if any screen has Bounds.Right of at least 2500 and Bounds.Bottom of at
                ' least 300.
                If S.Bounds.Right >= iLeft AndAlso S.Bounds.Bottom >= iTop Then
                  res_PosOK = True
                  Exit For
                End If
              Next

              ' If no screen passes, res_StartAutomatisch stays True and the automatic placement
              ' below replaces the saved values.
              If res_PosOK = True Then
                res_StartAutomatisch = False
                ue_PGMiBSForm.StartPosX = iLeft
                ue_PGMiBSForm.StartPosY = iTop

                ' Height and width are applied only when stored as positive numbers; otherwise the
                ' form keeps its designed size.
                Dim iHeight As Integer = iBSInt(LX_Wert(dr("DATEN").ToString, "HEIGHT", "0"))
                If iHeight > 0 Then ue_PGMiBSForm.Height = iHeight

                Dim iWidth As Integer = iBSInt(LX_Wert(dr("DATEN").ToString, "WIDTH", "0"))
                If iWidth > 0 Then ue_PGMiBSForm.Width = iWidth

              End If


            End If

          End If

        End If

      End If

      If res_StartAutomatisch Then
        'Startposition finden bzw. zuweisen
        If ue_PGM_StartPosition = enumStartPosition.ObenRechts Then
          ' Right-aligns the window inside the menu's width with a 15-pixel margin. Example: menu
          ' width 1200 and form width 400 give StartPosX 785. The menu's own Left is not added in
          ' this branch.
          ue_PGMiBSForm.StartPosX = ue_iBSMENU.Width - ue_PGMiBSForm.Width - 15
        Else
          ' Places the window just right of the menu panel if it fits into the right layout panel
          ' with 5 pixels to spare. Example: panMenu.Left 0 and Width 250 give 255. A window that
          ' does not fit starts at 100.
          If ue_PGMiBSForm.Width < ue_iBSMENU_tlpRechts.Width - 5 Then
            ue_PGMiBSForm.StartPosX = ue_iBSMENU_panMenu.Left + ue_iBSMENU_panMenu.Width + 5
          Else
            ue_PGMiBSForm.StartPosX = 100
          End If
          ' Shifts the position by the menu's Left only when that is positive, so a menu standing
          ' further right carries its programs along; a Left of zero or less adds nothing.
          If ue_iBSMENU.Left > 0 Then ue_PGMiBSForm.StartPosX += ue_iBSMENU.Left
        End If

        ' Every automatic placement uses the same top offset of 55, whichever start position was
        ' asked for.
        ue_PGMiBSForm.StartPosY = 55
      End If

    Catch ex As Exception
      Dim st As New StackTrace()
      Dim f As New Fehlermeldung(st, ex, False, "")
    End Try

  End Sub

  ''' <summary>
  ''' Applies only the user's saved "FENSTER" settings to a modal program window. Unlike
  ''' PGMStartInit it ignores PGMStartVollbild and does not change the owner or taskbar. It returns
  ''' True when a saved maximized state or a position on a screen was applied, so the caller
  ''' positions the window itself on False. A row with a non-positive TOP or LEFT reaches the end of
  ''' the function without a Return, which in Visual Basic yields the default False.
  ''' </summary>
  Public Function PGMStartInitModal(ByRef ue_PGMiBSForm As iBSForm, _
                                    ByVal ue_PGM_StartPosition As enumStartPosition) As Boolean

    Dim str_MAXIMIZED As String = ""
    Dim res_PosOK As Boolean = False


    Try

      Dim dr As DataRow = GetGLEINSTELL_1ROW(0, "FENSTER", ue_PGMiBSForm.Name, GLDLLVar.Benutzer)


      If dr IsNot Nothing AndAlso dr("DATEN").ToString.Trim <> "" Then
        str_MAXIMIZED = LX_Wert(dr("DATEN").ToString, "MAXIMIZED", "NEIN")
        If str_MAXIMIZED = "JA" Then

          ue_PGMiBSForm.WindowState = FormWindowState.Maximized
          Return True

        Else

          Dim iTop As Integer = iBSInt(LX_Wert(dr("DATEN").ToString, "TOP", "0"))
          Dim iLeft As Integer = iBSInt(LX_Wert(dr("DATEN").ToString, "LEFT", "0"))

          If iTop > 0 AndAlso iLeft > 0 Then

            For Each S As Screen In Screen.AllScreens
              ' Uses the same screen-edge test as PGMStartInit. A position beyond every screen's
              ' right or bottom edge returns False, and no size is applied.
              If S.Bounds.Right >= iLeft AndAlso S.Bounds.Bottom >= iTop Then
                res_PosOK = True
                Exit For
              End If
            Next

            If res_PosOK = True Then
              ue_PGMiBSForm.StartPosX = iLeft
              ue_PGMiBSForm.StartPosY = iTop

              Dim iHeight As Integer = iBSInt(LX_Wert(dr("DATEN").ToString, "HEIGHT", "0"))
              If iHeight > 0 Then ue_PGMiBSForm.Height = iHeight

              Dim iWidth As Integer = iBSInt(LX_Wert(dr("DATEN").ToString, "WIDTH", "0"))
              If iWidth > 0 Then ue_PGMiBSForm.Width = iWidth

              Return True

            Else
              Return False
            End If

          End If

        End If
      Else
        Return False
      End If

    Catch ex As Exception
      Dim st As New StackTrace()
      Dim f As New Fehlermeldung(st, ex, False, "")
      Return False
    End Try



  End Function

  ''' <summary>
  ''' Laden der Firmenbilder
  ''' </summary>
    Public Sub LadenBild2IBSMENU(ByVal ue_PictureBox As PictureBox, _
                                 ByVal ue_DefaultPicture As Image, _
                                 ByVal ue_BildAktion As enumBildAktion)

        ' Every ODBC object and the dialog are released in Finally, including after the early Exit
        ' Sub calls.
        Dim res_cnn As Odbc.OdbcConnection = Nothing
        Dim res_cmd As Odbc.OdbcCommand = Nothing
        Dim res_da As Odbc.OdbcDataAdapter = Nothing
        Dim res_dt As New DataTable
        Dim res_dr As DataRow = Nothing
        Dim res_ofd As OpenFileDialog = Nothing
        Dim str_PFAD As String = ""
        Dim bool_found As Boolean = False

        Try

            ' The picture number is read from the seventh character of the PictureBox name; a name
            ' whose seventh character is "3" gives picture 3. Any other result outside 1 to 4
            ' leaves the box untouched.
            Dim int_BildNummer As Integer = iBSInt(Mid(ue_PictureBox.Name, 7, 1))
            If int_BildNummer < 1 OrElse int_BildNummer > 4 Then Exit Sub

            ' For picture 3 in display mode, a PFAD_LOGO entry in the global "SONST" parameter row
            ' overrides the per-user choice. Its context menu is then removed, so the user cannot
            ' search for or delete a replacement, and the database lookup is skipped.
            If ue_BildAktion = enumBildAktion.Anzeigen AndAlso int_BildNummer = 3 Then
                Dim drx As DataRow = GetGLPARAM_1ROW(0, "SONST", "#")
                If drx IsNot Nothing Then
                    str_PFAD = GetItemID(iBSStr(drx("DATEN")), "PFAD_LOGO").Trim
                    If str_PFAD <> "" Then
                        ue_PictureBox.ContextMenuStrip = Nothing
                        bool_found = True
                    End If
                End If
            End If

            If bool_found = False Then
                ' Each picture is stored as one per-user GLEINSTELL row of program IBSMENU with
                ' IDENT "BILD" plus the number, for example "BILD3", and the file path in DATEN.
                res_cnn = New Odbc.OdbcConnection(GLDLLVar.cnnStrgDBIBS)
                res_cmd = New Odbc.OdbcCommand
                res_cmd.Connection = res_cnn
                res_cmd.CommandText = "SELECT * FROM GLEINSTELL " & _
                                     "WHERE FIRMA = 0 " & _
                                     "  AND IDENT = ? " & _
                                     "  AND PROGRAMM = 'IBSMENU' " & _
                                     "  AND BENUTZER = ?"
                res_cmd.CommandType = CommandType.Text
                res_cmd.Parameters.Add("IDENT", Odbc.OdbcType.VarChar).Value = "BILD" & int_BildNummer.ToString("0")
                res_cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.VarChar).Value = GLDLLVar.Benutzer

                res_da = New Odbc.OdbcDataAdapter(res_cmd)

                ' Commands are generated only for the modifying actions. For Anzeigen the filled
                ' table is never changed, so the Update below finds no changed rows and writes
                ' nothing.
                Select Case ue_BildAktion
                    Case enumBildAktion.Suchen
                        Dim res_odb As New Odbc.OdbcCommandBuilder(res_da)
                        res_da.InsertCommand = res_odb.GetInsertCommand(True)
                        res_da.UpdateCommand = res_odb.GetUpdateCommand(True)
                    Case enumBildAktion.Loeschen
                        Dim res_odb As New Odbc.OdbcCommandBuilder(res_da)
                        res_da.DeleteCommand = res_odb.GetDeleteCommand(True)
                End Select

                ' Fill opens and closes the connection itself, so the connection is never opened
                ' explicitly here.
                res_da.Fill(res_dt)

                ' A stored path is used only if the file still exists. A missing file or an empty
                ' value leaves the path empty, and the image then falls back in the Catch below.
                If res_dt.Rows.Count = 1 AndAlso res_dt.Rows(0)("DATEN").ToString <> "" AndAlso My.Computer.FileSystem.FileExists(res_dt.Rows(0)("DATEN").ToString) = True Then
                    str_PFAD = res_dt.Rows(0)("DATEN").ToString
                Else
                    str_PFAD = ""
                End If

                Select Case ue_BildAktion
                    Case enumBildAktion.Suchen
                        res_ofd = New OpenFileDialog
                        ' The current picture's path, kept in Tag, becomes the dialog's initial
                        ' file name.
                        If ue_PictureBox.Tag IsNot Nothing Then res_ofd.FileName = ue_PictureBox.Tag.ToString

                        If res_ofd.ShowDialog = DialogResult.OK Then

                            str_PFAD = res_ofd.FileName

                            ' The first choice for this picture and user creates the row, and
                            ' later choices overwrite DATEN of the existing row.
                            If res_dt.Rows.Count = 0 Then
                                res_dr = res_dt.NewRow
                                res_dr("FIRMA") = 0
                                res_dr("IDENT") = "BILD" & int_BildNummer.ToString("0")
                                res_dr("PROGRAMM") = "IBSMENU"
                                res_dr("BENUTZER") = GLDLLVar.Benutzer
                                res_dt.Rows.Add(res_dr)
                            Else
                                res_dr = res_dt.Rows(0)
                            End If

                        Else
                            ' Cancelling the dialog leaves both the stored row and the displayed
                            ' picture unchanged.
                            Exit Sub
                        End If

                        res_dr("DATEN") = str_PFAD

                    Case enumBildAktion.Loeschen

                        ' Deleting marks the row for removal and clears the path, so the box falls
                        ' back to the default image (picture 1) or to none.
                        If res_dt.Rows.Count = 1 Then
                            res_dt.Rows(0).Delete()
                            str_PFAD = ""
                        End If

                End Select

                ' Writes the insert, update or delete produced above through the commands
                ' generated for this action.
                res_da.Update(res_dt)

            End If

            Try
                ' An empty or unreadable path makes the Bitmap constructor throw, which is how
                ' every no-picture case reaches the fallback below. Tag remembers the shown path
                ' for the next search dialog.
                ue_PictureBox.Image = New Bitmap(str_PFAD)
                ue_PictureBox.Tag = str_PFAD
            Catch ex As Exception
                ' Only picture 1 has a default image; pictures 2 to 4 are cleared. Tag is cleared
                ' as well, so the next dialog starts without a file name.
                If int_BildNummer = 1 Then
                    ue_PictureBox.Image = ue_DefaultPicture
                Else
                    ue_PictureBox.Image = Nothing
                End If
                ue_PictureBox.Tag = Nothing

            End Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        Finally
            If res_ofd IsNot Nothing Then res_ofd.Dispose()
            res_dt.Dispose()
            If res_da IsNot Nothing Then res_da.Dispose()
            If res_cmd IsNot Nothing Then res_cmd.Dispose()
            If res_cnn IsNot Nothing Then
                If res_cnn.State = ConnectionState.Open Then res_cnn.Close()
                res_cnn.Dispose()
            End If
        End Try

    End Sub

    ' Laden der Favoriten
    Public Sub LadenFavoriten(ue_tvw As TreeView)

        Dim res_cnn As Odbc.OdbcConnection = Nothing
        Dim res_cmd As Odbc.OdbcCommand = Nothing
        Dim res_dr As Odbc.OdbcDataReader = Nothing
        Dim pgmFavoriten As String = ""
        Dim pgmFavorit As String = ""
        Dim pgmBez As String = ""

        Try
            ' The tree is cleared before anything is read, so after an error it stays empty or
            ' partly filled.
            ue_tvw.Nodes.Clear()

            res_cnn = New Odbc.OdbcConnection(GLDLLVar.cnnStrgDBIBS)
            res_cnn.Open()

            res_cmd = New Odbc.OdbcCommand
            res_cmd.Connection = res_cnn
            res_cmd.CommandText = "SELECT DATEN FROM GLEINSTELL " & _
                                  "WHERE FIRMA = 0 " & _
                                  "  AND IDENT = ? " & _
                                  "  AND PROGRAMM = 'IBSMENU' " & _
                                  "  AND BENUTZER = ?"
            res_cmd.CommandType = CommandType.Text
            res_cmd.Parameters.Clear()
            ' Favourites are stored per procedure and user, with an IDENT such as "FI-FAVORITEN"
            ' and program IBSMENU. This is the row VerwaltenFavoriten writes.
            res_cmd.Parameters.Add("IDENT", Odbc.OdbcType.VarChar).Value = GLDLLVar.VERFAHREN & "-FAVORITEN"
            res_cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.VarChar).Value = GLDLLVar.Benutzer
            res_dr = res_cmd.ExecuteReader
            If res_dr.Read = True Then
                pgmFavoriten = res_dr("DATEN").ToString
                ' Splits DATEN on "¿". Example: "GLFIRMA¿ADLOGBUCH¿" yields "GLFIRMA", then
                ' "ADLOGBUCH", and then the text is empty and the loop ends. Empty pieces from
                ' doubled or trailing separators are skipped.
                While pgmFavoriten <> ""
                    If InStr(pgmFavoriten, "¿") > 0 Then
                        pgmFavorit = Mid(pgmFavoriten, 1, InStr(pgmFavoriten, "¿") - 1)
                        pgmFavoriten = Mid(pgmFavoriten, InStr(pgmFavoriten, "¿") + 1)
                    Else
                        pgmFavorit = pgmFavoriten
                        pgmFavoriten = ""
                    End If
                    If pgmFavorit <> "" Then
                        ' Only names registered in the PGM table by the menu load are shown, with
                        ' the description stored there. A favourite that is no longer in the menu
                        ' is left out here, and the next VerwaltenFavoriten save, which writes
                        ' only what the tree shows, drops it for good.
                        If ProgrammIndsiBS(pgmFavorit, pgmBez, False) = True Then
                            ue_tvw.Nodes.Add(Programm2TreeNode(pgmFavorit, pgmBez))
                        End If
                    End If

                End While
            End If
            ' On the normal path the reader is closed here; after an exception the Finally closes
            ' it if it is still open.
            res_dr.Close()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        Finally
            If res_dr IsNot Nothing AndAlso Not res_dr.IsClosed Then res_dr.Close()
            If res_cmd IsNot Nothing Then res_cmd.Dispose()
            If res_cnn IsNot Nothing Then
                If res_cnn.State = ConnectionState.Open Then res_cnn.Close()
                res_cnn.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Loads the menu including its text entries.
    ''' </summary>
    Public Sub LadenMenu(ue_tvw As TreeView)

        LadenMenuPrivate(ue_tvw, True)

    End Sub

    ''' <summary>
    ''' Forwards to the shared loader. The tree reference is passed ByRef but never replaced.
    ''' </summary>
    Public Sub LadenMenu(ByRef ue_tvw As TreeView, ByVal ue_MitTextEintraege As Boolean)

        LadenMenuPrivate(ue_tvw, ue_MitTextEintraege)

    End Sub


    Private Sub LadenMenuPrivate(ue_tvw As TreeView, ByVal ue_MitTextEintraege As Boolean)

        Dim res_cnn As Odbc.OdbcConnection = Nothing
        Dim res_cmd As Odbc.OdbcCommand = Nothing
        Dim res_dr As Odbc.OdbcDataReader = Nothing
        Dim res_N As TreeNode
        ' masterNode(k - 1) holds the most recent menu node with UMEN_STUFE k, so rows whose
        ' MEN_STUFE is k become its children. A new array already holds only Nothing, so the
        ' clearing loop changes nothing.
        Dim masterNode(999) As TreeNode

        For i As Integer = 0 To 998
            masterNode(i) = Nothing
        Next

        'Liste von bereits hinzugefügten Programmen rücksetzen
        GLDLLVar.dsIBS.Tables("PGM").Rows.Clear()

        ' Emptied before the query, so a failed connection leaves an empty tree.
        ue_tvw.Nodes.Clear()

        Try
            res_cnn = New Odbc.OdbcConnection(GLDLLVar.cnnStrgDBIBS)

            res_cnn.Open()

            res_cmd = New Odbc.OdbcCommand
            res_cmd.Connection = res_cnn
            ' The rows are sorted by MEN_STUFE, so rows of lower levels come first. A submenu's
            ' nodes therefore exist before the rows that reference them, as long as a submenu's
            ' UMEN_STUFE is higher than the MEN_STUFE of the row that defines it. The left join
            ' keeps programs without an ADPG row, with an empty PGMBEZ.
            res_cmd.CommandText = "SELECT ADMEN.*, ADPG.BEZ AS PGMBEZ FROM ADMEN " & _
                                  "LEFT OUTER JOIN ADPG ON ADPG.PROGRAMM = ADMEN.PROGRAMM " & _
                                  "WHERE ADMEN.VERFAHREN = ? " & _
                                  "  AND ADMEN.NAME = ? " & _
                                  "ORDER BY ADMEN.MEN_STUFE ASC, ADMEN.LFD_NR ASC"
            res_cmd.CommandType = CommandType.Text
            res_cmd.Parameters.Clear()
            res_cmd.Parameters.Add("VERFAHREN", Odbc.OdbcType.Char).Value = GLDLLVar.VERFAHREN
            res_cmd.Parameters.Add("MENNAME", Odbc.OdbcType.Char).Value = GLDLLVar.MENNAME
            res_dr = res_cmd.ExecuteReader
            While res_dr.Read = True
                ' ART "M" is a submenu, "E" or "P" a program and "T" a text line. Rows with any
                ' other ART are skipped.
                If res_dr("ART").ToString.Trim = "M" Then
                    res_N = New TreeNode
                    res_N.Text = res_dr("TEXT").ToString.Trim
                    ' Example: a menu row with UMEN_STUFE 2 gets the Tag "M_002" and is kept in
                    ' masterNode(1). Rows with MEN_STUFE 2 are then added below it.
                    res_N.Tag = "M_" & Format(CInt(res_dr("UMEN_STUFE")), "000")
                    res_N.ImageKey = "folder"
                    res_N.SelectedImageKey = "folderopen"
                    If CInt(res_dr("MEN_STUFE")) = 1 Then
                        ue_tvw.Nodes.Add(res_N)
                    Else
                        ' A row whose parent menu was never created is dropped silently. A submenu
                        ' row is still recorded at the next line, so its own children are built
                        ' even though the submenu itself is not shown.
                        If masterNode(CInt(res_dr("MEN_STUFE")) - 1) IsNot Nothing Then
                            masterNode(CInt(res_dr("MEN_STUFE")) - 1).Nodes.Add(res_N)
                        End If
                    End If
                    masterNode(CInt(res_dr("UMEN_STUFE")) - 1) = res_N
                Else

                    If res_dr("ART").ToString.Trim = "E" OrElse res_dr("ART").ToString.Trim = "P" Then
                        'iBSBuAK-Programm
                        Try
                            ' A program is listed only if the type "GL." plus the upper-case
                            ' program name resolves through Type.GetType, which without an
                            ' assembly name searches only the calling assembly and the core
                            ' library, or if myPGMinAssembly accepts the name. Any exception on
                            ' such a row, for example a null MEN_STUFE in CInt, is swallowed by
                            ' the empty Catch, and only that row is lost.
                            Dim str_klasse As String = "GL." & UCase(RTrim(res_dr("PROGRAMM").ToString))
                            Dim typ As Type = Type.GetType(str_klasse)

                            If typ IsNot Nothing OrElse myPGMinAssembly(RTrim(res_dr("PROGRAMM").ToString.ToUpper)) Then
                                Dim str_bez As String = ""
                                ' The ADPG description is preferred; without one the program name
                                ' itself is shown.
                                If res_dr("PGMBEZ").ToString.Trim <> "" Then
                                    str_bez = Trim(res_dr("PGMBEZ").ToString)
                                Else
                                    str_bez = Trim(res_dr("PROGRAMM").ToString)
                                End If
                                res_N = Programm2TreeNode(res_dr("PROGRAMM").ToString, str_bez)

                                If CInt(res_dr("MEN_STUFE")) = 1 Then
                                    ue_tvw.Nodes.Add(res_N)
                                Else
                                    If masterNode(CInt(res_dr("MEN_STUFE")) - 1) IsNot Nothing Then
                                        masterNode(CInt(res_dr("MEN_STUFE")) - 1).Nodes.Add(res_N)
                                    End If
                                End If

                                ' Registers the program in the PGM table so that favourites can
                                ' find it. A program listed twice in the menu is registered only
                                ' once, while both nodes stay in the tree.
                                ProgrammIndsiBS(res_dr("PROGRAMM").ToString, str_bez, True)

                            End If

                        Catch ex As Exception

                        End Try

                    Else
                        'Text
                        If res_dr("ART").ToString.Trim = "T" Then
                            ' Text rows are built only when the caller asks for them. Their Tag is
                            ' "T_" plus the PROGRAMM column.
                            If ue_MitTextEintraege Then
                                res_N = New TreeNode
                                res_N.Text = Trim(res_dr("TEXT").ToString)
                                res_N.Tag = "T_" & Trim(res_dr("PROGRAMM").ToString)
                                res_N.ImageKey = "Text"
                                res_N.SelectedImageKey = "Text"
                                If CInt(res_dr("MEN_STUFE")) = 1 Then
                                    ue_tvw.Nodes.Add(res_N)
                                Else
                                    If masterNode(CInt(res_dr("MEN_STUFE")) - 1) IsNot Nothing Then
                                        masterNode(CInt(res_dr("MEN_STUFE")) - 1).Nodes.Add(res_N)
                                    End If
                                End If
                            End If
                        End If
                    End If

                End If
            End While
            res_dr.Close()

            'Alle leeren Menus entfernen
            For i As Integer = ue_tvw.Nodes.Count - 1 To 0 Step -1

                ' Walks the root nodes backwards so that removing one does not shift the nodes not
                ' yet visited. Only root menus are checked.
                res_N = ue_tvw.Nodes(i)
                If Mid(res_N.Tag.ToString, 1, 2) = "M_" Then

                    Dim hasEntry As Boolean = False

                    For Each subN As TreeNode In res_N.Nodes
                        ' A root menu is kept if any direct child is something other than a text
                        ' entry. A child submenu counts even when it is empty itself, and empty
                        ' nested submenus are never removed.
                        If Mid(subN.Tag.ToString, 1, 2) <> "T_" Then
                            hasEntry = True
                            Exit For
                        End If
                    Next

                    ' Wenn im Menü keine Programme sind, 
                    ' wird das Menü gelöscht
                    If hasEntry = False Then
                        res_N.Remove()
                    End If

                End If

            Next

            ' These two programs are registered in every menu load even without menu rows, so
            ' favourites that name them are still shown.
            ProgrammIndsiBS("DRA00001", "Druckverwaltung", True)
            ProgrammIndsiBS("GLADM001", "Menüs und Programme verwalten", True)

            If GLDLLVar.MitMitteilungen Then

                ' The Mitteilungen entry always comes first in the tree, and its node is kept in
                ' GLDLLVar.MitteilungsNode.
                res_N = New TreeNode
                res_N.Text = "Mitteilungen"
                res_N.Tag = "P_GLMITTEILUNGEN"
                res_N.ImageKey = "opts_16.png"
                res_N.SelectedImageKey = "opts_16.png"
                ue_tvw.Nodes.Insert(0, res_N)

                GLDLLVar.MitteilungsNode = res_N

                ' The timer is started, and its tick handler is also called once directly, so its
                ' work runs now instead of only after the first interval.
                GLDLLVar.MitteilungsTimer.Start()
                timerMitteilung_Tick(GLDLLVar.MitteilungsTimer, New EventArgs)

            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        Finally
            If res_cnn IsNot Nothing Then
                If res_cnn.State = ConnectionState.Open Then res_cnn.Close()
                res_cnn.Dispose()
            End If
            If res_cmd IsNot Nothing Then res_cmd.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Loads a flat menu from the XML file named by GLDLLVar.MENNAME: every entry becomes a root
    ''' node, and no submenus are built.
    ''' </summary>
    Public Sub LadenMenuAusXML(ue_tvw As TreeView)

        'Programmeinträge zum Menüeinlesen
        Dim dsiBSMenu As New DataSet
        ' Declares the EINTRAG table with ART, PROGRAMM and BEZ before ReadXml, so the file's
        ' entries are read into these string columns.
        dsiBSMenu.Tables.Add("EINTRAG")
        dsiBSMenu.Tables("EINTRAG").Columns.Add("ART", GetType(String))
        dsiBSMenu.Tables("EINTRAG").Columns.Add("PROGRAMM", GetType(String))
        dsiBSMenu.Tables("EINTRAG").Columns.Add("BEZ", GetType(String))

        Dim newNode As TreeNode = Nothing
        Dim masterNode(999) As TreeNode
        Try
            ' A file that cannot be read only shows the exception message. The tree and the PGM
            ' table stay as they were, because both are cleared only after this point.
            dsiBSMenu.ReadXml(GLDLLVar.MENNAME)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try

        For i As Integer = 0 To 998
            masterNode(i) = Nothing
        Next

        'Liste von bereits hinzugefügten Programmen rücksetzen
        GLDLLVar.dsIBS.Tables("PGM").Rows.Clear()

        ue_tvw.Nodes.Clear()

        For Each dr As DataRow In dsiBSMenu.Tables("EINTRAG").Rows
            newNode = New TreeNode

            ' Only an exact "T" makes a text node. Every other ART becomes a program node, with no
            ' check that the program type exists as in the database load.
            If dr("ART").ToString = "T" Then
                'Text
                newNode.Text = dr("BEZ").ToString
                newNode.Tag = "T_" & dr("PROGRAMM").ToString
                newNode.ImageKey = "Text"
                newNode.SelectedImageKey = "Text"
                ue_tvw.Nodes.Add(newNode)
            Else
                'Programm
                ue_tvw.Nodes.Add(Programm2TreeNode(dr("PROGRAMM").ToString, dr("BEZ").ToString))
                ' Uses the same registration as the database load, so favourites work the same way
                ' after an XML menu.
                ProgrammIndsiBS(dr("PROGRAMM").ToString, dr("BEZ").ToString, True)
            End If

        Next

        ProgrammIndsiBS("DRA00001", "Druckverwaltung", True)
        ProgrammIndsiBS("GLADM001", "Menüs und Programme verwalten", True)

        If GLDLLVar.MitMitteilungen Then

            newNode = New TreeNode
            newNode.Text = "Mitteilungen"
            newNode.Tag = "P_GLMITTEILUNGEN"
            newNode.ImageKey = "opts_16.png"
            newNode.SelectedImageKey = "opts_16.png"
            ue_tvw.Nodes.Insert(0, newNode)

            GLDLLVar.MitteilungsNode = newNode

            GLDLLVar.MitteilungsTimer.Start()
            timerMitteilung_Tick(GLDLLVar.MitteilungsTimer, New EventArgs)

        End If

    End Sub

    Public Sub LeseParameterDOT_PROGRAMME()

        ' Grundeinstellungen für dotnet Programme lesen (Öffnungsposition)


        Dim proMsg As String = ""

        Try

            ' "NORMAL" applies when no "DOTNET_PROGRAMME" parameter row exists.
            Dim res_Daten As String = "NORMAL"

            Dim dr As DataRow = GetGLPARAM_1ROW(0, "DOTNET_PROGRAMME", "*")
            If dr IsNot Nothing Then
                res_Daten = GetItemID(dr("DATEN").ToString, "PGM_STARTPOSITION")
            End If

            ' The setting is passed on as "PGM_STARTPOSITION=" plus the upper-case value, for
            ' example "PGM_STARTPOSITION=NORMAL", only when myPGMEnde is set. This is called again
            ' after the global settings dialog closes, so a change applies at once.
            If myPGMEnde IsNot Nothing Then
                myRufeFunktion("PGM_STARTPOSITION=" & res_Daten.ToUpper)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        End Try

    End Sub

    Public Sub Mache_tsmiAdministration(ue_tsmiAdministration As ToolStripMenuItem)

        Dim myMenu As ToolStripMenuItem = Nothing
        Dim mySeparator As ToolStripSeparator = Nothing

        Try

            ' Each item's Tag names the program and its handler decides how it opens.
            ' PGMausAdministration starts it through myPGMStart, PGMausAdministrationModal shows
            ' it as a dialog only if the Tag is one of its Cases, and PGMausFZ forwards the Tag to
            ' myRufeFunktion.
            myMenu = New ToolStripMenuItem
            myMenu.Name = "tsmiGLADM001"
            myMenu.Tag = "GLMENUVERW"
            myMenu.Text = "Menüs und Programme verwalten"
            ue_tsmiAdministration.DropDownItems.Add(myMenu)
            AddHandler myMenu.Click, AddressOf PGMausAdministration

            myMenu = New ToolStripMenuItem
            myMenu.Name = "tsmiGLBENUTZER"
            myMenu.Tag = "GLBENUTZER"
            myMenu.Text = "Benutzer verwalten"
            ue_tsmiAdministration.DropDownItems.Add(myMenu)
            AddHandler myMenu.Click, AddressOf PGMausAdministration

            'Vorübergehend nur für FIBU zur Verfügung stellen
            If GLDLLVar.VERFAHREN = "FI" AndAlso LizenzOK("GLBENUTZERRECHTE", "PROGRAMM", True) = True Then
                myMenu = New ToolStripMenuItem
                myMenu.Name = "tsmiGLBENUTZERRECHTE"
                myMenu.Tag = "GLBENUTZERRECHTE"
                myMenu.Text = "Benutzerrechte verwalten"
                ue_tsmiAdministration.DropDownItems.Add(myMenu)
                AddHandler myMenu.Click, AddressOf PGMausAdministration
            End If

            mySeparator = New ToolStripSeparator()
            mySeparator.Name = "tss1"
            ue_tsmiAdministration.DropDownItems.Add(mySeparator)

            myMenu = New ToolStripMenuItem
            myMenu.Name = "tsmiGLFIRMA"
            myMenu.Tag = "GLFIRMA"
            myMenu.Text = "Globale Firmenverwaltung"
            ue_tsmiAdministration.DropDownItems.Add(myMenu)
            AddHandler myMenu.Click, AddressOf PGMausAdministration

            myMenu = New ToolStripMenuItem
            myMenu.Name = "tsmiGLEINSTELLUNGEN"
            myMenu.Tag = "GLEINSTELLUNGEN"
            myMenu.Text = "Globale Einstellungen"
            ue_tsmiAdministration.DropDownItems.Add(myMenu)
            AddHandler myMenu.Click, AddressOf PGMausAdministrationModal

            ' Only one procedure-specific group is added, chosen by GLDLLVar.VERFAHREN; unknown
            ' procedures get none.
            If GLDLLVar.VERFAHREN = "ANLA" Then

                mySeparator = New ToolStripSeparator()
                mySeparator.Name = "tssANLA"
                ue_tsmiAdministration.DropDownItems.Add(mySeparator)

                myMenu = New ToolStripMenuItem
                myMenu.Name = "tsmiANLAEINSTELLUNGENGLOBAL"
                myMenu.Tag = "ANLAEINSTELLUNGENGLOBAL"
                myMenu.Text = "Globale Einstellungen für die Anlagenbuchhaltung"
                ue_tsmiAdministration.DropDownItems.Add(myMenu)
                AddHandler myMenu.Click, AddressOf PGMausFZ

                myMenu = New ToolStripMenuItem
                myMenu.Name = "tsmiANLAEINSTELLUNGEN"
                myMenu.Tag = "ANLAEINSTELLUNGEN"
                myMenu.Text = "Allgemeine Einstellungen für die Anlagenbuchhaltung"
                ue_tsmiAdministration.DropDownItems.Add(myMenu)
                AddHandler myMenu.Click, AddressOf PGMausFZ

            ElseIf GLDLLVar.VERFAHREN = "BB" Then

                myMenu = New ToolStripMenuItem
                myMenu.Name = "tsmiBEBUEINSTELLUNGEN"
                myMenu.Tag = "BEBUEINSTELLUNGEN"
                myMenu.Text = "Allgemeine Einstellungen"
                ue_tsmiAdministration.DropDownItems.Add(myMenu)
                AddHandler myMenu.Click, AddressOf PGMausFZ

                ' For BB and FI the special-document settings need a SONDERBELEG licence for that
                ' procedure.
                If LizenzOK("BB", "SONDERBELEG", True) = True Then
                    myMenu = New ToolStripMenuItem
                    myMenu.Name = "tsmiGLEINSONDERBELEG"
                    myMenu.Tag = "GLEINSONDERBELEG"
                    myMenu.Text = "Einstellungen für Sonderbelege"
                    ue_tsmiAdministration.DropDownItems.Add(myMenu)
                    AddHandler myMenu.Click, AddressOf PGMausAdministrationModal
                End If

            ElseIf GLDLLVar.VERFAHREN = "BV" Then

                myMenu = New ToolStripMenuItem
                myMenu.Name = "tsmiBVEINSTELLUNGEN"
                myMenu.Tag = "BVEINSTELLUNGEN"
                myMenu.Text = "Allgemeine Einstellungen"
                ue_tsmiAdministration.DropDownItems.Add(myMenu)
                AddHandler myMenu.Click, AddressOf PGMausFZ

            ElseIf GLDLLVar.VERFAHREN = "FI" Then

                myMenu = New ToolStripMenuItem
                myMenu.Name = "tsmiFIBUEINSTELLUNGEN"
                myMenu.Tag = "FIBUEINSTELLUNGEN"
                myMenu.Text = "Verzeichnisse"
                ue_tsmiAdministration.DropDownItems.Add(myMenu)
                AddHandler myMenu.Click, AddressOf PGMausFZ

                'Einstellungen für Sonderbelege nur, wenn eine Lizenz dafür vorhanden ist
                If LizenzOK("FI", "SONDERBELEG", True) = True Then
                    myMenu = New ToolStripMenuItem
                    myMenu.Name = "tsmiGLEINSONDERBELEG"
                    myMenu.Tag = "GLEINSONDERBELEG"
                    myMenu.Text = "Einstellungen für Sonderbelege"
                    ue_tsmiAdministration.DropDownItems.Add(myMenu)
                    AddHandler myMenu.Click, AddressOf PGMausAdministrationModal
                End If

                ' One customer code adds an extra DMS settings dialog; every other code adds
                ' nothing here.
                Select Case GLDLLVar.KundenKuerzel
                    Case "BELLEFEN"
                        myMenu = New ToolStripMenuItem
                        myMenu.Name = "tsmiGLEINROHDEDMS"
                        myMenu.Tag = "GLEINROHDEDMS"
                        myMenu.Text = "Firmenabhängige Einstellugen füs DMS Starke"
                        ue_tsmiAdministration.DropDownItems.Add(myMenu)
                        AddHandler myMenu.Click, AddressOf PGMausAdministrationModal
                    Case Else

                End Select

                mySeparator = New ToolStripSeparator()
                mySeparator.Name = "tssFIBUGRUPPEN"
                ue_tsmiAdministration.DropDownItems.Add(mySeparator)

                myMenu = New ToolStripMenuItem
                myMenu.Name = "tsmiFIBUGRUPPEN"
                myMenu.Tag = "FIBUGRUPPEN"
                myMenu.Text = "Gruppenzuordnungen"
                ue_tsmiAdministration.DropDownItems.Add(myMenu)
                AddHandler myMenu.Click, AddressOf PGMausFZ

            ElseIf GLDLLVar.VERFAHREN = "GE" Then

                myMenu = New ToolStripMenuItem
                myMenu.Name = "tsmiGELAEINSTELLUNGEN"
                myMenu.Tag = "GELAEINSTELLUNGEN"
                myMenu.Text = "Allgemeine Einstellungen"
                ue_tsmiAdministration.DropDownItems.Add(myMenu)
                AddHandler myMenu.Click, AddressOf PGMausFZ

            ElseIf GLDLLVar.VERFAHREN = "LSRP" Then

                myMenu = New ToolStripMenuItem
                myMenu.Name = "tsmiLSRPEINSTELLUNGEN"
                myMenu.Tag = "LSRPEINSTELLUNGEN"
                myMenu.Text = "Allgemeine Einstellungen"
                ue_tsmiAdministration.DropDownItems.Add(myMenu)
                AddHandler myMenu.Click, AddressOf PGMausFZ

            End If


            mySeparator = New ToolStripSeparator()
            mySeparator.Name = "tss2"
            ue_tsmiAdministration.DropDownItems.Add(mySeparator)

            myMenu = New ToolStripMenuItem
            myMenu.Name = "tsmiGLBGWAKTI"
            myMenu.Tag = "GLBGWAKTI"
            myMenu.Text = "Hintergrundaktionen"
            ue_tsmiAdministration.DropDownItems.Add(myMenu)
            AddHandler myMenu.Click, AddressOf PGMausAdministrationModal

            ' Which database-user dialog is offered depends on the database type of the
            ' connection; other types offer none.
            If GLDLLVar.DBIBS_DBTYP = "ORACLE" Then
                myMenu = New ToolStripMenuItem
                myMenu.Name = "tsmiADORACLEUSER"
                myMenu.Tag = "ADORACLEUSER"
                myMenu.Text = "Oracle-User"
                ue_tsmiAdministration.DropDownItems.Add(myMenu)
                AddHandler myMenu.Click, AddressOf PGMausAdministrationModal

            ElseIf GLDLLVar.DBIBS_DBTYP = "MSS" Then
                myMenu = New ToolStripMenuItem
                myMenu.Name = "tsmiADMSSUSER"
                myMenu.Tag = "ADMSSUSER"
                myMenu.Text = "MSS-User"
                ue_tsmiAdministration.DropDownItems.Add(myMenu)
                AddHandler myMenu.Click, AddressOf PGMausAdministrationModal
            End If

            myMenu = New ToolStripMenuItem
            myMenu.Name = "tsmiGLTABCHANGE"
            myMenu.Tag = "GLTABCHANGE"
            myMenu.Text = "Tabellenänderungen"
            ue_tsmiAdministration.DropDownItems.Add(myMenu)
            AddHandler myMenu.Click, AddressOf PGMausAdministrationModal

            mySeparator = New ToolStripSeparator()
            mySeparator.Name = "tss4"
            ue_tsmiAdministration.DropDownItems.Add(mySeparator)

            myMenu = New ToolStripMenuItem
            myMenu.Name = "tsmiADEREIGNISPROTOKOLL"
            myMenu.Tag = "ADEREIGNISPROTOKOLL"
            myMenu.Text = "Ereignisprotokoll"
            ue_tsmiAdministration.DropDownItems.Add(myMenu)
            AddHandler myMenu.Click, AddressOf PGMausAdministrationModal


            ' The two archive items appear only while SDSHandle is positive. GLSDSDIVERS later
            ' receives that handle together with the connection string.
            If GLDLLVar.SDSHandle > 0 Then
                mySeparator = New ToolStripSeparator()
                mySeparator.Name = "tss3"
                ue_tsmiAdministration.DropDownItems.Add(mySeparator)

                myMenu = New ToolStripMenuItem
                myMenu.Name = "tsmiGLSDSARCHIVSW"
                myMenu.Tag = "GLSDSARCHIVSW"
                myMenu.Text = "Parameter für die Verschlagwortung"
                ue_tsmiAdministration.DropDownItems.Add(myMenu)
                AddHandler myMenu.Click, AddressOf PGMausAdministration

                myMenu = New ToolStripMenuItem
                myMenu.Name = "tsmiGLSDSDIVERS"
                myMenu.Tag = "GLSDSDIVERS"
                myMenu.Text = "Archiv - Diverse Funktionen"
                ue_tsmiAdministration.DropDownItems.Add(myMenu)
                AddHandler myMenu.Click, AddressOf PGMausAdministrationModal
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Clears the stored proxy status and object; what a later request does with these cleared
    ''' values is decided by the code that reads them.
    ''' </summary>
    Private Sub InitProxy(sender As Object, e As EventArgs)

        Try
            GLDLLVar.ProxyStatus = ""
            GLDLLVar.Proxy = Nothing
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    Private Sub PGMausAdministration(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            Dim myMN As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            Dim alP As New ArrayList
            Dim RestTMI As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            ' The program is started by passing a list with the single entry "PGM" set to the
            ' item's Tag to myPGMStart.
            alP.Add(New SListe("PGM", myMN.Tag.ToString))
            myPGMStart(alP)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        End Try

    End Sub

    Private Sub PGMausAdministrationModal(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            Dim myMI As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            ' Dispatches on the upper-case Tag. A Tag without a Case here does nothing, so each
            ' item wired to this handler needs a matching Case. Each Case shows its form as a
            ' modal dialog, reports its own errors, and closes and disposes the form in its
            ' Finally.
            Select Case myMI.Tag.ToString.ToUpper

                Case "ADMSSUSER"
                    Dim myPGM As ADMSSUSER = Nothing
                    Try
                        myPGM = New ADMSSUSER
                        myPGM.ShowDialog()
                    Catch ex As Exception
                        Dim st As New StackTrace()
                        Dim f As New Fehlermeldung(st, ex, False, "")
                    Finally
                        If myPGM IsNot Nothing Then
                            myPGM.Close()
                            myPGM.Dispose()
                        End If
                    End Try

                Case "ADORACLEUSER"
                    Dim myPGM As ADORACLEUSER = Nothing
                    Try
                        myPGM = New ADORACLEUSER
                        myPGM.ShowDialog()
                    Catch ex As Exception
                        Dim st As New StackTrace()
                        Dim f As New Fehlermeldung(st, ex, False, "")
                    Finally
                        If myPGM IsNot Nothing Then
                            myPGM.Close()
                            myPGM.Dispose()
                        End If
                    End Try

                Case "GLBGWAKTI"
                    Dim myPGM As GLBGWAKTI = Nothing
                    Try
                        myPGM = New GLBGWAKTI
                        ' The dialog gets a copy of the shared BGWAktion table, so its changes do
                        ' not reach the shared data set.
                        myPGM.EindtAnzeige = GLDLLVar.dsIBS.Tables("BGWAktion").Copy
                        myPGM.ShowDialog()
                    Catch ex As Exception
                        Dim st As New StackTrace()
                        Dim f As New Fehlermeldung(st, ex, False, "")
                    Finally
                        If myPGM IsNot Nothing Then
                            myPGM.Close()
                            myPGM.Dispose()
                        End If
                    End Try

                Case "GLEINSTELLUNGEN"
                    Dim myPGM As GLEinstellungen = Nothing
                    Try
                        myPGM = New GLEinstellungen
                        myPGM.ShowDialog()
                        ' Re-reads the start-position parameter after the dialog, so a change is
                        ' forwarded at once.
                        LeseParameterDOT_PROGRAMME()
                    Catch ex As Exception
                        Dim st As New StackTrace()
                        Dim f As New Fehlermeldung(st, ex, False, "")
                    Finally
                        If myPGM IsNot Nothing Then
                            myPGM.Close()
                            myPGM.Dispose()
                        End If
                    End Try

                Case "GLEINROHDEDMS"
                    Dim myPGM As GLEinBellefenDMS = Nothing
                    Try
                        myPGM = New GLEinBellefenDMS
                        myPGM.ShowDialog()
                    Catch ex As Exception
                        Dim st As New StackTrace()
                        Dim f As New Fehlermeldung(st, ex, False, "")
                    Finally
                        If myPGM IsNot Nothing Then
                            myPGM.Close()
                            myPGM.Dispose()
                        End If
                    End Try

                Case "GLEINSONDERBELEG"
                    Dim myPGM As GLEINSONDERBELEG = Nothing
                    Try
                        myPGM = New GLEINSONDERBELEG
                        myPGM.ShowDialog()
                    Catch ex As Exception
                        Dim st As New StackTrace()
                        Dim f As New Fehlermeldung(st, ex, False, "")
                    Finally
                        If myPGM IsNot Nothing Then
                            myPGM.Close()
                            myPGM.Dispose()
                        End If
                    End Try

                Case "GLPWDVERW"
                    Dim myPGM As GLPWDVERW = Nothing
                    Try
                        myPGM = New GLPWDVERW
                        myPGM.ShowDialog()
                    Catch ex As Exception
                        Dim st As New StackTrace()
                        Dim f As New Fehlermeldung(st, ex, False, "")
                    Finally
                        If myPGM IsNot Nothing Then
                            myPGM.Close()
                            myPGM.Dispose()
                        End If
                    End Try

                Case "GLSDSDIVERS"
                    Dim myPGM As GLSDSDIVERS = Nothing
                    Try
                        myPGM = New GLSDSDIVERS
                        ' The archive dialog needs the connection string and the current SDSHandle
                        ' before it is shown.
                        myPGM.Eingangsdaten(GLDLLVar.cnnStrgDBIBS, GLDLLVar.SDSHandle)
                        myPGM.ShowDialog()
                    Catch ex As Exception
                        Dim st As New StackTrace()
                        Dim f As New Fehlermeldung(st, ex, False, "")
                    Finally
                        If myPGM IsNot Nothing Then
                            myPGM.Close()
                            myPGM.Dispose()
                        End If
                    End Try

                Case "GLTABCHANGE"
                    Dim myPGM As GLTABCHANGE = Nothing
                    Try
                        myPGM = New GLTABCHANGE
                        myPGM.ShowDialog()
                    Catch ex As Exception
                        Dim st As New StackTrace()
                        Dim f As New Fehlermeldung(st, ex, False, "")
                    Finally
                        If myPGM IsNot Nothing Then
                            myPGM.Close()
                            myPGM.Dispose()
                        End If
                    End Try

                Case "ADEREIGNISPROTOKOLL"
                    Dim myPGM As ADEREIGNISPROTOKOLL = Nothing
                    Try
                        myPGM = New ADEREIGNISPROTOKOLL
                        myPGM.ShowDialog()
                    Catch ex As Exception
                        Dim st As New StackTrace()
                        Dim f As New Fehlermeldung(st, ex, False, "")
                    Finally
                        If myPGM IsNot Nothing Then
                            myPGM.Close()
                            myPGM.Dispose()
                        End If
                    End Try


            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        End Try

    End Sub

    Public Sub Mache_tsmiFenster(ue_tsmiFenster As ToolStripMenuItem)

        Dim myMenu As ToolStripMenuItem = Nothing
        Dim mySeparator As ToolStripSeparator = Nothing

        Try

            ' All three window items go to PGMausFehler, which dispatches on their Tags.
            myMenu = New ToolStripMenuItem
            myMenu.Name = "tsmiAktivePGMHide"
            myMenu.Tag = "PGMHIDE"
            myMenu.Text = "Alle aktive Programm minimieren"
            ue_tsmiFenster.DropDownItems.Add(myMenu)
            AddHandler myMenu.Click, AddressOf PGMausFehler

            myMenu = New ToolStripMenuItem
            myMenu.Name = "tsmiAktivePGMShow"
            myMenu.Tag = "PGMSHOW"
            myMenu.Text = "alle aktive Programm wiederherstellen"
            ue_tsmiFenster.DropDownItems.Add(myMenu)
            AddHandler myMenu.Click, AddressOf PGMausFehler

            mySeparator = New ToolStripSeparator()
            mySeparator.Name = "tssFehler1"
            ue_tsmiFenster.DropDownItems.Add(mySeparator)

            myMenu = New ToolStripMenuItem
            myMenu.Name = "tsmiGLFensterSpeichern"
            myMenu.Tag = "GLFENSTERSPEICHERN"
            myMenu.Text = "Lage und Größe der Fenster verwalten"
            ue_tsmiFenster.DropDownItems.Add(myMenu)
            AddHandler myMenu.Click, AddressOf PGMausFehler


            mySeparator = New ToolStripSeparator()
            mySeparator.Name = "tssFehler2"
            ue_tsmiFenster.DropDownItems.Add(mySeparator)

            ' The condition is true exactly when VERFAHREN is BB, FI, GE or LSRP. Only those
            ' procedures get the items for saving or resetting the menu program's own settings.
            If Not (GLDLLVar.VERFAHREN <> "BB" AndAlso GLDLLVar.VERFAHREN <> "FI" AndAlso GLDLLVar.VERFAHREN <> "GE") OrElse _
            GLDLLVar.VERFAHREN = "LSRP" Then

                myMenu = New ToolStripMenuItem
                myMenu.Name = "tsmiGLFensterMenuPGM"
                myMenu.Tag = "IBSMENU_EINSTELLUNGEN"
                myMenu.Text = "Aktuelle Einstellungen des Menüprogramms speichern"
                ue_tsmiFenster.DropDownItems.Add(myMenu)
                AddHandler myMenu.Click, AddressOf PGMausFZ

                myMenu = New ToolStripMenuItem
                myMenu.Name = "tsmiGLFensterMenuPGMInit"
                myMenu.Tag = "IBSMENU_EINSTELLUNGEN_INIT"
                myMenu.Text = "Einstellungen des Menüprogramms initialisieren"
                ue_tsmiFenster.DropDownItems.Add(myMenu)
                AddHandler myMenu.Click, AddressOf PGMausFZ

                mySeparator = New ToolStripSeparator()
                mySeparator.Name = "tssFehler3"
                ue_tsmiFenster.DropDownItems.Add(mySeparator)

            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        End Try

    End Sub

    Private Sub PGMausFehler(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim fvpgm As GLFensterVerwalten = Nothing

        Try
            Dim myMI As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

            Dim frmMy As Form = Nothing

            ' The AKTIVEPGM table keeps each running program's form in its FORM column, and every
            ' case below works on all rows.
            Select Case myMI.Tag.ToString.ToUpper
                Case "PGMHIDE"
                    For Each myR As DataRow In GLDLLVar.dsIBS.Tables("AKTIVEPGM").Rows
                        frmMy = myR("FORM")
                        frmMy.WindowState = FormWindowState.Minimized
                    Next

                Case "PGMSHOW"
                    For Each myR As DataRow In GLDLLVar.dsIBS.Tables("AKTIVEPGM").Rows
                        ' Show comes before the state change so that hidden forms appear, and
                        ' Activate brings each one forward in turn, so the last row's form ends on
                        ' top.
                        frmMy = myR("FORM")
                        frmMy.Show()
                        frmMy.WindowState = FormWindowState.Normal
                        frmMy.Activate()
                    Next

                Case "GLFENSTERSPEICHERN"

                    fvpgm = New GLFensterVerwalten

                    ' With no running programs, the dialog manages stored window settings only.
                    ' Otherwise every running form is passed in through Fensterdaten before the
                    ' dialog opens.
                    If GLDLLVar.dsIBS.Tables("AKTIVEPGM").Rows.Count = 0 Then
                        fvpgm.EinVerwalten = True
                    Else
                        fvpgm.EinVerwalten = False
                        For Each fr As DataRow In GLDLLVar.dsIBS.Tables("AKTIVEPGM").Rows
                            frmMy = DirectCast(fr("FORM"), Form)
                            fvpgm.Fensterdaten(frmMy)
                        Next
                    End If

                    ' Fenster speichern aufrufen
                    fvpgm.ShowDialog()

            End Select


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        Finally
            ' The dialog is disposed on every path, also after an error while collecting the
            ' forms.
            If fvpgm IsNot Nothing Then
                fvpgm.Close()
                fvpgm.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Menüeinträge nur für das Fenster MENÜ
    ''' </summary>
    Public Sub Mache_tsmiFZ(ue_tsmiFZ As ToolStripMenuItem)

        Dim myMenu As ToolStripMenuItem = Nothing
        Dim mySeparator As ToolStripSeparator = Nothing

        Try

            myMenu = New ToolStripMenuItem
            myMenu.Name = "tsmiFZHilfe"
            myMenu.Text = "Hilfe"
            myMenu.Tag = "FZHILFE"
            ' ShortcutKeyDisplayString only shows the text "F1" beside the item; the click handler
            ' produces the key itself.
            myMenu.ShortcutKeyDisplayString = "F1"
            ue_tsmiFZ.DropDownItems.Add(myMenu)
            AddHandler myMenu.Click, AddressOf PGMausFZ

            mySeparator = New ToolStripSeparator()
            mySeparator.Name = "tss1"
            ue_tsmiFZ.DropDownItems.Add(mySeparator)

            myMenu = New ToolStripMenuItem
            myMenu.Name = "tsmiFZInfo"
            myMenu.Tag = "FZINFO"
            ' The ampersand makes "I" the item's access key in the menu. "Alt+I" is again only
            ' display text.
            myMenu.Text = "&Info..."
            myMenu.ShortcutKeyDisplayString = "Alt+I"
            ue_tsmiFZ.DropDownItems.Add(myMenu)
            AddHandler myMenu.Click, AddressOf PGMausFZ

            mySeparator = New ToolStripSeparator()
            mySeparator.Name = "tss2"
            ue_tsmiFZ.DropDownItems.Add(mySeparator)

            myMenu = New ToolStripMenuItem
            myMenu.Name = "tsmiFZMenuEinlesen"
            myMenu.Tag = "FZMENUEINLESEN"
            myMenu.Text = "Menü neu einlesen"
            ue_tsmiFZ.DropDownItems.Add(myMenu)
            AddHandler myMenu.Click, AddressOf PGMausFZ

            mySeparator = New ToolStripSeparator()
            mySeparator.Name = "tss3"
            ue_tsmiFZ.DropDownItems.Add(mySeparator)

            ' Passwort ändern
            myMenu = New ToolStripMenuItem
            myMenu.Name = "tsmiPWDaendern"
            myMenu.Tag = "GLPWDVERW"
            myMenu.Text = "Passwort ändern"
            ue_tsmiFZ.DropDownItems.Add(myMenu)
            ' Password change uses the modal handler, where GLPWDVERW has its own Case.
            AddHandler myMenu.Click, AddressOf PGMausAdministrationModal

            mySeparator = New ToolStripSeparator()
            mySeparator.Name = "tss4"
            ue_tsmiFZ.DropDownItems.Add(mySeparator)

            myMenu = New ToolStripMenuItem
            myMenu.Name = "tsmiADLOGBUCH"
            myMenu.Tag = "ADLOGBUCH"
            myMenu.Text = "Logbuch"
            ue_tsmiFZ.DropDownItems.Add(myMenu)
            AddHandler myMenu.Click, AddressOf PGMausAdministration

            mySeparator = New ToolStripSeparator()
            mySeparator.Name = "tss4a"
            ue_tsmiFZ.DropDownItems.Add(mySeparator)

            myMenu = New ToolStripMenuItem
            myMenu.Name = "tsmiInitProxy"
            myMenu.Tag = "INITPROXY"
            myMenu.Text = "Eigene Proxyeinstellungen initialisieren"
            ue_tsmiFZ.DropDownItems.Add(myMenu)
            AddHandler myMenu.Click, AddressOf InitProxy

            myMenu = New ToolStripMenuItem
            myMenu.Name = "tsmiInitSprache"
            myMenu.Tag = "INITSPACHE"
            myMenu.Text = "Sprachtabellen initialisieren"
            ue_tsmiFZ.DropDownItems.Add(myMenu)
            ' Both language items are handled in iBSTranslate, and the filling item is added only
            ' for administrators.
            AddHandler myMenu.Click, AddressOf iBSTranslate.InitSpracheAusMenu

            If GLDLLVar.Administrator = True Then
                myMenu = New ToolStripMenuItem
                myMenu.Name = "tsmiInitUebersetzung"
                myMenu.Tag = "INITUEBERSETZUNG"
                myMenu.Text = "Sprachtabellen füllen"
                ue_tsmiFZ.DropDownItems.Add(myMenu)
                AddHandler myMenu.Click, AddressOf iBSTranslate.InitUebersetzungInMenu
            End If

            ' The cost-centre item is added only for BB with GLDLLVar.BebuNurBAUF set.
            If GLDLLVar.VERFAHREN = "BB" AndAlso GLDLLVar.BebuNurBAUF Then
                mySeparator = New ToolStripSeparator()
                mySeparator.Name = "tss5"
                ue_tsmiFZ.DropDownItems.Add(mySeparator)

                myMenu = New ToolStripMenuItem
                myMenu.Name = "tsmiBBZuordKstBauleiter"
                myMenu.Tag = "BBZUORDKSTBAULEITER"
                myMenu.Text = "Zugeordnete Kostenstellen"
                ue_tsmiFZ.DropDownItems.Add(myMenu)
                AddHandler myMenu.Click, AddressOf PGMausFZ
            End If

            If GLDLLVar.VERFAHREN = "BB" Then
                mySeparator = New ToolStripSeparator()
                mySeparator.Name = "tss6"
                ue_tsmiFZ.DropDownItems.Add(mySeparator)

                myMenu = New ToolStripMenuItem
                myMenu.Name = "tsmiBBHardcopy"
                myMenu.Tag = "HARDCOPY"
                myMenu.Text = "Hardcopy"
                ue_tsmiFZ.DropDownItems.Add(myMenu)
                AddHandler myMenu.Click, AddressOf PGMausFZ

            End If

            ' Änderungsdokumentationen und Mitteilungen anbieten
            Mache_tsmiFZ_Aenderungen(ue_tsmiFZ)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        End Try

    End Sub

    Public Sub Mache_tsmiFZ_Aenderungen(ue_tsmiFZ As ToolStripMenuItem)

        Dim dt As New DataTable
        Dim mySeparator As ToolStripSeparator = Nothing
        Dim myMenu As ToolStripMenuItem = Nothing
        Dim mySubMenu As ToolStripMenuItem = Nothing

        Try

            Try

                ' Without the Mitteilungen folder nothing is added. The Exit Sub still runs the
                ' outer Finally, which disposes the table.
                If My.Computer.FileSystem.DirectoryExists(GLDLLVar.Verfahren_HOME & "\Mitteilungen") = False Then
                    Exit Sub
                End If

                Dim dirMitteilungen As New IO.DirectoryInfo(GLDLLVar.Verfahren_HOME & "\Mitteilungen")

                ' The submenu is created as soon as any PDF exists, but only files over 10000
                ' bytes get entries, so a folder of small PDFs yields an empty submenu.
                If dirMitteilungen.GetFiles("*.PDF").Length > 0 Then

                    mySeparator = New ToolStripSeparator()
                    mySeparator.Name = "tss6"
                    ue_tsmiFZ.DropDownItems.Add(mySeparator)

                    myMenu = New ToolStripMenuItem
                    myMenu.Name = "tsmiMitteilungen"
                    myMenu.Tag = "MITTEILUNGEN"
                    myMenu.Text = "Änderungsdokumentation und Mitteilungen"
                    ue_tsmiFZ.DropDownItems.Add(myMenu)

                    dt.Columns.Add("PFAD", GetType(String))
                    Dim anzFiles() As IO.FileInfo

                    anzFiles = dirMitteilungen.GetFiles("*.PDF")
                    For Each fi As IO.FileInfo In anzFiles
                        If fi.Length > 10000 Then
                            dt.Rows.Add(fi.FullName)
                        End If
                    Next

                    ' Ausnahme bei VELRENIX
                    If GLDLLVar.KundenKuerzel = "VELRENIX" Then
                        ' Entries are ordered by full path, ascending, except for one customer
                        ' code, which sees them descending.
                        dt.DefaultView.Sort = "PFAD DESC"
                    Else
                        dt.DefaultView.Sort = "PFAD ASC"
                    End If

                    For i As Integer = 0 To dt.DefaultView.Count - 1

                        mySubMenu = New ToolStripMenuItem
                        ' Each entry keeps the full path in Tag for FZMitteilung and shows the
                        ' file name without extension. The five-digit index keeps the item names
                        ' distinct, for example "tsmiMitteilungen_00003".
                        mySubMenu.Name = "tsmiMitteilungen_" & i.ToString("00000")
                        mySubMenu.Tag = iBSStr(dt.DefaultView(i)("PFAD"))
                        mySubMenu.Text = IO.Path.GetFileNameWithoutExtension(iBSStr(dt.DefaultView(i)("PFAD")))
                        myMenu.DropDownItems.Add(mySubMenu)
                        AddHandler mySubMenu.Click, AddressOf FZMitteilung

                    Next

                End If

            Catch ex As Exception
                Dim st As New StackTrace()
                Dim f As New Fehlermeldung(st, ex, False, "")
            End Try

        Finally
            dt.Dispose()
        End Try

    End Sub

    Private Sub PGMausFZ(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            Dim myMI As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

            ' The Tag is compared in upper case. Tags not listed are ignored.
            Select Case myMI.Tag.ToString.ToUpper

                Case "FZHILFE"
                    ' Sends an F1 keystroke to the active window, so the help shown is whatever
                    ' that window offers for F1.
                    Windows.Forms.SendKeys.Send("{F1}")

                Case "ANLAEINSTELLUNGENGLOBAL", _
                     "ANLAEINSTELLUNGEN", _
                     "BEBUEINSTELLUNGEN", _
                     "BVEINSTELLUNGEN", _
                     "FIBUEINSTELLUNGEN", _
                     "FIBUGRUPPEN", _
                     "GELAEINSTELLUNGEN", _
                     "LSRPEINSTELLUNGEN", _
                     "FZINFO", _
                     "FZMENUEINLESEN", _
                     "BBZUORDKSTBAULEITER", _
                     "IBSMENU_EINSTELLUNGEN", _
                     "HARDCOPY"

                    ' These functions are forwarded unchanged by Tag to myRufeFunktion, and only
                    ' when myPGMEnde is set; otherwise the click does nothing.
                    If myPGMEnde IsNot Nothing Then
                        myRufeFunktion(myMI.Tag.ToString())
                    End If

                Case "IBSMENU_EINSTELLUNGEN_INIT"
                    ' Deletes the user's stored menu-program settings row. No form is needed
                    ' because the delete branch never reads it.
                    VerwaltenEinstellungenMenueprogramm("LOESCHEN", Nothing)


            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        End Try

    End Sub

    Private Sub FZMitteilung(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            Dim myMI As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

            ' Opens the document with the program associated with its file type, and only if the
            ' file still exists at click time.
            If My.Computer.FileSystem.FileExists(myMI.Tag.ToString) Then
                Process.Start(myMI.Tag.ToString)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Under BB these programs get the "undo_16.png" icon instead of the normal program icon. The
    ''' comparison is against the trimmed, upper-case program name, so entries must be written in
    ''' upper case.
    ''' </summary>
    Private BBPGM_KSTDrop() As String = {"BBVI0100", _
                                        "BBVI0120", _
                                        "BBKSTDOKUMENTE", _
                                        "BBKSTELOVIEWER", _
                                        "BBSACHKONTENSUMMEN"}

    Public Function Programm2TreeNode(ByVal ue_Programm As String, ByVal ue_Bezeichnung As String) As TreeNode

        Try
            Dim str_PGM_aus As String

            Dim res_N As New TreeNode
            res_N.Text = ue_Bezeichnung
            ' The Tag "P_" plus the trimmed, upper-case name marks a program node.
            ' VerwaltenFavoriten later strips the first two characters to store the name.
            res_N.Tag = "P_" & ue_Programm.Trim.ToUpper
            res_N.ImageKey = "app"
            res_N.SelectedImageKey = "app"

            If GLDLLVar.VERFAHREN = "BB" AndAlso ue_Programm.Trim.ToUpper.StartsWith("BB") Then

                For Each str_PGM_aus In BBPGM_KSTDrop
                    If str_PGM_aus = ue_Programm.Trim.ToUpper Then
                        res_N.ImageKey = "undo_16.png"
                        res_N.SelectedImageKey = "undo_16.png"
                        Exit For
                    End If
                Next

            End If

            Programm2TreeNode = res_N
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
            ' On error the result is Nothing, and callers add it to the tree as it is.
            Programm2TreeNode = Nothing
        End Try
    End Function

    Private Function ProgrammIndsiBS(ue_pgm_name As String, ByRef ue_pgm_bez As String, ByVal ue_PGM_Eintragen As Boolean) As Boolean

        Dim res_dr As DataRow
        Dim res_Found As Boolean = False

        ' Finds the program through a row filter on NAME, with single quotes doubled so that a
        ' name such as O'NEIL still forms a valid filter. The filter stays set on the shared
        ' default view after the call.
        GLDLLVar.dsIBS.Tables("PGM").DefaultView.RowFilter = "NAME='" & Replace(ue_pgm_name, "'", "''") & "'"
        If GLDLLVar.dsIBS.Tables("PGM").DefaultView.Count = 0 Then
            If ue_PGM_Eintragen Then
                res_dr = GLDLLVar.dsIBS.Tables("PGM").NewRow
                ' Names are stored in upper case.
                res_dr("NAME") = UCase(ue_pgm_name)
                res_dr("BEZ") = ue_pgm_bez
                GLDLLVar.dsIBS.Tables("PGM").Rows.Add(res_dr)
                res_Found = True
            End If
        Else
            ' For a known program the caller's description is replaced with the stored one, and
            ' the result is True.
            ue_pgm_bez = GLDLLVar.dsIBS.Tables("PGM").DefaultView(0)("BEZ").ToString
            res_Found = True
        End If

        ' True means found or newly added. With ue_PGM_Eintragen False, an unknown name gives
        ' False and leaves the description unchanged.
        ProgrammIndsiBS = res_Found

    End Function


    ''' <summary>
    ''' Applies one action to the root level of the favourites tree, then stores every root node's
    ''' program name in order as the user's favourites row. The Finally always reloads the tree
    ''' through LadenFavoriten, also after an error or an early exit, so the selection is lost and
    ''' unknown programs disappear. A failed action leaves the stored favourites unchanged.
    ''' </summary>
    Public Sub VerwaltenFavoriten( _
        ue_tvw As TreeView, _
        ue_Aktion As enumFavoritenAktion)

        Dim res_cnn As Odbc.OdbcConnection = Nothing
        Dim res_cmd As Odbc.OdbcCommand = Nothing
        Dim res_da As Odbc.OdbcDataAdapter = Nothing
        Dim res_dt As New DataTable
        Dim res_dr As DataRow = Nothing
        Dim res_odb As Odbc.OdbcCommandBuilder = Nothing
        Dim tn1 As TreeNode
        Dim tn2 As TreeNode
        Dim itemMove As TreeNode

        Try

            res_cnn = New Odbc.OdbcConnection(GLDLLVar.cnnStrgDBIBS)

            res_cmd = New Odbc.OdbcCommand
            res_cmd.Connection = res_cnn
            res_cmd.CommandText = "SELECT * FROM GLEINSTELL " & _
                                  "WHERE FIRMA = 0 " & _
                                  "  AND IDENT = ? " & _
                                  "  AND PROGRAMM = ? " & _
                                  "  AND BENUTZER = ?"
            res_cmd.CommandType = CommandType.Text
            res_cmd.Parameters.Add("IDENT", Odbc.OdbcType.VarChar).Value = GLDLLVar.VERFAHREN & "-FAVORITEN"
            res_cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.VarChar).Value = "IBSMENU"
            res_cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.VarChar).Value = GLDLLVar.Benutzer

            res_da = New Odbc.OdbcDataAdapter(res_cmd)

            res_odb = New Odbc.OdbcCommandBuilder(res_da)
            res_da.InsertCommand = res_odb.GetInsertCommand(True)
            res_da.UpdateCommand = res_odb.GetUpdateCommand(True)

            ' Fill opens and closes the connection itself; the generated insert and update
            ' commands write the result back later.
            res_da.Fill(res_dt)

            Select Case ue_Aktion

                Case enumFavoritenAktion.Speichern
                    '    nichts bewegen

                Case enumFavoritenAktion.Loeschen

                    ' Without a stored row there is nothing to delete. The method exits, and the
                    ' Finally still reloads the tree.
                    If res_dt.Rows.Count = 0 Then Exit Sub

                    ue_tvw.SelectedNode.Remove()

                Case enumFavoritenAktion.NachOben

                    ' Swaps the selection with the node above it. Example: for [A, B, C] with B
                    ' selected, A is removed, which leaves B at index 0, and is inserted at 1,
                    ' giving [B, A, C]. With no node above, the Remove call throws and nothing is
                    ' saved.
                    tn1 = ue_tvw.SelectedNode.PrevNode

                    ue_tvw.SelectedNode.PrevNode.Remove()

                    ue_tvw.Nodes.Insert(ue_tvw.SelectedNode.Index + 1, tn1)

                Case enumFavoritenAktion.NachUnten

                    ' Example: for [A, B, C] with B selected, C is removed and inserted at B's
                    ' index 1, giving [A, C, B]. With no node below, the Remove call throws and
                    ' nothing is saved.
                    tn2 = ue_tvw.SelectedNode.NextNode

                    ue_tvw.SelectedNode.NextNode.Remove()

                    ue_tvw.Nodes.Insert(ue_tvw.SelectedNode.Index, tn2)

                Case enumFavoritenAktion.Verschieben
                    ' The selected node is put in front of the first root node whose Tag starts
                    ' with a lower-case "p", and that node's Tag is restored to "P". If no such
                    ' node exists, the moved node stays out of the tree and is not saved.
                    itemMove = ue_tvw.SelectedNode
                    ue_tvw.SelectedNode.Remove()

                    For Each r As TreeNode In ue_tvw.Nodes
                        If r.Tag.ToString.StartsWith("p") Then
                            r.Tag = "P" & Mid(r.Tag.ToString, 2)
                            ue_tvw.Nodes.Insert(r.Index, itemMove)
                            Exit For
                        End If
                    Next
            End Select

            ' The first save for this procedure and user creates the row; later saves overwrite
            ' its DATEN.
            If res_dt.Rows.Count = 0 Then
                res_dr = res_dt.NewRow
                res_dr("FIRMA") = 0
                res_dr("IDENT") = GLDLLVar.VERFAHREN & "-FAVORITEN"
                res_dr("PROGRAMM") = "IBSMENU"
                res_dr("BENUTZER") = GLDLLVar.Benutzer
                res_dt.Rows.Add(res_dr)
            Else
                res_dr = res_dt.Rows(0)
            End If

            res_dr("DATEN") = ""
            For i As Integer = 0 To ue_tvw.Nodes.Count - 1
                ' Drops the two-character prefix of each root Tag and appends "¿". Example:
                ' "P_GLFIRMA" and "P_ADLOGBUCH" give "GLFIRMA¿ADLOGBUCH¿", the format
                ' LadenFavoriten splits.
                res_dr("DATEN") = res_dr("DATEN").ToString & Mid(ue_tvw.Nodes(i).Tag.ToString, 3) & "¿"
            Next i

            res_da.Update(res_dt)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        Finally
            res_dt.Dispose()
            If res_da IsNot Nothing Then res_da.Dispose()
            If res_cmd IsNot Nothing Then res_cmd.Dispose()
            If res_cnn IsNot Nothing Then
                If res_cnn.State = ConnectionState.Open Then res_cnn.Close()
                res_cnn.Dispose()
            End If
            ' Reloading here rebuilds the tree from what was actually stored, whether or not the
            ' update succeeded.
            LadenFavoriten(ue_tvw)
        End Try

    End Sub

    ''' <summary>
    ''' Fenstergröße und Splittercontainer für die Programmöffnung speichern
    ''' </summary>
    Public Sub VerwaltenEinstellungenMenueprogramm( _
        ue_Funktion As String, _
        ue_iBSMENU As Form)

        ' "VERWALTEN" stores the menu form's window state, position, size and splitter positions
        ' in the user's row with IDENT VERFAHREN plus "-IBSMENU". "LOESCHEN" deletes that row, and
        ' any other function returns without writing.
        Dim res_cnn As Odbc.OdbcConnection = Nothing
        Dim res_cmd As Odbc.OdbcCommand = Nothing
        Dim res_da As Odbc.OdbcDataAdapter = Nothing
        Dim res_dt As New DataTable
        Dim res_dr As DataRow = Nothing
        Dim res_ctrlvw() As Control = Nothing
        Dim res_splitter As Splitter = Nothing
        Dim res_spltvw As SplitContainer = Nothing

        Try

            res_cnn = New Odbc.OdbcConnection(GLDLLVar.cnnStrgDBIBS)

            res_cmd = New Odbc.OdbcCommand
            res_cmd.Connection = res_cnn
            res_cmd.CommandText = "SELECT * FROM GLEINSTELL " & _
                                  "WHERE FIRMA = 0 " & _
                                  "  AND IDENT = ? " & _
                                  "  AND PROGRAMM = ? " & _
                                  "  AND BENUTZER = ?"
            res_cmd.CommandType = CommandType.Text
            res_cmd.Parameters.Add("IDENT", Odbc.OdbcType.VarChar).Value = GLDLLVar.VERFAHREN & "-IBSMENU"
            res_cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.VarChar).Value = "IBSMENU"
            res_cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.VarChar).Value = GLDLLVar.Benutzer

            res_da = New Odbc.OdbcDataAdapter(res_cmd)

            Dim res_odb As New Odbc.OdbcCommandBuilder(res_da)
            res_da.DeleteCommand = res_odb.GetDeleteCommand(True)
            res_da.InsertCommand = res_odb.GetInsertCommand(True)
            res_da.UpdateCommand = res_odb.GetUpdateCommand(True)

            ' The delete, insert and update commands were generated before Fill, so either
            ' function can be written back by the single Update call.
            res_da.Fill(res_dt)

            Select Case ue_Funktion

                Case "VERWALTEN"

                    If res_dt.Rows.Count = 0 Then
                        res_dr = res_dt.NewRow
                        res_dr("FIRMA") = 0
                        res_dr("IDENT") = GLDLLVar.VERFAHREN & "-IBSMENU"
                        res_dr("PROGRAMM") = "IBSMENU"
                        res_dr("BENUTZER") = GLDLLVar.Benutzer
                        res_dt.Rows.Add(res_dr)
                    Else
                        res_dr = res_dt.Rows(0)
                    End If

                    Dim str_DATEN As String = ""

                    ' A maximized window stores only "MAXIMIZED=JA¿". Otherwise position and size
                    ' follow, for example "MAXIMIZED=NEIN¿TOP=10¿LEFT=20¿HEIGHT=800¿WIDTH=1200¿".
                    If ue_iBSMENU.WindowState = FormWindowState.Maximized Then
                        str_DATEN &= "MAXIMIZED=JA¿"
                    Else
                        str_DATEN &= "MAXIMIZED=NEIN¿"
                        str_DATEN &= "TOP=" & ue_iBSMENU.Top.ToString & "¿"
                        str_DATEN &= "LEFT=" & ue_iBSMENU.Left.ToString & "¿"
                        str_DATEN &= "HEIGHT=" & ue_iBSMENU.Height.ToString & "¿"
                        str_DATEN &= "WIDTH=" & ue_iBSMENU.Width.ToString & "¿"
                    End If

                    ' Controls.Find searches all nested controls. A splitter value is saved only
                    ' when exactly one control has that name, and the splitters are appended after
                    ' the window entries.
                    res_ctrlvw = ue_iBSMENU.Controls.Find("splPGM", True)
                    If res_ctrlvw.Length = 1 Then
                        res_splitter = res_ctrlvw(0)
                        str_DATEN &= "SPLPGM_SPLITPOSITION=" & res_splitter.SplitPosition.ToString & "¿"
                    End If

                    res_ctrlvw = ue_iBSMENU.Controls.Find("splLinks", True)
                    If res_ctrlvw.Length = 1 Then
                        res_spltvw = res_ctrlvw(0)
                        str_DATEN &= "SPLLINKS_SPLITTERDISTANCE=" & res_spltvw.SplitterDistance.ToString & "¿"
                    End If

                    res_ctrlvw = ue_iBSMENU.Controls.Find("splLinksOben", True)
                    If res_ctrlvw.Length = 1 Then
                        res_spltvw = res_ctrlvw(0)
                        str_DATEN &= "SPLLINKSOBEN_SPLITTERDISTANCE=" & res_spltvw.SplitterDistance.ToString & "¿"
                    End If

                    res_dr("DATEN") = str_DATEN

                Case "LOESCHEN"

                    ' With no stored row there is nothing to delete, and the method returns
                    ' without an update.
                    If res_dt.Rows.Count = 0 Then
                        Exit Sub
                    Else
                        res_dt.Rows(0).Delete()
                    End If

                Case Else
                    Exit Sub

            End Select

            res_da.Update(res_dt)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        Finally
            res_dt.Dispose()
            If res_da IsNot Nothing Then res_da.Dispose()
            If res_cmd IsNot Nothing Then res_cmd.Dispose()
            If res_cnn IsNot Nothing Then
                If res_cnn.State = ConnectionState.Open Then res_cnn.Close()
                res_cnn.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Fenstergröße und Splittercontainer für die Programmöffnung laden und zuweisen
    ''' </summary>
    Public Sub LadeEinstellungenMenueprogramm(ByRef ue_iBSMENU As Form)

        Dim res_cnn As Odbc.OdbcConnection = Nothing
        Dim res_cmd As Odbc.OdbcCommand = Nothing
        Dim res_da As Odbc.OdbcDataAdapter = Nothing
        Dim res_dt As New DataTable
        Dim res_dr As DataRow = Nothing
        Dim res_ctrlvw() As Control = Nothing
        Dim res_splitter As Splitter = Nothing
        Dim res_spltvw As SplitContainer = Nothing
        Dim res_AddIns As Boolean = True

        Try

            res_cnn = New Odbc.OdbcConnection(GLDLLVar.cnnStrgDBIBS)

            res_cmd = New Odbc.OdbcCommand
            res_cmd.Connection = res_cnn
            res_cmd.CommandText = "SELECT * FROM GLEINSTELL " & _
                                  "WHERE FIRMA = 0 " & _
                                  "  AND IDENT = ? " & _
                                  "  AND PROGRAMM = ? " & _
                                  "  AND BENUTZER = ?"
            res_cmd.CommandType = CommandType.Text
            res_cmd.Parameters.Add("IDENT", Odbc.OdbcType.VarChar).Value = GLDLLVar.VERFAHREN & "-IBSMENU"
            res_cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.VarChar).Value = "IBSMENU"
            res_cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.VarChar).Value = GLDLLVar.Benutzer

            res_da = New Odbc.OdbcDataAdapter(res_cmd)

            ' Reads the same row that VerwaltenEinstellungenMenueprogramm writes. Only reading
            ' happens here, so no commands are generated, and zero rows or more than one row
            ' change nothing.
            res_da.Fill(res_dt)

            If res_dt.Rows.Count = 1 Then
                Dim feldexp() As String = iBSStr(res_dt.Rows(0)("DATEN")).Split("¿"c)
                For i As Integer = 0 To feldexp.Length - 1
                    Dim parts() As String = feldexp(i).Split("="c)
                    ' Each "¿"-separated piece must split into exactly one key and one value. The
                    ' empty piece after the last separator is skipped, and so is every numeric
                    ' entry whose value iBSInt does not turn into a positive number; TOP=0, for
                    ' example, is never restored.
                    If parts.Length = 2 AndAlso (parts(0) = "MAXIMIZED" OrElse iBSInt(parts(1)) > 0) Then

                        Select Case parts(0)

                            Case "MAXIMIZED"
                                ' Only "NEIN" changes the state. "JA" leaves the form in whatever
                                ' state it already has, and because MAXIMIZED is written first,
                                ' Normal is set before the position and size are applied.
                                If parts(1) = "NEIN" Then ue_iBSMENU.WindowState = FormWindowState.Normal
                            Case "TOP"
                                ue_iBSMENU.Top = iBSInt(parts(1))
                            Case "LEFT"
                                ue_iBSMENU.Left = iBSInt(parts(1))
                            Case "HEIGHT"
                                ue_iBSMENU.Height = iBSInt(parts(1))
                            Case "WIDTH"
                                ue_iBSMENU.Width = iBSInt(parts(1))
                            Case "SPLPGM_SPLITPOSITION"
                                ' Splitter values are applied only when exactly one control of
                                ' that name exists, mirroring the save.
                                res_ctrlvw = ue_iBSMENU.Controls.Find("splPGM", True)
                                If res_ctrlvw.Length = 1 Then
                                    res_splitter = res_ctrlvw(0)
                                    res_splitter.SplitPosition = iBSInt(parts(1))
                                End If
                            Case "SPLLINKS_SPLITTERDISTANCE"
                                res_ctrlvw = ue_iBSMENU.Controls.Find("splLinks", True)
                                If res_ctrlvw.Length = 1 Then
                                    res_spltvw = res_ctrlvw(0)
                                    res_spltvw.SplitterDistance = iBSInt(parts(1))
                                End If
                            Case "SPLLINKSOBEN_SPLITTERDISTANCE"
                                res_ctrlvw = ue_iBSMENU.Controls.Find("splLinksOben", True)
                                If res_ctrlvw.Length = 1 Then
                                    res_spltvw = res_ctrlvw(0)
                                    res_spltvw.SplitterDistance = iBSInt(parts(1))
                                End If

                        End Select
                    End If
                Next i
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        Finally
            res_dt.Dispose()
            If res_da IsNot Nothing Then res_da.Dispose()
            If res_cmd IsNot Nothing Then res_cmd.Dispose()
            If res_cnn IsNot Nothing Then
                If res_cnn.State = ConnectionState.Open Then res_cnn.Close()
                res_cnn.Dispose()
            End If
        End Try
    End Sub

End Module
