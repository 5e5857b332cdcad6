' The form reads the current project and the stored screen defaults, and copies the current
' position values into the VON and BIS range fields. L_HOLE_PR looks up the project in KABPRO and
' publishes its number, caption text and the seven OZ digit counts through BAR_Global. If the
' project is missing, it shows a message and closes the form. L_HOLE_VG configures the OZANZ,
' KAANZ and PAANZ controls, then reads one shared KAVOR row, creating it on first use. It applies
' that row's key/value string to the window position, the check options and the KA, BPA, APA, NPA
' and EPA fields. Both readers query through cnnPGMKAIBS and dispose their command in Finally.
Imports System.Data.Odbc
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics

Partial Public Class KAL374K
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Copies the seven current values, st5_akt through ind_akt, into the VON fields, so the lower
    ''' range bound becomes whatever the form currently holds.
    ''' </summary>
    Private Sub B_VON_Click(sender As System.Object, e As System.EventArgs) Handles B_VON.Click

        ST5_VON.Value = st5_akt
        ST4_VON.Value = st4_akt
        ST3_VON.Value = st3_akt
        ST2_VON.Value = st2_akt
        ST1_VON.Value = st1_akt
        POS_VON.Value = pos_akt
        IND_VON.Value = ind_akt

    End Sub
    ''' <summary>
    ''' Mirror of B_VON_Click for the BIS fields. Pressing both buttons without changing the current
    ''' values gives a range whose bounds are equal.
    ''' </summary>
    Private Sub B_BIS_Click(sender As System.Object, e As System.EventArgs) Handles B_BIS.Click

        ST5_BIS.Value = st5_akt
        ST4_BIS.Value = st4_akt
        ST3_BIS.Value = st3_akt
        ST2_BIS.Value = st2_akt
        ST1_BIS.Value = st1_akt
        POS_BIS.Value = pos_akt
        IND_BIS.Value = ind_akt

    End Sub

    ''' <summary>
    ''' On success this sets the form caption, PROJEKT_AKT, PROJEKT_ANZ and the G_OZ digit counts.
    ''' On a missing project it sets none of them and ends the form instead.
    ''' </summary>
    Private Sub L_HOLE_PR()

        Dim OdbcCommand As New System.Data.Odbc.OdbcCommand()
        Try

            OdbcCommand.Connection = cnnPGMKAIBS
            ' ODBC binds "?" placeholders by position, not by name, so the order of the two
            ' Parameters.Add calls must match the order in the WHERE clause.
            OdbcCommand.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            OdbcCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            OdbcCommand.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            OdbcCommand.CommandType = System.Data.CommandType.Text
            daKABPRO.SelectCommand = OdbcCommand
            daKABPRO.Fill(dtKABPRO)

            ' The dialog text is built as an ID-keyed string through PutItemID. T0 carries the
            ' message, T1 to T5 are blank, B0 "OK" is the only labelled button, and BI is "I". The
            ' message shows PROJEKT from the first dtKAUSER row, not PROJEKT_NR.
            If dtKABPRO.Rows.Count = 0 Then
                ' ASKText is emptied first so keys left from an earlier dialog don't carry into
                ' this one.
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Das Projekt " & iBSStr(BAR_Global.dtKAUSER.Rows(0)("PROJEKT")) & " nicht gefunden!")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "I")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                ' L_ENDE followed by Exit Sub skips every assignment below, so BAR_Global keeps
                ' its previous project values.
                L_ENDE()
                Exit Sub
            End If

            Dim NUMMER As String
            Dim KUBEZ1 As String
            Dim KUBEZ2 As String
            Dim KUBEZ3 As String

            ' Only the first returned row is read. Trim keeps the caption compact: for example,
            ' Me_Text "Liste", NUMMER "4711" and KUBEZ1 "Neubau" give "Liste [4711 / Neubau]".
            NUMMER = iBSStr(dtKABPRO.Rows(0)("NUMMER")).Trim
            KUBEZ1 = iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
            KUBEZ2 = iBSStr(dtKABPRO.Rows(0)("KUBEZ2")).Trim
            KUBEZ3 = iBSStr(dtKABPRO.Rows(0)("KUBEZ3")).Trim

            Me.Text = Me_Text & " [" & NUMMER & " / " & KUBEZ1 & "]"

            ' PROJEKT_ANZ uses the same "NUMMER / KUBEZ1" text as the caption, without the
            ' brackets.
            BAR_Global.PROJEKT_AKT = BAR_Global.PROJEKT_NR
            BAR_Global.PROJEKT_ANZ = NUMMER & " / " & KUBEZ1

            ' Hole Projekt-Global-OZ Stellen
            BAR_Global.G_OZST5 = iBSInt(dtKABPRO.Rows(0)("OZ_S5_STELLEN"))
            BAR_Global.G_OZST4 = iBSInt(dtKABPRO.Rows(0)("OZ_S4_STELLEN"))
            BAR_Global.G_OZST3 = iBSInt(dtKABPRO.Rows(0)("OZ_S3_STELLEN"))
            BAR_Global.G_OZST2 = iBSInt(dtKABPRO.Rows(0)("OZ_S2_STELLEN"))
            BAR_Global.G_OZST1 = iBSInt(dtKABPRO.Rows(0)("OZ_S1_STELLEN"))
            BAR_Global.G_OZPOS = iBSInt(dtKABPRO.Rows(0)("OZ_PO_STELLEN"))
            BAR_Global.G_OZIND = iBSInt(dtKABPRO.Rows(0)("OZ_IX_STELLEN"))

        Catch ex As Exception
            ' Any error is passed to GL.Fehlermeldung with the current stack trace, and the form
            ' is then ended. L_HOLE_VG, by contrast, only leaves the method.
            Dim st As New StackTrace()
            Dim MyEr As New GL.Fehlermeldung(st, ex, False, "")
            L_ENDE()
            Exit Sub
        Finally
            ' Finally runs on every exit, including the early Exit Sub in the not-found branch and
            ' the one in Catch.
            If Not OdbcCommand Is Nothing Then
                OdbcCommand.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The defaults live in one KAVOR row as a key/value string, DRVOR, read through GetItemID. A
    ''' key that is absent leaves its option at the default chosen below.
    ''' </summary>
    Private Sub L_HOLE_VG()
        ' Holt die Vorgabe aus der KAVOR
        ' Felder initialisieren

        Dim DRVOR As String

        ' All three controls get the same firm, program, user, "STANDARD" layout, connection
        ' string and layout-management flag. This happens before the query, so they stay
        ' configured even if the read fails.
        OZANZ.iBSFirma = AppVar.FIRMA
        OZANZ.iBSProgramm = Name
        OZANZ.iBSBenutzer = AppVar.BENUTZER
        OZANZ.iBSLayoutName = "STANDARD"
        OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        KAANZ.iBSFirma = AppVar.FIRMA
        KAANZ.iBSProgramm = Name
        KAANZ.iBSBenutzer = AppVar.BENUTZER
        KAANZ.iBSLayoutName = "STANDARD"
        KAANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        KAANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        PAANZ.iBSFirma = AppVar.FIRMA
        PAANZ.iBSProgramm = Name
        PAANZ.iBSBenutzer = AppVar.BENUTZER
        PAANZ.iBSLayoutName = "STANDARD"
        PAANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        PAANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim OdbcCommand As New System.Data.Odbc.OdbcCommand()
        OdbcCommand.Parameters.Clear()

        Try

            OdbcCommand.Connection = cnnPGMKAIBS
            OdbcCommand.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            ' The key is the fixed program "KASEX373" with user "ALLE", not this form's Name, so
            ' every user shares one defaults row.
            OdbcCommand.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KASEX373"
            OdbcCommand.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            OdbcCommand.CommandType = System.Data.CommandType.Text
            daKAVOR.SelectCommand = OdbcCommand

            ' The table is cleared before Fill so a repeated call doesn't append a second copy,
            ' and Rows(0) is the freshly read row.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder derives insert, update and delete commands from the select above.
            ' daKAVOR.Update below needs them to write a new row. Passing True names the
            ' parameters after the columns.
            Dim Builder As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = Builder.GetInsertCommand(True)
            daKAVOR.UpdateCommand = Builder.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = Builder.GetDeleteCommand(True)

            DRVOR = ""

            ' On first use a row holding only X_POS=0 and Y_POS=0 is written straight away. After
            ' that, both branches read the same keys, and x_pos 0 leads to a centred window.
            If dtKAVOR.Rows.Count = 0 Then

                Dim newdrw As DataRow
                newdrw = dtKAVOR.NewRow

                PutItemID(DRVOR, "X_POS", "0")
                PutItemID(DRVOR, "Y_POS", "0")

                newdrw("DRVOR") = DRVOR
                newdrw("PROGRAMM") = "KASEX373"
                newdrw("BENUTZER") = "ALLE"

                dtKAVOR.Rows.Add(newdrw)
                daKAVOR.Update(dtKAVOR)
            Else
                DRVOR = dtKAVOR.Rows(0)("DRVOR")
            End If

            x_pos = iBSInt(GetItemID(DRVOR, "X_POS"))
            y_pos = iBSInt(GetItemID(DRVOR, "Y_POS"))

            ' Only x_pos is tested, so a saved x_pos of 0 with y_pos 300 still centres the form.
            If x_pos = 0 Then
                Me.StartPosition = FormStartPosition.CenterScreen
            Else
                Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
            End If

            Dim ScreenWidth As Integer
            Dim ScreenHeight As Integer
            Dim AllBool As Boolean
            Dim AllString As String
            Dim screens() As Screen = Screen.AllScreens

            AllBool = False
            AllString = ""

            ' Each screen is checked on its own bounds, not the combined desktop. A position
            ' beyond the right or bottom edge of every screen is treated as off-screen.
            For Each scr As Screen In screens
                AllString = AllString + scr.DeviceName
                ScreenWidth = scr.Bounds.Width
                ScreenHeight = scr.Bounds.Height

                ' Example: one 1920x1080 screen at (0,0). A position of (800, 600) passes. A
                ' position of (2500, 100) fails because 2500 > 1920. Only upper bounds are
                ' compared, so negative coordinates always pass.
                If x_pos <= scr.Bounds.Left + ScreenWidth AndAlso y_pos <= scr.Bounds.Top + ScreenHeight Then
                    AllBool = True
                    Exit For
                End If

            Next

            ' The tsm_NORM click handler runs while StartMerker is False. Afterwards StartMerker
            ' is True, whatever it held before.
            If Not AllBool Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            'SCHRIFT - Einstellungen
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


            'Druckname
            DNAME.Value = iBSStr(GetItemID(DRVOR, "DName"))

            'Soll Istwerte

            If iBSStr(GetItemID(DRVOR, "Soll")) = "" Then
                ' Empty or "L" selects CB_SOLL_LV, and any other value selects CB_SOLL_VA. Only
                ' one box of the pair is set to Checked; the other isn't explicitly cleared here.
                CB_SOLL_LV.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "Soll")) = "L" Then
                    CB_SOLL_LV.Checked = True
                Else
                    CB_SOLL_VA.Checked = True
                End If
            End If

            ' Same pattern for the actual values: empty or "M" selects CB_IST_MAS, and anything
            ' else selects CB_IST_SFA.
            If iBSStr(GetItemID(DRVOR, "Ist")) = "" Then
                CB_IST_MAS.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "Ist")) = "M" Then
                    CB_IST_MAS.Checked = True
                Else
                    CB_IST_SFA.Checked = True
                End If
            End If

            ' CB_UKA is checked only for "T"; empty and other values both leave it unchecked.
            If iBSStr(GetItemID(DRVOR, "UK")) = "" Then
                CB_UKA.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "UK")) = "T" Then
                    CB_UKA.Checked = True
                Else
                    CB_UKA.Checked = False
                End If
            End If


            ' KA11 to KA85 are eight groups of five fields. Each one is filled from the DRVOR key
            ' that has exactly the same name as the field.
            KA11.Value = iBSStr(GetItemID(DRVOR, "KA11"))
            KA12.Value = iBSStr(GetItemID(DRVOR, "KA12"))
            KA13.Value = iBSStr(GetItemID(DRVOR, "KA13"))
            KA14.Value = iBSStr(GetItemID(DRVOR, "KA14"))
            KA15.Value = iBSStr(GetItemID(DRVOR, "KA15"))

            KA21.Value = iBSStr(GetItemID(DRVOR, "KA21"))
            KA22.Value = iBSStr(GetItemID(DRVOR, "KA22"))
            KA23.Value = iBSStr(GetItemID(DRVOR, "KA23"))
            KA24.Value = iBSStr(GetItemID(DRVOR, "KA24"))
            KA25.Value = iBSStr(GetItemID(DRVOR, "KA25"))

            KA31.Value = iBSStr(GetItemID(DRVOR, "KA31"))
            KA32.Value = iBSStr(GetItemID(DRVOR, "KA32"))
            KA33.Value = iBSStr(GetItemID(DRVOR, "KA33"))
            KA34.Value = iBSStr(GetItemID(DRVOR, "KA34"))
            KA35.Value = iBSStr(GetItemID(DRVOR, "KA35"))

            KA41.Value = iBSStr(GetItemID(DRVOR, "KA41"))
            KA42.Value = iBSStr(GetItemID(DRVOR, "KA42"))
            KA43.Value = iBSStr(GetItemID(DRVOR, "KA43"))
            KA44.Value = iBSStr(GetItemID(DRVOR, "KA44"))
            KA45.Value = iBSStr(GetItemID(DRVOR, "KA45"))

            KA51.Value = iBSStr(GetItemID(DRVOR, "KA51"))
            KA52.Value = iBSStr(GetItemID(DRVOR, "KA52"))
            KA53.Value = iBSStr(GetItemID(DRVOR, "KA53"))
            KA54.Value = iBSStr(GetItemID(DRVOR, "KA54"))
            KA55.Value = iBSStr(GetItemID(DRVOR, "KA55"))

            KA61.Value = iBSStr(GetItemID(DRVOR, "KA61"))
            KA62.Value = iBSStr(GetItemID(DRVOR, "KA62"))
            KA63.Value = iBSStr(GetItemID(DRVOR, "KA63"))
            KA64.Value = iBSStr(GetItemID(DRVOR, "KA64"))
            KA65.Value = iBSStr(GetItemID(DRVOR, "KA65"))

            KA71.Value = iBSStr(GetItemID(DRVOR, "KA71"))
            KA72.Value = iBSStr(GetItemID(DRVOR, "KA72"))
            KA73.Value = iBSStr(GetItemID(DRVOR, "KA73"))
            KA74.Value = iBSStr(GetItemID(DRVOR, "KA74"))
            KA75.Value = iBSStr(GetItemID(DRVOR, "KA75"))

            KA81.Value = iBSStr(GetItemID(DRVOR, "KA81"))
            KA82.Value = iBSStr(GetItemID(DRVOR, "KA82"))
            KA83.Value = iBSStr(GetItemID(DRVOR, "KA83"))
            KA84.Value = iBSStr(GetItemID(DRVOR, "KA84"))
            KA85.Value = iBSStr(GetItemID(DRVOR, "KA85"))

            ' BPA, APA, NPA and EPA follow the same rule: five fields each, keyed by their own
            ' names.
            BPA1.Value = iBSStr(GetItemID(DRVOR, "BPA1"))
            BPA2.Value = iBSStr(GetItemID(DRVOR, "BPA2"))
            BPA3.Value = iBSStr(GetItemID(DRVOR, "BPA3"))
            BPA4.Value = iBSStr(GetItemID(DRVOR, "BPA4"))
            BPA5.Value = iBSStr(GetItemID(DRVOR, "BPA5"))

            APA1.Value = iBSStr(GetItemID(DRVOR, "APA1"))
            APA2.Value = iBSStr(GetItemID(DRVOR, "APA2"))
            APA3.Value = iBSStr(GetItemID(DRVOR, "APA3"))
            APA4.Value = iBSStr(GetItemID(DRVOR, "APA4"))
            APA5.Value = iBSStr(GetItemID(DRVOR, "APA5"))

            NPA1.Value = iBSStr(GetItemID(DRVOR, "NPA1"))
            NPA2.Value = iBSStr(GetItemID(DRVOR, "NPA2"))
            NPA3.Value = iBSStr(GetItemID(DRVOR, "NPA3"))
            NPA4.Value = iBSStr(GetItemID(DRVOR, "NPA4"))
            NPA5.Value = iBSStr(GetItemID(DRVOR, "NPA5"))

            EPA1.Value = iBSStr(GetItemID(DRVOR, "EPA1"))
            EPA2.Value = iBSStr(GetItemID(DRVOR, "EPA2"))
            EPA3.Value = iBSStr(GetItemID(DRVOR, "EPA3"))
            EPA4.Value = iBSStr(GetItemID(DRVOR, "EPA4"))
            EPA5.Value = iBSStr(GetItemID(DRVOR, "EPA5"))

        Catch ex As Exception
            ' An error stops the loading wherever it happened. Fields not yet reached keep their
            ' current values, and the form stays open.
            Dim st As New StackTrace()
            Dim MyEr As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            ' The command is disposed even though daKAVOR still references it as its
            ' SelectCommand.
            If Not OdbcCommand Is Nothing Then
                OdbcCommand.Dispose()
            End If
        End Try

    End Sub
End Class
