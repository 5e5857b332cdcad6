' Loads and saves this form's per-user layout as a keyed string (DRVOR) in a KAVOR row selected by
' form name and user, reading entries with GetItemID and writing them with PutItemID. L_HOLE_VG
' first applies the stored layout, creating a default row on first use. It then loads the project
' row from KABPRO to build the header and the outline digit globals, and closes the form if the
' project is missing. After that it checks the project status in KASPST and the user's MENUE row
' in KAVOR, either of which can disable F8. L_SETZE_VG writes position, size, menu checks, option
' buttons and splitter distance back into the same KAVOR row through the shared daKAVOR/dtKAVOR,
' so it relies on that row already existing.
Imports GL

Partial Friend Class KABNO220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '****************************************************************************************************            
    '-- Declares
    '****************************************************************************************************

    ' Kavor

    ' Kabpro


    ' Sonstige 

    '*****************************************************************************************************
    ' Layout holen
    '*****************************************************************************************************
    Private Sub L_HOLE_VG()

        ' Hands KAANZ the firm, this form's name as program, the user, the fixed layout name
        ' "STANDARD", the connection string and the layout-management flag before any KAVOR data
        ' is read.
        KAANZ.iBSFirma = AppVar.FIRMA
        KAANZ.iBSProgramm = Me.Name
        KAANZ.iBSBenutzer = AppVar.BENUTZER
        KAANZ.iBSLayoutName = "STANDARD"
        KAANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        KAANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten


        Using cmdKAVOR As New Odbc.OdbcCommand
            Try
                cmdKAVOR.Parameters.Clear()
                cmdKAVOR.Connection = cnnPGMKAIBS
                cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
                cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                cmdKAVOR.CommandType = CommandType.Text
                daKAVOR.SelectCommand = cmdKAVOR
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)

                ' The command builder derives insert, update and delete commands from the SELECT
                ' just assigned; passing True names their parameters after the columns.
                ' daKAVOR.Update below needs these commands.
                Dim cb = New Odbc.OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = cb.GetInsertCommand(True)
                daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

                Dim DRVOR As String = ""

                ' The count returned by this Fill decides the path: zero rows means first use, and
                ' a default DRVOR row is built and saved; otherwise the stored string from the
                ' first row is used.
                If daKAVOR.Fill(dtKAVOR) = 0 Then
                    Dim drNew As DataRow
                    drNew = dtKAVOR.NewRow

                    ' Defaults: tooltips on, only CB_EKT selected, splitter at 435, position 0/0
                    ' and size 600x400. Because X_POS is 0, the first opening centres the form.
                    PutItemID(DRVOR, "tsm_TT", "T")

                    PutItemID(DRVOR, "CB_ALL", "F")
                    PutItemID(DRVOR, "CB_FAK", "F")
                    PutItemID(DRVOR, "CB_LEI", "F")
                    PutItemID(DRVOR, "CB_EKT", "T")

                    PutItemID(DRVOR, "SPLITTER_VER", "435")

                    PutItemID(DRVOR, "X_POS", "0")
                    PutItemID(DRVOR, "Y_POS", "0")
                    PutItemID(DRVOR, "ME_X", "600")
                    PutItemID(DRVOR, "ME_Y", "400")

                    drNew("DRVOR") = DRVOR
                    drNew("PROGRAMM") = Me.Name
                    drNew("BENUTZER") = AppVar.BENUTZER
                    dtKAVOR.Rows.Add(drNew)

                    daKAVOR.Update(dtKAVOR)

                Else
                    DRVOR = dtKAVOR.Rows(0).Item("DRVOR")

                End If

                '-- Verarbeitung
                Dim ME_X As Int32 = 600
                Dim ME_Y As Int32 = 400

                Try
                    ' Sizes under 200 fall back to the defaults, for example a stored ME_X of 150
                    ' becomes 600. If reading either value throws, both are reset to 600x400.
                    ME_X = iBSInt(GetItemID(DRVOR, "ME_X"))
                    ME_Y = iBSInt(GetItemID(DRVOR, "ME_Y"))

                    If ME_X < 200 Then ME_X = 600
                    If ME_Y < 200 Then ME_Y = 400

                Catch ex As Exception
                    ME_X = 600
                    ME_Y = 400

                End Try

                '-- Verarbeitung
                X_POS = iBSInt(GetItemID(DRVOR, "X_POS"))
                Y_POS = iBSInt(GetItemID(DRVOR, "Y_POS"))

                ' An X_POS of exactly 0 centres the form whatever Y_POS holds; any other value
                ' places it at the stored position with the checked size.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, ME_X, ME_Y)

                End If


                Dim AnzahlMonitore As System.Windows.Forms.Screen() = System.Windows.Forms.Screen.AllScreens
                Dim PositionOK As Boolean = False
                Dim NAMEN As String = ""

                For Each n In AnzahlMonitore
                    NAMEN = NAMEN & n.DeviceName
                    Dim Width As Int32 = n.Bounds.Right
                    Dim Height As Int32 = n.Bounds.Bottom

                    ' Breite
                    If X_POS <= Width AndAlso Y_POS <= Height Then
                        PositionOK = True
                        Exit For
                    End If

                Next

                If PositionOK = False Then
                    ' StartMerker is False only while tsm_NORM's click handler runs and is set
                    ' back to True afterwards.
                    StartMerker = False
                    tsm_NORM.PerformClick()
                    StartMerker = True
                End If

                ' Only "T" checks tsm_SCHRIST and runs L_SCHRIST; an empty or any other value
                ' leaves it unchecked.
                If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                    tsm_SCHRIST.Checked = False
                Else
                    If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
                        tsm_SCHRIST.Checked = True
                        L_SCHRIST()
                    Else
                        tsm_SCHRIST.Checked = False
                    End If
                End If

                ' tsm_TT is checked when the key is empty or "T", and unchecked for any other
                ' value.
                If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "" Then
                    tsm_TT.Checked = True
                Else
                    If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "T" Then
                        tsm_TT.Checked = True
                    Else
                        tsm_TT.Checked = False
                    End If
                End If

                ' CB_ALL is unchecked for an empty value or "F"; any other non-empty value checks
                ' it.
                If iBSStr(GetItemID(DRVOR, "CB_ALL")).Trim = "" Then
                    CB_ALL.Checked = False
                Else
                    If iBSStr(GetItemID(DRVOR, "CB_ALL")).Trim = "F" Then
                        CB_ALL.Checked = False
                    Else
                        CB_ALL.Checked = True
                    End If
                End If

                ' Exactly one of the three option boxes is checked: CB_EKT when its value is empty
                ' or "T", otherwise CB_FAK when its value is "T", otherwise CB_LEI. Example:
                ' CB_EKT "F" and CB_FAK "F" selects CB_LEI.
                If iBSStr(GetItemID(DRVOR, "CB_EKT")).Trim = "" Then
                    CB_EKT.Checked = True
                Else
                    If iBSStr(GetItemID(DRVOR, "CB_EKT")).Trim = "T" Then
                        CB_EKT.Checked = True
                    Else
                        If iBSStr(GetItemID(DRVOR,  "CB_FAK")).Trim = "T" Then
                            CB_FAK.Checked = True
                        Else
                            CB_LEI.Checked = True
                        End If
                    End If
                End If

                Dim sv As Int32 = 0

                Try
                    sv = iBSInt(GetItemID(DRVOR, "SPLITTER_VER"))
                    ' Zero or an unreadable value falls back to 435. A distance the container
                    ' rejects throws and is reported through the outer catch.
                    If sv = 0 Then sv = 435
                Catch ex As Exception
                    sv = 435
                End Try

                SPLITTER_VER.SplitterDistance = sv
                SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle

            Catch ex As Exception
                ' Any failure while reading or applying the saved layout is reported here, and the
                ' project header, outline digit settings, colours and the F8 locks are still
                ' applied.
                Dim SD As New System.Diagnostics.StackTrace
                Dim E As New Fehlermeldung(SD, ex, False, "") ' Fehler beim Lesen der Vorlagen!

            End Try

        End Using

        Using cmdKABPRO As New Odbc.OdbcCommand
            Try
                cmdKABPRO.Connection = cnnPGMKAIBS
                cmdKABPRO.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                ' The project is looked up by PR_FIRMA and PROJEKT_NR; the status lookup below
                ' uses ST_FIRMA instead.
                cmdKABPRO.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdKABPRO.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdKABPRO.CommandType = CommandType.Text
                daKABPRO.SelectCommand = cmdKABPRO

                ' dtKABPRO is filled without being cleared first, and the code below always reads
                ' its first row.
                daKABPRO.Fill(dtKABPRO)

                If dtKABPRO.Rows.Count = 0 Then
                    ' ASKText is rebuilt from empty so that no keys from an earlier dialog carry
                    ' over; T0 names the project from the first dtKAUSER row.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")) & " nicht gefunden!")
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

                    ' Closing and leaving here skips the status check, the colours and the MENUE
                    ' lookup for a missing project.
                    Me.Close()
                    Exit Sub

                End If

                Dim NUMMER As String = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
                Dim KUBEZ1 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
                Dim KUBEZ2 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
                Dim KUBEZ3 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim

                ' Empty trailing descriptions are dropped, but only from the end. Example: NUMMER
                ' "100", KUBEZ1 "A", KUBEZ2 "" and KUBEZ3 "C" gives "100 - A -  - C", because a
                ' non-empty KUBEZ3 always shows all three.
                If KUBEZ3 <> "" Then
                    Me.A_PROJEKT.Text = NUMMER & " - " & KUBEZ1 & " - " & KUBEZ2 & " - " & KUBEZ3

                Else
                    If KUBEZ2 <> "" Then
                        Me.A_PROJEKT.Text = NUMMER & " - " & KUBEZ1 & " - " & KUBEZ2

                    Else
                        Me.A_PROJEKT.Text = NUMMER & " - " & KUBEZ1

                    End If

                End If

                ' Copies the digit counts of each outline level, position and index from the
                ' project row into the G_OZ globals.
                G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
                G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
                G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
                G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
                G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
                G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
                G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))

            Catch ex As Exception
                Dim SD As New System.Diagnostics.StackTrace
                Dim E As New Fehlermeldung(SD, ex, False, "")
                Me.Close()
                Exit Sub

            End Try
        End Using

        ' This reads the first dtKABPRO row outside the try block; both earlier failure paths
        ' leave the Sub, so that row exists here. An empty STATUS skips the KASPST lookup.
        If iBSStr(dtKABPRO.Rows(0).Item("STATUS")).Trim <> "" Then
            Using cmd As New System.Data.Odbc.OdbcCommand
            Try
                cmd.Parameters.Clear()
                cmd.Connection = cnnPGMKAIBS
                cmd.CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? AND STATUS = ?"
                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ST_FIRMA
                cmd.Parameters.Add("STATUS", Odbc.OdbcType.Char).Value = iBSStr(dtKABPRO.Rows(0).Item("STATUS")).Trim
                cmd.CommandType = CommandType.Text
                daKASPST.SelectCommand = cmd
                ' dtKASPST is replaced by a new table on each call, so only rows from this query
                ' are checked.
                dtKASPST = New System.Data.DataTable
                daKASPST.Fill(dtKASPST)

                If dtKASPST.Rows.Count > 0 Then
                    If iBSStr(dtKASPST.Rows(0).Item("ARCHIV")).Trim = "T" Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Zuschläge und Kosten dieses Projektes sind geschützt [-->Projektstatus]!")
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

                        PutItemID(ASKText, "BI", "W")
                        DollarStatus = 0
                        ASK()

                        ' With the status marked ARCHIV = "T", the user is told and F8 is
                        ' disabled; the form stays open.
                        F8.Enabled = False

                    End If

                End If

            Catch ex As Exception
                Dim SD As New System.Diagnostics.StackTrace
                Dim E As New Fehlermeldung(SD, ex, False, "")
                ' A failed status lookup leaves the Sub, so the colours and the MENUE check below
                ' are not applied.
                Exit Sub

            End Try
            End Using

        End If

        A_PROJEKT.Appearance.ForeColor = FARBE_PRO_V
        A_PROJEKT.Appearance.BackColor = FARBE_PRO_H

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

        Using cmdKAVOR As New Odbc.OdbcCommand
            Try
                cmdKAVOR.Parameters.Clear()
                cmdKAVOR.Connection = cnnPGMKAIBS
                cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                ' This reads the shared MENUE row for the same user, not this form's row. A KAL_L
                ' of "T" disables F8 independently of the project status.
                cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "MENUE"
                cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                cmdKAVOR.CommandType = CommandType.Text
                daKAVOR.SelectCommand = cmdKAVOR
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)

                Dim DRVOR As String = ""

                If dtKAVOR.Rows.Count > 0 Then

                    DRVOR = iBSStr(dtKAVOR.Rows(0).Item("DRVOR")).Trim

                    If iBSStr(GetItemID(DRVOR, "KAL_L")).Trim = "T" Then
                        F8.Enabled = False
                    End If

                End If

            Catch ex As Exception
                Dim SD As New System.Diagnostics.StackTrace
                Dim E As New Fehlermeldung(SD, ex, False, "")

            End Try
        End Using

    End Sub

    '*****************************************************************************************************
    ' Layout speichern
    '*****************************************************************************************************
    Private Sub L_SETZE_VG()

        ' ENDE_MERKER makes the save run at most once; it is set before any database work, so even
        ' a failed save is not retried by a later call.
        If ENDE_MERKER Then Exit Sub

        ENDE_MERKER = True

        Using cmdKAVOR As New Odbc.OdbcCommand
            Try
                cmdKAVOR.Parameters.Clear()
                cmdKAVOR.Connection = cnnPGMKAIBS
                cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
                cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                cmdKAVOR.CommandType = CommandType.Text
                daKAVOR.SelectCommand = cmdKAVOR
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)

                Dim cb = New Odbc.OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = cb.GetInsertCommand(True)
                daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

                Dim DRVOR As String = ""
                ' Expects the row created or found by L_HOLE_VG; with no row, Rows(0) throws and
                ' the error dialog below is shown.
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")

                Dim drNew As DataRow
                ' drNew is the existing first row, not a new one, so Update issues an UPDATE
                ' through the generated UpdateCommand.
                drNew = dtKAVOR.Rows(0)

                ' Position is saved from Location, and the size from Width/Height. On the next
                ' load sizes under 200 fall back to the defaults, and an X of 0 centres the form.
                PutItemID(DRVOR, "X_POS", CStr(Me.Location.X))
                PutItemID(DRVOR, "Y_POS", CStr(Me.Location.Y))
                PutItemID(DRVOR, "ME_X", CStr(Me.Width))
                PutItemID(DRVOR, "ME_Y", CStr(Me.Height))

                If tsm_SCHRIST.Checked = True Then
                    PutItemID(DRVOR, "tsm_SCHRIST", "T")
                Else
                    PutItemID(DRVOR, "tsm_SCHRIST", "F")
                End If

                If tsm_TT.Checked = True Then
                    PutItemID(DRVOR, "tsm_TT", "T")
                Else
                    PutItemID(DRVOR, "tsm_TT", "F")
                End If

                If CB_ALL.Checked = True Then
                    PutItemID(DRVOR, "CB_ALL", "T")
                Else
                    PutItemID(DRVOR, "CB_ALL", "F")
                End If

                ' All three options are first reset to "F" and then exactly one is set to "T",
                ' matching the load rule. Example: neither CB_EKT nor CB_FAK checked stores CB_LEI
                ' as "T".
                PutItemID(DRVOR, "CB_EKT", "F")
                PutItemID(DRVOR, "CB_FAK", "F")
                PutItemID(DRVOR, "CB_LEI", "F")

                If CB_EKT.Checked = True Then
                    PutItemID(DRVOR, "CB_EKT", "T")
                Else
                    If CB_FAK.Checked = True Then
                        PutItemID(DRVOR, "CB_FAK", "T")
                    Else
                        PutItemID(DRVOR, "CB_LEI", "T")
                    End If
                End If

                Dim sv As Int32 = 0
                sv = SPLITTER_VER.SplitterDistance
                ' The current splitter distance is stored as text. On load, zero or a value that
                ' cannot be read becomes 435.
                PutItemID(DRVOR, "SPLITTER_VER", CStr(sv))

                drNew("DRVOR") = DRVOR
                drNew("PROGRAMM") = Me.Name
                drNew("BENUTZER") = AppVar.BENUTZER

                ' Only the single modified row is written back; the other keys already in DRVOR,
                ' such as those from the default row, are kept because PutItemID edits the loaded
                ' string.
                daKAVOR.Update(dtKAVOR)

            Catch ex As Exception
                ' Any failure while reading or writing the layout row ends in this one message,
                ' and the layout is not saved.
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorlagen")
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
                Exit Sub ' Fehler beim Schreiben der Vorlagen!
            End Try
        End Using

    End Sub

End Class
