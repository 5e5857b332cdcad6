' Starts two external programs and deletes one project's rows from a fixed list of tables in the
' KAIBS database. The FastClient launcher begins from the shared FASTVIEWER path, falls back to a
' search list, and restores FASTVIEWER afterwards; the FastMaster launcher relies only on its own
' search list. The project delete opens one ODBC connection from AppVar.cnnStrgKAIBS and runs one
' parameterised DELETE per table in a fixed order. Each DELETE has its own command and Try block,
' so a failing table never stops the ones after it. All three routines report problems the same
' way: they rebuild the shared ASKText string with PutItemID, set BAR.DollarStatus to 0 and call
' BAR.ASK.
Imports GL

Module KAS111
    ''' <summary>
    ''' Created with the module and shared by its routines; in this module only KAS111_LOEPRO reads
    ''' it, taking the cnnStrgKAIBS connection string from it.
    ''' </summary>
    Private AppVar As New AppVariable
    ''' <summary>
    ''' Launches the program named by the global FASTVIEWER or, when that file does not exist, the
    ''' first FastClient.exe found in a fixed list of folders. The fallback is temporary: the
    ''' original FASTVIEWER value is written back at the end, so other code never sees the path
    ''' chosen here. The method does not wait for the started program, and a failed start is
    ''' reported through BAR.ASK instead of being passed to the caller.
    ''' </summary>
    Sub KAS111_FASTVIEWER_CLIENT()
        'Startet den FastViewer.exe mit eigenen Daten

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Used only to launch the program; disposing it at the end releases the Process object
        ' without ending the program it started.
        Dim FastViewerProzess As Process = New Process
        Dim FastViewer_Temp As String

        ' Copy of the global, taken before the search may overwrite it. Example: if FASTVIEWER
        ' names a missing file and only C:\DOTNET\IBSBAR\Programm\FastClient.exe exists, that C:
        ' path is started, and FASTVIEWER holds the missing path again once the method returns.
        FastViewer_Temp = FASTVIEWER

        ' A configured path that exists wins outright, which is why this branch is empty.
        ' Otherwise the candidates are tested top to bottom and the first existing file is taken:
        ' the DOTNET\IBSBAR\Programm folder on I:, C:, K: and W:, then IBS\KA\DOTNET on the same
        ' four drives, then C:\BAU\DOTNET. If none exists, FASTVIEWER stays as it was and the
        ' start below fails into the catch.
        If IO.File.Exists(FASTVIEWER) Then
        ElseIf IO.File.Exists("I:\DOTNET\IBSBAR\Programm\FastClient.exe") Then
            FASTVIEWER = "I:\DOTNET\IBSBAR\Programm\FastClient.exe"
        ElseIf IO.File.Exists("C:\DOTNET\IBSBAR\Programm\FastClient.exe") Then
            FASTVIEWER = "C:\DOTNET\IBSBAR\Programm\FastClient.exe"
        ElseIf IO.File.Exists("K:\DOTNET\IBSBAR\Programm\FastClient.exe") Then
            FASTVIEWER = "K:\DOTNET\IBSBAR\Programm\FastClient.exe"
        ElseIf IO.File.Exists("W:\DOTNET\IBSBAR\Programm\FastClient.exe") Then
            FASTVIEWER = "W:\DOTNET\IBSBAR\Programm\FastClient.exe"
        ElseIf IO.File.Exists("I:\IBS\KA\DOTNET\FastClient.exe") Then
            FASTVIEWER = "I:\IBS\KA\DOTNET\FastClient.exe"
        ElseIf IO.File.Exists("C:\IBS\KA\DOTNET\FastClient.exe") Then
            FASTVIEWER = "C:\IBS\KA\DOTNET\FastClient.exe"
        ElseIf IO.File.Exists("K:\IBS\KA\DOTNET\FastClient.exe") Then
            FASTVIEWER = "K:\IBS\KA\DOTNET\FastClient.exe"
        ElseIf IO.File.Exists("W:\IBS\KA\DOTNET\FastClient.exe") Then
            FASTVIEWER = "W:\IBS\KA\DOTNET\FastClient.exe"
        ElseIf IO.File.Exists("C:\BAU\DOTNET\FastClient.exe") Then
            FASTVIEWER = "C:\BAU\DOTNET\FastClient.exe"
        End If

        Try
            ' Only FileName is set, so the program is started without arguments.
            FastViewerProzess.StartInfo.FileName = FASTVIEWER
            ' Start throws if the file is missing or cannot be launched, including the case where
            ' the search above found nothing; the catch turns this into a message that names the
            ' path that was tried.
            FastViewerProzess.Start()
        Catch ex As Exception
            ' Emptied first so that no key left in the shared ASKText by an earlier message leaks
            ' into this one; every message in this module starts the same way.
            ASKText = ""
            ' T0 holds the message and T1 to T5 are cleared; B0 is the only button entry filled,
            ' with OK, and B1 to B5 are cleared. Every message in this module uses this layout and
            ' differs only in the T0 text, so a change to the layout has to be repeated in each
            ' copy.
            PutItemID(ASKText, "T0", "Kann den FastViewer '" & FASTVIEWER & "' nicht finden!")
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
            ' BI gets F here and in every other message of this module.
            PutItemID(ASKText, "BI", "F")

            ' Every message in this module sets DollarStatus to 0 immediately before ASK; only the
            ' connection failure in KAS111_LOEPRO changes it again afterwards.
            BAR.DollarStatus = 0
            BAR.ASK()
        End Try

        ' Reached after a successful start and also after the message, since the catch does not
        ' leave the method.
        FastViewerProzess.Dispose()

        ' Writing the saved value back undoes any fallback chosen above, so the next call starts
        ' its search again from the configured path.
        FASTVIEWER = FastViewer_Temp

    End Sub

    ''' <summary>
    ''' Launches FastMaster.exe from the first existing location in a fixed list. Unlike
    ''' KAS111_FASTVIEWER_CLIENT it reads and changes no global path; the chosen path lives only in
    ''' the local FastViewer_Temp. When no candidate exists the user gets a message and no start is
    ''' attempted.
    ''' </summary>
    Sub KAS111_FASTVIEWER_MASTER()
        'Startet den FastViewer.exe mit eigenen Daten

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Process used only to launch the chosen FastMaster.exe; the started program keeps running
        ' after this object is disposed.
        Dim FastViewer As Process = New Process
        ' Starts out holding the first candidate, so when that file exists the empty first branch
        ' leaves it as the path to start.
        Dim FastViewer_Temp As String = "I:\DOTNET\IBSBAR\Programm\FastMaster.exe"

        ' The first existing candidate is kept, tested in this order: the I: IBSBAR folder,
        ' C:\IBS\DOTNET\IBSBAR\Programm, the K: and W: IBSBAR folders, IBS\KA\DOTNET on I:, K: and
        ' W:, and finally C:\BAU\DOTNET. This list is not the FastClient list: it uses
        ' C:\IBS\DOTNET\IBSBAR\Programm instead of C:\DOTNET\IBSBAR\Programm and has no
        ' IBS\KA\DOTNET folder on C:.
        If IO.File.Exists("I:\DOTNET\IBSBAR\Programm\FastMaster.exe") Then
        ElseIf IO.File.Exists("I:\DOTNET\IBSBAR\Programm\FastMaster.exe") Then
            FastViewer_Temp = "I:\DOTNET\IBSBAR\Programm\FastMaster.exe"
        ElseIf IO.File.Exists("C:\IBS\DOTNET\IBSBAR\Programm\FastMaster.exe") Then
            FastViewer_Temp = "C:\IBS\DOTNET\IBSBAR\Programm\FastMaster.exe"
        ElseIf IO.File.Exists("K:\DOTNET\IBSBAR\Programm\FastMaster.exe") Then
            FastViewer_Temp = "K:\DOTNET\IBSBAR\Programm\FastMaster.exe"
        ElseIf IO.File.Exists("W:\DOTNET\IBSBAR\Programm\FastMaster.exe") Then
            FastViewer_Temp = "W:\DOTNET\IBSBAR\Programm\FastMaster.exe"
        ElseIf IO.File.Exists("I:\IBS\KA\DOTNET\FastMaster.exe") Then
            FastViewer_Temp = "I:\IBS\KA\DOTNET\FastMaster.exe"
        ElseIf IO.File.Exists("K:\IBS\KA\DOTNET\FastMaster.exe") Then
            FastViewer_Temp = "K:\IBS\KA\DOTNET\FastMaster.exe"
        ElseIf IO.File.Exists("W:\IBS\KA\DOTNET\FastMaster.exe") Then
            FastViewer_Temp = "W:\IBS\KA\DOTNET\FastMaster.exe"
        ElseIf IO.File.Exists("C:\BAU\DOTNET\FastMaster.exe") Then
            FastViewer_Temp = "C:\BAU\DOTNET\FastMaster.exe"
        Else
            ' Only reached when no candidate exists; the T0 text here carries no path because
            ' nothing was found.
            ASKText = ""
            PutItemID(ASKText, "T0", "Kann den FastMaster nicht finden!")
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

            BAR.DollarStatus = 0
            BAR.ASK()

            ' Returning here skips the start, so the catch below only handles files that existed
            ' when checked but still failed to start.
            Exit Sub

        End If

        Try
            ' Either the default I: path or the one chosen by the search.
            FastViewer.StartInfo.FileName = FastViewer_Temp
            ' Start can still throw for an existing file, for example when it cannot be executed
            ' or access is denied; the message then shows the path that was tried.
            FastViewer.Start()
        Catch ex As Exception
            ASKText = ""
            ' The path put into T0 is the one just passed to Start, so the message shows which
            ' candidate was selected when the start failed.
            PutItemID(ASKText, "T0", "Kann den FastViewer '" & FastViewer_Temp & "' nicht finden!")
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

            BAR.DollarStatus = 0
            BAR.ASK()
        End Try

        ' Releases the Process object after the start attempt, whether it succeeded or ended in
        ' the message above.
        FastViewer.Dispose()

    End Sub

    ''' <summary>
    ''' Deletes every row belonging to one project, identified by company number and project key,
    ''' from each table listed below over a single ODBC connection. Both arguments are ByRef but
    ''' never assigned, so the caller's variables come back unchanged. No transaction is used, so
    ''' each DELETE takes effect on its own: a failure partway leaves the earlier tables already
    ''' cleared, while the later ones are still processed.
    ''' </summary>
    Sub KAS111_LOEPRO(ByRef _firma As Integer, ByRef _projekt As String)
        'Löscht ein Projekt komplett aus KA

        Dim KAIBS As New System.Data.Odbc.OdbcConnection

        ' Nothing has been deleted if opening fails here, so the early return below leaves the
        ' database untouched.
        Try
            KAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            KAIBS.Open()
        Catch ex As Exception
            ' The message is built before returning, so the user sees it even though no DELETE
            ' runs; the exception text itself is not shown.
            ASKText = ""
            PutItemID(ASKText, "T0", "KAS111_LOEPRO: Kann die Verbindung zu KAIBS nicht aufbauen!")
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

            BAR.DollarStatus = 0
            BAR.ASK()

            ' Set after ASK returns and only on this path, so -1 is the status a caller finds when
            ' the method gave up before any DELETE; every other path sets DollarStatus to 0 before
            ' a message, or not at all.
            BAR.DollarStatus = -1

            ' Returning here skips all DELETE blocks; the connection object is not used further.
            Exit Sub
        End Try

        'Auftragspositionen löschen
        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            ' Each table gets its own command and its own Try, so an error in one DELETE is
            ' contained and the next table is still processed. Here, as for most tables, the catch
            ' is empty and the failure is dropped without any message.
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    ' ODBC ? markers are bound by position, not by the names given to Add, so
                    ' FIRMA must be added before PROJEKT to match the WHERE clause. Example:
                    ' _firma 3 and _projekt A100 remove the KABABA rows with FIRMA 3 and PROJEKT
                    ' A100, and leave rows of other companies with the same project key.
                    .CommandText = "DELETE FROM KABABA WHERE FIRMA = ? AND PROJEKT = ?"
                    ' FIRMA is sent as an ODBC integer and PROJEKT as a fixed-length character
                    ' value; every block below uses the same two types.
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    ' The affected row count is ignored, so a table without rows for this project
                    ' is not an error and produces no message.
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception

            End Try
        End Using

        ' A separate Using per table disposes each command before the next one is built; only the
        ' KAIBS connection is shared across all blocks.
        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABABO WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception

            End Try
        End Using

        ' Whatever error the database reports for this table is swallowed by the empty catch; the
        ' only trace is rows that remain in the table.
        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABAOP WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception

            End Try
        End Using

        ' Each statement commits on its own, so when a later table fails, the tables up to this
        ' point have already been cleared for the project.
        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABAUS WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception

            End Try
        End Using

        ' Last of the silent deletes at the top of the list; the next block is the first whose
        ' failure is reported.
        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABBIE WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception

            End Try
        End Using

        ' KABEKT is the first table whose failure is reported; after ASK returns, the method
        ' carries on with KABGOZ rather than stopping.
        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception
                ' The text names the failing table, which is the only detail shown: the caught
                ' exception and its message are not used.
                ASKText = ""
                PutItemID(ASKText, "T0", "KAS111_LOEPRO: Löschen der KABEKT fehlgeschlagen!")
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

                BAR.DollarStatus = 0
                ' Control comes back here after ASK, and the Using block then disposes this
                ' command before the KABGOZ delete is built.
                BAR.ASK()
            End Try

        End Using

        ' Which tables report a failure is decided block by block, with no shared helper, so
        ' changing that behaviour for a table means editing its own catch.
        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABGOZ WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception

            End Try
        End Using

        ' Reported on failure, like KABEKT.
        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "KAS111_LOEPRO: Löschen der KABKOA fehlgeschlagen!")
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

                BAR.DollarStatus = 0
                BAR.ASK()
            End Try
        End Using

        ' KABKOE, KABKOS, KABKTM, KABKTR and KABLIE all follow with empty catches.
        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABKOE WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception

            End Try
        End Using

        ' Continues the silent run; an error here leaves KABKOS rows behind with no sign to the
        ' user.
        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABKOS WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception

            End Try
        End Using

        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABKTM WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception

            End Try
        End Using

        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABKTR WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception

            End Try
        End Using

        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABLIE WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception

            End Try
        End Using

        ' KABME4 is the only table name in the list containing a digit; it is filtered on the same
        ' FIRMA and PROJEKT columns as the others.
        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABME4 WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception

            End Try
        End Using

        ' KABMED failures are reported; the neighbouring KABME4, KABMEK and KABMET deletes fail
        ' silently.
        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABMED WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "KAS111_LOEPRO: Löschen der KABMED fehlgeschlagen!")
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

                BAR.DollarStatus = 0
                BAR.ASK()
            End Try
        End Using

        ' KABMEK, and KABMET after it, fail silently, unlike KABMED just above.
        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception

            End Try
        End Using

        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABMET WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception

            End Try
        End Using

        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABORT WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception

            End Try
        End Using

        ' KABPOA failures are reported, while KABPON just below is silent.
        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "KAS111_LOEPRO: Löschen der KABPOA fehlgeschlagen!")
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

                BAR.DollarStatus = 0
                BAR.ASK()
            End Try
        End Using

        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABPON WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception

            End Try
        End Using

        ' Reported on failure, as is OKABPOS in the next block.
        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "KAS111_LOEPRO: Löschen der KABPOS fehlgeschlagen!")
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

                BAR.DollarStatus = 0
                BAR.ASK()
            End Try
        End Using

        ' OKABPOS is the only name here that does not start with KAB, but it is filtered on the
        ' same FIRMA and PROJEKT columns and reported on failure like KABPOS before it.
        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM OKABPOS WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "KAS111_LOEPRO: Löschen der OKABPOS fehlgeschlagen!")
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

                BAR.DollarStatus = 0
                BAR.ASK()
            End Try
        End Using

        ' KABPOT and KABPOV follow the reported OKABPOS delete with empty catches.
        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABPOT WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception

            End Try
        End Using

        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABPOV WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception

            End Try
        End Using

        ' KABPRA begins a run of seven silent deletes ending with KABPRZ; none of them reports a
        ' failure.
        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABPRA WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception

            End Try
        End Using

        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABPRB WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception

            End Try
        End Using

        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABPRI WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception

            End Try
        End Using

        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABPRN WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception

            End Try
        End Using

        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABPRS WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception

            End Try
        End Using

        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABPRT WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception

            End Try
        End Using

        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception

            End Try
        End Using

        ' KABTL is the last table before KABPRO whose failure is reported.
        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABTL WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "KAS111_LOEPRO: Löschen der KABTL fehlgeschlagen!")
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

                BAR.DollarStatus = 0
                BAR.ASK()
            End Try
        End Using

        ' KABUCH, KABUGU and KABULV close the PROJEKT-filtered list with empty catches, so by this
        ' point any reported error among those tables has already been shown.
        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABUCH WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception

            End Try
        End Using

        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABUGU WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception

            End Try
        End Using

        ' Last of the deletes filtered on PROJEKT; only the KABPRO block follows.
        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABULV WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception

            End Try
        End Using

        ' The project row itself is removed last, after every other table has already been
        ' processed and committed, so a failure here leaves the KABPRO row in place while the
        ' project's rows elsewhere are gone.
        Using KAIBSDEL As New System.Data.Odbc.OdbcCommand
            Try
                With KAIBSDEL
                    .Connection = KAIBS
                    .Parameters.Clear()
                    ' KABPRO is matched on NUMMER instead of PROJEKT; the same _projekt value is
                    ' compared with that column.
                    .CommandText = "DELETE FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                    .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = _firma
                    ' The name NUMMER only labels the parameter; what binds the value is its
                    ' position as the second ? marker.
                    .Parameters.Add("NUMMER", System.Data.Odbc.OdbcType.Char).Value = _projekt
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception
                ' Together with KABEKT, KABKOA, KABMED, KABPOA, KABPOS, OKABPOS and KABTL, this is
                ' one of the deletes whose failure reaches the user.
                ASKText = ""
                PutItemID(ASKText, "T0", "KAS111_LOEPRO: Löschen der KABPRO fehlgeschlagen!")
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

                BAR.DollarStatus = 0
                BAR.ASK()
            End Try
        End Using

        ' Closes the connection after the last DELETE; reached whether the deletes succeeded or
        ' not, because every error above is caught.
        KAIBS.Dispose()

    End Sub

End Module
