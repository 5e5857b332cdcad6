' Loads this user's saved settings for the form and the company's project defaults, and pushes
' them into the form's controls and fields. L_HOLE_VG first reads the KAVOR row for this program
' and user, creating and saving a default row when none exists, then decodes its keyed string into
' checkboxes, dropdowns, window position and the chosen print template. It then reads the KABPRZ
' row for PR_FIRMA and PROJEKT_NR into H_LN, H_SK, H_GEW, H_BWA and H_LWA and, in 2017 mode, into
' the fifteen LO_, MA_, GE_, SO_ and NU_ fields. When H_GEW stays zero, or all three LO_ fields
' are zero, the KABPRZ row stored under project "0" is read as a fallback, the second case through
' L_HOLE_VG0. Both methods share daKABPRZ and dtKABPRZ, so each fallback replaces the adapter's
' select command and the table.
Imports System.Data.Odbc
Imports GL
Imports Infragistics.Win

Partial Friend Class KAL265
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "DB Connect and Fill Tables or DD"

    ''' <summary>
    ''' Uses the open cnnPGMKAIBS connection, PR_FIRMA and PROJEKT_NR, so these need their values
    ''' before the call.
    ''' </summary>
    Private Sub L_HOLE_VG()

        ' A2017 gets company, program, user, layout "STANDARD" and connection string before any
        ' query runs, so it is set up even when the reads below fail.
        A2017.iBSFirma = AppVar.FIRMA
        A2017.iBSProgramm = Name
        A2017.iBSBenutzer = AppVar.BENUTZER
        A2017.iBSLayoutName = "STANDARD"
        A2017.iBSConnectionString = AppVar.cnnStrgDBIBS
        A2017.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim cmdKAVOR As New OdbcCommand
        cmdKAVOR.Parameters.Clear()

        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            ' The settings are kept per program and user; only the first returned row is used
            ' below.
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
            cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder derives insert, update and delete commands from the select, which lets
            ' daKAVOR.Update write the default row below; passing True names the parameters after
            ' the columns.
            Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            ' All settings live in one string in the DRVOR column, written and read item by item
            ' through UFModule.PutItemID and GetItemID.
            Dim iKAVOR As String = ""

            ' First open for this user: a default row is built. Keys not written here, such as
            ' DD_DRU, tsm_SCHRIST or KAX265, are handled by the branches below.
            If dtKAVOR.Rows.Count = 0 Then
                Dim DR As DataRow = dtKAVOR.NewRow
                UFModule.PutItemID(iKAVOR, "SK", "0")
                UFModule.PutItemID(iKAVOR, "LN", "0")
                UFModule.PutItemID(iKAVOR, "TX", "")
                UFModule.PutItemID(iKAVOR, "Vorlage", "KAL265") 'Standard
                UFModule.PutItemID(iKAVOR, "AUSGABE", "P")
                UFModule.PutItemID(iKAVOR, "DIFF", "L")
                UFModule.PutItemID(iKAVOR, "Mit_2008", "T")
                UFModule.PutItemID(iKAVOR, "Mit_ZUM", "T")
                UFModule.PutItemID(iKAVOR, "X_POS", "0")
                UFModule.PutItemID(iKAVOR, "Y_POS", "0")
                DR.Item("DRVOR") = iKAVOR
                DR.Item("PROGRAMM") = Name
                DR.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(DR)
                ' Saving at once means the next open finds the row and takes the Else branch.
                daKAVOR.Update(dtKAVOR)
            Else
                iKAVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' Eingaben im Formular setzen.
            CB_2008.Checked = True 'Standard eigener Druck
            H_SK.Value = iBSDec(UFModule.GetItemID(iKAVOR, "SK"))
            H_LN.Value = iBSDec(UFModule.GetItemID(iKAVOR, "LN"))
            H_TX.Value = iBSStr(UFModule.GetItemID(iKAVOR, "TX")).Trim
            DD_DRU.Text = iBSStr(UFModule.GetItemID(iKAVOR, "DD_DRU"))

            ' Only "T" checks tsm_SCHRIST and runs L_SCHRIST; any other value, empty included,
            ' leaves it unchecked.
            If iBSStr(UFModule.GetItemID(iKAVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(iKAVOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            If iBSStr(UFModule.GetItemID(iKAVOR, "Mit_ML")).Trim = "" Then
                CB_ML.Checked = True
            Else
                If iBSStr(UFModule.GetItemID(iKAVOR, "Mit_ML")).Trim = "T" Then
                    CB_ML.Checked = True
                Else
                    CB_ML.Checked = False
                End If
            End If
            CB_ML.Checked = False

            ' Mit_KOF is off unless it reads "T", whereas Mit_ZUM below is on when empty or "T"
            ' and off for any other value.
            If iBSStr(UFModule.GetItemID(iKAVOR, "Mit_KOF")).Trim = "" Then
                CB_KOF.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(iKAVOR, "Mit_KOF")).Trim = "T" Then
                    CB_KOF.Checked = True
                Else
                    CB_KOF.Checked = False
                End If
            End If

            If iBSStr(UFModule.GetItemID(iKAVOR, "Mit_ZUM")).Trim = "" Then
                CB_ZUM.Checked = True
            Else
                If iBSStr(UFModule.GetItemID(iKAVOR, "Mit_ZUM")).Trim = "T" Then
                    CB_ZUM.Checked = True
                Else
                    CB_ZUM.Checked = False
                End If
            End If

            x_pos = iBSInt(UFModule.GetItemID(iKAVOR, "X_POS"))
            y_pos = iBSInt(UFModule.GetItemID(iKAVOR, "Y_POS"))
            ' ZENTRIERT "T" clears the saved position, so the zero check below centres the form.
            If iBSStr(UFModule.GetItemID(iKAVOR, "ZENTRIERT")) = "T" Then
                tsm_CENTER.Checked = True
                x_pos = 0
                y_pos = 0
            End If

            ' Only x_pos decides: a saved point of x 0, y 300 still centres the form and y is
            ' ignored.
            If x_pos = 0 Then
                StartPosition = Windows.Forms.FormStartPosition.CenterScreen
            Else
                ' Moves the form to the saved point while keeping its current width and height.
                Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
            End If

            Dim allScreens() As Windows.Forms.Screen = Windows.Forms.Screen.AllScreens
            Dim merker As Boolean = False
            Dim ds As String = ""
            ' The saved point is kept when it lies within the right and bottom edge of any
            ' screen; only when no screen reaches it is the position reset.
            For Each scr As Windows.Forms.Screen In allScreens
                ds = ds & scr.DeviceName
                Dim xs As Integer = scr.Bounds.Right
                Dim ys As Integer = scr.Bounds.Bottom

                ' Example: on a single 1920 by 1080 screen at the origin, a saved point 1500, 500
                ' passes both checks and is kept; 2500, 500 fails, so with no other screen the
                ' position is reset.
                If x_pos <= xs AndAlso y_pos <= ys Then merker = True : Exit For

            Next

            If merker = False Then
                ' tsm_NORM's click handler runs while StartMerker is False; afterwards it is set
                ' True whatever its earlier value.
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' An empty DIFF falls back to "L", the same value the default row writes.
            If iBSStr(UFModule.GetItemID(iKAVOR, "DIFF")).Trim = "" Then
                DD_KA.Value = "L"
            Else
                DD_KA.Value = iBSStr(UFModule.GetItemID(iKAVOR, "DIFF")).Trim
            End If

            ' AUSGABE picks the output checkbox: empty or "P" gives CB_PDF, "V" CB_VOR, "D"
            ' CB_DRD, "W" CB_DRW, and any other value CB_EXL. Only the matching box is set; the
            ' others are not touched here.
            If iBSStr(UFModule.GetItemID(iKAVOR, "AUSGABE")).Trim = "" Then
                CB_PDF.Checked = True
            Else
                If iBSStr(UFModule.GetItemID(iKAVOR, "AUSGABE")).Trim = "P" Then
                    CB_PDF.Checked = True
                ElseIf iBSStr(UFModule.GetItemID(iKAVOR, "AUSGABE")).Trim = "V" Then
                    CB_VOR.Checked = True
                ElseIf iBSStr(UFModule.GetItemID(iKAVOR, "AUSGABE")).Trim = "D" Then
                    CB_DRD.Checked = True
                ElseIf iBSStr(UFModule.GetItemID(iKAVOR, "AUSGABE")).Trim = "W" Then
                    CB_DRW.Checked = True
                Else
                    CB_EXL.Checked = True
                End If
            End If

            If iBSStr(UFModule.GetItemID(iKAVOR, "KAX265")).Trim = "" Then
                CB_KAX265.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(iKAVOR, "KAX265")).Trim = "T" Then
                    CB_KAX265.Checked = True
                Else
                    CB_KAX265.Checked = False
                End If
            End If


            ' An empty Vorlage falls back to the standard template KAL265 without reading any
            ' template comment.
            If iBSStr(UFModule.GetItemID(iKAVOR, "Vorlage")).Trim = "" Then
                DD_DV.Value = "KAL265" 'Standard
            Else
                DD_DV.Value = iBSStr(UFModule.GetItemID(iKAVOR, "Vorlage")).Trim

                Dim LL_Kommentar As New GL.LLKommentar
                Try
                    ' The template value may carry a "-->" suffix; only the part before it names
                    ' the file, so "KAL265-->X" reads KAL265.LST from DRUCKVORLAGEN into
                    ' DRUVOR_KOM. Any failure is swallowed and leaves DRUVOR_KOM unchanged.
                    Dim LL_Druckvorlage As String() = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
                    LL_Kommentar.LeseKommentar(DRUCKVORLAGEN & "\" & LL_Druckvorlage(0) & ".LST", iBSVariable.GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
                Catch ex As Exception
                End Try

            End If

            ' Empty or "2008" keeps the 2008 layout with GB_2017 hidden and width 1010; any other
            ' value switches to 2017, forces CB_ZUM on whatever Mit_ZUM said, and shows the GEW,
            ' BWA and LWA labels and fields.
            If iBSStr(UFModule.GetItemID(iKAVOR, "Ausgabe")).Trim = "" Then
                CB_2008.Checked = True
                GB_2017.Visible = False
                Width = 1010
            ElseIf iBSStr(UFModule.GetItemID(iKAVOR, "Ausgabe")).Trim = "2008" Then
                CB_2008.Checked = True
                GB_2017.Visible = False
                Width = 1010
            Else
                CB_2008.Checked = False
                CB_2017.Checked = True
                CB_ZUM.Checked = True
                LB_GEW.Visible = True
                H_GEW.Visible = True
                LB_BWA.Visible = True
                H_BWA.Visible = True
                LB_LWA.Visible = True
                H_LWA.Visible = True
            End If


        Catch ex As Exception
            ' A failure while applying the settings is reported through Fehlermeldung and ends the
            ' method, so no project values are loaded.
            Dim MyTrace As New StackTrace
            Dim f As New Fehlermeldung(MyTrace, ex, False, "")
            Exit Sub
        Finally
            ' The Finally block disposes the command on the Exit Sub path as well.
            If Not cmdKAVOR Is Nothing Then
                cmdKAVOR.Dispose()
            End If
        End Try

        Dim cmdKABPRZ As New OdbcCommand
        Try
            cmdKABPRZ.Connection = cnnPGMKAIBS
            cmdKABPRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            cmdKABPRZ.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABPRZ.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdKABPRZ.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmdKABPRZ
            daKABPRZ.Fill(dtKABPRZ)

            ' Only DATEN of the first matching row is read.
            If dtKABPRZ.Rows.Count > 0 Then

                Dim iKABPRZ As String = dtKABPRZ.Rows(0).Item("DATEN")

                ' Values are stored as hundredths: a stored PRO_LN of 1250 is shown as 12.50 in
                ' H_LN.
                Dim SK_Wert As Integer = 0
                Dim GEW As Integer = 0
                Dim BWA As Integer = 0
                Dim LWA As Integer = 0

                ' Errors while reading items are swallowed, so fields assigned before the failure
                ' keep their new values and the rest keep their earlier ones.
                Try
                    '- Vorbereitung Übergabe Vorbelegung NEU
                    SK_Wert = iBSInt(UFModule.GetItemID(iKABPRZ, "PRO_LN"))
                    ' H_LN and H_SK taken from the project overwrite the values loaded from the
                    ' user settings above.
                    H_LN.Value = (iBSDec(SK_Wert / 100)).ToString("##0.00")
                    SK_Wert = iBSInt(UFModule.GetItemID(iKABPRZ, "PRO_SK"))
                    H_SK.Value = (iBSDec(SK_Wert / 100)).ToString("##0.00")

                    '- Vorbereitung Übergabe
                    GEW = iBSInt(UFModule.GetItemID(iKABPRZ, "GEW"))
                    H_GEW.Value = (iBSDec(GEW / 100)).ToString("#0.00")
                    BWA = iBSInt(UFModule.GetItemID(iKABPRZ, "BWA"))
                    H_BWA.Value = (iBSDec(BWA / 100)).ToString("#0.00")
                    LWA = iBSInt(UFModule.GetItemID(iKABPRZ, "LWA"))
                    H_LWA.Value = (iBSDec(LWA / 100)).ToString("#0.00")

                    ' The fifteen rate fields are only read from the project in 2017 mode;
                    ' otherwise they keep their values and usually trigger L_HOLE_VG0 at the end.
                    If CB_2017.Checked Then

                        LO_GEW = iBSDec(UFModule.GetItemID(iKABPRZ, "GEW_LO"))
                        LO_BWA = iBSDec(UFModule.GetItemID(iKABPRZ, "BWA_LO"))
                        LO_LWA = iBSDec(UFModule.GetItemID(iKABPRZ, "LWA_LO"))
                        MA_GEW = iBSDec(UFModule.GetItemID(iKABPRZ, "GEW_MA"))
                        MA_BWA = iBSDec(UFModule.GetItemID(iKABPRZ, "BWA_MA"))
                        MA_LWA = iBSDec(UFModule.GetItemID(iKABPRZ, "LWA_MA"))
                        GE_GEW = iBSDec(UFModule.GetItemID(iKABPRZ, "GEW_GE"))
                        GE_BWA = iBSDec(UFModule.GetItemID(iKABPRZ, "BWA_GE"))
                        GE_LWA = iBSDec(UFModule.GetItemID(iKABPRZ, "LWA_GE"))
                        SO_GEW = iBSDec(UFModule.GetItemID(iKABPRZ, "GEW_SO"))
                        SO_BWA = iBSDec(UFModule.GetItemID(iKABPRZ, "BWA_SO"))
                        SO_LWA = iBSDec(UFModule.GetItemID(iKABPRZ, "LWA_SO"))
                        NU_GEW = iBSDec(UFModule.GetItemID(iKABPRZ, "GEW_NU"))
                        NU_BWA = iBSDec(UFModule.GetItemID(iKABPRZ, "BWA_NU"))
                        NU_LWA = iBSDec(UFModule.GetItemID(iKABPRZ, "LWA_NU"))

                    End If

                Catch ex As Exception
                End Try

            End If

        Catch ex As Exception
            ' A failing project query reports the error and closes the form, but the method still
            ' runs on into the fallback below.
            Dim MyTrace As New StackTrace
            Dim f As New Fehlermeldung(MyTrace, ex, False, "")
            Me.Close()
        Finally
            If Not cmdKABPRZ Is Nothing Then
                cmdKABPRZ.Dispose()
            End If
        End Try

        ' A zero H_GEW means no project row was found or its GEW was zero; the row under project
        ' "0" then supplies the values.
        If H_GEW.Value = 0 Then
            Dim cmdKABPRZ0 As New OdbcCommand
            Try

                cmdKABPRZ0.Connection = cnnPGMKAIBS
                cmdKABPRZ0.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
                cmdKABPRZ0.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABPRZ0.Parameters.Add("PROJEKT", OdbcType.Char).Value = "0"
                cmdKABPRZ0.CommandType = CommandType.Text
                daKABPRZ.SelectCommand = cmdKABPRZ0
                dtKABPRZ.Clear()
                ' A fresh table replaces the one filled by the project query, so its rows are not
                ' mixed with the fallback row.
                dtKABPRZ = New DataTable
                daKABPRZ.Fill(dtKABPRZ)

                If dtKABPRZ.Rows.Count > 0 Then

                    Dim iKABPRZ As String = dtKABPRZ.Rows(0).Item("DATEN")

                    Dim SK_Wert As Integer = 0
                    Dim GEW As Integer = 0
                    Dim BWA As Integer = 0
                    Dim LWA As Integer = 0

                    Try
                        '- Vorbereitung Übergabe Vorbelegung NEU
                        SK_Wert = iBSInt(UFModule.GetItemID(iKABPRZ, "PRO_LN"))
                        ' Here H_LN and H_SK are only filled when still zero, while GEW, BWA and
                        ' LWA are always overwritten from the project "0" row.
                        If H_LN.Value = 0 Then H_LN.Value = (iBSDec(SK_Wert / 100)).ToString("##0.00")
                        SK_Wert = iBSInt(UFModule.GetItemID(iKABPRZ, "PRO_SK"))
                        If H_SK.Value = 0 Then H_SK.Value = (iBSDec(SK_Wert / 100)).ToString("##0.00")

                        '- Vorbereitung Übergabe
                        GEW = iBSInt(UFModule.GetItemID(iKABPRZ, "GEW"))
                        H_GEW.Value = (iBSDec(GEW / 100)).ToString("#0.00")
                        BWA = iBSInt(UFModule.GetItemID(iKABPRZ, "BWA"))
                        H_BWA.Value = (iBSDec(BWA / 100)).ToString("#0.00")
                        LWA = iBSInt(UFModule.GetItemID(iKABPRZ, "LWA"))
                        H_LWA.Value = (iBSDec(LWA / 100)).ToString("#0.00")

                    Catch ex As Exception
                    End Try

                End If

            Catch ex As Exception
            Finally
                If Not cmdKABPRZ0 Is Nothing Then
                    cmdKABPRZ0.Dispose()
                End If
            End Try
        End If

        ' When all three LO_ fields are still zero, for instance outside 2017 mode or when the
        ' project row lacks them, they are loaded from project "0".
        If LO_GEW = 0 And LO_BWA = 0 And LO_LWA = 0 Then L_HOLE_VG0()

    End Sub

    '--- 20220331
    Private Sub L_HOLE_VG0()

        Dim cmd As New OdbcCommand
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = "0"
            cmd.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmd
            dtKABPRZ.Clear()
            ' The table is replaced for the same reason as in the fallback above, since dtKABPRZ
            ' may still hold the project rows.
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

            If dtKABPRZ.Rows.Count > 0 Then

                Dim iKABPRZ As String = dtKABPRZ.Rows(0).Item("DATEN")

                Try

                    LO_GEW = iBSDec(UFModule.GetItemID(iKABPRZ, "GEW_LO"))
                    LO_BWA = iBSDec(UFModule.GetItemID(iKABPRZ, "BWA_LO"))
                    LO_LWA = iBSDec(UFModule.GetItemID(iKABPRZ, "LWA_LO"))
                    MA_GEW = iBSDec(UFModule.GetItemID(iKABPRZ, "GEW_MA"))
                    MA_BWA = iBSDec(UFModule.GetItemID(iKABPRZ, "BWA_MA"))
                    MA_LWA = iBSDec(UFModule.GetItemID(iKABPRZ, "LWA_MA"))
                    GE_GEW = iBSDec(UFModule.GetItemID(iKABPRZ, "GEW_GE"))
                    GE_BWA = iBSDec(UFModule.GetItemID(iKABPRZ, "BWA_GE"))
                    GE_LWA = iBSDec(UFModule.GetItemID(iKABPRZ, "LWA_GE"))
                    SO_GEW = iBSDec(UFModule.GetItemID(iKABPRZ, "GEW_SO"))
                    SO_BWA = iBSDec(UFModule.GetItemID(iKABPRZ, "BWA_SO"))
                    SO_LWA = iBSDec(UFModule.GetItemID(iKABPRZ, "LWA_SO"))
                    NU_GEW = iBSDec(UFModule.GetItemID(iKABPRZ, "GEW_NU"))
                    NU_BWA = iBSDec(UFModule.GetItemID(iKABPRZ, "BWA_NU"))
                    NU_LWA = iBSDec(UFModule.GetItemID(iKABPRZ, "LWA_NU"))

                Catch ex As Exception
                End Try

            End If

        Catch ex As Exception
        Finally
            ' The command is disposed whether the read succeeded or failed.
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

    End Sub

#End Region

End Class
