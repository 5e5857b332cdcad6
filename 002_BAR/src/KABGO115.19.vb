' Saves the form's current layout and options into the KAVOR settings row for this form name and
' the current user. The routine loads that row through daKAVOR and reads its DRVOR settings
' string. It then passes each window, menu, grid and splitter value to PutItemID under a fixed
' key. Finally it writes the string back and pushes the row through the adapter. Any failure ends
' in a GL.Fehlermeldung and the save is skipped.
Imports System.Data.Odbc
Imports GL

Partial Public Class KABGO115
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_SETZE_VG()

        Dim cme As New OdbcCommand
        cme.Parameters.Clear()

        Try

            cme.Connection = cnnPGMKAIBS
            ' ODBC binds "?" placeholders by position, so the order of the two Parameters.Add
            ' calls below must match the order in the WHERE clause.
            cme.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cme.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cme.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cme.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cme

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The builder derives the insert, update and delete commands from the select command
            ' assigned just above, so the select must be set first. Passing True names the
            ' generated parameters after the source columns.
            Dim cmb As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cmb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmb.GetDeleteCommand(True)

            Dim DRVOR_s As String = ""
            ' Expects an existing row. If the query returns nothing, Rows(0) throws, the outer
            ' Catch reports it, and no settings row is created.
            DRVOR_s = dtKAVOR.Rows(0).Item("DRVOR")

            With dtKAVOR.Rows(0)
                If Me.WindowState = FormWindowState.Maximized Then
                    PutItemID(DRVOR_s, "MERKER_MAX", "T")
                Else
                    PutItemID(DRVOR_s, "MERKER_MAX", "F")
                End If

                PutItemID(DRVOR_s, "X_POS", CStr(Me.Location.X))
                PutItemID(DRVOR_s, "Y_POS", CStr(Me.Location.Y))
                PutItemID(DRVOR_s, "ME_X", CStr(Me.Width))
                PutItemID(DRVOR_s, "ME_Y", CStr(Me.Height))

                Try
                    ' Keeps only the text before the first space, so "3 Ebenen" is stored as "3".
                    ' Any exception here stores "2" instead.
                    Dim text As String() = KA_UEB.Text.Split(" ")
                    PutItemID(DRVOR_s, "KA_UEB", text(0).Trim)
                Catch ex As Exception
                    PutItemID(DRVOR_s, "KA_UEB", "2")
                End Try


                If tsm_SCHRIST.Checked = True Then PutItemID(DRVOR_s, "tsm_SCHRIST", "T") Else PutItemID(DRVOR_s, "tsm_SCHRIST", "F")
                If tsm_TON.Checked = True Then PutItemID(DRVOR_s, "tsm_TON", "T") Else PutItemID(DRVOR_s, "tsm_TON", "F")
                If tsm_PREIN.Checked = True Then PutItemID(DRVOR_s, "tsm_PREIN", "T") Else PutItemID(DRVOR_s, "tsm_PREIN", "F")
                If tsm_STUFEN.Checked = True Then PutItemID(DRVOR_s, "tsm_STUFEN", "T") Else PutItemID(DRVOR_s, "tsm_STUFEN", "F")
                If tsm_EIZ.Checked = True Then PutItemID(DRVOR_s, "tsm_EIZ", "T") Else PutItemID(DRVOR_s, "tsm_EIZ", "F")
                If tsm_TT.Checked = True Then PutItemID(DRVOR_s, "tsm_TT", "T") Else PutItemID(DRVOR_s, "tsm_TT", "F")
                If bipo_anzeige = True Then PutItemID(DRVOR_s, "BIPO_ANZ", "T") Else PutItemID(DRVOR_s, "BIPO_ANZ", "F")
                If tsm_FAUTO.Checked = True Then PutItemID(DRVOR_s, "FAUTO", "T") Else PutItemID(DRVOR_s, "FAUTO", "F")
                If tsm_BIEUEB.Checked = True Then PutItemID(DRVOR_s, "tsm_BIEUEB", "T") Else PutItemID(DRVOR_s, "tsm_BIEUEB", "F")
                If tsm_BIEUEB_KOMPLETT.Checked = True Then PutItemID(DRVOR_s, "tsm_BIEUEB_KOMPLETT", "T") Else PutItemID(DRVOR_s, "tsm_BIEUEB_KOMPLETT", "F")
                If tsm_SW.Checked = True Then PutItemID(DRVOR_s, "SCHWARZ_WEISS", "T") Else PutItemID(DRVOR_s, "SCHWARZ_WEISS", "F")
                If tsm_EXART_EXCEL.Checked = True Then PutItemID(DRVOR_s, "EXART_EXCEL", "T") Else PutItemID(DRVOR_s, "EXART_EXCEL", "F")
                If tsm_EXART_PDF.Checked = True Then PutItemID(DRVOR_s, "EXART_PDF", "T") Else PutItemID(DRVOR_s, "EXART_PDF", "F")
                If tsm_QUER.Checked = True Then PutItemID(DRVOR_s, "PDF_QUER", "T") Else PutItemID(DRVOR_s, "PDF_QUER", "F")
                ' Only the first checked size from 9 to 12 is stored. If none of these is checked,
                ' "8" is written.
                If tsm_09.Checked = True Then
                    PutItemID(DRVOR_s, "GRAD", "9")
                ElseIf tsm_10.Checked = True Then
                    PutItemID(DRVOR_s, "GRAD", "10")
                ElseIf tsm_11.Checked = True Then
                    PutItemID(DRVOR_s, "GRAD", "11")
                ElseIf tsm_12.Checked = True Then
                    PutItemID(DRVOR_s, "GRAD", "12")
                Else
                    PutItemID(DRVOR_s, "GRAD", "8")
                End If

                ' Each grid's row height is saved in its own Try. If reading a grid's active row
                ' throws, such as when no row is active, that key is skipped and the other grids
                ' are still saved.
                Try
                    PutItemID(DRVOR_s, "DRANZ_ZH", GLModule.iBSInt(DRANZ.ActiveRow.Height))
                Catch ex As Exception
                End Try

                Try
                    PutItemID(DRVOR_s, "PGANZ_ZH", GLModule.iBSInt(PGANZ.ActiveRow.Height))
                Catch ex As Exception
                End Try

                Try
                    PutItemID(DRVOR_s, "SGANZ_ZH", GLModule.iBSInt(SGANZ.ActiveRow.Height))
                Catch ex As Exception
                End Try

                Try
                    PutItemID(DRVOR_s, "BIANZ_ZH", GLModule.iBSInt(BIANZ.ActiveRow.Height))
                Catch ex As Exception
                End Try

                Try
                    PutItemID(DRVOR_s, "OZANZ_ZH", GLModule.iBSInt(OZANZ.ActiveRow.Height))
                Catch ex As Exception
                End Try

                Try
                    PutItemID(DRVOR_s, "GOANZ_ZH", GLModule.iBSInt(GOANZ.ActiveRow.Height))
                Catch ex As Exception
                End Try

                Dim si As Integer = 0

                si = SPLITTER_GES.SplitterDistance
                ' A distance below 120 is replaced by mima_ges, so a panel dragged almost shut
                ' (for example 80) is not saved in that state. The next two splitters do the same,
                ' with a limit of 150 for SPLITTER_ORE.
                If si < 120 Then si = mima_ges
                PutItemID(DRVOR_s, "SPLITTER_GES", CStr(si))

                si = SPLITTER_OLI.SplitterDistance
                If si < 120 Then si = mima_oli
                PutItemID(DRVOR_s, "SPLITTER_OLI", CStr(si))

                si = SPLITTER_ORE.SplitterDistance
                If si < 150 Then si = mima_ore
                PutItemID(DRVOR_s, "SPLITTER_ORE", CStr(si))

                ' These three splitters have no lower limit and are stored exactly as they are.
                si = SPLITTER_ULI.SplitterDistance
                PutItemID(DRVOR_s, "SPLITTER_ULI", CStr(si))

                si = SPLITTER_URE.SplitterDistance
                PutItemID(DRVOR_s, "SPLITTER_URE", CStr(si))

                si = SPLITTER_TEX.SplitterDistance
                PutItemID(DRVOR_s, "SPLITTER_TEX", CStr(si))

                ' The settings string is written back into the loaded row, and the key columns are
                ' set again to the same values used as the query filter.
                .Item("DRVOR") = DRVOR_s
                .Item("PROGRAMM") = Me.Name
                .Item("BENUTZER") = AppVar.BENUTZER
            End With

            ' Sends the changed row through the builder-generated UpdateCommand.
            daKAVOR.Update(dtKAVOR)

        Catch ex As System.Exception
            Dim st As New System.Diagnostics.StackTrace()

            Dim FMeld As New GL.Fehlermeldung(st, ex)

            ' Exit Sub still runs the Finally block, so the command is disposed on the error path
            ' as well.
            Exit Sub
        Finally
            If cme IsNot Nothing Then
                cme.Dispose()
            End If
        End Try

    End Sub

End Class
