' Renumbers the positions of the current project in the grid OZANZ and then tidies up the database
' tables involved. L_NN first asks whether to renumber all positions or only the range typed into
' the stage fields H_ST1 to H_ST5. It then offers to archive the project through the ARCHIV dialog
' and walks every grid row, giving each position a new number in steps of SCHRITTWEITE inside its
' stage group and handing old and new number to L_UM. Afterwards, twelve tables are cleaned for
' PR_FIRMA when errors were counted, rows stored under FIRMA 268 are moved to PR_FIRMA, and the
' result is reported to the user or written to a log file. All data passes through form-wide state
' such as ASKText, DollarStatus, AnzFeh, dtPROT, alte_oz, neue_oz and the G_ fields, so the calls
' only work in the order shown here.
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.IO.StreamReader
Imports System.IO.StreamWriter
Imports System.Data
Imports System.Data.Odbc
Imports System.Diagnostics
Imports System.Data.OleDb
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports GL
Imports GL.Checker

Partial Friend Class KABGL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Neunummerierung"

    ''' <summary>
    ''' Handles CTRL+N. The code treats a DollarStatus of 1 after ASK as confirmation and 2 as
    ''' cancellation; a negative value from a called routine stops the command. Every early exit
    ''' skips the cleanup, the result message and the grid reload at the end.
    ''' </summary>
    Private Sub L_NN()

        'Befehl: CTRL+N

        ASKText = ""

        'Alle Markierungen in Liste wieder entfernen!
        For Each rowOZLI As UltraWinGrid.UltraGridRow In OZANZ.Rows
            ' Selection and the MARK cell are cleared on every row, so no mark from earlier work
            ' is left when the loop below selects rows one by one.
            rowOZLI.Selected = False
            rowOZLI.Cells("MARK").Value = False
        Next

        ' With all five stage fields empty the whole grid is renumbered; as soon as any one of
        ' them holds text, the range branch is taken.
        If H_ST5.Value = "" And H_ST4.Value = "" And H_ST3.Value = "" And H_ST2.Value = "" And H_ST1.Value = "" Then
            ' ASKText is rebuilt from empty before each prompt, so every text slot T0 to T5 and
            ' button slot B0 to B5 is set, unused ones to an empty string.
            ASKText = ""
            PutItemID(ASKText, "T0", "Es werden 'ALLE' Positionen mit der Schrittweite '" & SCHRITTWEITE.Value & "' neu nummeriert!" & vbCrLf & vbCrLf & "Alternativ nur einen Bereich manuell eingeben!")
            PutItemID(ASKText, "T1", "")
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
            PutItemID(ASKText, "BI", "I")
            ' DollarStatus is reset before each ASK so that the value checked afterwards can only
            ' come from this prompt.
            DollarStatus = 0
            ASK()
            ' Only status 2 ends the command here; any other answer goes on to renumber every row
            ' that OZANZ currently holds.
            If DollarStatus = 2 Then Exit Sub
        Else
            ' A range must include stage 1. Whatever button is pressed, the prompt only informs,
            ' focus returns to H_ST1 and the command ends.
            If H_ST1.Value = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Bei der Bereichseingabe muß die Stufe 1 definiert sein!")
                PutItemID(ASKText, "T1", "")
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
                PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()
                H_ST1.Focus()
                Exit Sub
            End If
            ' The mask is shown only in the prompt text. It uses as many stage fields as the
            ' highest stage level with a G_OZST count above zero; with G_OZST5 and G_OZST4 at 0
            ' and G_OZST3 above 0, fields "1", "2", "3" give "1.2.3". With no level above zero it
            ' stays empty.
            Dim stSuchmaske As String = ""
            If G_OZST5 > 0 Then
                stSuchmaske = H_ST5.Value & "." & H_ST4.Value & "." & H_ST3.Value & "." & H_ST2.Value & "." & H_ST1.Value
            ElseIf G_OZST4 > 0 Then
                stSuchmaske = H_ST4.Value & "." & H_ST3.Value & "." & H_ST2.Value & "." & H_ST1.Value
            ElseIf G_OZST3 > 0 Then
                stSuchmaske = H_ST3.Value & "." & H_ST2.Value & "." & H_ST1.Value
            ElseIf G_OZST2 > 0 Then
                stSuchmaske = H_ST2.Value & "." & H_ST1.Value
            ElseIf G_OZST1 > 0 Then
                stSuchmaske = H_ST1.Value
            End If
            ASKText = ""
            PutItemID(ASKText, "T0", "Sollen die Positionen im Bereich '" & stSuchmaske & "' neu nummeriert werden?")
            PutItemID(ASKText, "T1", "")
            ' This note only announces the archiving; the archive itself is confirmed by a
            ' separate prompt further down.
            PutItemID(ASKText, "T2", "Anmerkung: Vor der Neunummerierung wird das Projekt automatisch archiviert!")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            ' On confirmation the grid is rebuilt by L_OZ_VONBIS and L_OZ_LIST before the loop
            ' runs. The loop walks whatever rows OZANZ then holds, so the scope of the renumbering
            ' is set by these two calls.
            If DollarStatus = 1 Then
                L_OZ_VONBIS()
                ' A negative status from L_OZ_VONBIS stops the command before L_OZ_LIST runs.
                If DollarStatus < 0 Then Exit Sub
                L_OZ_LIST()
            End If
            ' DollarStatus is checked again after the calls above; any status other than 2 lets
            ' the renumbering go ahead.
            If DollarStatus = 2 Then Exit Sub
        End If

        ' Refresh repaints the form so the status text is visible before the long loop starts.
        iBS_SetStatusText("Neunummerierung der Positionen aktiv...")
        Me.Refresh()

        'Vorher automatisch Archivieren...
        If ArchivVerzeichnis = "" Then
            ' Without an archive directory the user only gets a warning with a single OK button,
            ' and the renumbering then continues without archiving.
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine Archivierungsverzeichnis in den Globaldaten vorhanden!")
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
        Else
            ASKText = ""
            ' The target directory is shown. Any status above 1 cancels both the archiving and the
            ' renumbering.
            PutItemID(ASKText, "T0", "Das Projekt wird jetzt nach:" & vbCrLf & ArchivVerzeichnis & vbCrLf & "archiviert!")
            PutItemID(ASKText, "T1", "")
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            If DollarStatus > 1 Then Exit Sub

            Try
                ' Adds a trailing backslash when it is missing, so "ARCH" becomes "ARCH\". The
                ' string is never empty in this branch, so Length - 1 is at least 0; any exception
                ' is caught and ignored, and the directory keeps its value.
                If ArchivVerzeichnis.Substring(ArchivVerzeichnis.Length - 1, 1) = "\" Then
                Else
                    ArchivVerzeichnis = ArchivVerzeichnis & "\"
                End If
            Catch ex As Exception

            End Try

            ' The archive dialog gets the project number from BAR_Global.PROJEKT_NR, while the
            ' database statements below use PROJEKT_NR.
            Dim OBJ_AR As New ARCHIV()
            OBJ_AR.ShowInTaskbar = False
            OBJ_AR.PRO_NR = BAR_Global.PROJEKT_NR
            OBJ_AR.AR_DAT = ArchivVerzeichnis
            ' The archive kind is "A" and all four CB_ options are switched on.
            OBJ_AR.AR_ART = "A"
            OBJ_AR.CB_KAL = True
            OBJ_AR.CB_MAS = True
            OBJ_AR.CB_AUS = True
            OBJ_AR.CB_ADR = True
            Try
                ' The form is disabled while the modal dialog is open, and Finally turns it back
                ' on on every path, including the error exit.
                Me.Enabled = False
                OBJ_AR.ShowDialog()
                OBJ_AR.Dispose()
            Catch ex As Exception
                ' If the dialog throws, the error is reported through GL.Fehlermeldung and the
                ' command ends before any position is renumbered. Dispose is reached only when
                ' ShowDialog returns normally.
                Dim newError As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
                Exit Sub
            Finally
                Me.Enabled = True
            End Try
        End If


        Dim stAOZ_NEU As String
        Dim stAOZ_ALT As String
        Dim intIND As Integer
        Dim intZ As Integer
        Dim intDGES As Integer
        Dim strOZ5 As String
        Dim strOZ4 As String
        Dim strOZ3 As String
        Dim strOZ2 As String
        Dim strOZ1 As String

        ' intIND holds the last number given out within the current stage group. intDGES counts
        ' the rows visited, and strOZ1 holds the stage key of the previous row.
        intIND = 0
        intDGES = 0
        strOZ5 = ""
        strOZ4 = ""
        strOZ3 = ""
        strOZ2 = ""
        strOZ1 = ""

        'DataTable bereitstellen für Protokoll!
        '----------------------------------------
        dtPROT = New DataTable("PROT")
        ' The log table has a single TEXT column and is created fresh on each run, so only this
        ' run's lines can reach the log file.
        dtPROT.Columns.Add("TEXT", GetType(System.String))
        ' AnzFeh is zeroed before the loop, so a non-zero value at the cleanup below can only come
        ' from the routines called inside the loop.
        AnzFeh = 0

        'Zuerst die Neunummerierung der Hauptpositionen!
        '------------------------------------------------
        For Each rowOZ As UltraWinGrid.UltraGridRow In OZANZ.Rows
            ' Every row visited is counted, whatever the outcome for that row; the count is shown
            ' in the success message.
            intDGES = intDGES + 1
            alte_oz = CType(rowOZ.Cells("OZ__").Value, String)
            ' The current row is activated and selected so the user can follow progress, and it is
            ' deselected again once L_UM returns.
            rowOZ.Activated = True
            rowOZ.Selected = True
            stAOZ_ALT = CType(rowOZ.Cells("OZ__").Value, String)
            ' Splits the old number into the stage parts G_ST5 to G_ST1, the position and the
            ' index, following the stage lengths G_OZST5 to G_OZST1, G_OZPOS and G_OZIND. The
            ' lines below read the stage parts back.
            KAS113_LSHIFT(stAOZ_ALT, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            ' The five stage parts joined together form the group key. Only the position part is
            ' renumbered; the stage parts of the number stay as they are.
            stAOZ_NEU = G_ST5 & G_ST4 & G_ST3 & G_ST2 & G_ST1
            ' Numbering continues within a group and restarts at one step when the key changes.
            ' With step 10, rows 01.01.0005, 01.01.0007 and 01.02.0003 get positions 10, 20 and
            ' 10. Only the last key is kept, so a group that turns up again later in the grid
            ' starts over at 10.
            If stAOZ_NEU = strOZ1 Then
                intIND = intIND + SCHRITTWEITE.Value
            Else
                intIND = 0
                intIND = intIND + SCHRITTWEITE.Value
                strOZ1 = stAOZ_NEU
            End If
            ' The new position is converted to a string without padding before the new number is
            ' built from the stage parts.
            G_POS = CType(intIND, String)
            ' neue_oz is built from the unchanged stage parts and the new position. L_UM then
            ' works with alte_oz and neue_oz as they are set at this point.
            KAS113_RSHIFT(neue_oz, "", G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, "")
            L_UM()
            ' A negative status from L_UM ends the command in the middle of the loop. The current
            ' row stays selected, and the cleanup, the moves, the message and the reload below are
            ' all skipped.
            If DollarStatus < 0 Then Exit Sub
            rowOZ.Activated = False
            rowOZ.Selected = False
        Next

        ' From here on, the grid is no longer touched until it is reloaded at the end.
        iBS_SetStatusText("Normierung der Positionen aktiv...")
        Me.Refresh()

        'Wenn Fehler aufgetreten sind, dann Datei-Informationen löschen (Kopierten Inhalt auf Standardfirma löschen!)
        '----------------------------------------------------------------------------------------------------------
        Dim OdbcKommando1 As New OdbcCommand
        ' Twelve separate commands are prepared, one for each table cleaned in the error branch
        ' below.
        Dim OdbcKommando2 As New OdbcCommand
        Dim OdbcKommando3 As New OdbcCommand
        Dim OdbcKommando4 As New OdbcCommand
        Dim OdbcKommando5 As New OdbcCommand
        Dim OdbcKommando6 As New OdbcCommand
        Dim OdbcKommando7 As New OdbcCommand
        Dim OdbcKommando8 As New OdbcCommand
        Dim OdbcKommando9 As New OdbcCommand
        Dim OdbcKommando10 As New OdbcCommand
        Dim OdbcKommando11 As New OdbcCommand
        Dim OdbcKommando12 As New OdbcCommand
        ' The error branch deletes the project's rows stored under PR_FIRMA from the same twelve
        ' tables that the moves below update. The rows moved from FIRMA 268 therefore do not meet
        ' older rows in those tables.
        If AnzFeh > 0 Then
            '--------------------------------------------------------------------------------------
            OdbcKommando1.Parameters.Clear()
            ' Each delete runs in its own Try with an empty Catch. A failed delete is neither
            ' logged nor added to AnzFeh, and the next delete still runs.
            Try
                '--------------------------------------------------------------------------------------
                OdbcKommando1.Connection = cnnPGMKAIBS
                ' The statement filters on three positional markers, so the parameters must be
                ' added in the order FIRMA, PROJEKT, KZ_STUFE.
                OdbcKommando1.CommandText = "DELETE KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND KZ_STUFE = ?"
                OdbcKommando1.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                OdbcKommando1.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                ' The helper supplies the KZ_STUFE marker with False. It comes after FIRMA and
                ' PROJEKT to match the marker order, so only rows whose KZ_STUFE is false are
                ' deleted.
                DBZugriff.MacheCmdParameterBool(OdbcKommando1, "KZ_STUFE", False)
                OdbcKommando1.CommandType = CommandType.Text
                ' The DELETE is run by setting it as the adapter's SelectCommand and calling Fill.
                ' This replaces the shared dtKABPOS with a new table filled from the statement's
                ' result.
                daKABPOS.SelectCommand = OdbcKommando1
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
            Catch ex As Exception
            Finally
            End Try
            '--------------------------------------------------------------------------------------
            OdbcKommando2.Parameters.Clear()
            Try
                '--------------------------------------------------------------------------------------
                OdbcKommando2.Connection = cnnPGMKAIBS
                ' Same filter as KABPOS, applied to OKABPOS: firm, project and KZ_STUFE false.
                OdbcKommando2.CommandText = "DELETE OKABPOS WHERE FIRMA = ? AND PROJEKT = ? AND KZ_STUFE = ?"
                OdbcKommando2.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                OdbcKommando2.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                DBZugriff.MacheCmdParameterBool(OdbcKommando2, "KZ_STUFE", False)
                OdbcKommando2.CommandType = CommandType.Text
                daOKABPOS.SelectCommand = OdbcKommando2
                dtOKABPOS = New DataTable
                daOKABPOS.Fill(dtOKABPOS)
            Catch ex As Exception
            Finally
            End Try
            '--------------------------------------------------------------------------------------
            OdbcKommando3.Parameters.Clear()
            Try
                '--------------------------------------------------------------------------------------
                OdbcKommando3.Connection = cnnPGMKAIBS
                ' KABPON is the last of the three tables deleted with the KZ_STUFE filter.
                OdbcKommando3.CommandText = "DELETE KABPON WHERE FIRMA = ? AND PROJEKT = ? AND KZ_STUFE = ?"
                OdbcKommando3.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                OdbcKommando3.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                DBZugriff.MacheCmdParameterBool(OdbcKommando3, "KZ_STUFE", False)
                OdbcKommando3.CommandType = CommandType.Text
                daKABPON.SelectCommand = OdbcKommando3
                dtKABPON = New DataTable
                daKABPON.Fill(dtKABPON)
            Catch ex As Exception
            Finally
            End Try
            '--------------------------------------------------------------------------------------
            OdbcKommando4.Parameters.Clear()
            Try
                OdbcKommando4.Connection = cnnPGMKAIBS
                ' From KABTL on, there is no KZ_STUFE filter, so every row of the project under
                ' PR_FIRMA is deleted.
                OdbcKommando4.CommandText = "DELETE KABTL WHERE FIRMA = ? AND PROJEKT = ?"
                OdbcKommando4.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                OdbcKommando4.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                OdbcKommando4.CommandType = CommandType.Text
                ' As above, Fill runs the statement and dtKABTL is replaced with a new table.
                daKABTL.SelectCommand = OdbcKommando4
                dtKABTL = New DataTable
                daKABTL.Fill(dtKABTL)
            Catch ex As Exception
            Finally
            End Try
            '--------------------------------------------------------------------------------------
            OdbcKommando5.Parameters.Clear()
            Try
                OdbcKommando5.Connection = cnnPGMKAIBS
                ' Deletes the project's KABEKT rows for PR_FIRMA; the shared dtKABEKT is replaced.
                OdbcKommando5.CommandText = "DELETE KABEKT WHERE FIRMA = ? AND PROJEKT = ?"
                OdbcKommando5.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                OdbcKommando5.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                OdbcKommando5.CommandType = CommandType.Text
                daKABEKT.SelectCommand = OdbcKommando5
                dtKABEKT = New DataTable
                daKABEKT.Fill(dtKABEKT)
            Catch ex As Exception
            Finally
            End Try
            '--------------------------------------------------------------------------------------
            OdbcKommando6.Parameters.Clear()
            Try
                OdbcKommando6.Connection = cnnPGMKAIBS
                ' Deletes the project's KABMED rows for PR_FIRMA.
                OdbcKommando6.CommandText = "DELETE KABMED WHERE FIRMA = ? AND PROJEKT = ?"
                OdbcKommando6.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                OdbcKommando6.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                OdbcKommando6.CommandType = CommandType.Text
                daKABMED.SelectCommand = OdbcKommando6
                dtKABMED = New DataTable
                daKABMED.Fill(dtKABMED)
            Catch ex As Exception
            Finally
            End Try
            '--------------------------------------------------------------------------------------
            OdbcKommando7.Parameters.Clear()
            Try
                OdbcKommando7.Connection = cnnPGMKAIBS
                ' Deletes the project's KABME4 rows for PR_FIRMA.
                OdbcKommando7.CommandText = "DELETE KABME4 WHERE FIRMA = ? AND PROJEKT = ?"
                OdbcKommando7.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                OdbcKommando7.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                OdbcKommando7.CommandType = CommandType.Text
                daKABME4.SelectCommand = OdbcKommando7
                dtKABME4 = New DataTable
                daKABME4.Fill(dtKABME4)
            Catch ex As Exception
            Finally
            End Try
            '--------------------------------------------------------------------------------------
            OdbcKommando8.Parameters.Clear()
            Try
                OdbcKommando8.Connection = cnnPGMKAIBS
                ' Deletes the project's KABKTM rows for PR_FIRMA.
                OdbcKommando8.CommandText = "DELETE KABKTM WHERE FIRMA = ? AND PROJEKT = ?"
                OdbcKommando8.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                OdbcKommando8.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                OdbcKommando8.CommandType = CommandType.Text
                daKABKTM.SelectCommand = OdbcKommando8
                dtKABKTM = New DataTable
                daKABKTM.Fill(dtKABKTM)
            Catch ex As Exception
            Finally
            End Try
            '--------------------------------------------------------------------------------------
            OdbcKommando9.Parameters.Clear()
            Try
                OdbcKommando9.Connection = cnnPGMKAIBS
                ' Deletes the project's KABAOP rows for PR_FIRMA.
                OdbcKommando9.CommandText = "DELETE KABAOP WHERE FIRMA = ? AND PROJEKT = ?"
                OdbcKommando9.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                OdbcKommando9.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                OdbcKommando9.CommandType = CommandType.Text
                daKABAOP.SelectCommand = OdbcKommando9
                dtKABAOP = New DataTable
                daKABAOP.Fill(dtKABAOP)
            Catch ex As Exception
            Finally
            End Try
            '--------------------------------------------------------------------------------------
            OdbcKommando10.Parameters.Clear()
            Try
                OdbcKommando10.Connection = cnnPGMKAIBS
                ' Deletes the project's KABGOZ rows for PR_FIRMA.
                OdbcKommando10.CommandText = "DELETE KABGOZ WHERE FIRMA = ? AND PROJEKT = ?"
                OdbcKommando10.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                OdbcKommando10.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                OdbcKommando10.CommandType = CommandType.Text
                daKABGOZ.SelectCommand = OdbcKommando10
                dtKABGOZ = New DataTable
                daKABGOZ.Fill(dtKABGOZ)
            Catch ex As Exception
            Finally
            End Try
            '--------------------------------------------------------------------------------------
            OdbcKommando11.Parameters.Clear()
            Try
                OdbcKommando11.Connection = cnnPGMKAIBS
                ' Deletes the project's KABPOT rows for PR_FIRMA.
                OdbcKommando11.CommandText = "DELETE KABPOT WHERE FIRMA = ? AND PROJEKT = ?"
                OdbcKommando11.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                OdbcKommando11.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                OdbcKommando11.CommandType = CommandType.Text
                daKABPOT.SelectCommand = OdbcKommando11
                dtKABPOT = New DataTable
                daKABPOT.Fill(dtKABPOT)
            Catch ex As Exception
            Finally
            End Try
            '--------------------------------------------------------------------------------------
            OdbcKommando12.Parameters.Clear()
            Try
                OdbcKommando12.Connection = cnnPGMKAIBS
                ' Deletes the project's KABPOV rows for PR_FIRMA; this is the last of the twelve
                ' deletes.
                OdbcKommando12.CommandText = "DELETE KABPOV WHERE FIRMA = ? AND PROJEKT = ?"
                OdbcKommando12.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                OdbcKommando12.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                OdbcKommando12.CommandType = CommandType.Text
                daKABPOV.SelectCommand = OdbcKommando12
                dtKABPOV = New DataTable
                daKABPOV.Fill(dtKABPOV)
            Catch ex As Exception
            Finally
            End Try
        End If

        ' AnzFeh keeps the count that led to the deletes above and adds the failed moves below,
        ' so both decide the final message and whether the log is written.
        '--------------------------------------------------------------------------------------
        Try
            '--------------------------------------------------------------------------------------
            Dim OdbcKommando_D As New OdbcCommand
            OdbcKommando_D.Connection = cnnPGMKAIBS
            OdbcKommando_D.Parameters.Clear()
            ' The moves run whether or not errors occurred. Each one gives every row of the
            ' project stored under FIRMA 268 the firm PR_FIRMA.
            OdbcKommando_D.CommandText = "UPDATE KABPOS SET FIRMA = ? WHERE FIRMA = ? AND PROJEKT = ?"
            OdbcKommando_D.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            ' ODBC binds the markers by position, not by name. The first FIRMA parameter is the
            ' new value and the second is the filter value 268, so swapping the two would change
            ' which rows are updated.
            OdbcKommando_D.Parameters.Add("FIRMA", OdbcType.Int).Value = 268
            OdbcKommando_D.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            OdbcKommando_D.CommandType = CommandType.Text
            ' ExecuteNonQuery runs the update on cnnPGMKAIBS. An exception here jumps straight to
            ' the Catch, so Dispose below is reached only on success.
            OdbcKommando_D.ExecuteNonQuery()
            If OdbcKommando_D Is Nothing Then
            Else
                OdbcKommando_D.Dispose()
            End If
        Catch ex As Exception
            ' Every move adds a log line and raises AnzFeh when it fails.
            drPROT = dtPROT.NewRow
            ' The log line names the table and the target firm, and AnzFeh is raised, so the
            ' failure shows in the final count and the log file.
            drPROT("TEXT") = "[KABPOS] Fehler beim Umbenennen auf die Standardfirma [=" & PR_FIRMA & "]."
            dtPROT.Rows.Add(drPROT)
            AnzFeh = AnzFeh + 1
        Finally
        End Try


        '--------------------------------------------------------------------------------------
        Try
            '--------------------------------------------------------------------------------------
            Dim OdbcKommando_D As New OdbcCommand
            OdbcKommando_D.Connection = cnnPGMKAIBS
            OdbcKommando_D.Parameters.Clear()
            ' Same move for OKABPOS; a failure is logged under its own table name.
            OdbcKommando_D.CommandText = "UPDATE OKABPOS SET FIRMA = ? WHERE FIRMA = ? AND PROJEKT = ?"
            OdbcKommando_D.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            OdbcKommando_D.Parameters.Add("FIRMA", OdbcType.Int).Value = 268
            OdbcKommando_D.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            OdbcKommando_D.CommandType = CommandType.Text
            OdbcKommando_D.ExecuteNonQuery()
            If OdbcKommando_D Is Nothing Then
            Else
                OdbcKommando_D.Dispose()
            End If
        Catch ex As Exception
            drPROT = dtPROT.NewRow
            drPROT("TEXT") = "[OKABPOS] Fehler beim Umbenennen auf die Standardfirma [=" & PR_FIRMA & "]."
            dtPROT.Rows.Add(drPROT)
            AnzFeh = AnzFeh + 1
        Finally
        End Try


        '--------------------------------------------------------------------------------------
        Try
            '--------------------------------------------------------------------------------------
            Dim OdbcKommando_D As New OdbcCommand
            OdbcKommando_D.Connection = cnnPGMKAIBS
            OdbcKommando_D.Parameters.Clear()
            ' Same move for KABPON.
            OdbcKommando_D.CommandText = "UPDATE KABPON SET FIRMA = ? WHERE FIRMA = ? AND PROJEKT = ?"
            OdbcKommando_D.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            OdbcKommando_D.Parameters.Add("FIRMA", OdbcType.Int).Value = 268
            OdbcKommando_D.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            OdbcKommando_D.CommandType = CommandType.Text
            OdbcKommando_D.ExecuteNonQuery()
            If OdbcKommando_D Is Nothing Then
            Else
                OdbcKommando_D.Dispose()
            End If
        Catch ex As Exception
            drPROT = dtPROT.NewRow
            drPROT("TEXT") = "[KABPON] Fehler beim Umbenennen auf die Standardfirma [=" & PR_FIRMA & "]."
            dtPROT.Rows.Add(drPROT)
            AnzFeh = AnzFeh + 1
        Finally
        End Try

        '--------------------------------------------------------------------------------------
        Try
            '--------------------------------------------------------------------------------------
            Dim OdbcKommando_D As New OdbcCommand
            OdbcKommando_D.Connection = cnnPGMKAIBS
            OdbcKommando_D.Parameters.Clear()
            ' Same move for KABPOT. The moves run in a different table order than the deletes, but
            ' they cover the same twelve tables.
            OdbcKommando_D.CommandText = "UPDATE KABPOT SET FIRMA = ? WHERE FIRMA = ? AND PROJEKT = ?"
            OdbcKommando_D.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            OdbcKommando_D.Parameters.Add("FIRMA", OdbcType.Int).Value = 268
            OdbcKommando_D.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            OdbcKommando_D.CommandType = CommandType.Text
            OdbcKommando_D.ExecuteNonQuery()
            If OdbcKommando_D Is Nothing Then
            Else
                OdbcKommando_D.Dispose()
            End If
        Catch ex As Exception
            drPROT = dtPROT.NewRow
            drPROT("TEXT") = "[KABPOT] Fehler beim Umbenennen auf die Standardfirma [=" & PR_FIRMA & "]."
            dtPROT.Rows.Add(drPROT)
            AnzFeh = AnzFeh + 1
        Finally
        End Try

        '--------------------------------------------------------------------------------------
        Try
            '--------------------------------------------------------------------------------------
            Dim OdbcKommando_D As New OdbcCommand
            OdbcKommando_D.Connection = cnnPGMKAIBS
            OdbcKommando_D.Parameters.Clear()
            ' Same move for KABPOV.
            OdbcKommando_D.CommandText = "UPDATE KABPOV SET FIRMA = ? WHERE FIRMA = ? AND PROJEKT = ?"
            OdbcKommando_D.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            OdbcKommando_D.Parameters.Add("FIRMA", OdbcType.Int).Value = 268
            OdbcKommando_D.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            OdbcKommando_D.CommandType = CommandType.Text
            OdbcKommando_D.ExecuteNonQuery()
            If OdbcKommando_D Is Nothing Then
            Else
                OdbcKommando_D.Dispose()
            End If
        Catch ex As Exception
            drPROT = dtPROT.NewRow
            drPROT("TEXT") = "[KABPOV] Fehler beim Umbenennen auf die Standardfirma [=" & PR_FIRMA & "]."
            dtPROT.Rows.Add(drPROT)
            AnzFeh = AnzFeh + 1
        Finally
        End Try

        '--------------------------------------------------------------------------------------
        Try
            '--------------------------------------------------------------------------------------
            Dim OdbcKommando_D As New OdbcCommand
            OdbcKommando_D.Connection = cnnPGMKAIBS
            OdbcKommando_D.Parameters.Clear()
            ' Same move for KABTL.
            OdbcKommando_D.CommandText = "UPDATE KABTL SET FIRMA = ? WHERE FIRMA = ? AND PROJEKT = ?"
            OdbcKommando_D.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            OdbcKommando_D.Parameters.Add("FIRMA", OdbcType.Int).Value = 268
            OdbcKommando_D.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            OdbcKommando_D.CommandType = CommandType.Text
            OdbcKommando_D.ExecuteNonQuery()
            If OdbcKommando_D Is Nothing Then
            Else
                OdbcKommando_D.Dispose()
            End If
        Catch ex As Exception
            drPROT = dtPROT.NewRow
            drPROT("TEXT") = "[KABTL] Fehler beim Umbenennen auf die Standardfirma [=" & PR_FIRMA & "]."
            dtPROT.Rows.Add(drPROT)
            AnzFeh = AnzFeh + 1
        Finally
        End Try

        '--------------------------------------------------------------------------------------
        Try
            '--------------------------------------------------------------------------------------
            Dim OdbcKommando_D As New OdbcCommand
            OdbcKommando_D.Connection = cnnPGMKAIBS
            OdbcKommando_D.Parameters.Clear()
            ' Same move for KABEKT.
            OdbcKommando_D.CommandText = "UPDATE KABEKT SET FIRMA = ? WHERE FIRMA = ? AND PROJEKT = ?"
            OdbcKommando_D.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            OdbcKommando_D.Parameters.Add("FIRMA", OdbcType.Int).Value = 268
            OdbcKommando_D.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            OdbcKommando_D.CommandType = CommandType.Text
            OdbcKommando_D.ExecuteNonQuery()
            If OdbcKommando_D Is Nothing Then
            Else
                OdbcKommando_D.Dispose()
            End If
        Catch ex As Exception
            drPROT = dtPROT.NewRow
            drPROT("TEXT") = "[KABEKT] Fehler beim Umbenennen auf die Standardfirma [=" & PR_FIRMA & "]."
            dtPROT.Rows.Add(drPROT)
            AnzFeh = AnzFeh + 1
        Finally
        End Try


        '--------------------------------------------------------------------------------------
        Try
            '--------------------------------------------------------------------------------------
            Dim OdbcKommando_D As New OdbcCommand
            OdbcKommando_D.Connection = cnnPGMKAIBS
            OdbcKommando_D.Parameters.Clear()
            ' Same move for KABMED.
            OdbcKommando_D.CommandText = "UPDATE KABMED SET FIRMA = ? WHERE FIRMA = ? AND PROJEKT = ?"
            OdbcKommando_D.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            OdbcKommando_D.Parameters.Add("FIRMA", OdbcType.Int).Value = 268
            OdbcKommando_D.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            OdbcKommando_D.CommandType = CommandType.Text
            OdbcKommando_D.ExecuteNonQuery()
            If OdbcKommando_D Is Nothing Then
            Else
                OdbcKommando_D.Dispose()
            End If
        Catch ex As Exception
            drPROT = dtPROT.NewRow
            drPROT("TEXT") = "[KABMED] Fehler beim Umbenennen auf die Standardfirma [=" & PR_FIRMA & "]."
            dtPROT.Rows.Add(drPROT)
            AnzFeh = AnzFeh + 1
        Finally
        End Try

        '--------------------------------------------------------------------------------------
        Try
            '--------------------------------------------------------------------------------------
            Dim OdbcKommando_D As New OdbcCommand
            OdbcKommando_D.Connection = cnnPGMKAIBS
            OdbcKommando_D.Parameters.Clear()
            ' Same move for KABME4.
            OdbcKommando_D.CommandText = "UPDATE KABME4 SET FIRMA = ? WHERE FIRMA = ? AND PROJEKT = ?"
            OdbcKommando_D.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            OdbcKommando_D.Parameters.Add("FIRMA", OdbcType.Int).Value = 268
            OdbcKommando_D.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            OdbcKommando_D.CommandType = CommandType.Text
            OdbcKommando_D.ExecuteNonQuery()
            If OdbcKommando_D Is Nothing Then
            Else
                OdbcKommando_D.Dispose()
            End If
        Catch ex As Exception
            drPROT = dtPROT.NewRow
            drPROT("TEXT") = "[KABME4] Fehler beim Umbenennen auf die Standardfirma [=" & PR_FIRMA & "]."
            dtPROT.Rows.Add(drPROT)
            AnzFeh = AnzFeh + 1
        Finally
        End Try

        '--------------------------------------------------------------------------------------
        Try
            '--------------------------------------------------------------------------------------
            Dim OdbcKommando_D As New OdbcCommand
            OdbcKommando_D.Connection = cnnPGMKAIBS
            OdbcKommando_D.Parameters.Clear()
            ' Same move for KABKTM.
            OdbcKommando_D.CommandText = "UPDATE KABKTM SET FIRMA = ? WHERE FIRMA = ? AND PROJEKT = ?"
            OdbcKommando_D.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            OdbcKommando_D.Parameters.Add("FIRMA", OdbcType.Int).Value = 268
            OdbcKommando_D.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            OdbcKommando_D.CommandType = CommandType.Text
            OdbcKommando_D.ExecuteNonQuery()
            If OdbcKommando_D Is Nothing Then
            Else
                OdbcKommando_D.Dispose()
            End If
        Catch ex As Exception
            drPROT = dtPROT.NewRow
            drPROT("TEXT") = "[KABKTM] Fehler beim Umbenennen auf die Standardfirma [=" & PR_FIRMA & "]."
            dtPROT.Rows.Add(drPROT)
            AnzFeh = AnzFeh + 1
        Finally
        End Try

        '--------------------------------------------------------------------------------------
        Try
            '--------------------------------------------------------------------------------------
            Dim OdbcKommando_D As New OdbcCommand
            OdbcKommando_D.Connection = cnnPGMKAIBS
            OdbcKommando_D.Parameters.Clear()
            ' Same move for KABGOZ.
            OdbcKommando_D.CommandText = "UPDATE KABGOZ SET FIRMA = ? WHERE FIRMA = ? AND PROJEKT = ?"
            OdbcKommando_D.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            OdbcKommando_D.Parameters.Add("FIRMA", OdbcType.Int).Value = 268
            OdbcKommando_D.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            OdbcKommando_D.CommandType = CommandType.Text
            OdbcKommando_D.ExecuteNonQuery()
            If OdbcKommando_D Is Nothing Then
            Else
                OdbcKommando_D.Dispose()
            End If
        Catch ex As Exception
            drPROT = dtPROT.NewRow
            drPROT("TEXT") = "[KABGOZ] Fehler beim Umbenennen auf die Standardfirma [=" & PR_FIRMA & "]."
            dtPROT.Rows.Add(drPROT)
            AnzFeh = AnzFeh + 1
        Finally
        End Try

        '--------------------------------------------------------------------------------------
        Try
            '--------------------------------------------------------------------------------------
            Dim OdbcKommando_D As New OdbcCommand
            OdbcKommando_D.Connection = cnnPGMKAIBS
            OdbcKommando_D.Parameters.Clear()
            ' KABAOP is the last of the twelve moves; its failure is logged like the others.
            OdbcKommando_D.CommandText = "UPDATE KABAOP SET FIRMA = ? WHERE FIRMA = ? AND PROJEKT = ?"
            OdbcKommando_D.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            OdbcKommando_D.Parameters.Add("FIRMA", OdbcType.Int).Value = 268
            OdbcKommando_D.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            OdbcKommando_D.CommandType = CommandType.Text
            OdbcKommando_D.ExecuteNonQuery()
            If OdbcKommando_D Is Nothing Then
            Else
                OdbcKommando_D.Dispose()
            End If
        Catch ex As Exception
            drPROT = dtPROT.NewRow
            drPROT("TEXT") = "[KABAOP] Fehler beim Umbenennen auf die Standardfirma [=" & PR_FIRMA & "]."
            dtPROT.Rows.Add(drPROT)
            AnzFeh = AnzFeh + 1
        Finally
        End Try

        'Alle Vorhandenen OK-Positionen löschen!!!
        '------------------------------------------
        L_F268("Leise")

        ' L_F268 runs before this check on both paths. The message then depends only on AnzFeh,
        ' which includes the loop's errors and the failed moves.
        If AnzFeh = 0 Then

            ASKText = ""
            ' The command only reaches this point after every row has passed through the loop, so
            ' intDGES equals the number of rows OZANZ held.
            PutItemID(ASKText, "T0", "Es wurden '" & intDGES & "' Positionen neu nummeriert!")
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

        Else

            ASKText = ""
            ' The error count is shown first, and the log file is written and opened afterwards.
            PutItemID(ASKText, "T0", "Es sind '" & AnzFeh & "' Fehler aufgetreten!")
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

            'Protokoll abspeichern und öffnen
            '---------------------------------
            Dim stFILE = TMPDIR & "\KABGL113NN_" & AppVar.BENUTZER & ".txt"
            ' The file name holds the user's BENUTZER value, so each user has one log file in
            ' TMPDIR, and CreateText overwrites the one from a previous run.
            Dim SWPROT = System.IO.File.CreateText(stFILE)
            SWPROT.Write("Protokoll Neunummerierung: " & Date.Now & " von: " & AppVar.BENUTZERNAME & vbCrLf)
            ' The header reads KUBEZ1 from the first row of dtKABPRO, so that table must hold at
            ' least one row at this point.
            SWPROT.Write("Projekt: " & GLModule.iBSStr(PROJEKT_NR).Trim & " - " & GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim & vbCrLf & vbCrLf)
            ' Writes one line for each entry in dtPROT: the failed moves above, plus whatever the
            ' loop's routines added to the table.
            For Each row As DataRow In dtPROT.Rows
                SWPROT.Write(row("TEXT") & vbCrLf)
            Next
            ' The file is closed before Notepad opens it. Process.Start does not wait for Notepad,
            ' so the reload below runs straight away.
            SWPROT.Close()
            Process.Start("notepad.exe", stFILE)

        End If

        'Nun alle Positionen neu lesen!!!
        '---------------------------------
        L_OZ_LESEN()
        ' L_OZ_LESEN reads the positions again and L_OZ_LIST rebuilds the grid. The grid then
        ' shows the new numbers instead of the rows from before the loop.
        L_OZ_LIST()

    End Sub

#End Region

End Class
