' Builds a folder tree for the BAR program under I:\DOTNET\iBSBAR\ by copying files from the older
' I:\IBS\KA\ layout. It also clears the BARSTART rows from the KAVOR table and handles the barcode
' field and its password field on the KADGL920 form. Every user prompt follows the same pattern:
' ASKText is rebuilt with PutItemID, DollarStatus is reset to 0, ASK is called, and DollarStatus
' is read afterwards where a choice matters. The copy handler runs its steps in a fixed order,
' creating folders before copying into them, and keeps a running count that its closing prompt
' reports. The barcode handlers pass focus between BARCODE_PW and BARCODE, so the barcode can only
' be edited after the password field holds the expected text.
Imports System.IO
Imports System.Data.Odbc
Imports GL

Partial Public Class KADGL920
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs the whole migration on the UI thread in one pass: confirm, create the folders, copy
    ''' four source folders plus BAR_LOGIN.XML, then report the count. Nothing runs in the
    ''' background, so the form only repaints through the Refresh and DoEvents calls inside the copy
    ''' loops.
    ''' </summary>
    Private Sub tsm_NEUDA_Click(sender As Object, e As System.EventArgs) Handles tsm_NEUDA.Click

        ' Both roots end in a backslash, so subfolder names are joined to them by plain
        ' concatenation, while file paths inside the loops use Path.Combine.
        Dim KA_V As String = "I:\IBS\KA\"
        Dim BAR_V As String = "I:\DOTNET\iBSBAR\"
        Dim ANZ_Kopiert As Integer = 0

        ' Only the Programm subfolder is tested. Its presence alone is taken to mean the new
        ' structure exists, and the handler then just informs the user and does nothing else.
        If Directory.Exists(BAR_V & "Programm") = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die 'neue' Dateistruktur 'I:\DOTNET\iBSBAR...' ist bereits vorhanden!")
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

            PutItemID(ASKText, "BI", "!")
            ' DollarStatus is cleared before every ASK so that the value read after the dialog
            ' comes from that dialog and not from an earlier one.
            DollarStatus = 0

            ASK()


        Else
            ' This prompt fills B0 with OK and B1 with Abbruch, so the user can stop before any
            ' folder is created.
            ASKText = ""
            PutItemID(ASKText, "T0", "Hiermit wird aus der 'alten' Dateistruktur 'I:\IBS\KA...'")
            PutItemID(ASKText, "T1", "automatisch die 'neue' Dateistruktur 'I:\DOTNET\iBSBAR...' erzeugt.")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")

            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")

            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0

            ASK()

            ' A DollarStatus above 1 after ASK is treated as the cancel choice; with 0 or 1 the
            ' migration continues.
            If DollarStatus > 1 Then Exit Sub 'Abbruch!

            ' Each folder gets its own Try so that a failure on one does not stop the others.
            ' Directory.CreateDirectory does nothing if the folder already exists and also creates
            ' missing parents. The folders must exist before the copy loops below, otherwise
            ' File.Copy fails with DirectoryNotFoundException and that loop's catch shows the
            ' message.
            Try
                Dim di As DirectoryInfo = Directory.CreateDirectory(BAR_V)
            Catch ex As Exception
            End Try

            Try
                Dim di As DirectoryInfo = Directory.CreateDirectory(BAR_V & "Programm")
            Catch ex As Exception
            End Try

            Try
                Dim di As DirectoryInfo = Directory.CreateDirectory(BAR_V & "Druckvorlagen")
            Catch ex As Exception
            End Try

            Try
                Dim di As DirectoryInfo = Directory.CreateDirectory(BAR_V & "Druckvorlagen\Firmenlogo")
            Catch ex As Exception
            End Try

            Try
                Dim di As DirectoryInfo = Directory.CreateDirectory(BAR_V & "INFO")
            Catch ex As Exception
            End Try

            Try
                Dim di As DirectoryInfo = Directory.CreateDirectory(BAR_V & "Excel")
            Catch ex As Exception
            End Try

            Try
                Dim di As DirectoryInfo = Directory.CreateDirectory(BAR_V & "REB")
            Catch ex As Exception
            End Try

            Try
                Dim di As DirectoryInfo = Directory.CreateDirectory(BAR_V & "TMP")
            Catch ex As Exception
            End Try

            Try
                Dim di As DirectoryInfo = Directory.CreateDirectory(BAR_V & "Archiv")
            Catch ex As Exception
            End Try

            Try
                Dim di As DirectoryInfo = Directory.CreateDirectory(BAR_V & "Bauakte")
            Catch ex As Exception
            End Try

            '* Progs kopieren....
            Dim sourceDirectory As String = KA_V & "DOTNET"
            ' The first loop copies only the files directly in KA\DOTNET, because GetFiles without
            ' a SearchOption does not descend. The Druckvorlagen and Firmenlogo subfolders are
            ' handled by their own loops further down.
            Dim targetDirectory As String = BAR_V & "Programm"

            ' Any copy error is reported here and the run continues with the remaining steps,
            ' including the final count.
            Try
                ' Get all the files in the source directory.
                Dim files As String() = Directory.GetFiles(sourceDirectory, "*.*")

                ' Loop through every file.
                For Each sourceFile As String In files
                    ' Strips the folder and its separator from the full path to get the bare file
                    ' name. For example, sourceDirectory "I:\IBS\KA\EXCEL" has length 15, so
                    ' "I:\IBS\KA\EXCEL\a.xls".Substring(16) gives "a.xls".
                    Dim name As String = sourceFile.Substring(sourceDirectory.Length + 1)

                    ' If the file exists it will be overwritten.
                    File.Copy(Path.Combine(sourceDirectory, name), Path.Combine(targetDirectory, name), True)

                    ' The status text, Refresh and the 100 ms pause make each file name visible.
                    ' The pauses add up, so 50 files take at least five seconds.
                    iBS_SetStatusText("Kopieren der Programme '" & name & "' aktiv...")
                    Refresh()
                    System.Threading.Thread.Sleep(100)

                    ' The counter rises only after File.Copy has returned, so a failing file is
                    ' not counted. The exception also ends this loop, which skips the remaining
                    ' files of this folder, while later folders are still tried.
                    ANZ_Kopiert += 1

                    ' DoEvents lets the form process pending messages between files, since the
                    ' loop otherwise holds the UI thread.
                    Application.DoEvents()

                Next

            Catch ex As Exception
                Console.WriteLine(ex.Message)

                ASKText = ""
                PutItemID(ASKText, "T0", ex.Message)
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

                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0

                ASK()

            End Try


            ' Same copy pattern for the Excel folder. ANZ_Kopiert keeps accumulating across all
            ' loops, so the final prompt shows the total.
            sourceDirectory = KA_V & "EXCEL"
            targetDirectory = BAR_V & "Excel"

            Try
                ' Get all the files in the source directory.
                Dim files As String() = Directory.GetFiles(sourceDirectory, "*.*")

                ' Loop through every file.
                For Each sourceFile As String In files
                    Dim name As String = sourceFile.Substring(sourceDirectory.Length + 1)

                    ' If the file exists it will be overwritten.
                    File.Copy(Path.Combine(sourceDirectory, name), Path.Combine(targetDirectory, name), True)

                    iBS_SetStatusText("Kopieren der Excelmakros '" & name & "' aktiv...")
                    Refresh()
                    System.Threading.Thread.Sleep(100)

                    ANZ_Kopiert += 1

                    Application.DoEvents()

                Next

            Catch ex As Exception
                Console.WriteLine(ex.Message)

                ASKText = ""
                PutItemID(ASKText, "T0", ex.Message)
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

                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0

                ASK()

            End Try


            ' Copies the top-level files of KA\DOTNET\Druckvorlagen. GetFiles again does not
            ' include the Firmenlogo subfolder inside it, which follows separately.
            sourceDirectory = KA_V & "DOTNET\Druckvorlagen"
            targetDirectory = BAR_V & "Druckvorlagen"


            Try
                ' Get all the files in the source directory.
                Dim files As String() = Directory.GetFiles(sourceDirectory, "*.*")

                ' Loop through every file.
                For Each sourceFile As String In files
                    Dim name As String = sourceFile.Substring(sourceDirectory.Length + 1)

                    ' If the file exists it will be overwritten.
                    File.Copy(Path.Combine(sourceDirectory, name), Path.Combine(targetDirectory, name), True)

                    iBS_SetStatusText("Kopieren der Druckvorlagen '" & name & "' aktiv...")

                    Refresh()
                    System.Threading.Thread.Sleep(100)

                    ANZ_Kopiert += 1

                    Application.DoEvents()

                Next

            Catch ex As Exception
                Console.WriteLine(ex.Message)

                ASKText = ""
                PutItemID(ASKText, "T0", ex.Message)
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

                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0

                ASK()

            End Try
            '*******************************************************************************************
            sourceDirectory = KA_V & "DOTNET\Druckvorlagen\Firmenlogo"
            ' For this folder a missing source is answered with an informational message rather
            ' than the exception text.
            targetDirectory = BAR_V & "Druckvorlagen\Firmenlogo"

            Try
                ' Get all the files in the source directory.
                Dim files As String() = Directory.GetFiles(sourceDirectory, "*.*")

                ' Loop through every file.
                For Each sourceFile As String In files
                    Dim name As String = sourceFile.Substring(sourceDirectory.Length + 1)

                    ' If the file exists it will be overwritten.
                    File.Copy(Path.Combine(sourceDirectory, name), Path.Combine(targetDirectory, name), True)

                    iBS_SetStatusText("Kopieren der Druckvorlagen\Firmenlogo '" & name & "' aktiv...")

                    Refresh()
                    System.Threading.Thread.Sleep(100)

                    ANZ_Kopiert += 1

                    Application.DoEvents()

                Next

            Catch ex As DirectoryNotFoundException
                ' Only DirectoryNotFoundException is caught in this block. Other exception types
                ' from this loop are not handled here; they leave the handler before BAR_LOGIN.XML
                ' is copied and before the final count is shown.
                Console.WriteLine(ex.Message)

                ASKText = ""
                PutItemID(ASKText, "T0", "Es wurden keine Firmenlogo's in '...Druckvorlagen\Firmenlogo' gefunden.")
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

                PutItemID(ASKText, "BI", "I")
                DollarStatus = 0

                ASK()
            End Try

            sourceDirectory = KA_V
            targetDirectory = BAR_V

            Try
                ' BAR_LOGIN.XML is copied into the root of the new tree, not into Programm, and
                ' overwrites any existing copy. Any exception here is reported as the file not
                ' being found.
                File.Copy(Path.Combine(sourceDirectory, "BAR_LOGIN.XML"), Path.Combine(targetDirectory, "BAR_LOGIN.XML"), True)

            Catch ex As Exception
                ASKText = ""
                ' sourceDirectory ends in a backslash, so concatenating it with the file name
                ' yields a full path such as I:\IBS\KA\BAR_LOGIN.XML.
                PutItemID(ASKText, "T0", "Die Datei '" & sourceDirectory & "BAR_LOGIN.XML' wurde nicht gefunden!")
                PutItemID(ASKText, "T1", "Bitte manuell kopieren.")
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

                PutItemID(ASKText, "BI", "I")
                DollarStatus = 0

                ASK()

            End Try


            ASKText = ""
            ' The count covers files from the four copy loops but not BAR_LOGIN.XML, whose copy is
            ' not counted. The remaining lines list manual steps that this handler does not
            ' perform.
            PutItemID(ASKText, "T0", "Es wurden '" & ANZ_Kopiert & "' Dateien kopiert.")
            PutItemID(ASKText, "T1", "Jetzt die Globaldaten anpassen.")
            PutItemID(ASKText, "T2", "Dann noch die 'I:\DOTNET\iBSBAR\BAR_LOGIN.XML' prüfen und")
            PutItemID(ASKText, "T3", "die Benutzer Icon's anpassen!")
            PutItemID(ASKText, "T4", "Ggf. noch das ValnolioIcon aus '...\KA\Icons' kopieren.")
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


        End If


    End Sub

    ''' <summary>
    ''' Counts the KAVOR rows whose PROGRAMM is BARSTART, asks whether to remove them, and if
    ''' confirmed deletes those rows with one DELETE statement. The count shown in the prompt comes
    ''' from the same filter that the DELETE uses.
    ''' </summary>
    Private Sub B_BARSTART_Click(sender As Object, e As System.EventArgs) Handles B_BARSTART.Click

        Dim ANZ_V As Integer
        ANZ_V = 0

        Dim cmMyCommand As OdbcCommand
        cmMyCommand = New OdbcCommand
        cmMyCommand.Parameters.Clear()
        Try
            ' cnnPGMKAIBS is not created in this handler; the command only uses it.
            cmMyCommand.Connection = cnnPGMKAIBS 'VERBINDUNG HERSTELLEN

            'Lesen *********************************************************
            cmMyCommand.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ?"
            ' ODBC binds "?" placeholders by position, so the parameter name is informational and
            ' the order of the Add calls must match the order of the placeholders.
            cmMyCommand.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BARSTART"

            cmMyCommand.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmMyCommand

            ' Clearing first keeps rows from an earlier click from mixing with the new result.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cb As OdbcCommandBuilder

            '*****************************************************************

            'Update (BEARBEITEN)**********************************************
            cb = New OdbcCommandBuilder(daKAVOR)

            ' Passing True makes the builder name the generated parameters after the source
            ' columns. The commands are derived from the SELECT above, so they cover the KAVOR
            ' table only.
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            ' ANZ_V becomes the number of BARSTART rows read, which the prompt presents as
            ' logged-in users; it stays 0 when there are none.
            ANZ_V = dtKAVOR.Rows.Count

        Catch ex As Exception

            ' On any read error the exception goes to GL.Fehlermeldung with do_termination set to
            ' False and an empty extra text. The handler then returns without asking or deleting.
            Dim stlocation As New System.Diagnostics.StackTrace
            Dim do_termination As Boolean
            Dim fme As GL.Fehlermeldung

            Dim exobj As Exception = ex
            Dim cText As String = ""
            do_termination = False
            fme = New GL.Fehlermeldung(stlocation, exobj, do_termination, cText)
            Exit Sub


        Finally
            If Not cmMyCommand Is Nothing Then cmMyCommand.Dispose()
        End Try

        '******************

        ASKText = ""
        PutItemID(ASKText, "T0", "Sollen die '" & ANZ_V & "' angemeldeten Benutzer jetzt abgemeldet werden?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "Anmerkung: Alle Benutzer bleiben natürlich in ihren jeweiligen Programmen.")
        PutItemID(ASKText, "T3", "Es werden nur eventuell vorhandene Programmabbrüche bereinigt.")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")

        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")

        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0

        ASK()

        ' Same cancel rule as the copy handler: a DollarStatus above 1 means Abbruch, and nothing
        ' is deleted.
        If DollarStatus > 1 Then Exit Sub

        Try

            'Löschen (PGM LÖSCHEN)*******************************************
            cmMyCommand.Parameters.Clear()
            ' The builder's generated commands are not used here; the DELETE is sent directly with
            ' the same filter value as the SELECT.
            cmMyCommand.Connection = cnnPGMKAIBS 'VERBINDUNG HERSTELLEN

            ' All matching rows are removed in one statement, even if the table has changed since
            ' the count was read.
            cmMyCommand.CommandText = "DELETE FROM KAVOR WHERE  PROGRAMM = ?"
            cmMyCommand.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BARSTART"

            cmMyCommand.CommandType = CommandType.Text
            cmMyCommand.ExecuteNonQuery()
            '****************************************************************

        Catch ex As Exception

            Dim stlocation As New System.Diagnostics.StackTrace
            Dim do_termination As Boolean
            Dim fme As GL.Fehlermeldung

            Dim exobj As Exception = ex
            Dim cText As String = ""
            do_termination = False
            fme = New GL.Fehlermeldung(stlocation, exobj, do_termination, cText)
            Exit Sub

        Finally
            If Not cmMyCommand Is Nothing Then cmMyCommand.Dispose()
        End Try

        ' Clearing dtPROTO and binding it to AUANZ leaves AUANZ showing an empty table after a
        ' successful delete.
        dtPROTO.Clear()
        AUANZ.DataSource = dtPROTO

    End Sub

    ''' <summary>
    ''' Lets the user choose a folder for LL_DLL. An empty value starts the dialog at the desktop;
    ''' otherwise the current path is preselected.
    ''' </summary>
    Private Sub B_LL20_Click(sender As Object, e As System.EventArgs) Handles B_LL_DLL.Click

        If LL_DLL.Value = "" Then
            FBD.RootFolder = Environment.SpecialFolder.Desktop
        Else
            FBD.SelectedPath = LL_DLL.Value
        End If

        ' Only an OK result writes the choice back, so cancelling keeps the previous LL_DLL value.
        If FBD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            LL_DLL.Value = FBD.SelectedPath
        Else
            Exit Sub
        End If


    End Sub
    ''' <summary>
    ''' Enter and Leave swap the field between the FARBE_AKT and FARBE_ANZ color pairs, so the
    ''' focused field stands out.
    ''' </summary>
    Private Sub BARCODE_PW_Enter(sender As Object, e As EventArgs) Handles BARCODE_PW.Enter

        BARCODE_PW.Appearance.ForeColor = FARBE_AKT_V
        BARCODE_PW.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Paßwort für den Barcode.")
        Refresh()

    End Sub

    Private Sub BARCODE_PW_KeyDown(sender As Object, e As KeyEventArgs) Handles BARCODE_PW.KeyDown

        ' Only Enter has an action; the other listed keys fall into empty cases. Enter moves focus
        ' to BARCODE, which runs BARCODE_Enter and its password check.
        Select Case e.KeyValue

            Case 38 'UP

            Case 40 'DOWN

            Case 39 'RIGHT

            Case 37 'LEFT

            Case 34 ' PAGE DOWN

            Case 36 ' POS1

            Case 13 ' ENTER

                BARCODE.Focus()

            Case 127 ' ENTF

            Case 35 ' "END"


        End Select


    End Sub

    Private Sub BARCODE_PW_Leave(sender As Object, e As EventArgs) Handles BARCODE_PW.Leave

        BARCODE_PW.Appearance.ForeColor = FARBE_ANZ_V
        BARCODE_PW.Appearance.BackColor = FARBE_ANZ_H

    End Sub
    ''' <summary>
    ''' Controls editing of the barcode: access depends on BARCODE_PW holding exactly the text
    ''' compared below. Every path either loads RBarCode into the field or sends focus back to the
    ''' password field.
    ''' </summary>
    Private Sub BARCODE_Enter(sender As Object, e As EventArgs) Handles BARCODE.Enter

        ' An empty barcode sends focus to the password field first, unless the password is
        ' already entered.
        If BARCODE.Value = "" AndAlso BARCODE_PW.Value <> "else" Then

            BARCODE_PW.Focus()
            Exit Sub

        End If

        If BARCODE_PW.Value = "else" Then

            BARCODE.Appearance.ForeColor = FARBE_AKT_V
            BARCODE.Appearance.BackColor = FARBE_AKT_H

            iBS_SetStatusText("Maximal 12-stellige Barcodenummer.")
            Refresh()

            ' With the matching password the field is refilled from RBarCode on each entry, so
            ' whatever it held before is replaced by that value.
            BARCODE.Value = RBarCode


        Else

            ' Reached when the barcode already holds a value but the password does not match; the
            ' prompt explains why editing is refused.
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie müssen zuerst das Paßwort zur Änderung des Barcodes eingeben!")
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

            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0

            ASK()


            ' The field is reset to the value held in RBarCode.
            BARCODE.Value = RBarCode
            ' Sending focus back to BARCODE_PW means the user cannot stay in BARCODE without the
            ' password.
            BARCODE_PW.Focus()

        End If


    End Sub

    ''' <summary>
    ''' Mirrors BARCODE_PW_KeyDown: Enter sends focus back to the password field, and all other
    ''' listed keys have no action.
    ''' </summary>
    Private Sub BARCODE_KeyDown(sender As Object, e As KeyEventArgs) Handles BARCODE.KeyDown

        Select Case e.KeyValue

            Case 38 'UP

            Case 40 'DOWN

            Case 39 'RIGHT

            Case 37 'LEFT

            Case 34 ' PAGE DOWN

            Case 36 ' POS1

            Case 13 ' ENTER

                BARCODE_PW.Focus()

            Case 127 ' ENTF

            Case 35 ' "END"

        End Select


    End Sub

End Class
