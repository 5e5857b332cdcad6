' Loads and saves this form's per-user window and display settings, and loads the header of the
' current project. L_HOLE_VG reads one KAVOR row for this program and user, creating it with
' defaults if none exists. It unpacks the DRVOR text into window size and position, splitter
' distance, menu check marks and grid row heights. It then reads the project from KABPRO and fills
' the header and the level digit counts. On FormClosed, L_SETZE_VG writes the current state back
' into the same row, so it relies on that row created by L_HOLE_VG and on cnnPGMKAIBS still being
' open.
Imports System.Data.Odbc
Imports VB = Microsoft.VisualBasic
Imports GL
Imports iBS
Imports Infragistics.Win

Partial Friend Class KABPU220
    Inherits CYLARIA.ENTW.iBS.iBSForm
    '*------------------------------------------------------------------------------------*
    '*                                KABPU220                                            *
    '*------------------------------------------------------------------------------------*

    Private Me_Text As String = "Positionsumsatzabgaben [03.03.2024]"

    ''' <summary>
    ''' Shared application values such as company, user and connection strings feed both grid
    ''' layouts and the KAVOR query.
    ''' </summary>
    Private AppVar As New AppVariable
    Private AppFarbe As New AppFarben

    '*---------- Variablen Deklaration

#Region "Variablen"

    Private AKPR As String = ""
    Private LEPO As String = ""
    Private MEMA As String = ""
    Private letztesFeld As Boolean = False

    Dim P_TRE As Boolean = True

    ''' <summary>
    ''' StartMerker gates the one-time focus step in the Paint handler. L_HOLE_VG lowers it around
    ''' the normalize click and then raises it again, so that step still runs afterwards.
    ''' </summary>
    Dim StartMerker As Boolean = True

    Dim DRANZ_MERKER As Boolean = False

#End Region


#Region "Verbindung zu KAIBS - Datenbank"
    '*----- Datenbank Verbindung zu DBIBS
    Friend WithEvents cnnPGMDBIBS As New OdbcConnection

    '*----- Datenbank Verbindung zu KAIBS
    Friend WithEvents cnnPGMKAIBS As New OdbcConnection

#Region "Tabellen-Deklaration"

    '    SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?
    Friend WithEvents daKAVOR As New System.Data.Odbc.OdbcDataAdapter
    ''' <summary>
    ''' dtKAVOR holds the settings row for this program and user; every setting is packed into its
    ''' DRVOR column.
    ''' </summary>
    Friend WithEvents dtKAVOR As New System.Data.DataTable

    Friend WithEvents daKASFIT As New System.Data.Odbc.OdbcDataAdapter
    Friend WithEvents dtKASFIT As New System.Data.DataTable


    ' SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?
    Friend WithEvents daKABPRO As New System.Data.Odbc.OdbcDataAdapter
    ''' <summary>
    ''' dtKABPRO receives the current project's row; only the first row is read.
    ''' </summary>
    Friend WithEvents dtKABPRO As New System.Data.DataTable

    Friend WithEvents daKABPRZ As New OdbcDataAdapter
    Friend WithEvents dtKABPRZ As New DataTable
    Friend WithEvents cbKABPRZ As New OdbcCommandBuilder

    Friend WithEvents daKABPOS As New OdbcDataAdapter
    Friend WithEvents dtKABPOS As New DataTable
    Friend WithEvents cbKABPOS As New OdbcCommandBuilder

    Friend WithEvents daKABAOP As New OdbcDataAdapter
    Friend WithEvents dtKABAOP As New DataTable
    Friend WithEvents cbKABAOP As New OdbcCommandBuilder

#End Region

#End Region

    '*----------- Alle Settings (hier werden vorhandene Daten gelesen !!!!!)
    Private Sub L_HOLE_VG()
        '*------ STANDARD der GRID-Anzeige aktivieren
        OZANZ.iBSFirma = AppVar.FIRMA
        ' Both grids use the "STANDARD" layout keyed by company, this form's name and the user.
        OZANZ.iBSProgramm = Me.Name
        OZANZ.iBSBenutzer = AppVar.BENUTZER
        OZANZ.iBSLayoutName = "STANDARD"
        OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        DRANZ.iBSFirma = AppVar.FIRMA
        DRANZ.iBSProgramm = Me.Name
        DRANZ.iBSBenutzer = AppVar.BENUTZER
        DRANZ.iBSLayoutName = "STANDARD"
        DRANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        DRANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        ' One command is reused for select and builder; it is disposed in Finally whether or not
        ' loading succeeds.
        Dim mycmd As New OdbcCommand

        ' Tabelle KAVOR
        mycmd.Parameters.Clear()

        Try
            mycmd.Connection = cnnPGMKAIBS
            mycmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            mycmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            mycmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            mycmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = mycmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The command builder derives insert, update and delete statements from the SELECT, so
            ' Update can write back the default row below and the changes made in L_SETZE_VG.
            Dim mycb As New OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = mycb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = mycb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = mycb.GetDeleteCommand(True)

            Dim myDRVOR As String = ""

            ' A second Fill returning 0 means no stored row exists for this program and user. A
            ' default DRVOR is then built and inserted at once, so the save on close always finds
            ' Rows(0).
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim NEU As DataRow = dtKAVOR.NewRow
                ' The defaults are written with PutItemID under the same keys that GetItemID reads
                ' below. tsm_SCHRIST is left out, so it starts unchecked.
                PutItemID(myDRVOR, "tsm_TT", "T")
                PutItemID(myDRVOR, "GRAD", "8")
                PutItemID(myDRVOR, "OZANZ_ZH", "25")
                PutItemID(myDRVOR, "DRANZ_ZH", "25")
                PutItemID(myDRVOR, "PDF_QUER", "F")
                PutItemID(myDRVOR, "EXART_EXCEL", "T")
                PutItemID(myDRVOR, "EXART_PDF", "F")
                PutItemID(myDRVOR, "SPLITTER_VER", "890")
                PutItemID(myDRVOR, "X_POS", "0")
                PutItemID(myDRVOR, "Y_POS", "0")
                PutItemID(myDRVOR, "ME_X", "1200")
                PutItemID(myDRVOR, "ME_Y", "800")
                PutItemID(myDRVOR, "MERKER_MAX", "F")
                NEU.Item("DRVOR") = myDRVOR
                NEU.Item("PROGRAMM") = Me.Name
                NEU.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(NEU)
                daKAVOR.Update(dtKAVOR)
            Else
                ' An existing row supplies its DRVOR text unchanged; missing keys fall back to the
                ' per-key defaults below.
                myDRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' Only the value "T" maximizes the window. In that case X_POS and Y_POS keep their
            ' field values (100, 100) for the screen check below.
            If iBSStr(UFModule.GetItemID(myDRVOR, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Dim ME_X As Integer = 1200
                Dim ME_Y As Integer = 800
                Try
                    ME_X = iBSInt(UFModule.GetItemID(myDRVOR, "ME_X"))
                    ME_Y = iBSInt(UFModule.GetItemID(myDRVOR, "ME_Y"))
                    ' Sizes under 200 pixels are replaced, e.g. a stored ME_X of 150 becomes 1200,
                    ' so the restored window stays usable.
                    If ME_X < 200 Then
                        ME_X = 1200
                    End If
                    If ME_Y < 200 Then
                        ME_Y = 800
                    End If
                Catch ex As Exception
                    ME_X = 1200
                    ME_Y = 800
                End Try

                ' X_POS and Y_POS are class fields, so the values read here are also the point
                ' tested against the screens below.
                X_POS = iBSInt(UFModule.GetItemID(myDRVOR, "X_POS"))
                Y_POS = iBSInt(UFModule.GetItemID(myDRVOR, "Y_POS"))
                ' A stored X of exactly 0, as in the default row, centers the window instead of
                ' using the stored bounds.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, ME_X, ME_Y)
                End If
            End If

            '*--- Feststellung ob Fenster auf mehr als einen Monitor verteilt 
            '                  wenn ja dann Normalisieren
            Dim schirme() As Screen = System.Windows.Forms.Screen.AllScreens

            Dim NORMAL_AIR As System.Windows.Forms.Screen
            Dim TF As Boolean = True

            Dim schirm As String = ""
            Dim X_MAX As Integer
            Dim Y_MAX As Integer
            ' The stored position is checked against the bounds of every screen. If no screen
            ' contains it, TF is False and the window is normalized.
            TF = False
            For Each NORMAL_AIR In schirme
                schirm = schirm & NORMAL_AIR.DeviceName
                X_MAX = NORMAL_AIR.Bounds.Width
                Y_MAX = NORMAL_AIR.Bounds.Height
                If NORMAL_AIR.Bounds.Contains(X_POS, Y_POS) Then
                    TF = True
                    Exit For
                End If
            Next

            If TF = False Then
                StartMerker = False
                ' The window is normalized through the tsm_NORM menu item's own handler rather
                ' than by setting bounds here.
                tsm_NORM.PerformClick()
                StartMerker = True
            End If


            Dim mySPLITTER_VER As Integer = 0

            Try
                ' A missing or zero splitter value falls back to 890, the same value as in the
                ' default row.
                mySPLITTER_VER = iBSInt(UFModule.GetItemID(myDRVOR, "SPLITTER_VER"))
                If mySPLITTER_VER = 0 Then
                    mySPLITTER_VER = 890
                End If
            Catch ex As Exception
                mySPLITTER_VER = 890
            End Try

            SPLITTER_VER.SplitterDistance = mySPLITTER_VER
            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle


            ' For tsm_SCHRIST, an empty value and anything other than "T" both leave it unchecked.
            ' Only "T" checks it and also runs L_SCHRIST.
            If iBSStr(UFModule.GetItemID(myDRVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(myDRVOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            ' Empty values default differently per option: tsm_TT and EXART_EXCEL start checked,
            ' while EXART_PDF and PDF_QUER start unchecked.
            If iBSStr(UFModule.GetItemID(myDRVOR, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(UFModule.GetItemID(myDRVOR, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            '*----- Exart Excel
            If iBSStr(UFModule.GetItemID(myDRVOR, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True
            Else
                If iBSStr(UFModule.GetItemID(myDRVOR, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If
            End If

            '*----- Exart PDF
            If iBSStr(UFModule.GetItemID(myDRVOR, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(myDRVOR, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If

            ' Row heights of 0, including a missing key, fall back to 25 for each grid.
            ozanz_zh = iBSInt(UFModule.GetItemID(myDRVOR, "OZANZ_ZH"))
            If ozanz_zh = 0 Then
                ozanz_zh = 25
            End If
            dranz_zh = iBSInt(UFModule.GetItemID(myDRVOR, "DRANZ_ZH"))
            If dranz_zh = 0 Then
                dranz_zh = 25
            End If
            If iBSStr(UFModule.GetItemID(myDRVOR, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(myDRVOR, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If
            '*-- Gradient
            If iBSStr(UFModule.GetItemID(myDRVOR, "GRAD")) = "9" Then
                tsm_09.Checked = True
            ElseIf iBSStr(UFModule.GetItemID(myDRVOR, "GRAD")) = "10" Then
                tsm_10.Checked = True
            ElseIf iBSStr(UFModule.GetItemID(myDRVOR, "GRAD")) = "11" Then
                tsm_11.Checked = True
            ElseIf iBSStr(UFModule.GetItemID(myDRVOR, "GRAD")) = "12" Then
                tsm_12.Checked = True
            Else
                tsm_08.Checked = True
            End If


        Catch ex As Exception
            ' Any failure while reading the settings, including an out-of-range SplitterDistance,
            ' is reported here and skips the rest of this block. The project header, the outline
            ' settings and the colours below are still loaded.
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
        Finally
            If Not mycmd Is Nothing Then mycmd.Dispose()
        End Try

        ' The project is looked up by company and number; both values come from outside this
        ' method.
        Dim mycmdKABPRO As New OdbcCommand

        Try
            mycmdKABPRO.Connection = cnnPGMKAIBS
            mycmdKABPRO.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            mycmdKABPRO.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            mycmdKABPRO.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR

            mycmdKABPRO.CommandType = CommandType.Text
            daKABPRO.SelectCommand = mycmdKABPRO
            daKABPRO.Fill(dtKABPRO)

            ' If no project is found, the user is told and the form closes. Exit Sub skips the
            ' header colours.
            If dtKABPRO.Rows.Count = 0 Then
                ' ASKText is built as keyed entries: T0–T5 are text lines, B0–B5 are button
                ' captions, and BI is set to "F". DollarStatus is reset to 0 before ASK is shown.
                ASKText = ""
                ' The message takes the project number from the first row of dtKAUSER, so that
                ' table must already hold a row here.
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
            Dim KURZ As String = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
            Dim BEZ1 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            Dim BEZ2 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            Dim BEZ3 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim

            ' The header joins only the filled names. For example, NUMMER "4711", KUBEZ1 "Neubau"
            ' and empty KUBEZ2/KUBEZ3 give "4711 - Neubau". A filled KUBEZ3 always prints all four
            ' parts, even when KUBEZ2 is empty.
            If BEZ3 <> "" Then
                A_PROJEKT.Text = KURZ & " - " & BEZ1 & " - " & BEZ2 & " - " & BEZ3
            ElseIf BEZ2 <> "" Then
                A_PROJEKT.Text = KURZ & " - " & BEZ1 & " - " & BEZ2
            Else
                A_PROJEKT.Text = KURZ & " - " & BEZ1
            End If

            ' The project's digit counts for each level, position and index are copied into the G_
            ' values for use outside this method.
            G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
            G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
            G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
            G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
            G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
            G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
            G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")

            ' Close is requested, but execution continues, so the colour settings below are still
            ' applied.
            Me.Close()
        Finally
            If Not mycmdKABPRO Is Nothing Then mycmdKABPRO.Dispose()
        End Try

        '*----- Settings

        A_PROJEKT.Appearance.ForeColor = FARBE_PRO_V
        A_PROJEKT.Appearance.BackColor = FARBE_PRO_H
        GES_AB.ForeColor = FARBE_WIF_V
        GES_AB.BackColor = FARBE_WIF_H


        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

    End Sub

    ''' <summary>
    ''' Saves the current window and menu state into the KAVOR row loaded by L_HOLE_VG. If no row
    ''' exists, Rows(0) throws and the catch shows the write-error message.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim mycmd As New OdbcCommand

        ' Tabelle KAVOR
        mycmd.Parameters.Clear()

        Try
            mycmd.Connection = cnnPGMKAIBS
            mycmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            mycmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            mycmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            mycmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = mycmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim mycb As New OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = mycb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = mycb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = mycb.GetDeleteCommand(True)

            Dim myDRVOR As String = ""
            ' The existing DRVOR text is updated key by key, so keys this method does not write
            ' keep their stored values.
            myDRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            Dim NEU As DataRow = dtKAVOR.Rows(0)

            If Me.WindowState = FormWindowState.Maximized Then
                PutItemID(myDRVOR, "MERKER_MAX", "T")
            Else
                PutItemID(myDRVOR, "MERKER_MAX", "F")

            End If
            Dim myBOUNDS As System.Drawing.Rectangle = Me.Bounds
            ' A minimized window reports its position and size through RestoreBounds, so that
            ' rectangle is saved instead of the minimized bounds.
            If Me.WindowState = FormWindowState.Minimized Then
                myBOUNDS = Me.RestoreBounds
            End If
            PutItemID(myDRVOR, "X_POS", myBOUNDS.X)
            PutItemID(myDRVOR, "Y_POS", myBOUNDS.Y)
            PutItemID(myDRVOR, "ME_X", myBOUNDS.Width)
            PutItemID(myDRVOR, "ME_Y", myBOUNDS.Height)

            Dim mySPLITTER_VER As Integer = 0

            mySPLITTER_VER = SPLITTER_VER.SplitterDistance

            ' The current splitter distance is saved as read back from the control. L_HOLE_VG
            ' replaces only a value of 0 with 890.
            PutItemID(myDRVOR, "SPLITTER_VER", mySPLITTER_VER)


            If tsm_SCHRIST.Checked = True Then
                PutItemID(myDRVOR, "tsm_SCHRIST", "T")
            Else
                PutItemID(myDRVOR, "tsm_SCHRIST", "F")
            End If

            If tsm_TT.Checked = True Then
                PutItemID(myDRVOR, "tsm_TT", "T")
            Else
                PutItemID(myDRVOR, "tsm_TT", "F")
            End If

            If tsm_EXART_EXCEL.Checked = True Then
                PutItemID(myDRVOR, "EXART_EXCEL", "T")
            Else
                PutItemID(myDRVOR, "EXART_EXCEL", "F")
            End If

            If tsm_EXART_PDF.Checked = True Then
                PutItemID(myDRVOR, "EXART_PDF", "T")
            Else
                PutItemID(myDRVOR, "EXART_PDF", "F")
            End If

            If tsm_QUER.Checked = True Then
                PutItemID(myDRVOR, "PDF_QUER", "T")
            Else
                PutItemID(myDRVOR, "PDF_QUER", "F")
            End If
            If tsm_09.Checked = True Then
                PutItemID(myDRVOR, "GRAD", "9")
            ElseIf tsm_10.Checked = True Then
                PutItemID(myDRVOR, "GRAD", "10")
            ElseIf tsm_11.Checked = True Then
                PutItemID(myDRVOR, "GRAD", "11")
            ElseIf tsm_12.Checked = True Then
                PutItemID(myDRVOR, "GRAD", "12")
            Else
                PutItemID(myDRVOR, "GRAD", "8")
            End If

            Try
                ' With no active row, ActiveRow is Nothing and the exception is swallowed, so the
                ' previous row height stays stored.
                PutItemID(myDRVOR, "OZANZ_ZH", iBSInt(OZANZ.ActiveRow.Height))
            Catch ex As Exception

            End Try
            Try
                PutItemID(myDRVOR, "DRANZ_ZH", iBSInt(DRANZ.ActiveRow.Height))
            Catch ex As Exception

            End Try

            ' The modified first row is written back through the update command generated from the
            ' builder above.
            NEU.Item("DRVOR") = myDRVOR
            NEU.Item("PROGRAMM") = Me.Name
            NEU.Item("BENUTZER") = AppVar.BENUTZER

            daKAVOR.Update(dtKAVOR)


        Catch ex As Exception
            ' Any failure is reported to the user, and the settings are not saved.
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
            Exit Sub
        Finally
            If Not mycmd Is Nothing Then mycmd.Dispose()
        End Try


    End Sub
#Region "Beenden der Anwendung"
    ''' <summary>
    ''' On close, the F7 colour flashes for 100 ms before the settings are saved. L_SETZE_VG must
    ''' run while cnnPGMKAIBS is still open, which is why both connections are closed last.
    ''' </summary>
    Private Sub KABPU220_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        L_SETZE_VG()
        Me.Dispose()


        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

    End Sub
#End Region

    Private Sub KABPU220_Activated(sender As Object, e As EventArgs) Handles Me.Activated
    End Sub


    '*-------- form_layout
    Private Sub KABPU220_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout
    End Sub

    '*-- Wichtig für Ultragrid bei Focus - sonst läuft Initio Grid querrrrrrr
    Private Sub KABPU220_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' On an empty OZANZ grid no row is activated. StartMerker makes this run once.
        If StartMerker Then
            OZANZ.Focus()
            If OZANZ.Rows.Count > 0 Then
                OZANZ.Rows(0).Cells("FAK_").Activated = True
                OZANZ.PerformAction(UltraWinGrid.UltraGridAction.AboveCell, False, False)
            End If
            StartMerker = False
        End If

    End Sub

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.


    End Sub

    ''' <summary>
    ''' Starts the Windows calculator as a separate process.
    ''' </summary>
    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")

    End Sub

    ''' <summary>
    ''' Delegates to the tsm_FAVI menu item's handler.
    ''' </summary>
    Private Sub tsmFernwartung_Click(sender As Object, e As EventArgs) Handles tsmFernwartung.Click
        tsm_FAVI.PerformClick()

    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()

    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()

    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)

    End Sub

    ''' <summary>
    ''' Flashes F7 for 100 ms, then closes the form. FormClosed then flashes again and saves the
    ''' settings.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        Me.Close()

    End Sub


    Private Sub tsm_ZEBRA_Click(sender As Object, e As EventArgs)
        L_OZ_LIST()


    End Sub
    ''' <summary>
    ''' Selects every OZANZ row whose EPZN is 0 and whose PART cell value equals Nothing; other rows
    ''' keep their current selection.
    ''' </summary>
    Private Sub F2_Click(sender As Object, e As EventArgs)
        Dim ROWS1 As UltraWinGrid.RowEnumerator = OZANZ.Rows.GetEnumerator()
        While ROWS1.MoveNext
            With ROWS1.Current
                If .Cells("EPZN").Value = 0 And .Cells("PART").Value = Nothing Then
                    .Selected = True
                End If
            End With
        End While
    End Sub

    ''' <summary>
    ''' Clears the selection on every top-level OZANZ row.
    ''' </summary>
    Private Sub F3_Click(sender As Object, e As EventArgs)
        Dim ROWS1 As UltraWinGrid.RowEnumerator = OZANZ.Rows.GetEnumerator()
        While ROWS1.MoveNext
            ROWS1.Current.Selected = False
        End While

    End Sub

    ''' <summary>
    ''' The toolbar button reuses the tsm_NORM menu handler, the same one L_HOLE_VG triggers for
    ''' off-screen windows.
    ''' </summary>
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()

    End Sub

#Region "globale Deklaration"

    Dim ebene As Integer = 1
    Dim nicht_da_oz As Boolean = True
    Dim nicht_da_no As Boolean = True
    Dim AKT_FELD As String = ""
    Dim P_SORT As String = ""
    Dim ka_gruppe As String = "A"
    Dim nichts_machen As Boolean = False
    Dim HITS As Integer = 0
    Dim BAUAKTE_PROJEKT As String = ""
    ''' <summary>
    ''' Start position read from KAVOR in L_HOLE_VG; the 100 value is kept only while the window
    ''' starts maximized.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100
    ''' <summary>
    ''' Grid row heights loaded from DRVOR, with 25 as the fallback for a missing or zero value.
    ''' </summary>
    Dim ozanz_zh As Integer = 25
    Dim dranz_zh As Integer = 25

#End Region

End Class
