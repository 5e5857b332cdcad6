' Loads and saves settings for the form from the KAVOR table through ODBC. Each row is picked by a
' PROGRAMM and BENUTZER pair and packs its settings into the DRVOR column, read with GetItemID and
' written with PutItemID. L_HOLE_VG reads the GLOBAL/ALLE row, creating it with default paths when
' it is absent, and uses it to place the window, fill the path fields and set shared flags such as
' GRADEINGABEN, RTF_AKTIV and ALF_FNR. L_HOLE_FM reads the MENUE row into check boxes and licence
' fields, and L_SETZE_FM writes those controls back to the same row. All three share daKAVOR and
' dtKAVOR, and each points the adapter at its own query before use.
Imports System.Data.Odbc
Imports GL
Imports GL.UFModule
Imports GL.GLModule
Imports System.Runtime

Imports iBSWindowsControls2.iBSForms

Partial Public Class KADGL920
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Bold is applied when SCHRIST is "Bold" or the menu item tsm_SCHRIST is checked. Regular is
    ''' applied only when neither holds and SCHRIST is "Regular", so any other SCHRIST value leaves
    ''' the fonts as they are. Only the form's direct child controls are assigned; nested controls
    ''' that set no Font of their own follow their parent through the ambient Font property.
    ''' </summary>
    Private Sub L_SCHRIST()
        If SCHRIST = "Bold" Then
            For Each control As Windows.Forms.Control In Controls
                control.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        Else
            If tsm_SCHRIST.Checked = True Then
                For Each control As Windows.Forms.Control In Controls
                    control.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                Next
            Else
                If SCHRIST = "Regular" Then
                    For Each control As Windows.Forms.Control In Controls
                        control.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the MENUE row and shows its flags in CB_KAL, CB_AUS, CB_MAS, CB_ALF and CB_DB. Each
    ''' box is checked only when its key holds "T" after trimming, so "F", empty or any other value
    ''' unchecks it.
    ''' </summary>
    Private Sub L_HOLE_FM()

        Dim cmdKAVOR As New OdbcCommand
        cmdKAVOR.Parameters.Clear()

        Dim DRVOR As String

        Try

            cmdKAVOR.Connection = cnnPGMKAIBS
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "MENUE"
            cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = "firma"

            cmdKAVOR.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdKAVOR

            ' Clearing first leaves dtKAVOR with only the rows of this query, so Rows(0) below is
            ' the row just selected and not one left by another method.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The command builder derives its insert, update and delete statements from the
            ' SelectCommand assigned above, so it must be created after that assignment. Passing
            ' True names the parameters after the columns.
            Dim cbKAVOR As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

            ' If no MENUE row exists, Rows(0) throws and control goes to the catch, leaving the
            ' controls unchanged.
            DRVOR = iBSStr(dtKAVOR.Rows(0)("DRVOR"))

            If iBSStr(GetItemID(DRVOR, "KAL")).Trim = "T" Then
                CB_KAL.Checked = True
            Else
                CB_KAL.Checked = False
            End If
            If iBSStr(GetItemID(DRVOR, "AUS")).Trim = "T" Then
                CB_AUS.Checked = True
            Else
                CB_AUS.Checked = False
            End If

            If iBSStr(GetItemID(DRVOR, "MAS")).Trim = "T" Then
                CB_MAS.Checked = True
            Else
                CB_MAS.Checked = False
            End If

            If iBSStr(GetItemID(DRVOR, "ALF")).Trim = "T" Then
                CB_ALF.Checked = True
            Else
                CB_ALF.Checked = False
            End If
            If iBSStr(GetItemID(DRVOR, "DB")).Trim = "T" Then
                CB_DB.Checked = True
            Else
                CB_DB.Checked = False
            End If

            ' The ###0 format shows whole numbers without group separators and with at least one
            ' digit, e.g. 1250 becomes "1250" and 0 becomes "0".
            LIZMAX.Value = iBSInt(GetItemID(DRVOR, "LizenzMax")).ToString("###0")
            LIZAKT.Value = iBSInt(GetItemID(DRVOR, "LizenzAkt")).ToString("###0")

            L_AKTIVE_USER()

        Catch ex As Exception
            ' The exception and stack trace go to Fehlermeldung and nothing is rethrown, so the
            ' caller carries on after a failed load.
            Dim st As New StackTrace(True)
            Dim Fehler As New Fehlermeldung(st, ex)
        End Try

        ' Runs on both the success and the error path, because the catch does not leave the
        ' method.
        If Not cmdKAVOR Is Nothing Then
            cmdKAVOR.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Writes the check boxes and licence fields back into the MENUE row. It reloads the row first
    ''' so that other keys in DRVOR keep their stored values and only the keys set here change.
    ''' </summary>
    Private Sub L_SETZE_FM()

        Dim cmdKAVOR As New OdbcCommand
        cmdKAVOR.Parameters.Clear()

        Dim DRVOR As String

        Try

            cmdKAVOR.Connection = cnnPGMKAIBS
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "MENUE"
            cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = "firma"

            cmdKAVOR.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdKAVOR

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cbKAVOR As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

            DRVOR = iBSStr(dtKAVOR.Rows(0)("DRVOR"))
            ' The row is edited in place. Changing its fields marks it Modified, so daKAVOR.Update
            ' issues the builder's UPDATE rather than an INSERT.
            Dim newKAVORrow As DataRow = dtKAVOR.Rows(0)

            ' Every flag is written explicitly as "T" or "F", so an unchecked box stores "F".
            ' L_HOLE_FM treats "F" and any other non-"T" value alike as unchecked.
            If CB_KAL.Checked Then
                PutItemID(DRVOR, "KAL", "T")
            Else
                PutItemID(DRVOR, "KAL", "F")
            End If

            If CB_AUS.Checked Then
                PutItemID(DRVOR, "AUS", "T")
            Else
                PutItemID(DRVOR, "AUS", "F")
            End If

            If CB_MAS.Checked Then
                PutItemID(DRVOR, "MAS", "T")
            Else
                PutItemID(DRVOR, "MAS", "F")
            End If

            If CB_ALF.Checked Then
                PutItemID(DRVOR, "ALF", "T")
            Else
                PutItemID(DRVOR, "ALF", "F")
            End If

            If CB_DB.Checked Then
                PutItemID(DRVOR, "DB", "T")
            Else
                PutItemID(DRVOR, "DB", "F")
            End If

            PutItemID(DRVOR, "LizenzMax", LIZMAX.Value)
            PutItemID(DRVOR, "LizenzAkt", LIZAKT.Value)

            ' PROGRAMM and BENUTZER are set back to the values the row was selected by, so its key
            ' columns keep their values.
            newKAVORrow("DRVOR") = DRVOR
            newKAVORrow("PROGRAMM") = "MENUE"
            newKAVORrow("BENUTZER") = "firma"

            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Fehler As New Fehlermeldung(st, ex)
            ' The command is disposed here and the method left, so the dispose below runs only on
            ' success and the command is disposed once on either path.
            cmdKAVOR.Dispose()
            Exit Sub
        End Try

        If Not cmdKAVOR Is Nothing Then
            cmdKAVOR.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Prepares the form when it opens: title and status colours, background printing, window size
    ''' and position, and all path and option fields from the GLOBAL/ALLE row, which is created with
    ''' defaults the first time.
    ''' </summary>
    Private Sub L_HOLE_VG()

        Text = Me_Text
        iBS_SetStatusTextWidth(9999)
        Me.iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        Me.iBS_StatusStrip.BackColor = STATUS_FARBE_H

        '*** Drucken im Hintergrund 
        AUANZ.iBSFirma = FIRMA
        AUANZ.iBSProgramm = Me.Name
        AUANZ.iBSBenutzer = BENUTZER
        AUANZ.iBSLayoutName = "STANDARD"
        AUANZ.iBSConnectionString = cnnStrgDBIBS
        AUANZ.iBSLayoutVerwalten = LayoutVerwalten

        ' On a screen height below 737 the form is cut to 50 less than that height, e.g.
        ' SCREEN_VER 720 gives a form height of 670. Panel1 is anchored top, left and right only,
        ' so it stays at the top and does not follow the bottom edge.
        If SCREEN_VER < 737 Then
            Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
    Or System.Windows.Forms.AnchorStyles.Right),
      System.Windows.Forms.AnchorStyles)
            Me.Height = SCREEN_VER - 50
        End If

        Dim cmdKAVOR As New OdbcCommand
        cmdKAVOR.Parameters.Clear()

        Dim DRVOR As String

        Try

            cmdKAVOR.Connection = cnnPGMKAIBS
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"

            cmdKAVOR.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdKAVOR

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cbKAVOR As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

            ' DRVOR starts empty so the defaults below build a fresh settings string. TMP, LL_DLL,
            ' SQL_DEVELOPER, BARCODE, PDFVIEWER and BAUAKTE_PR get no default here.
            DRVOR = ""
            If dtKAVOR.Rows.Count = 0 Then
                Dim newKAVORrow As DataRow = dtKAVOR.NewRow

                PutItemID(DRVOR, "CB_ALF_FIRMA", "F")
                PutItemID(DRVOR, "ALTGRAD", "F")
                PutItemID(DRVOR, "REB", "I:\DOTNET\IBSBAR\REB")
                PutItemID(DRVOR, "DRUCK", "I:\DOTNET\IBSBAR\DRUCKVORLAGEN")
                PutItemID(DRVOR, "RTF", "F")
                PutItemID(DRVOR, "RTF_CPI", "11")
                PutItemID(DRVOR, "FASTVIEWER", "I:\DOTNET\IBSBAR\Programm\FastClient.exe")
                PutItemID(DRVOR, "ARCHIV", "")
                PutItemID(DRVOR, "BAUAKTE", "")
                PutItemID(DRVOR, "INFO", "I:\DOTNET\IBSBAR\INFO")
                PutItemID(DRVOR, "DLL", "I:\DOTNET\IBSBAR\DLL")
                PutItemID(DRVOR, "EXL", "I:\DOTNET\IBSBAR\EXCEL")
                PutItemID(DRVOR, "ASN", "I:\IBS\KA\BAU.ASN")

                PutItemID(DRVOR, "X_POS", "0")
                PutItemID(DRVOR, "Y_POS", "0")

                newKAVORrow("DRVOR") = DRVOR
                newKAVORrow("PROGRAMM") = "GLOBAL"
                newKAVORrow("BENUTZER") = "ALLE"

                ' The new row is added and saved at once through the builder's INSERT, so the next
                ' start finds it and takes the Else branch.
                dtKAVOR.Rows.Add(newKAVORrow)
                daKAVOR.Update(dtKAVOR)
            Else
                DRVOR = iBSStr(dtKAVOR.Rows(0)("DRVOR"))
            End If

            x_pos = iBSInt(GetItemID(DRVOR, "X_POS"))
            y_pos = iBSInt(GetItemID(DRVOR, "Y_POS"))

            ' A coordinate outside 0 to 800 is reported through ASK with a single OK button, and
            ' both coordinates are reset. For example, x=950 and y=40 give the message and then a
            ' centred window.
            If x_pos > 800 Or y_pos > 800 Or x_pos < 0 Or y_pos < 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die 'x' oder 'y' Position ist zu groß und wird auf '0' gesetzt.")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "x=" & iBSStr(x_pos))
                PutItemID(ASKText, "T3", "y=" & iBSStr(y_pos))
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
                x_pos = 0
                y_pos = 0
            End If

            ' Only x is tested, so x=0 with y=300 still centres the form and ignores y.
            If x_pos = 0 Then
                Me.StartPosition = FormStartPosition.CenterScreen
            Else
                Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
            End If

            Dim screens() As Screen = Screen.AllScreens

            Dim b_Ok As Boolean = True
            Dim S_Devices As String = ""
            Dim B_Height As Integer
            Dim B_Width As Integer
            ' The stored position must fit within the width and height of every attached screen,
            ' not just one. With screens 1920 and 1280 wide, x=1500 fails on the second. Bounds
            ' are compared as sizes, not as positions on the virtual desktop.
            For Each scr As Screen In screens
                S_Devices &= scr.DeviceName
                B_Width = scr.Bounds.Width()
                B_Height = scr.Bounds.Height()

                If x_pos > B_Width Then
                    b_Ok = False
                    Exit For
                End If

                If y_pos > B_Height Then
                    b_Ok = False
                    Exit For
                End If
            Next

            ' StartMerker is False only for the duration of this programmatic click and is set
            ' True again afterwards.
            If Not b_Ok Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ARCHIV.Value = iBSStr(GetItemID(DRVOR, "ARCHIV"))
            BAUAKTE.Value = iBSStr(GetItemID(DRVOR, "BAUAKTE"))

            PROG.Value = iBSStr(GetItemID(DRVOR, "DLL"))
            ' ProgrammVerzeichnis takes the DLL path as stored. Unlike REB or DRUCK, no fallback
            ' value applies to it.
            ProgrammVerzeichnis = PROG.Value


            EXL.Value = iBSStr(GetItemID(DRVOR, "EXL"))
            FASTVIEWER.Value = iBSStr(GetItemID(DRVOR, "FASTVIEWER"))
            ANZ_INFO.Value = iBSStr(GetItemID(DRVOR, "INFO"))
            DRUCKVORLAGEN.Value = iBSStr(GetItemID(DRVOR, "DRUCK"))
            REB.Value = iBSStr(GetItemID(DRVOR, "REB"))
            TMP.Value = iBSStr(GetItemID(DRVOR, "TMP"))
            LL_DLL.Value = iBSStr(GetItemID(DRVOR, "LL_DLL"))
            SQL_DEVELOPER.Value = iBSStr(GetItemID(DRVOR, "SQL_DEVELOPER"))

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

            ' An empty value or any value other than "T" selects FIRMA. "T" selects PR_FIRMA and
            ' checks CB_ALF_FIRMA; the box is never unchecked here, so otherwise it keeps its
            ' current state.
            If iBSStr(GetItemID(DRVOR, "CB_ALF_FIRMA")).Trim = "" Then
                ALF_FNR = FIRMA
            ElseIf iBSStr(GetItemID(DRVOR, "CB_ALF_FIRMA")).Trim = "T" Then
                ALF_FNR = PR_FIRMA
                CB_ALF_FIRMA.Checked = True
            Else
                ALF_FNR = FIRMA
            End If


            ' GRADEINGABEN is "1" when ALTGRAD is empty or "F" and "0" for any other value, the
            ' inverse of CB_ALTGRAD.
            If iBSStr(GetItemID(DRVOR, "ALTGRAD")).Trim = "" Then
                CB_ALTGRAD.Checked = False
                GRADEINGABEN = "1"
            Else
                If iBSStr(GetItemID(DRVOR, "ALTGRAD")).Trim = "F" Then
                    CB_ALTGRAD.Checked = False
                    GRADEINGABEN = "1"
                Else
                    CB_ALTGRAD.Checked = True
                    GRADEINGABEN = "0"
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "RTF")).Trim = "" Then
                CB_RTF.Checked = False
                RTF_AKTIV = False
            Else
                If iBSStr(GetItemID(DRVOR, "RTF")).Trim = "F" Then
                    CB_RTF.Checked = False
                    RTF_AKTIV = False
                Else
                    CB_RTF.Checked = True
                    RTF_AKTIV = True
                End If
            End If

            ' A value that converts to 0 falls back to 11 for both the spinner and RTF_CPI.
            If iBSInt(GetItemID(DRVOR, "RTF_CPI")) = 0 Then
                SP_RTF_CPI.Value = 11
                RTF_CPI = 11
            Else
                SP_RTF_CPI.Value = iBSInt(GetItemID(DRVOR, "RTF_CPI"))
                RTF_CPI = iBSInt(GetItemID(DRVOR, "RTF_CPI"))
            End If

            ' These fallbacks change only the displayed fields, not DRVOR, so the row keeps its
            ' empty value. ARCHIV falls back to the same folder as BAUAKTE.
            If iBSStr(GetItemID(DRVOR, "REB")).Trim = "" Then
                REB.Value = "I:\DOTNET\IBSBAR\REB"
            End If

            If iBSStr(GetItemID(DRVOR, "DRUCK")).Trim = "" Then
                DRUCKVORLAGEN.Value = "I:\DOTNET\IBSBAR\DRUCKVORLAGEN"
            End If

            If iBSStr(GetItemID(DRVOR, "FASTVIEWER")).Trim = "" Then
                FASTVIEWER.Value = "I:\DOTNET\IBSBAR\Programm\FastClient.exe"
            End If

            If iBSStr(GetItemID(DRVOR, "ARCHIV")).Trim = "" Then
                ARCHIV.Value = "I:\DOTNET\IBSBAR\BAUAKTE"
            End If

            If iBSStr(GetItemID(DRVOR, "BAUAKTE")).Trim = "" Then
                BAUAKTE.Value = "I:\DOTNET\IBSBAR\BAUAKTE"
            End If

            ' RBarCode takes the trimmed barcode value, while the other path fields keep any
            ' surrounding spaces.
            BARCODE.Value = iBSStr(GetItemID(DRVOR, "BARCODE")).Trim
            RBarCode = BARCODE.Value
            PDF_VIEWER.Value = iBSStr(GetItemID(DRVOR, "PDFVIEWER"))
            BAUAKTE_PR.Value = iBSStr(GetItemID(DRVOR, "BAUAKTE_PR"))

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Fehler As New Fehlermeldung(st, ex)
            cmdKAVOR.Dispose()
            ' Leaving here also skips the colour setup below, so after a failed load the fields
            ' keep their previous colours.
            Exit Sub
        End Try

        If Not cmdKAVOR Is Nothing Then
            cmdKAVOR.Dispose()
        End If

        ' Every path field filled above gets the same display colour pair, applied only after a
        ' successful load.
        ARCHIV.Appearance.ForeColor = FARBE_ANZ_V
        ARCHIV.Appearance.BackColor = FARBE_ANZ_H

        BAUAKTE.Appearance.ForeColor = FARBE_ANZ_V
        BAUAKTE.Appearance.BackColor = FARBE_ANZ_H
        BAUAKTE_PR.Appearance.ForeColor = FARBE_ANZ_V
        BAUAKTE_PR.Appearance.BackColor = FARBE_ANZ_H

        PROG.Appearance.ForeColor = FARBE_ANZ_V
        PROG.Appearance.BackColor = FARBE_ANZ_H

        EXL.Appearance.ForeColor = FARBE_ANZ_V
        EXL.Appearance.BackColor = FARBE_ANZ_H

        FASTVIEWER.Appearance.ForeColor = FARBE_ANZ_V
        FASTVIEWER.Appearance.BackColor = FARBE_ANZ_H

        ANZ_INFO.Appearance.ForeColor = FARBE_ANZ_V
        ANZ_INFO.Appearance.BackColor = FARBE_ANZ_H

        DRUCKVORLAGEN.Appearance.ForeColor = FARBE_ANZ_V
        DRUCKVORLAGEN.Appearance.BackColor = FARBE_ANZ_H

        REB.Appearance.ForeColor = FARBE_ANZ_V
        REB.Appearance.BackColor = FARBE_ANZ_H

        TMP.Appearance.ForeColor = FARBE_ANZ_V
        TMP.Appearance.BackColor = FARBE_ANZ_H

        SQL_DEVELOPER.Appearance.ForeColor = FARBE_ANZ_V
        SQL_DEVELOPER.Appearance.BackColor = FARBE_ANZ_H

        PDF_VIEWER.Appearance.ForeColor = FARBE_ANZ_V
        PDF_VIEWER.Appearance.BackColor = FARBE_ANZ_H

        LL_DLL.Appearance.ForeColor = FARBE_ANZ_V
        LL_DLL.Appearance.BackColor = FARBE_ANZ_H

        '###### Button ########################
        F7.ForeColor = F7_FARBE_V
        ' F7 and F8 each get their own colour pair; this is the last step of the start-up setup.
        F7.BackColor = F7_FARBE_H

        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

    End Sub
End Class
