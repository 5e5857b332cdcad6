' Starts and drives the KABGM300 form. L_START first refuses access when variant 300 is forbidden.
' Otherwise it opens the DBIBS and KAIBS ODBC connections and prepares adapters with generated
' insert, update and delete commands for KABPRZ and for two separate KABPOS tables. It then loads
' data through L_HOLE_VG, L_HOLE_BA and L_OZ_LIST, and applies the tooltip and RTF settings. The
' connections must be open before any adapter is filled, and the builders need each adapter's
' SelectCommand to exist first. The menu handlers tsm_08 to tsm_12 keep exactly one of five items
' checked and rebuild the list whenever that choice changes.
Imports System.Data.Odbc
Imports GL

Partial Public Class KABGM300
    Inherits CYLARIA.ENTW.iBS.iBSForm


    Sub L_START()

        ' If "300" occurs in VerboteneVarianten, the user gets a one-button message and the form
        ' closes. Exit Sub then skips all connection and adapter setup.
        If Not BAR_Global.VerboteneVarianten.IndexOf("300") < 0 Then
            ' ASKText is cleared first so that no entries from an earlier dialog survive.
            ' PutItemID then fills text lines T0 to T5, buttons B0 to B5 and the icon key BI, and
            ' ASK() is called after the text is built.
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Auf dieses Programm haben Sie leider keinen Zugriff!")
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
            PutItemID(BAR_Global.ASKText, "BI", "!")
            BAR_Global.DollarStatus = 0
            ASK()
            Me.Close()
            Exit Sub
        End If

        START_INI()

        L_SCHRIST()


        Dim t As Control = Me

        PALAB(t)

        ' A failure to connect does not stop startup; it only sets DollarStatus to -999. The first
        ' Fill below then fails on the closed connection, and its Catch reports the error and
        ' leaves the sub.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
        End Try

        LetztesProgramm = "KABGM300"

        tsn_TEXT.BackColor = HeaderFarbe

        ' The filter FIRMA = -1 is used only to give dtKABPRZ its column layout. The command
        ' builder below needs that schema, and the real rows are loaded later by L_HOLE_BA.
        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        Try
            With cmd
                .Connection = cnnPGMKAIBS

                .CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = -1"

                .CommandType = System.Data.CommandType.Text
            End With

            daKABPRZ.SelectCommand = cmd

            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FM As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally

        End Try

        Try

            ' OdbcCommandBuilder derives its commands from the adapter's SelectCommand, so this
            ' block must follow the Fill. Passing True names the parameters after the columns. Any
            ' failure is reported through Fehlermeldung and ends L_START, so later setup is
            ' skipped.
            cbKABPRZ = New OdbcCommandBuilder(daKABPRZ)
            daKABPRZ.InsertCommand = cbKABPRZ.GetInsertCommand(True)
            daKABPRZ.UpdateCommand = cbKABPRZ.GetUpdateCommand(True)
            daKABPRZ.DeleteCommand = cbKABPRZ.GetDeleteCommand(True)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FM As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally

        End Try


        Dim cmd1 As New Odbc.OdbcCommand
        cmd1.Parameters.Clear()

        Try
            With cmd1
                .Connection = cnnPGMKAIBS

                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"

                .CommandType = System.Data.CommandType.Text
            End With

            daKABPOS.SelectCommand = cmd1

            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FM As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally

        End Try

        Try

            cbKABPOS = New OdbcCommandBuilder(daKABPOS)
            daKABPOS.InsertCommand = cbKABPOS.GetInsertCommand(True)
            daKABPOS.UpdateCommand = cbKABPOS.GetUpdateCommand(True)
            daKABPOS.DeleteCommand = cbKABPOS.GetDeleteCommand(True)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FM As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally

        End Try

        ' daKABPOS1 reads the same KABPOS table as daKABPOS but has its own DataTable and builder.
        ' This lets the two sets of rows be filled and saved independently.
        Dim cmd2 As New Odbc.OdbcCommand
        cmd2.Parameters.Clear()

        Try
            With cmd2
                .Connection = cnnPGMKAIBS

                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"

                .CommandType = System.Data.CommandType.Text
            End With

            daKABPOS1.SelectCommand = cmd2

            dtKABPOS1 = New DataTable
            daKABPOS1.Fill(dtKABPOS1)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FM As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally

        End Try

        Try

            cbKABPOS1 = New OdbcCommandBuilder(daKABPOS1)
            daKABPOS1.InsertCommand = cbKABPOS1.GetInsertCommand(True)
            daKABPOS1.UpdateCommand = cbKABPOS1.GetUpdateCommand(True)
            daKABPOS1.DeleteCommand = cbKABPOS1.GetDeleteCommand(True)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FM As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally

        End Try

        ' These run only after all three adapters are prepared. L_HOLE_BA replaces daKABPRZ's
        ' SelectCommand and dtKABPRZ with the project-specific query.
        L_HOLE_VG()
        L_HOLE_BA()

        L_OZ_LIST()

        ' The RTF editor is disabled here, and nothing in this sub enables it again. The RTF_AKTIV
        ' check below only sets the flag.
        RTF_TEXT.Enabled = False

        StartMerker = False

        ' The tooltip ends up enabled only when both TOOLTIP_EIN and the tsm_TT menu item are on.
        ' When the global switch is off, the menu item is unchecked as well so that it matches.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If

        '-----------------------------------
        'RTF-Editor Aktivierung ----- START
        If RTF_AKTIV = False Then

            ' The ODBC ? placeholders are positional, so the parameters must be added in the order
            ' PROGRAMM, then BENUTZER. Only the shared "GLOBAL" / "ALLE" preference row is read.
            Dim cmd0 As New Odbc.OdbcCommand

            Try
                With cmd0

                    .Parameters.Clear()

                    .Connection = cnnPGMKAIBS

                    .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

                    .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
                    .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"

                    .CommandType = CommandType.Text

                End With

                daKAVOR.SelectCommand = cmd0

                ' dtKAVOR is reused rather than recreated, so its old rows are cleared before the
                ' refill.
                dtKAVOR.Clear()

                daKAVOR.Fill(dtKAVOR)

                Dim DRVOR As String = ""

                If dtKAVOR.Rows.Count > 0 Then

                    ' Only the first matching row counts. RTF_AKTIV becomes True only when the RTF
                    ' item in DRVOR trims to "T". If there is no row, any other value, or an
                    ' exception (which the empty Catch swallows), the flag stays False.
                    DRVOR = dtKAVOR.Rows(0)("DRVOR")

                    If GL.iBSStr(GL.GetItemID(DRVOR, "RTF")).Trim = "T" Then
                        RTF_AKTIV = True
                    End If

                End If

            Catch ex As Exception

            Finally
                If Not cmd0 Is Nothing Then
                    cmd0.Dispose()
                End If
            End Try

        End If
        'RTF-Editor Aktivierung ----- ENDE
        '-----------------------------------

    End Sub

    Private Sub L_OZANZ_FONT()

        Exit Sub

    End Sub

    ''' <summary>
    ''' When ART is "AUS", the bar is hidden and CB_M0 comes back. Any other value resets and shows
    ''' the bar, with V_MAX compressed into a small step count. Example: V_MAX 750 gives 750/100 - 1
    ''' = 6.5, rounded away from zero to 7. V_MAX 1500 gives 1500/200 - 1 = 6.5, which is also 7.
    ''' Values below 50 are used unchanged.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)

        If ART = "AUS" Then
            UPB.Hide()
            CB_M0.Show()
        Else
            UPB.Value = 0
            UPB.Show()
            If V_MAX < 50 Then
            ElseIf V_MAX < 100 Then
                V_MAX = Math.Round((V_MAX / 10) - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 500 Then
                V_MAX = Math.Round((V_MAX / 50) - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 1000 Then
                V_MAX = Math.Round((V_MAX / 100) - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 2000 Then
                V_MAX = Math.Round((V_MAX / 200) - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 3000 Then
                V_MAX = Math.Round((V_MAX / 300) - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 4000 Then
                V_MAX = Math.Round((V_MAX / 400) - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 5000 Then
                V_MAX = Math.Round((V_MAX / 500) - 1, 0, MidpointRounding.AwayFromZero)
            Else
                V_MAX = Math.Round((V_MAX / 1000) - 1, 0, MidpointRounding.AwayFromZero)
            End If
            UPB.Maximum = V_MAX

            ' With UPB_WiN set, the themed look is kept. Otherwise the themed element is made
            ' transparent so that UPB_FARBE_V and UPB_FARBE_H show as the fill colours.
            If UPB_WiN Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If

            UPB.Step = 1
            CB_M0.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Builds BAUAKTE_PROJEKT as BAUAKTE\PR_PATH, with \BAUAKTE_PR appended when that is set.
    ''' Example: "Akten" and "P0815" give "Akten\P0815". If BAUAKTE is empty, the sub returns before
    ''' the reset below, so any earlier value of BAUAKTE_PROJEKT is kept.
    ''' </summary>
    Private Sub L_HOLE_BA()

        If BAR_Global.BAUAKTE = "" Then
            Exit Sub
        End If

        ' Reset here so that each later early exit (no project row, or too short a path) leaves
        ' the path empty.
        BAUAKTE_PROJEKT = ""

        Dim PR_PATH As String = ""
        Dim CMS As OdbcCommand

        CMS = New OdbcCommand
        CMS.Parameters.Clear()
        Try

            CMS.Connection = cnnPGMKAIBS

            CMS.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"

            ' The parameters are positional, so FIRMA must come before PROJEKT to match the ?
            ' order in the query.
            CMS.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            CMS.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR

            CMS.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = CMS

            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

            If dtKABPRZ.Rows.Count = 0 Then
                Exit Sub
            End If

            ' The folder name is the BAUAKTE item inside the first row's DATEN field. A value
            ' shorter than 4 characters is treated as having no folder.
            PR_PATH = GL.iBSStr(GL.GetItemID(dtKABPRZ.Rows(0)("DATEN"), "BAUAKTE"))

            If PR_PATH.Length < 4 Then
                Exit Sub
            End If

            If GL.iBSStr(BAUAKTE_PR).Trim = "" Then
                BAUAKTE_PROJEKT = BAR_Global.BAUAKTE & "\" & PR_PATH
            Else
                BAUAKTE_PROJEKT = BAR_Global.BAUAKTE & "\" & PR_PATH & "\" & BAR_Global.BAUAKTE_PR
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FM As New GL.Fehlermeldung(st, ex, False)
        Finally
            If Not CMS Is Nothing Then
                CMS.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Only the form's direct child controls get a new font. Nested controls pick it up through
    ''' WinForms font inheritance unless they set their own. A_PROJEKT is bold in both the Bold and
    ''' the Regular branch, at 9 pt and 8 pt. The tsm_SCHRIST branch leaves A_PROJEKT as the loop
    ''' set it.
    ''' </summary>
    Private Sub L_SCHRIST()

        If BAR_Global.SCHRIST = "Bold" Then

            For Each CTR As Control In Me.Controls
                CTR.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
            A_PROJEKT.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)

        ElseIf tsm_SCHRIST.Checked = True Then

            For Each CTR As Control In Me.Controls

                CTR.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

            Next

        ElseIf BAR_Global.SCHRIST = "Regular" Then

            For Each CTR As Control In Me.Controls
                CTR.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next

            A_PROJEKT.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        End If

    End Sub

    ''' <summary>
    ''' When the item is checked after the click, an information message (icon "I") about
    ''' black-and-white export is shown. The options menu is reopened afterwards so that it stays
    ''' visible.
    ''' </summary>
    Private Sub tsm_SW_Click(sender As Object, e As EventArgs) Handles tsm_SW.Click

        If tsm_SW.Checked = True Then
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Beim Export erfolgt die Ausgabe in Schwarz/Weiß")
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

            ASK()
        End If

        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' tsm_08 to tsm_12 behave as a group where exactly one item is checked. If Checked is False
    ''' here, the click had unchecked the active item, so it is checked again and nothing is
    ''' rebuilt. Otherwise the other four items are cleared and L_OZ_LIST runs. Both menus are
    ''' reopened so that the user stays in the submenu.
    ''' </summary>
    Private Sub tsm_08_Click(sender As Object, e As EventArgs) Handles tsm_08.Click

        If tsm_08.Checked = True Then
            '-
        Else
            tsm_08.Checked = True

            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()

            Exit Sub
        End If

        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        L_OZ_LIST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same pattern as tsm_08_Click, with tsm_09 as the selected item.
    ''' </summary>
    Private Sub tsm_09_Click(sender As Object, e As EventArgs) Handles tsm_09.Click
        If tsm_09.Checked = True Then
            '-
        Else
            tsm_09.Checked = True

            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()

            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        L_OZ_LIST()


        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same pattern as tsm_08_Click, with tsm_10 as the selected item.
    ''' </summary>
    Private Sub tsm_10_Click(sender As Object, e As EventArgs) Handles tsm_10.Click
        If tsm_10.Checked = True Then
            '-
        Else
            tsm_10.Checked = True

            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()

            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        L_OZ_LIST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same pattern as tsm_08_Click, with tsm_11 as the selected item.
    ''' </summary>
    Private Sub tsm_11_Click(sender As Object, e As EventArgs) Handles tsm_11.Click
        If tsm_11.Checked = True Then
            '-
        Else
            tsm_11.Checked = True

            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()

            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False

        L_OZ_LIST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same pattern as tsm_08_Click, with tsm_12 as the selected item.
    ''' </summary>
    Private Sub tsm_12_Click(sender As Object, e As EventArgs) Handles tsm_12.Click
        If tsm_12.Checked = True Then
            '-
        Else
            tsm_12.Checked = True

            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()

            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False

        L_OZ_LIST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

End Class
