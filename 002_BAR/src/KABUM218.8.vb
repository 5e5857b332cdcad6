' Restores one user's saved layout and option settings for this form from the KAVOR table,
' creating a default record on first use, then loads the project header from KABPRO and sets up
' the form for it. Settings travel as one DRVOR string of keyed items, written with PutItemID and
' read with GetItemID, and a missing or zero value generally falls back to a fixed default. The
' project lookup must succeed before the KASPST status check and the colour setup run, otherwise
' the form closes. F8 ends up disabled when the project's status has ARCHIV set to T or when the
' user's MENUE record has KAL_L set to T.
Imports Aloaha_ZUGFeRD
Imports System.Data.Odbc
Imports System.IO.StringReader
Imports System.Windows.Forms.ButtonBase
Imports GL

Partial Class KABUM218
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Variablen"
#End Region

    ''' <summary>
    ''' Runs the three loading stages in order: saved settings, project and status, then the MENUE
    ''' record; a failure in the project stage closes the form and stops here.
    ''' </summary>
    Private Sub L_HOLE_VG()
        ' Both grids get identical firm, program, user, STANDARD layout and connection values, so
        ' saved grid layouts are kept per program and user.
        OZANZ.iBSFirma = AppVar.FIRMA
        OZANZ.iBSProgramm = Name
        OZANZ.iBSBenutzer = AppVar.BENUTZER
        OZANZ.iBSLayoutName = "STANDARD"
        OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        DRANZ.iBSFirma = AppVar.FIRMA
        DRANZ.iBSProgramm = Name
        DRANZ.iBSBenutzer = AppVar.BENUTZER
        DRANZ.iBSLayoutName = "STANDARD"
        DRANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        DRANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim cmdKAVOR As New OdbcCommand
        Dim sComm As OdbcCommandBuilder
        cmdKAVOR.Parameters.Clear()
        Dim DRVOR As String
        Dim z1 As Integer
        Dim Loc As DataRow
        Dim xpos As Integer
        Dim ypos As Integer

        ' Errors in this settings block are only reported, and loading goes on with whatever was
        ' already applied.
        Try
            With cmdKAVOR
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
            End With
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The command builder derives insert, update and delete commands from this SELECT, so
            ' that daKAVOR.Update below can write a new row; passing True names the parameters
            ' after the columns.
            sComm = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = sComm.GetInsertCommand(True)
            daKAVOR.UpdateCommand = sComm.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = sComm.GetDeleteCommand(True)
            DRVOR = ""
            ' Only when this program and user have no KAVOR row yet is a default settings string
            ' built, stored and written back at once.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Loc = dtKAVOR.NewRow
                PutItemID(DRVOR, "tsm_TT", "T")
                PutItemID(DRVOR, "GRAD", "8")
                PutItemID(DRVOR, "OZANZ_ZH", "25")
                PutItemID(DRVOR, "DRANZ_ZH", "25")
                PutItemID(DRVOR, "PDF_QUER", "F")
                PutItemID(DRVOR, "EXART_EXCEL", "T")
                PutItemID(DRVOR, "EXART_PDF", "F")
                PutItemID(DRVOR, "REST_KA", "")
                PutItemID(DRVOR, "SPLITTER_VER", "630")
                PutItemID(DRVOR, "SPLITTER_HOR", "405")
                PutItemID(DRVOR, "X_POS", "0")
                PutItemID(DRVOR, "Y_POS", "0")
                PutItemID(DRVOR, "ME_X", "1100")
                PutItemID(DRVOR, "ME_Y", "800")
                PutItemID(DRVOR, "MERKER_MAX", "F")
                Loc.Item("DRVOR") = DRVOR
                Loc.Item("PROGRAMM") = Name
                Loc.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(Loc)
                daKAVOR.Update(dtKAVOR)
            Else
                ' An existing record supplies its DRVOR string from the first returned row.
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' A maximized flag wins over any saved size or position.
            If iBSStr(GetItemID(DRVOR, "MERKER_MAX")) = "T" Then
                WindowState = FormWindowState.Maximized
            Else
                ' The size starts at 1100 by 800 and goes back to it for a dimension below 200 or
                ' when reading fails, e.g. ME_X 150 and ME_Y 900 give 1100 by 900.
                xpos = 1100
                ypos = 800
                Try
                    xpos = iBSInt(GetItemID(DRVOR, "ME_X"))
                    ypos = iBSInt(GetItemID(DRVOR, "ME_Y"))
                    If xpos < 200 Then xpos = 1100
                    If ypos < 200 Then ypos = 800
                Catch ex As Exception
                    xpos = 1100
                    ypos = 800
                End Try

                X_POS = iBSInt(GetItemID(DRVOR, "X_POS"))
                Y_POS = iBSInt(GetItemID(DRVOR, "Y_POS"))

                ' An X_POS of 0, the default, means no position was saved, so the window is
                ' centred instead of placed.
                If X_POS = 0 Then
                    StartPosition = FormStartPosition.CenterScreen
                Else
                    SetDesktopBounds(X_POS, Y_POS, xpos, ypos)
                End If
            End If

            ' The saved position is checked against every screen's right and bottom edge. If it
            ' lies within at least one screen it is kept; otherwise the window is reset through
            ' tsm_NORM.
            Dim resolutions() As Screen = Screen.AllScreens()
            Dim TestMerker As Boolean = False
            Dim getfilepath As String = ""
            Dim width As Integer
            Dim height As Integer
            For Each item As Screen In resolutions
                getfilepath &= item.DeviceName
                width = item.Bounds.Right
                height = item.Bounds.Bottom
                ' Only the right and bottom edges are compared, e.g. X_POS 2500 fails a screen
                ' whose right edge is 1920 but passes a second one ending at 3840.
                If X_POS <= width AndAlso Y_POS <= height Then
                    TestMerker = True
                    Exit For
                End If
            Next
            If TestMerker = False Then
                ' StartMerker is False only for the duration of the simulated tsm_NORM click and
                ' is set True again right after it.
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' Only a stored T turns this option on and calls L_SCHRIST; an empty or any other
            ' value leaves it off.
            If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            ElseIf iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
                tsm_SCHRIST.Checked = True
                L_SCHRIST()
            Else
                tsm_SCHRIST.Checked = False
            End If

            ' Empty counts as on here, so the option stays enabled unless something other than T
            ' was stored.
            If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If
            ' Excel export also defaults to on when the value is empty.
            If iBSStr(GetItemID(DRVOR, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If
            End If
            ' PDF export defaults to off; only T turns it on.
            If iBSStr(GetItemID(DRVOR, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If
            ' An empty REST_KA becomes "1".
            rest_ka = iBSStr(GetItemID(DRVOR, "REST_KA"))
            If rest_ka = "" Then rest_ka = "1"
            ' A zero or unreadable splitter value falls back to 630 for the vertical and 405 for
            ' the horizontal splitter.
            z1 = 0
            Try
                z1 = iBSInt(GetItemID(DRVOR, "SPLITTER_VER"))
                If z1 = 0 Then z1 = 630
            Catch ex As Exception
                z1 = 630
            End Try
            SPLITTER_VER.SplitterDistance = z1
            Try
                z1 = iBSInt(GetItemID(DRVOR, "SPLITTER_HOR"))
                If z1 = 0 Then z1 = 405
            Catch ex As Exception
                z1 = 405
            End Try
            SPLITTER_HOR.SplitterDistance = z1

            ' Grid row heights default to 25 when the stored value reads as 0.
            ozanz_zh = iBSInt(GetItemID(DRVOR, "OZANZ_ZH"))
            If ozanz_zh = 0 Then ozanz_zh = 25
            dranz_zh = iBSInt(GetItemID(DRVOR, "DRANZ_ZH"))
            If dranz_zh = 0 Then dranz_zh = 25

            ' Landscape PDF is on only for a stored T.
            If iBSStr(GetItemID(DRVOR, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If

            ' GRAD values 9 to 12 select their menu item; 8, empty or any other value selects
            ' tsm_08.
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
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex, False)
        Finally
            If cmdKAVOR IsNot Nothing Then cmdKAVOR.Dispose()
        End Try

        '----- PROJEKT
        Dim cmdKABPRO As New OdbcCommand
        Try
            With cmdKABPRO
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                ' The project is looked up by PR_FIRMA and PROJEKT_NR; later code relies on its
                ' first row.
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR
                .CommandType = CommandType.Text
            End With
            daKABPRO.SelectCommand = cmdKABPRO
            daKABPRO.Fill(dtKABPRO)
            ' With no project row a single-button message is shown, then the form closes and
            ' loading stops.
            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                ' The message text takes the project number from dtKAUSER's first row, so that
                ' table must already be filled.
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
                Close()
                Exit Sub
            End If

            ' The header joins the number and the customer lines with " - " and drops empty
            ' trailing lines, e.g. 4711, Meyer, Bau, empty gives "4711 - Meyer - Bau"; a filled
            ' KUBEZ3 always adds all four parts.
            Dim Projektnummer As String = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
            Dim KUNDENNAME1 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            Dim KUNDENNAME2 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            Dim KUNDENNAME3 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim
            If KUNDENNAME3 <> "" Then
                A_PROJEKT.Text = Projektnummer & " - " & KUNDENNAME1 & " - " & KUNDENNAME2 & " - " & KUNDENNAME3
            Else
                If KUNDENNAME2 <> "" Then
                    A_PROJEKT.Text = Projektnummer & " - " & KUNDENNAME1 & " - " & KUNDENNAME2
                Else
                    A_PROJEKT.Text = Projektnummer & " - " & KUNDENNAME1
                End If
            End If

            ' The OZ_*_STELLEN columns of the project are copied into the G_OZ fields for use
            ' elsewhere in the form.
            G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
            G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
            G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
            G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
            G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
            G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
            G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))

        Catch ex As Exception
            ' Any failure while reading the project is reported, the form closes and nothing
            ' further is loaded.
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex, False)
            Close()
            Exit Sub
        Finally
            cmdKABPRO.Dispose()
            If cmdKABPRO IsNot Nothing Then cmdKABPRO.Dispose()
        End Try
        ' This point is reached only with a project row present, since every other path out of the
        ' block above leaves the method.
        If iBSStr(dtKABPRO.Rows(0).Item("STATUS")).Trim <> "" Then
            Dim cmdKASPST As New OdbcCommand
            Try
                Dim PRST_Status As String
                cmdKASPST.Parameters.Clear()
                cmdKASPST.Connection = cnnPGMKAIBS
                cmdKASPST.CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? AND STATUS = ?"
                ' Status definitions are looked up by ST_FIRMA, which is separate from the
                ' PR_FIRMA used for the project.
                cmdKASPST.Parameters.Add("FIRMA", OdbcType.Int).Value = ST_FIRMA
                PRST_Status = iBSStr(dtKABPRO.Rows(0).Item("STATUS")).Trim
                cmdKASPST.Parameters.Add("STATUS", OdbcType.Char).Value = PRST_Status
                cmdKASPST.CommandType = CommandType.Text
                daKASPST.SelectCommand = cmdKASPST
                ' A fresh table each time keeps only the rows of the current status.
                dtKASPST = New DataTable
                daKASPST.Fill(dtKASPST)
                If dtKASPST.Rows.Count > 0 Then
                    ' A status marked ARCHIV = T shows a warning and disables F8 while leaving the
                    ' rest of the form usable.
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
                ' A failure here is reported and ends loading, so the colours and the MENUE check
                ' below are not applied.
                Dim ST As New StackTrace
                Dim FM As New Fehlermeldung(ST, ex, False)
                Exit Sub
            Finally
                If cmdKASPST IsNot Nothing Then cmdKASPST.Dispose()
            End Try
        End If

        ' Header, helper label, UMBE and the function keys take their colours from the FARBE
        ' fields.
        A_PROJEKT.Appearance.ForeColor = FARBE_PRO_V
        A_PROJEKT.Appearance.BackColor = FARBE_PRO_H
        ANZ_OZ.ForeColor = FARBE_HIL_V
        ANZ_OZ.BackColor = FARBE_HIL_H

        UMBE.Appearance.ForeColor = FARBE_WIF_V
        UMBE.Appearance.BackColor = FARBE_WIF_H

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
        F12.ForeColor = F12_FARBE_V
        F12.BackColor = F12_FARBE_H

        '----- KAVOR MENUE
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()
        Try
            With cmd
                .Connection = cnnPGMKAIBS
                ' The user's MENUE record is read with the same adapter and table, so afterwards
                ' dtKAVOR holds that record instead of this form's settings.
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "MENUE"
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
            End With
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim DRVOR_MENUE As String = ""
            If dtKAVOR.Rows.Count > 0 Then
                DRVOR_MENUE = iBSStr(dtKAVOR.Rows(0).Item("DRVOR")).Trim
                ' KAL_L = T in the MENUE settings disables F8 as well, independent of the project
                ' status.
                If iBSStr(GetItemID(DRVOR_MENUE, "KAL_L")).Trim = "T" Then F8.Enabled = False
            End If
        Catch ex As Exception
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex, False)
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

    End Sub

End Class
