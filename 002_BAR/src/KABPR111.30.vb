' Loads and stores per-user settings of the KABPR111 form through the ODBC connection cnnPGMKAIBS,
' keyed by the current user in AppVar.BENUTZER. L_HOLE_VL reads the user's KAVOR row for program
' "PRVOR" and copies three items taken from its DRVOR text into the fields tst_VOR1 to tst_VOR3.
' L_SETZE_LP reads the user's KAUSERZ row, rewrites its ten company/project slots from the rows of
' the project grid that the tsm_PVANZ_alt menu item selects, and writes the row back with commands
' derived from its SELECT. Both methods catch database errors rather than raising them, so a
' failure leaves the fields or the stored row unchanged.
Imports CYLARIA.ENTW.iBS

Imports System
Imports System.Runtime.InteropServices
Imports System.Data.Odbc

Imports Infragistics.Win

Imports GLEinstellungen
Imports GLTranslator
Imports GL.UFModule
Imports GL.GLModule
Imports GL


Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Declare Statements"

    ' einfache Tabellen

    ' Tabelle KAVOR

    ' Tabelle KAUSERZ

#End Region

#Region "Vorwahlen holen"

    ''' <summary>
    ''' Fills the three preselection fields for the current user. ODBC binds each ? by position, so
    ''' PROGRAMM must be added before BENUTZER; the parameter names only label them.
    ''' </summary>
    Private Sub L_HOLE_VL()
        Dim cmd As New OdbcCommand

        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "PRVOR"
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text

            ' dtKAVOR is emptied before filling so that Rows(0) below comes from this query and
            ' not from an earlier call.
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' Fill returns how many rows it added or refreshed; with zero the three fields keep
            ' their current text.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Return
            End If

            Dim vor As String = ""

            ' Only the first matching row is used. A DBNull in DRVOR makes CStr throw, which lands
            ' in the Catch and leaves all three fields unchanged.
            vor = CStr(dtKAVOR.Rows(0).Item("DRVOR"))

            ' GetItemID is asked for the items VOR_1, VOR_2 and VOR_3 of the DRVOR text, and
            ' iBSStr turns each result into the field text.
            tst_VOR1.Text = iBSStr(GetItemID(vor, "VOR_1"))
            tst_VOR2.Text = iBSStr(GetItemID(vor, "VOR_2"))
            tst_VOR3.Text = iBSStr(GetItemID(vor, "VOR_3"))

        Catch ex As Exception

            ' Any failure ends the method silently; fields already set before the failure keep
            ' their new text, e.g. VOR1 and VOR2 stay filled if the VOR_3 lookup throws.
            Return
        Finally
            ' Runs on every exit, including the early Return when no rows were found.
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

    End Sub ' L_HOLE_VL()

    ''' <summary>
    ''' Saves up to ten company/project pairs from a project grid into the user's KAUSERZ row, as
    ''' slots P1 to P9 and then P0.
    ''' </summary>
    Private Sub L_SETZE_LP()
        Dim cmd As New OdbcCommand

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text

            daKAUSERZ.SelectCommand = cmd
            daKAUSERZ.Fill(dtKAUSERZ)
        Catch ex As Exception
            ' On a failed read, the exception and the current call stack go to GL.Fehlermeldung,
            ' and the method returns before any slot is changed or saved.
            Dim stackTrace = New StackTrace()
            Dim Fehlermeldung = New GL.Fehlermeldung(stackTrace, ex, False, "")

            Return
        Finally
        End Try

        ' The command builder derives INSERT, UPDATE and DELETE statements from daKAUSERZ's
        ' SELECT, so the select command must be set first; passing True names their parameters
        ' after the columns. The builder needs a key or unique column in the SELECT result to
        ' produce the update and delete statements used by Update at the end.
        Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(daKAUSERZ)

        daKAUSERZ.InsertCommand = cb.GetInsertCommand(True)
        daKAUSERZ.UpdateCommand = cb.GetUpdateCommand(True)
        daKAUSERZ.DeleteCommand = cb.GetDeleteCommand(True)

        Dim sFirma As Integer = AppVar.FIRMA
        Dim sProjekt As String = H_NUMMER.Value
        Dim sPROArray() As String
        Dim sPRO() As String

        ' A user without a KAUSERZ row has no slots to store, as L_HOLE_PF shows none. All ten
        ' slots are cleared first, so slots not refilled below are saved as 0 and "". For example,
        ' three usable grid rows fill P1 to P3 and leave P4 to P0 empty.
        If dtKAUSERZ.Rows.Count = 0 Then Exit Sub
        dtKAUSERZ.Rows(0)("P1_FIRMA") = 0
        dtKAUSERZ.Rows(0)("P1_PROJEKT") = ""
        dtKAUSERZ.Rows(0)("P2_FIRMA") = 0
        dtKAUSERZ.Rows(0)("P2_PROJEKT") = ""
        dtKAUSERZ.Rows(0)("P3_FIRMA") = 0
        dtKAUSERZ.Rows(0)("P3_PROJEKT") = ""
        dtKAUSERZ.Rows(0)("P4_FIRMA") = 0
        dtKAUSERZ.Rows(0)("P4_PROJEKT") = ""
        dtKAUSERZ.Rows(0)("P5_FIRMA") = 0
        dtKAUSERZ.Rows(0)("P5_PROJEKT") = ""
        dtKAUSERZ.Rows(0)("P6_FIRMA") = 0
        dtKAUSERZ.Rows(0)("P6_PROJEKT") = ""
        dtKAUSERZ.Rows(0)("P7_FIRMA") = 0
        dtKAUSERZ.Rows(0)("P7_PROJEKT") = ""
        dtKAUSERZ.Rows(0)("P8_FIRMA") = 0
        dtKAUSERZ.Rows(0)("P8_PROJEKT") = ""
        dtKAUSERZ.Rows(0)("P9_FIRMA") = 0
        dtKAUSERZ.Rows(0)("P9_PROJEKT") = ""
        dtKAUSERZ.Rows(0)("P0_FIRMA") = 0
        dtKAUSERZ.Rows(0)("P0_PROJEKT") = ""

        ' z counts the slots used so far and picks the next one: 0 writes P1, 8 writes P9, and 9
        ' writes the tenth slot P0. Once z reaches 10 no branch matches, so grid rows after the
        ' tenth used slot are not stored.
        Dim z As Integer = 0
        ' When the menu item tsm_PVANZ_alt is checked the slots come from the grid PVANZ_alt,
        ' otherwise from PVANZ; both loops apply the same slot rules.
        If tsm_PVANZ_alt.Checked Then
            Try

                For Each dRow As UltraWinGrid.UltraGridRow In PVANZ_alt.Rows

                    ' The first line of the PRO cell holds company and project separated by "/".
                    ' For example, "12/ A-7" gives the company from "12" and the project "A-7"
                    ' after Trim. An emptied cell gives no second part and is skipped below.
                    sPROArray = iBSStr(dRow.Cells("PRO").Value).Split(vbNewLine)
                    sPRO = sPROArray(0).Split("/")
                    Try

                        ' A row whose second split part is empty is skipped without using a slot.
                        ' If the cell has no second part at all, or its first line has no "/", the
                        ' indexing throws, and the Catch below stores an empty slot that still
                        ' counts. For example, rows "3/X" plus a non-empty second line, then an
                        ' empty cell, then "5/Y" plus a non-empty second line give P1 = 3 and X,
                        ' an empty P2, and P3 = 5 and Y.
                        If sPROArray(1) <> "" Then

                            If z = 0 Then
                                ' iBSInt converts the text before "/" into the company number, and
                                ' the text after it, trimmed, becomes the project. Only sPRO(0)
                                ' and sPRO(1) are read, so "1/AB/C" stores project "AB".
                                dtKAUSERZ.Rows(0)("P1_FIRMA") = iBSInt(sPRO(0))
                                dtKAUSERZ.Rows(0)("P1_PROJEKT") = iBSStr(sPRO(1)).Trim
                                z = z + 1
                            ElseIf z = 1 Then
                                dtKAUSERZ.Rows(0)("P2_FIRMA") = iBSInt(sPRO(0))
                                dtKAUSERZ.Rows(0)("P2_PROJEKT") = iBSStr(sPRO(1)).Trim
                                z = z + 1
                            ElseIf z = 2 Then
                                dtKAUSERZ.Rows(0)("P3_FIRMA") = iBSInt(sPRO(0))
                                dtKAUSERZ.Rows(0)("P3_PROJEKT") = iBSStr(sPRO(1)).Trim
                                z = z + 1
                            ElseIf z = 3 Then
                                dtKAUSERZ.Rows(0)("P4_FIRMA") = iBSInt(sPRO(0))
                                dtKAUSERZ.Rows(0)("P4_PROJEKT") = iBSStr(sPRO(1)).Trim
                                z = z + 1
                            ElseIf z = 4 Then
                                dtKAUSERZ.Rows(0)("P5_FIRMA") = iBSInt(sPRO(0))
                                dtKAUSERZ.Rows(0)("P5_PROJEKT") = iBSStr(sPRO(1)).Trim
                                z = z + 1
                            ElseIf z = 5 Then
                                dtKAUSERZ.Rows(0)("P6_FIRMA") = iBSInt(sPRO(0))
                                dtKAUSERZ.Rows(0)("P6_PROJEKT") = iBSStr(sPRO(1)).Trim
                                z = z + 1
                            ElseIf z = 6 Then
                                dtKAUSERZ.Rows(0)("P7_FIRMA") = iBSInt(sPRO(0))
                                dtKAUSERZ.Rows(0)("P7_PROJEKT") = iBSStr(sPRO(1)).Trim
                                z = z + 1
                            ElseIf z = 7 Then
                                dtKAUSERZ.Rows(0)("P8_FIRMA") = iBSInt(sPRO(0))
                                dtKAUSERZ.Rows(0)("P8_PROJEKT") = iBSStr(sPRO(1)).Trim
                                z = z + 1
                            ElseIf z = 8 Then
                                dtKAUSERZ.Rows(0)("P9_FIRMA") = iBSInt(sPRO(0))
                                dtKAUSERZ.Rows(0)("P9_PROJEKT") = iBSStr(sPRO(1)).Trim
                                z = z + 1
                            ElseIf z = 9 Then
                                dtKAUSERZ.Rows(0)("P0_FIRMA") = iBSInt(sPRO(0))
                                dtKAUSERZ.Rows(0)("P0_PROJEKT") = iBSStr(sPRO(1)).Trim
                                z = z + 1
                            End If

                        End If

                    Catch ex As Exception
                        ' The failing row still consumes a slot, written as 0 and "", so every
                        ' later grid row moves one slot further along.
                        If z = 0 Then
                            dtKAUSERZ.Rows(0)("P1_FIRMA") = 0
                            dtKAUSERZ.Rows(0)("P1_PROJEKT") = ""
                            z = z + 1
                        ElseIf z = 1 Then
                            dtKAUSERZ.Rows(0)("P2_FIRMA") = 0
                            dtKAUSERZ.Rows(0)("P2_PROJEKT") = ""
                            z = z + 1
                        ElseIf z = 2 Then
                            dtKAUSERZ.Rows(0)("P3_FIRMA") = 0
                            dtKAUSERZ.Rows(0)("P3_PROJEKT") = ""
                            z = z + 1
                        ElseIf z = 3 Then
                            dtKAUSERZ.Rows(0)("P4_FIRMA") = 0
                            dtKAUSERZ.Rows(0)("P4_PROJEKT") = ""
                            z = z + 1
                        ElseIf z = 4 Then
                            dtKAUSERZ.Rows(0)("P5_FIRMA") = 0
                            dtKAUSERZ.Rows(0)("P5_PROJEKT") = ""
                            z = z + 1
                        ElseIf z = 5 Then
                            dtKAUSERZ.Rows(0)("P6_FIRMA") = 0
                            dtKAUSERZ.Rows(0)("P6_PROJEKT") = ""
                            z = z + 1
                        ElseIf z = 6 Then
                            dtKAUSERZ.Rows(0)("P7_FIRMA") = 0
                            dtKAUSERZ.Rows(0)("P7_PROJEKT") = ""
                            z = z + 1
                        ElseIf z = 7 Then
                            dtKAUSERZ.Rows(0)("P8_FIRMA") = 0
                            dtKAUSERZ.Rows(0)("P8_PROJEKT") = ""
                            z = z + 1
                        ElseIf z = 8 Then
                            dtKAUSERZ.Rows(0)("P9_FIRMA") = 0
                            dtKAUSERZ.Rows(0)("P9_PROJEKT") = ""
                            z = z + 1
                        ElseIf z = 9 Then
                            dtKAUSERZ.Rows(0)("P0_FIRMA") = 0
                            dtKAUSERZ.Rows(0)("P0_PROJEKT") = ""
                            z = z + 1
                        End If

                    End Try

                Next

            Catch ex As Exception
                ' A failure outside the per-row handling, such as reading a cell that is not
                ' there, leaves the method before Update. The cleared and partly refilled slots
                ' then stay only in dtKAUSERZ in memory.
                Return
            End Try

        Else

            Try

                For Each dRow As UltraWinGrid.UltraGridRow In PVANZ.Rows

                    ' Same parsing and slot rules as the PVANZ_alt loop above.
                    sPROArray = iBSStr(dRow.Cells("PRO").Value).Split(vbNewLine)
                    sPRO = sPROArray(0).Split("/")
                    Try

                        If sPROArray(1) <> "" Then

                            If z = 0 Then
                                dtKAUSERZ.Rows(0)("P1_FIRMA") = iBSInt(sPRO(0))
                                dtKAUSERZ.Rows(0)("P1_PROJEKT") = iBSStr(sPRO(1)).Trim
                                z = z + 1
                            ElseIf z = 1 Then
                                dtKAUSERZ.Rows(0)("P2_FIRMA") = iBSInt(sPRO(0))
                                dtKAUSERZ.Rows(0)("P2_PROJEKT") = iBSStr(sPRO(1)).Trim
                                z = z + 1
                            ElseIf z = 2 Then
                                dtKAUSERZ.Rows(0)("P3_FIRMA") = iBSInt(sPRO(0))
                                dtKAUSERZ.Rows(0)("P3_PROJEKT") = iBSStr(sPRO(1)).Trim
                                z = z + 1
                            ElseIf z = 3 Then
                                dtKAUSERZ.Rows(0)("P4_FIRMA") = iBSInt(sPRO(0))
                                dtKAUSERZ.Rows(0)("P4_PROJEKT") = iBSStr(sPRO(1)).Trim
                                z = z + 1
                            ElseIf z = 4 Then
                                dtKAUSERZ.Rows(0)("P5_FIRMA") = iBSInt(sPRO(0))
                                dtKAUSERZ.Rows(0)("P5_PROJEKT") = iBSStr(sPRO(1)).Trim
                                z = z + 1
                            ElseIf z = 5 Then
                                dtKAUSERZ.Rows(0)("P6_FIRMA") = iBSInt(sPRO(0))
                                dtKAUSERZ.Rows(0)("P6_PROJEKT") = iBSStr(sPRO(1)).Trim
                                z = z + 1
                            ElseIf z = 6 Then
                                dtKAUSERZ.Rows(0)("P7_FIRMA") = iBSInt(sPRO(0))
                                dtKAUSERZ.Rows(0)("P7_PROJEKT") = iBSStr(sPRO(1)).Trim
                                z = z + 1
                            ElseIf z = 7 Then
                                dtKAUSERZ.Rows(0)("P8_FIRMA") = iBSInt(sPRO(0))
                                dtKAUSERZ.Rows(0)("P8_PROJEKT") = iBSStr(sPRO(1)).Trim
                                z = z + 1
                            ElseIf z = 8 Then
                                dtKAUSERZ.Rows(0)("P9_FIRMA") = iBSInt(sPRO(0))
                                dtKAUSERZ.Rows(0)("P9_PROJEKT") = iBSStr(sPRO(1)).Trim
                                z = z + 1
                            ElseIf z = 9 Then
                                dtKAUSERZ.Rows(0)("P0_FIRMA") = iBSInt(sPRO(0))
                                dtKAUSERZ.Rows(0)("P0_PROJEKT") = iBSStr(sPRO(1)).Trim
                                z = z + 1
                            End If

                        End If

                    Catch ex As Exception
                        If z = 0 Then
                            dtKAUSERZ.Rows(0)("P1_FIRMA") = 0
                            dtKAUSERZ.Rows(0)("P1_PROJEKT") = ""
                            z = z + 1
                        ElseIf z = 1 Then
                            dtKAUSERZ.Rows(0)("P2_FIRMA") = 0
                            dtKAUSERZ.Rows(0)("P2_PROJEKT") = ""
                            z = z + 1
                        ElseIf z = 2 Then
                            dtKAUSERZ.Rows(0)("P3_FIRMA") = 0
                            dtKAUSERZ.Rows(0)("P3_PROJEKT") = ""
                            z = z + 1
                        ElseIf z = 3 Then
                            dtKAUSERZ.Rows(0)("P4_FIRMA") = 0
                            dtKAUSERZ.Rows(0)("P4_PROJEKT") = ""
                            z = z + 1
                        ElseIf z = 4 Then
                            dtKAUSERZ.Rows(0)("P5_FIRMA") = 0
                            dtKAUSERZ.Rows(0)("P5_PROJEKT") = ""
                            z = z + 1
                        ElseIf z = 5 Then
                            dtKAUSERZ.Rows(0)("P6_FIRMA") = 0
                            dtKAUSERZ.Rows(0)("P6_PROJEKT") = ""
                            z = z + 1
                        ElseIf z = 6 Then
                            dtKAUSERZ.Rows(0)("P7_FIRMA") = 0
                            dtKAUSERZ.Rows(0)("P7_PROJEKT") = ""
                            z = z + 1
                        ElseIf z = 7 Then
                            dtKAUSERZ.Rows(0)("P8_FIRMA") = 0
                            dtKAUSERZ.Rows(0)("P8_PROJEKT") = ""
                            z = z + 1
                        ElseIf z = 8 Then
                            dtKAUSERZ.Rows(0)("P9_FIRMA") = 0
                            dtKAUSERZ.Rows(0)("P9_PROJEKT") = ""
                            z = z + 1
                        ElseIf z = 9 Then
                            dtKAUSERZ.Rows(0)("P0_FIRMA") = 0
                            dtKAUSERZ.Rows(0)("P0_PROJEKT") = ""
                            z = z + 1
                        End If

                    End Try

                Next

            Catch ex As Exception
                Return
            End Try

        End If

        Try
            ' Update sends the changed KAUSERZ row through the generated commands. Errors here are
            ' swallowed, so a failed save gives no message and the stored row keeps its old slots.
            daKAUSERZ.Update(dtKAUSERZ)

        Catch ex As Exception

        Finally
            ' cmd is disposed only on this path, after the save attempt.
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

    End Sub ' L_SETZE_LP()

#End Region

End Class
