' Prepares the KABUB220 form by loading stored settings and project data from ODBC tables through
' shared adapters, tables and form fields. First it gives the BGEIN, KAANZ and DRANZ components
' the company, program, user, layout and connection details. It then loads or creates this user's
' KAVOR settings row and applies its window, menu, splitter and height values. Next it reads the
' project from KABPRO and checks its status in KASPST, where a missing project closes the form.
' Last it sets colours and reads the user's MENUE settings row, which can disable F8.
Imports System.Windows.Forms
Imports System.Data.DataTable
Imports System.Data.Odbc
Imports GL

Partial Friend Class KABUB220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs four database steps in a fixed order: settings, project, status, MENUE settings. Only
    ''' the first step logs and carries on after an error. A failed project lookup closes the form,
    ''' a failed status lookup returns before the colours and MENUE check, and a failed MENUE read
    ''' returns without logging.
    ''' </summary>
    Private Sub L_HOLE_VG()
        ' BGEIN, KAANZ and DRANZ each get the same six values, including the fixed layout name
        ' "STANDARD", so all three use one layout key per program and user.
        BGEIN.iBSFirma = AppVar.FIRMA
        BGEIN.iBSProgramm = Me.Name
        BGEIN.iBSBenutzer = AppVar.BENUTZER
        BGEIN.iBSLayoutName = "STANDARD"
        BGEIN.iBSConnectionString = AppVar.cnnStrgDBIBS
        BGEIN.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        KAANZ.iBSFirma = AppVar.FIRMA
        KAANZ.iBSProgramm = Me.Name
        KAANZ.iBSBenutzer = AppVar.BENUTZER
        KAANZ.iBSLayoutName = "STANDARD"
        KAANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        KAANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        DRANZ.iBSFirma = AppVar.FIRMA
        DRANZ.iBSProgramm = Me.Name
        DRANZ.iBSBenutzer = AppVar.BENUTZER
        DRANZ.iBSLayoutName = "STANDARD"
        DRANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        DRANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim cmdDB = New OdbcCommand
        ' cmdDB2 is created here but used only by the MENUE settings query at the end; its Finally
        ' block disposes it.
        Dim cmdDB2 = New OdbcCommand

        cmdDB.Parameters.Clear()

        'ProgHilfe
        Try
            cmdDB.Connection = cnnPGMKAIBS

            ' KAVOR holds one settings row per program and user. Its DRVOR column is a single
            ' string of keyed items that GetItemID reads and PutItemID writes.
            cmdDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmdDB.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmdDB.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdDB.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdDB

            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)

            Dim cb = New OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim DRVOR As String
            Dim newRow As DataRow

            DRVOR = ""

            ' If no settings row exists for this program and user, a row with default DRVOR items
            ' is built and saved at once. The reads below then always work on a filled DRVOR
            ' string.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                newRow = dtKAVOR.NewRow
                'Default:

                PutItemID(DRVOR, "tsm_TT", "T")
                PutItemID(DRVOR, "GRAD", "8")
                PutItemID(DRVOR, "BGEIN_ZH", "25")
                PutItemID(DRVOR, "DRANZ_ZH", "25")
                PutItemID(DRVOR, "PDF_QUER", "F")
                PutItemID(DRVOR, "EXART_EXCEL", "T")
                PutItemID(DRVOR, "EXART_PDF", "F")
                PutItemID(DRVOR, "REST_KA", "A")
                PutItemID(DRVOR, "SPLITTER_VER", "630")
                PutItemID(DRVOR, "X_POS", "0")
                PutItemID(DRVOR, "Y_POS", "0")
                PutItemID(DRVOR, "ME_X", "1100")
                PutItemID(DRVOR, "ME_Y", "800")
                PutItemID(DRVOR, "MERKER_MAX", "F")

                newRow.Item("DRVOR") = DRVOR
                newRow.Item("PROGRAMM") = Me.Name
                newRow.Item("BENUTZER") = AppVar.BENUTZER

                dtKAVOR.Rows.Add(newRow)
                daKAVOR.Update(dtKAVOR)
            Else
                ' An existing row supplies DRVOR unchanged; items missing from it are handled by
                ' the empty-string fallbacks further down.
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' A MERKER_MAX of "T" maximizes the form and skips all size and position values; any
            ' other value uses the stored size and position.
            If iBSStr(GetItemID(DRVOR, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Dim w As Int32
                Dim h As Int32

                w = 1100
                h = 800

                Try
                    w = iBSInt(GetItemID(DRVOR, "ME_X"))
                    h = iBSInt(GetItemID(DRVOR, "ME_Y"))

                    ' Sizes below 200, or values that fail conversion, fall back to 1100 by 800.
                    ' For example, ME_X "150" with ME_Y "900" gives a 1100 by 900 window.
                    If (w < 200) Then w = 1100
                    If (h < 200) Then h = 800
                Catch ex As Exception
                    w = 1100
                    h = 800
                End Try


                X_POS = iBSInt(GetItemID(DRVOR, "X_POS"))
                Y_POS = iBSInt(GetItemID(DRVOR, "Y_POS"))

                ' An X_POS of 0 centres the form and ignores Y_POS; the default settings row
                ' stores 0, so a new user starts centred.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, w, h)
                End If
            End If

            '***** Sicherstellen das Bildschirmkoordinaten passen....
            Dim screens() As Screen = Screen.AllScreens
            Dim bcdurwechs As Boolean = False
            Dim devices As String = ""


            ' verarbeite jeden screen
            For Each scr As Screen In screens

                devices &= scr.DeviceName
                Dim w As Integer = scr.Bounds.Width
                Dim h As Integer = scr.Bounds.Height

                ' A position counts as visible when some screen's right and bottom edges are at or
                ' beyond X_POS and Y_POS; left and top edges are not tested. With one 1920 by 1080
                ' screen at 0,0, X_POS 2500 matches no screen, so tsm_NORM is clicked.
                If X_POS <= scr.Bounds.Left + w AndAlso Y_POS <= scr.Bounds.Top + h Then
                    bcdurwechs = True
                    Exit For
                End If

            Next

            If bcdurwechs = False Then
                ' StartMerker is held False only while tsm_NORM's click runs, and is set back to
                ' True afterwards.
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If
            '****** Ende Bildschirmkooordinatenprüfung ****************

            rest_ka = iBSStr(GetItemID(DRVOR, "REST_KA")).Trim





            ' An empty tsm_SCHRIST leaves the item unchecked. Only "T" checks it and also runs
            ' L_SCHRIST; any other value unchecks it.
            If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else                                                        ' Kann auch "Z" sein, siehe Click .....
                If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            ' The checkbox blocks below follow one rule: a missing item gets a fixed default, "T"
            ' checks the item, and anything else unchecks it. Missing tsm_TT, EXART_EXCEL and
            ' tsm_BGK default to checked; the others default to unchecked.
            If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "tsm_NEKA_BGK")) = "" Then
                tsm_NEKA_BGK.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_NEKA_BGK")) = "T" Then
                    tsm_NEKA_BGK.Checked = True
                Else
                    tsm_NEKA_BGK.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "tsm_NEKA_AGK")) = "" Then
                tsm_NEKA_AGK.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_NEKA_AGK")) = "T" Then
                    tsm_NEKA_AGK.Checked = True
                Else
                    tsm_NEKA_AGK.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "tsm_NEKA_WUG")) = "" Then
                tsm_NEKA_WUG.Checked = False
            Else

                If iBSStr(GetItemID(DRVOR, "tsm_NEKA_WUG")) = "T" Then
                    tsm_NEKA_WUG.Checked = True
                Else
                    tsm_NEKA_WUG.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "tsm_BGK")) = "" Then
                tsm_BGK.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_BGK")) = "T" Then
                    tsm_BGK.Checked = True
                Else
                    tsm_BGK.Checked = False
                End If
            End If

            Dim i_splitter As Int32 = 0
            Try
                ' A SPLITTER_VER of 0, or one that fails conversion, falls back to 630, the same
                ' value the default row stores.
                i_splitter = iBSInt(GetItemID(DRVOR, "SPLITTER_VER"))
                If i_splitter = 0 Then i_splitter = 630
            Catch ex As Exception
                i_splitter = 630
            End Try

            SPLITTER_VER.SplitterDistance = i_splitter


            ' A BGEIN_ZH or DRANZ_ZH read as 0 is replaced by 25. This covers a missing item as
            ' well as a stored zero.
            bgein_zh = iBSInt(GetItemID(DRVOR, "BGEIN_ZH"))
            If bgein_zh = 0 Then bgein_zh = 25

            dranz_zh = iBSInt(GetItemID(DRVOR, "DRANZ_ZH"))
            If dranz_zh = 0 Then dranz_zh = 25

            If iBSStr(GetItemID(DRVOR, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If

            ' Only "9" to "12" select their matching item. Every other GRAD value, including "8"
            ' and a missing item, checks tsm_08.
            If iBSStr(GetItemID(DRVOR, "GRAD")) = "9" Then
                tsm_09.Checked = True
            ElseIf iBSStr(GetItemID(DRVOR, "GRAD")) = "10" Then
                tsm_10.Checked = True
            ElseIf iBSStr(GetItemID(DRVOR, "GRAD")) = "11" Then
                tsm_11.Checked = True
            ElseIf iBSStr(GetItemID(DRVOR, "GRAD")) = "12" Then
                tsm_12.Checked = True
            Else
                tsm_08.Checked = True
            End If


        Catch ex As Exception
            ' Any failure while loading settings is logged through Fehlermeldung; the project
            ' lookup, the colors and the MENUE check still run.
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex, False)
        Finally
            If Not IsNothing(cmdDB) Then cmdDB.Dispose()
        End Try


        'Projekt suchen

        Dim cmdDB3 = New OdbcCommand

        Try
            cmdDB3.Connection = cnnPGMKAIBS

            ' The project is found by PR_FIRMA and PROJEKT_NR. Only the first returned row is used
            ' from here on.
            cmdDB3.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmdDB3.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDB3.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR
            cmdDB3.CommandType = CommandType.Text

            daKABPRO.SelectCommand = cmdDB3

            daKABPRO.Fill(dtKABPRO)

            ' When no project is found, a message is built with PutItemID. T0 carries the text, B0
            ' "OK" is the only button and BI is "F", then it is shown by ASK with DollarStatus 0.
            ' The project number in the text comes from dtKAUSER's first row, not from PROJEKT_NR.
            ' The form then closes and nothing further runs.
            If dtKABPRO.Rows.Count = 0 Then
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
                Me.Close()
                Exit Sub
            End If

            Dim nummer As String = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
            Dim kubez1 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            Dim kubez2 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            Dim kubez3 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim
            ' The caption adds description parts from the third backwards: a non-empty KUBEZ3
            ' always shows all three, even if KUBEZ2 is empty. For example, number "4711" with
            ' KUBEZ1 "Hall" and the others empty gives "4711 - Hall".
            If kubez3 <> "" Then
                A_PROJEKT.Text = (nummer & " - " & kubez1 & " - " & kubez2 & " - " & kubez3)
            Else
                If kubez2 <> "" Then
                    A_PROJEKT.Text = (nummer & " - " & kubez1 & " - " & kubez2)
                Else
                    A_PROJEKT.Text = (nummer & " - " & kubez1)
                End If
            End If

            ' The seven OZ_*_STELLEN column values are stored as integers in the G_OZ fields for
            ' use elsewhere in the class.
            G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
            G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
            G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
            G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
            G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
            G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
            G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex, False)

            ' Any error while reading the project closes the form, so the status check below
            ' always runs with a row in dtKABPRO.
            Me.Close()
            Exit Sub
        Finally
            If Not IsNothing(cmdDB3) Then cmdDB3.Dispose()
        End Try

        ' The status lookup runs only when the project has a non-blank STATUS.
        If iBSStr(dtKABPRO.Rows(0).Item("STATUS")).Trim <> "" Then
            Dim cmdDB4 = New OdbcCommand
            Try
                cmdDB4.Parameters.Clear()

                cmdDB4.Connection = cnnPGMKAIBS

                cmdDB4.CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? AND STATUS = ?"
                cmdDB4.Parameters.Add("FIRMA", OdbcType.Int).Value = ST_FIRMA
                cmdDB4.Parameters.Add("STATUS", OdbcType.Char).Value = iBSStr(dtKABPRO.Rows(0).Item("STATUS")).Trim
                cmdDB4.CommandType = CommandType.Text

                daKASPST.SelectCommand = cmdDB4

                ' dtKASPST gets a new DataTable before each fill, so rows from an earlier load are
                ' not kept.
                dtKASPST = New DataTable

                daKASPST.Fill(dtKASPST)

                If dtKASPST.Rows.Count > 0 Then
                    ' An ARCHIV of "T" on the project's status shows a notice with BI "W" and
                    ' disables F8. The form stays open, unlike the not-found case.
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
                        F8.Enabled = False
                    End If

                End If

            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim fm As New Fehlermeldung(st, ex, False)

                ' Returning here skips the colour settings and the MENUE check below, even though
                ' the project was loaded.
                Exit Sub
            Finally
                If Not IsNothing(cmdDB4) Then cmdDB4.Dispose()
            End Try
        End If

        'Prog.Farben Projektnummer
        A_PROJEKT.Appearance.ForeColor = FARBE_PRO_V
        A_PROJEKT.Appearance.BackColor = FARBE_PRO_H

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

        F12.ForeColor = F12_FARBE_V
        F12.BackColor = F12_FARBE_H


        cmdDB2.Parameters.Clear()
        Try
            cmdDB2.Connection = cnnPGMKAIBS

            cmdDB2.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmdDB2.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "MENUE"
            cmdDB2.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdDB2.CommandType = CommandType.Text

            ' This reuses daKAVOR and clears dtKAVOR, so afterwards dtKAVOR holds the user's MENUE
            ' row instead of this form's settings row.
            daKAVOR.SelectCommand = cmdDB2

            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)

            Dim DRVOR_MENUE As String = ""

            If dtKAVOR.Rows.Count > 0 Then
                DRVOR_MENUE = iBSStr(dtKAVOR.Rows(0).Item("DRVOR")).Trim
                'eventuell Schalten der Breitengrenzung ausschalten
                If iBSStr(GetItemID(DRVOR_MENUE, "KAL_L")).Trim = "T" Then
                    F8.Enabled = False
                End If
            End If

        Catch ex As Exception
            ' An error reading the MENUE row is neither logged nor shown; the method just ends,
            ' leaving F8 as the earlier steps set it.
            Exit Sub
        Finally
            If Not IsNothing(cmdDB2) Then cmdDB2.Dispose()
        End Try

    End Sub

End Class
