' Renames a position key (OZ) inside the current firm and project, using values the user entered
' on the form. L_UM builds a source key and a target key from the level, position and index
' fields. It stops if either position number is empty, if the source is not in KABPOS, or if the
' target already exists and is not given up. It then rewrites OZ from the source to the target key
' in a chain of related tables, adds a protocol row, and finally updates KABPOS itself. Every
' statement uses the shared connection cnnPGMKAIBS and the form values PR_FIRMA and PROJEKT_NR.
' Each message goes through ASKText, PutItemID and ASK, with DollarStatus carrying the state
' around each dialog.
Imports GL

Partial Class KABUP113
    Inherits CYLARIA.ENTW.iBS.iBSForm

        ''' <summary>
        ''' Runs the rename from top to bottom. Each abort path shows a message, moves focus to the
        ''' field that caused it, sets DollarStatus to -1 and leaves. All other paths go on to the
        ''' table updates. Data adapters and DataTables are class fields that are replaced here, so
        ''' data filled earlier by other code is lost.
        ''' </summary>
        Private Sub L_UM()
            ' Only an exactly empty value is rejected. Any other text, spaces included, goes on
            ' into key building.
            If POS_ALT.Value = "" Then
                ' ASKText is cleared first so that PutItemID starts a new dialog description. T0
                ' to T5 carry the text lines and B0 to B5 the button captions. Unused entries are
                ' set to empty explicitly, and only B0 gets a caption, so the user can only
                ' confirm.
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Quellpositionsnummer darf nicht leer sein!")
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
                ' DollarStatus is set to 0 before ASK, and ASK leaves the user's answer in it. The
                ' -1 written after ASK is the value every early return of this method leaves
                ' behind.
                DollarStatus = 0
                ASK()
                POS_ALT.Focus()
                DollarStatus = -1
                Exit Sub
            End If
            ' The target number gets the same empty check as the source. When both are empty, only
            ' the source message appears, because the first check already returns.
            If POS_NEU.Value = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Zielpositionsnummer darf nicht leer sein!")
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
                POS_NEU.Focus()
                DollarStatus = -1
                Exit Sub
            End If
            '
            Dim HOZPOS_STR As String = ""
            Dim OZ1 As String = ""
            ' KAS113_RSHIFT receives the five level fields, the position and the index of the
            ' source. The key it leaves in HOZPOS_STR is the OZ value used for the source in every
            ' query below. OZ1 is only passed along and is cleared again before the second call.
            KAS113_RSHIFT(HOZPOS_STR, OZ1, ST5_ALT.Value, ST4_ALT.Value, ST3_ALT.Value, ST2_ALT.Value, ST1_ALT.Value, POS_ALT.Value, IND_ALT.Value)
            'Positionsnummern auflösen
            Dim cmdODBC As New Odbc.OdbcCommand
            ' The one command object cmdODBC serves the source check, the target check and the
            ' final KABPOS update. Its parameters are cleared before each use so that earlier
            ' values are not sent again.
            cmdODBC.Parameters.Clear()
            Try
                cmdODBC.Connection = cnnPGMKAIBS

                ' ODBC binds the ? markers by position, not by name. The parameters must therefore
                ' be added in the order FIRMA, PROJEKT, OZ, and the names given to Add are only
                ' labels.
                cmdODBC.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                cmdODBC.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdODBC.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdODBC.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = HOZPOS_STR

                cmdODBC.CommandType = CommandType.Text

                ' Fill runs the SELECT through the adapter. A new DataTable is created each time,
                ' so the row count reflects only this query.
                daKABPOS.SelectCommand = cmdODBC
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                ' No row for firm, project and source key means there is nothing to rename, so the
                ' method stops before anything is written.
                If dtKABPOS.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Quellposition existiert nicht!")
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
                    POS_ALT.Focus()
                    DollarStatus = -1
                    Exit Sub
                End If
            Catch ex As Exception
                ' A failing read shows this message with only an OK button.
                ASKText = ""
                PutItemID(ASKText, "T0", "Kann die Position nicht lesen")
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
            Finally
            End Try
            ' The source key is stored in the form field Position_Alt once the source check is
            ' done.
            Position_Alt = HOZPOS_STR

            Dim HOZPOS_NEU As String = ""
            OZ1 = ""
            ' The target key is built in the same way from the _NEU fields. It is the value that
            ' replaces HOZPOS_STR in all later updates.
            KAS113_RSHIFT(HOZPOS_NEU, OZ1, ST5_NEU.Value, ST4_NEU.Value, ST3_NEU.Value, ST2_NEU.Value, ST1_NEU.Value, POS_NEU.Value, IND_NEU.Value)

            'Positionsnummern auflösen
            cmdODBC.Parameters.Clear()
            Try
                cmdODBC.Connection = cnnPGMKAIBS

                cmdODBC.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                cmdODBC.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdODBC.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdODBC.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = HOZPOS_NEU

                cmdODBC.CommandType = CommandType.Text

                daKABPOS.SelectCommand = cmdODBC
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                ' Unlike the source check, a found row counts as a conflict here. With an empty
                ' result the method goes straight on to the renaming.
                If dtKABPOS.Rows.Count > 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Zielposition existiert bereits!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "Zielposition löschen")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "F")
                    DollarStatus = 0
                    ASK()
                    ' The code treats a DollarStatus of 2 after ASK as the choice of the second
                    ' button, "Zielposition löschen". Any other answer, or that button when the
                    ' target is the source position itself, resets DollarStatus, leaves both
                    ' positions as they are and returns.
                    If DollarStatus = 2 And HOZPOS_NEU <> HOZPOS_STR Then
                        'LÖSCHEN:
                        LEPO = HOZPOS_NEU
                        ' LEPO gets the target key, and KAS113_LOEPOS is called with the project
                        ' and that key. The rename then continues. For example, answer 2 with a
                        ' source key different from the target key calls KAS113_LOEPOS and then
                        ' runs all the updates below.
                        KAS113_LOEPOS(PROJEKT_NR, LEPO)
                    Else
                        ' Focus returns to the target number so the user can enter another one.
                        POS_NEU.Focus()
                        DollarStatus = -1
                        Exit Sub
                    End If
                End If
            Catch ex As Exception
                ' As in the source check, a failing read only produces a message.
                ASKText = ""
                PutItemID(ASKText, "T0", "Kann die Position nicht lesen")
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
            Finally
            End Try

            ' HOZPOS_STR1 and OZ are filled later by KAS113_LSHIFT for the protocol text.
            Dim HOZPOS_STR1 As String = ""
            Dim OZ As String = ""

            ' Each related table gets its own command object, which the Finally block disposes
            ' whether the update worked or not.
            Dim cmdKABTL As New Odbc.OdbcCommand
            cmdKABTL.Parameters.Clear()
            Try
                cmdKABTL.Connection = cnnPGMKAIBS
                ' Each table update follows the same pattern: set OZ to the target key where firm,
                ' project and OZ match the source key. Because the markers are positional, the new
                ' key is added first and the old key last. Swapping them would search for the
                ' target key and write the source key.
                cmdKABTL.CommandText = "UPDATE KABTL SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"

                'Positionsfelder:
                cmdKABTL.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = HOZPOS_NEU
                cmdKABTL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdKABTL.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdKABTL.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = HOZPOS_STR

                cmdKABTL.CommandType = CommandType.Text
                daKABTL.SelectCommand = cmdKABTL
                dtKABTL = New DataTable
                ' Fill is used to run the UPDATE. The statement returns no result set, so dtKABTL
                ' stays empty, and the number of changed rows is not read anywhere. A table with
                ' no rows for the source key simply stays unchanged.
                daKABTL.Fill(dtKABTL)
            Catch ex As Exception
                ' A failure shows a message that names the table, and then execution goes on to
                ' the next table. Updates that already ran are not undone by this code.
                ASKText = ""
                PutItemID(ASKText, "T0", "Kann die KABTL nicht umbenennen")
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
            Finally
                If Not cmdKABTL Is Nothing Then cmdKABTL.Dispose()
            End Try
            ' KABEKT is rewritten with the same four parameters in the same order.
            Dim cmdKABEKT As New Odbc.OdbcCommand
            cmdKABEKT.Parameters.Clear()
            Try
                cmdKABEKT.Connection = cnnPGMKAIBS
                cmdKABEKT.CommandText = "UPDATE KABEKT SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"

                'Positionsfelder:
                cmdKABEKT.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = HOZPOS_NEU
                cmdKABEKT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdKABEKT.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdKABEKT.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = HOZPOS_STR

                cmdKABEKT.CommandType = CommandType.Text
                daKABEKT.SelectCommand = cmdKABEKT
                dtKABEKT = New DataTable
                daKABEKT.Fill(dtKABEKT)
            Catch ex As Exception
                ASKText = ""
                ' The message names KABEKT so the user can tell which table failed.
                PutItemID(ASKText, "T0", "Kann die KABEKT nicht umbenennen")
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
            Finally
                If Not cmdKABEKT Is Nothing Then cmdKABEKT.Dispose()
            End Try
            ' KABMED follows the same pattern. Its command is disposed in its own Finally block.
            Dim cmdKABMED As New Odbc.OdbcCommand
            cmdKABMED.Parameters.Clear()
            Try
                cmdKABMED.Connection = cnnPGMKAIBS
                cmdKABMED.CommandText = "UPDATE KABMED SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"

                'Positionsfelder:
                cmdKABMED.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = HOZPOS_NEU
                cmdKABMED.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdKABMED.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdKABMED.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = HOZPOS_STR

                cmdKABMED.CommandType = CommandType.Text
                daKABMED.SelectCommand = cmdKABMED
                dtKABMED = New DataTable
                daKABMED.Fill(dtKABMED)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Kann die KABMED nicht umbenennen")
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
            Finally
                If Not cmdKABMED Is Nothing Then cmdKABMED.Dispose()
            End Try
            Dim cmdKABKTM As New Odbc.OdbcCommand
            cmdKABMED.Parameters.Clear()
            ' For KABKTM the Catch block is empty, so a failure gives no message and the rename
            ' continues without notice.
            Try
                cmdKABKTM.Connection = cnnPGMKAIBS
                cmdKABKTM.CommandText = "UPDATE KABKTM SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"

                'Positionsfelder:
                cmdKABKTM.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = HOZPOS_NEU
                cmdKABKTM.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdKABKTM.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdKABKTM.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = HOZPOS_STR

                cmdKABKTM.CommandType = CommandType.Text
                daKABKTM.SelectCommand = cmdKABKTM
                dtKABKTM = New DataTable
                daKABKTM.Fill(dtKABKTM)
            Catch ex As Exception
            Finally
                If Not cmdKABKTM Is Nothing Then cmdKABKTM.Dispose()
            End Try
            'Rückmeldungen umschreiben
            Dim cmdKABAOP As New Odbc.OdbcCommand
            cmdKABAOP.Parameters.Clear()
            ' KABAOP failures are also caught without a message.
            Try
                cmdKABAOP.Connection = cnnPGMKAIBS
                cmdKABAOP.CommandText = "UPDATE KABAOP SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"

                'Positionsfelder:
                cmdKABAOP.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = HOZPOS_NEU
                cmdKABAOP.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdKABAOP.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdKABAOP.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = HOZPOS_STR

                cmdKABAOP.CommandType = CommandType.Text
                daKABAOP.SelectCommand = cmdKABAOP
                dtKABAOP = New DataTable
                daKABAOP.Fill(dtKABAOP)
            Catch ex As Exception
            Finally
                If Not cmdKABAOP Is Nothing Then cmdKABAOP.Dispose()
            End Try
            'Positionsvermerke
            Dim cmdKABGOZ As New Odbc.OdbcCommand
            cmdKABGOZ.Parameters.Clear()
            Try
                cmdKABGOZ.Connection = cnnPGMKAIBS
                ' KABGOZ reports its failures with a message, like KABTL, KABEKT and KABMED.
                cmdKABGOZ.CommandText = "UPDATE KABGOZ SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"

                'Positionsfelder:
                cmdKABGOZ.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = HOZPOS_NEU
                cmdKABGOZ.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdKABGOZ.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdKABGOZ.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = HOZPOS_STR

                cmdKABGOZ.CommandType = CommandType.Text
                daKABGOZ.SelectCommand = cmdKABGOZ
                dtKABGOZ = New DataTable
                daKABGOZ.Fill(dtKABGOZ)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Kann die KABGOZ nicht umbenennen")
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
            Finally
                If Not cmdKABGOZ Is Nothing Then cmdKABGOZ.Dispose()
            End Try
            'Meldungen
            Dim cmdKABPOM As New Odbc.OdbcCommand
            cmdKABPOM.Parameters.Clear()
            Try
                cmdKABPOM.Connection = cnnPGMKAIBS
                ' KABPOM failures are swallowed silently.
                cmdKABPOM.CommandText = "UPDATE KABPOM SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"

                'Positionsfelder:
                cmdKABPOM.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = HOZPOS_NEU
                cmdKABPOM.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdKABPOM.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdKABPOM.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = HOZPOS_STR

                cmdKABPOM.CommandType = CommandType.Text
                daKABPOM.SelectCommand = cmdKABPOM
                dtKABPOM = New DataTable
                daKABPOM.Fill(dtKABPOM)
            Catch ex As Exception
            Finally
                If Not cmdKABPOM Is Nothing Then cmdKABPOM.Dispose()
            End Try
            'Termine
            Dim cmdKABPOT As New Odbc.OdbcCommand
            cmdKABPOT.Parameters.Clear()
            Try
                cmdKABPOT.Connection = cnnPGMKAIBS
                ' KABPOT failures are swallowed silently as well.
                cmdKABPOT.CommandText = "UPDATE KABPOT SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"

                'Positionsfelder:
                cmdKABPOT.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = HOZPOS_NEU
                cmdKABPOT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdKABPOT.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdKABPOT.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = HOZPOS_STR

                cmdKABPOT.CommandType = CommandType.Text
                daKABPOT.SelectCommand = cmdKABPOT
                dtKABPOT = New DataTable
                daKABPOT.Fill(dtKABPOT)
            Catch ex As Exception
            Finally
                If Not cmdKABPOT Is Nothing Then cmdKABPOT.Dispose()
            End Try
            'Befehle
            Dim cmdKABPON As New Odbc.OdbcCommand
            cmdKABPON.Parameters.Clear()
            Try
                cmdKABPON.Connection = cnnPGMKAIBS
                ' KABPON shows a message on failure.
                cmdKABPON.CommandText = "UPDATE KABPON SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"

                'Positionsfelder:
                cmdKABPON.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = HOZPOS_NEU
                cmdKABPON.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdKABPON.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdKABPON.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = HOZPOS_STR

                cmdKABPON.CommandType = CommandType.Text
                daKABPON.SelectCommand = cmdKABPON
                dtKABPON = New DataTable
                daKABPON.Fill(dtKABPON)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Kann die KABPON nicht umbenennen")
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
            Finally
                If Not cmdKABPON Is Nothing Then cmdKABPON.Dispose()
            End Try
            'Verweise
            Dim cmdKABPOV As New Odbc.OdbcCommand
            cmdKABPOV.Parameters.Clear()
            Try
                cmdKABPOV.Connection = cnnPGMKAIBS
                ' KABPOV has an empty Catch block, like KABPOM and KABPOT.
                cmdKABPOV.CommandText = "UPDATE KABPOV SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"

                'Positionsfelder:
                cmdKABPOV.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = HOZPOS_NEU
                cmdKABPOV.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdKABPOV.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdKABPOV.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = HOZPOS_STR

                cmdKABPOV.CommandType = CommandType.Text
                daKABPOV.SelectCommand = cmdKABPOV
                dtKABPOV = New DataTable
                daKABPOV.Fill(dtKABPOV)
            Catch ex As Exception
            Finally
                If Not cmdKABPOV Is Nothing Then cmdKABPOV.Dispose()
            End Try
            'AP/FP/Punkte
            Dim cmdKABPOD As New Odbc.OdbcCommand
            cmdKABPOD.Parameters.Clear()
            Try
                cmdKABPOD.Connection = cnnPGMKAIBS
                ' KABPOD has an empty Catch block, like KABPOV.
                cmdKABPOD.CommandText = "UPDATE KABPOD SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"

                'Positionsfelder:
                cmdKABPOD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = HOZPOS_NEU
                cmdKABPOD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdKABPOD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdKABPOD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = HOZPOS_STR

                cmdKABPOD.CommandType = CommandType.Text
                daKABPOD.SelectCommand = cmdKABPOD
                dtKABPOD = New DataTable
                daKABPOD.Fill(dtKABPOD)
            Catch ex As Exception
            Finally
                If Not cmdKABPOD Is Nothing Then cmdKABPOD.Dispose()
            End Try
            'BZ-Positionen
            Dim cmdKABME4 As New Odbc.OdbcCommand
            cmdKABME4.Parameters.Clear()
            Try
                cmdKABME4.Connection = cnnPGMKAIBS
                ' KABME4 is rewritten with the same statement shape, and its errors are not shown.
                cmdKABME4.CommandText = "UPDATE KABME4 SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"

                'Positionsfelder:
                cmdKABME4.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = HOZPOS_NEU
                cmdKABME4.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdKABME4.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdKABME4.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = HOZPOS_STR

                cmdKABME4.CommandType = CommandType.Text
                daKABME4.SelectCommand = cmdKABME4
                dtKABME4 = New DataTable
                daKABME4.Fill(dtKABME4)
            Catch ex As Exception
            Finally
                If Not cmdKABME4 Is Nothing Then cmdKABME4.Dispose()
            End Try
            'Ausschreibungstexte
            Dim cmdOKABPOS As New Odbc.OdbcCommand
            cmdOKABPOS.Parameters.Clear()
            Try
                cmdOKABPOS.Connection = cnnPGMKAIBS
                ' OKABPOS is the last related table, and it shows a message on failure. After this
                ' block only the protocol entry and the KABPOS update are left.
                cmdOKABPOS.CommandText = "UPDATE OKABPOS SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"

                'Positionsfelder:
                cmdOKABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = HOZPOS_NEU
                cmdOKABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdOKABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdOKABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = HOZPOS_STR

                cmdOKABPOS.CommandType = CommandType.Text
                daOKABPOS.SelectCommand = cmdOKABPOS
                dtOKABPOS = New DataTable
                daOKABPOS.Fill(dtOKABPOS)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Kann die OKABPOS nicht umbenennen")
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
            Finally
                If Not cmdOKABPOS Is Nothing Then cmdOKABPOS.Dispose()
            End Try
            'Koordination

            drPROTO = dtPROTO.NewRow
            ' KAS113_LSHIFT receives each key together with the G_ fields. It returns the text
            ' written to the protocol: HOZPOS_STR1 for the source and OZ for the target.
            KAS113_LSHIFT(HOZPOS_STR, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, HOZPOS_STR1)
            KAS113_LSHIFT(HOZPOS_NEU, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, OZ)
            ' The protocol text joins the two converted keys with an arrow, for example old key,
            ' then "-->", then new key.
            drPROTO("TEXT") = "Umbenennen der Position: " & HOZPOS_STR1 & "-->" & OZ
            ' The row is added to dtPROTO before the KABPOS update, so the entry is there even if
            ' that last update fails.
            dtPROTO.Rows.Add(drPROTO)

            cmdODBC.Parameters.Clear()
            Try
                cmdODBC.Connection = cnnPGMKAIBS

                ' KABPOS is updated only after all related tables. The rows of those tables
                ' already carry the target key when the position row itself is renamed.
                cmdODBC.CommandText = "UPDATE KABPOS SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"

                'Positionsfelder:
                cmdODBC.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = HOZPOS_NEU
                cmdODBC.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdODBC.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                ' The parameter order is the same as for the related tables: new key first, source
                ' key last.
                cmdODBC.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = HOZPOS_STR

                cmdODBC.CommandType = CommandType.Text
                daKABPOS.SelectCommand = cmdODBC
                dtKABPOS = New DataTable
                ' As before, Fill only executes the UPDATE, and the empty result table is not
                ' used.
                daKABPOS.Fill(dtKABPOS)
            Catch ex As Exception
                ' A failure here leaves the related tables already moved to the target key while
                ' KABPOS keeps the source key.
                ASKText = ""
                PutItemID(ASKText, "T0", "Kann die Position [KABPOS] nicht umbenennen")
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
            Finally
                ' cmdODBC is disposed only here, after its third use, because the two checks above
                ' reuse it without disposing it.
                If Not cmdODBC Is Nothing Then cmdODBC.Dispose()
            End Try
        End Sub
End Class
