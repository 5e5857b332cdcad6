' Copies template cost-type rows from KASKOA and KASKOE into the project tables KABKOA and KABKOE,
' builds the pick list for the KA_SUM grid and styles it, and runs the form's startup. L_START
' opens both ODBC connections and loads the lookups. It then primes daKABKOA, daKABKOE and
' daKABPRZ with a FIRMA = -1 select, so that OdbcCommandBuilder can derive their insert, update
' and delete commands. L_ANL_KA relies on that order, because it adds rows to dtKABKOA and
' dtKABKOE and calls Update, which needs those insert commands. dtKABKOA is shared state:
' L_HOLE_HK refills it for the current project, and L_START afterwards replaces it with the primed
' table.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports GL
Imports iBS = GL.GLModule

Partial Friend Class KABKA111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Allgemeine Prozeduren"

    '----------------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub L_ANL_KA()
        '----------------------------------------------------------------------------------------------------------------------------------------------------------------
        Dim cmd As New Odbc.OdbcCommand

        cmd.Parameters.Clear()

        Try

            ' KABKOA und KABKOE
            cmd.Connection = cnnPGMKAIBS
            ' The template is read for company KA_FIRMA in NUMMER order. ODBC binds the ? markers
            ' by position, so the parameter name "FIRMA" is not what matches it.
            cmd.CommandText = "SELECT * FROM KASKOA WHERE FIRMA = ? ORDER BY NUMMER ASC"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KA_FIRMA
            cmd.CommandType = CommandType.Text
            daKASKOA.SelectCommand = cmd

            ' A new table is created on each call, so the Clear below finds nothing to remove.
            ' Fill creates the columns from the result set.
            dtKASKOA = New DataTable
            'Das DataTable leeren.
            dtKASKOA.Clear()
            daKASKOA.Fill(dtKASKOA)

            ' Returning here also skips the KASKOE block, so an empty KASKOA means no E rows are
            ' copied either.
            If dtKASKOA.Rows.Count = 0 Then
                Exit Sub
            End If

            Dim ro As Integer

            For ro = 0 To dtKASKOA.Rows.Count - 1

                ' The row takes dtKABKOA's schema. Every column named below must exist in it, or
                ' the assignment throws and the outer Catch ends the copy.
                Dim newRow_A As DataRow = dtKABKOA.NewRow

                'KEY
                newRow_A("FIRMA") = PR_FIRMA
                ' The key fields use the target company PR_FIRMA, not the source KA_FIRMA,
                ' together with the current project and group "A". Example: a template row of
                ' company 1 copied for PR_FIRMA 5 and project "P1" is written under 5/"P1"/"A".
                newRow_A("PROJEKT") = PROJEKT_AKT
                newRow_A("GRUPPE") = "A"

                newRow_A("NUMMER") = iBS.iBSStr(dtKASKOA.Rows(ro).Item("NUMMER")).Trim
                newRow_A("BEZ") = iBS.iBSStr(dtKASKOA.Rows(ro).Item("BEZ")).Trim
                newRow_A("KBEZ") = iBS.iBSStr(dtKASKOA.Rows(ro).Item("KBEZ")).Trim
                newRow_A("BEZ") = iBS.iBSStr(dtKASKOA.Rows(ro).Item("BEZ")).Trim
                newRow_A("ART") = iBS.iBSStr(dtKASKOA.Rows(ro).Item("ART")).Trim
                newRow_A("KAART") = iBS.iBSStr(dtKASKOA.Rows(ro).Item("KAART")).Trim
                newRow_A("ME") = iBS.iBSStr(dtKASKOA.Rows(ro).Item("ME")).Trim
                newRow_A("MIT_LEI") = iBS.iBSStr(dtKASKOA.Rows(ro).Item("MIT_LEI")).Trim
                newRow_A("MIT_FAK") = iBS.iBSStr(dtKASKOA.Rows(ro).Item("MIT_FAK")).Trim
                newRow_A("ML") = iBSDec(dtKASKOA.Rows(ro).Item("ML"))
                newRow_A("ZFAK") = iBSDec(dtKASKOA.Rows(ro).Item("ZFAK"))
                newRow_A("BGK") = iBSDec(dtKASKOA.Rows(ro).Item("BGK"))
                newRow_A("AGK") = iBSDec(dtKASKOA.Rows(ro).Item("AGK"))
                newRow_A("WUG") = iBSDec(dtKASKOA.Rows(ro).Item("WUG"))
                newRow_A("KFAK") = iBSDec(dtKASKOA.Rows(ro).Item("KFAK"))
                newRow_A("BFAK") = iBSDec(dtKASKOA.Rows(ro).Item("BFAK"))
                newRow_A("BFAK_K") = iBSDec(dtKASKOA.Rows(ro).Item("BFAK_K"))
                newRow_A("KA_SUM") = iBS.iBSStr(dtKASKOA.Rows(ro).Item("KA_SUM")).Trim
                newRow_A("BEBU_SACH") = iBS.iBSInt(dtKASKOA.Rows(ro).Item("BEBU_SACH"))
                newRow_A("BEBU_ZEILE") = iBS.iBSInt(dtKASKOA.Rows(ro).Item("BEBU_ZEILE"))
                newRow_A("UMLAGE") = iBS.iBSInt(dtKASKOA.Rows(ro).Item("UMLAGE"))
                newRow_A("BAS") = iBS.iBSStr(dtKASKOA.Rows(ro).Item("BAS")).Trim
                newRow_A("EPAUF") = iBS.iBSStr(dtKASKOA.Rows(ro).Item("EPAUF")).Trim
                newRow_A("AUF_FAK") = iBSDec(dtKASKOA.Rows(ro).Item("AUF_FAK"))
                newRow_A("FELD") = iBS.iBSInt(dtKASKOA.Rows(ro).Item("FELD"))
                newRow_A("FELD_BEZ") = iBS.iBSStr(dtKASKOA.Rows(ro).Item("FELD_BEZ")).Trim
                newRow_A("P01") = iBS.iBSStr(dtKASKOA.Rows(ro).Item("P01")).Trim
                newRow_A("P02") = iBS.iBSStr(dtKASKOA.Rows(ro).Item("P02")).Trim
                newRow_A("P03") = iBS.iBSStr(dtKASKOA.Rows(ro).Item("P03")).Trim
                newRow_A("P04") = iBS.iBSStr(dtKASKOA.Rows(ro).Item("P04")).Trim
                newRow_A("P05") = iBS.iBSStr(dtKASKOA.Rows(ro).Item("P05")).Trim
                newRow_A("KOM") = iBS.iBSStr(dtKASKOA.Rows(ro).Item("KOM")).Trim
                ' Copied rows start with no change stamp: Date.MinValue and empty strings for
                ' date, user and what changed.
                newRow_A("AEN_DAT") = Date.MinValue
                newRow_A("AEN_USER") = ""
                newRow_A("AEN_WAS") = ""

                ' BGK_AUS is the only guarded column. If either table lacks it, Item throws, the
                ' empty Catch ignores the error, and the row is still added without that value.
                Try
                    newRow_A("BGK_AUS") = iBS.iBSStr(dtKASKOA.Rows(ro).Item("BGK_AUS")).Trim
                Catch ex As Exception

                End Try

                dtKABKOA.Rows.Add(newRow_A)

                Try
                    ' Update runs after each Add over the whole table. After a successful Update
                    ' the adapter accepts the changes by default, so later calls insert only the
                    ' newly added row. The call needs the InsertCommand that L_START built from
                    ' cbKABKOA.
                    daKABKOA.Update(dtKABKOA)
                Catch ex As Exception
                    ' A failed insert is reported through Fehlermeldung and ends the whole sub.
                    ' Rows inserted before it stay written, and no KASKOE rows are copied.
                    Dim st As New StackTrace()
                    Dim ins As Exception = ex
                    Dim fm As New Fehlermeldung(st, ins, False, "")
                    Exit Sub
                End Try

            Next ro

        Catch ex As Exception
            ' A failure in Fill or while building a row also ends the sub before the KASKOE block
            ' runs.
            Dim st As New StackTrace()
            Dim ins As Exception = ex
            Dim fm As New Fehlermeldung(st, ins, False, "")
            Exit Sub
        Finally
            ' The Finally block runs even on Exit Sub, so daKASKOA is left holding a disposed
            ' select command until the next call replaces it.
            If Not cmd Is Nothing Then cmd.Dispose()

        End Try

        ' KABKOE
        Dim cmdKABKOE As New Odbc.OdbcCommand
        cmdKABKOE.Parameters.Clear()

        Try

            cmdKABKOE.Connection = cnnPGMKAIBS
            ' This repeats the A-row pattern for the E rows: template KASKOE for KA_FIRMA, written
            ' to KABKOE through daKABKOE.
            cmdKABKOE.CommandText = "SELECT * FROM KASKOE WHERE FIRMA = ? ORDER BY NUMMER ASC"
            cmdKABKOE.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KA_FIRMA
            cmdKABKOE.CommandType = CommandType.Text
            daKASKOE.SelectCommand = cmdKABKOE

            dtKASKOE = New DataTable

            'Das DataTable leeren.
            dtKASKOE.Clear()
            daKASKOE.Fill(dtKASKOE)

            ' An empty KASKOE ends the sub here, and the A rows already inserted remain.
            If dtKASKOE.Rows.Count = 0 Then
                Exit Sub
            End If

            Dim E As Integer

            For E = 0 To dtKASKOE.Rows.Count - 1

                Dim newRow_E As DataRow = dtKABKOE.NewRow

                'KEY
                newRow_E("FIRMA") = PR_FIRMA
                newRow_E("PROJEKT") = PROJEKT_AKT
                ' The E rows carry group "A" as well, so their key matches the A rows copied
                ' above.
                newRow_E("GRUPPE") = "A"

                newRow_E("NUMMER") = iBS.iBSStr(dtKASKOE.Rows(E).Item("NUMMER")).Trim
                newRow_E("BEBU_ZUF") = iBS.iBSInt(dtKASKOE.Rows(E).Item("BEBU_ZUF"))
                newRow_E("BEBU_BGK") = iBS.iBSInt(dtKASKOE.Rows(E).Item("BEBU_BGK"))
                newRow_E("BEBU_AGK") = iBS.iBSInt(dtKASKOE.Rows(E).Item("BEBU_AGK"))
                newRow_E("BEBU_WUG") = iBS.iBSInt(dtKASKOE.Rows(E).Item("BEBU_WUG"))
                newRow_E("KOMMENTAR") = iBS.iBSStr(dtKASKOE.Rows(E).Item("KOMMENTAR")).Trim

                dtKABKOE.Rows.Add(newRow_E)

                Try
                    ' A failed insert is reported and ends the copy. Rows added before it stay written.
                    daKABKOE.Update(dtKABKOE)
                Catch ex As Exception
                    Dim st As New StackTrace()
                    Dim ins As Exception = ex
                    Dim fm As New Fehlermeldung(st, ins, False, "")
                    Exit Sub
                End Try

            Next E

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ins As Exception = ex
            ' No Exit Sub is needed here because the sub ends after this block.
            Dim fm As New Fehlermeldung(st, ins, False, "")
        Finally
            If Not cmdKABKOE Is Nothing Then cmdKABKOE.Dispose()
        End Try

    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub L_HOLE_HK()
        '----------------------------------------------------------------------------------------------------------------------------------------------------------------

        Dim tabHK As New DataTable("hka")
        ' tabHK holds KEY/BEZ pairs that feed the KA_SUM dropdown.
        tabHK.Columns.Add("KEY", GetType(String))
        tabHK.Columns.Add("BEZ", GetType(String))

        Dim cmdKABKOA As New Odbc.OdbcCommand
        Try
            cmdKABKOA.Connection = cnnPGMKAIBS
            ' Three positional parameters follow, and they must be added in the order of the ?
            ' markers: FIRMA, PROJEKT, GRUPPE.
            cmdKABKOA.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER ASC"
            cmdKABKOA.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABKOA.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
            cmdKABKOA.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
            cmdKABKOA.CommandType = CommandType.Text
            daKABKOA.SelectCommand = cmdKABKOA

            ' This replaces the shared dtKABKOA with the project's own A rows. When called from
            ' L_START, the table is replaced again further down.
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ins As Exception = ex
            Dim fm As New Fehlermeldung(st, ins, False, "")
        Finally
            If Not cmdKABKOA Is Nothing Then cmdKABKOA.Dispose()
        End Try

        ' The blank first entry lets the user pick no summary key at all.
        tabHK.Rows.Add("", "")

        Dim h As String = ""
        Dim hk As String = ""
        For z As Integer = 0 To dtKABKOA.Rows.Count - 1
            ' Only rows whose own KA_SUM is blank are offered, so rows that already carry a KA_SUM
            ' value are left out. Example: NUMMER "100" with KBEZ "Lohn" becomes KEY "100" and BEZ
            ' "100 Lohn".
            If iBS.iBSStr(dtKABKOA.Rows(z)("KA_SUM")).Trim = "" Then
                h = iBS.iBSStr(dtKABKOA.Rows(z)("NUMMER")).Trim
                hk = iBS.iBSStr(dtKABKOA.Rows(z)("KBEZ")).Trim
                tabHK.Rows.Add(h, h & " " & hk)
            Else
                Continue For
            End If
        Next

        ' The grid displays BEZ while the selected value is KEY, which is NUMMER alone.
        KA_SUM.DataSource = tabHK
        KA_SUM.DisplayMember = "BEZ"
        KA_SUM.ValueMember = "KEY"
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub KA_SUM_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles KA_SUM.InitializeLayout
        '----------------------------------------------------------------------------------------------------------------------------------------------------------------
        Try

            Dim band As UltraGridBand = e.Layout.Bands(0)

            KA_SUM.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            KA_SUM.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            band.ColHeadersVisible = True

            Dim Column As UltraGridColumn
            Dim Colenum As ColumnEnumerator = band.Columns.GetEnumerator
            Do While Colenum.MoveNext
                Column = Colenum.Current

                Column.Header.Appearance.TextVAlign = VAlign.Middle
                Column.Header.Appearance.BackColor = HeaderFarbe
                Column.CellAppearance.TextVAlign = VAlign.Middle

                ' Keys are compared in lower case, so "BEZ" matches. Every column other than BEZ,
                ' including KEY, is hidden, so the dropdown shows only the combined text.
                Select Case Column.Key.ToLower
                    Case "bez"
                        Column.Header.Caption = ""
                        Column.Width = 100

                        Column.CellAppearance.TextHAlign = HAlign.Left
                        Column.CellAppearance.ForeColor = FARBE_ANZ_V
                        Column.CellAppearance.BackColor = FARBE_ANZ_H

                    Case Else
                        Column.Hidden = True

                End Select

            Loop

            ' anzAns starts at -1 and is raised before use, so BEZ gets visible position 0.
            Dim anzAns As Integer = -1

            anzAns = anzAns + 1

            ' Columns("BEZ") throws if the column is missing, and the Catch below reports that.
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = anzAns

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ins As Exception = ex
            Dim fm As New Fehlermeldung(st, ins, False, "")
        End Try

    End Sub
    '*******************************************************************************************************************
    Private Sub L_START()
        '*******************************************************************************************************************

        KASOUT.START_INI()
        ' L_SCHRIST sets the fonts of the form's direct child controls before PALAB is called.
        L_SCHRIST()

        PALAB(Me)

        ' StartMerker stays True until the end of startup and is reset only after L_ANZ("1").
        StartMerker = True  'Eventhandler Doppelanzeige vermeiden

        Try
            ' A failure in either Open is not reported here. It sets DollarStatus to -999 and
            ' startup continues.
            cnnPGMDBIBS.ConnectionString = cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            DollarStatus = -999
        End Try

        KAANZ.Hide()

        Me.Text = Me_Text
        Me.AutoScroll = True

        iBS_SetStatusTextWidth(9999)

        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        Me.AutoScaleMode = AutoScaleMode.Dpi

        ' On screens with SCREEN_VER below 700, Panel1 drops its bottom anchor and the form is
        ' shortened. Example: SCREEN_VER 680 gives a height of 630.
        If SCREEN_VER < 700 Then
            Panel1.Anchor = AnchorStyles.Left + AnchorStyles.Right + AnchorStyles.Top
            Me.Height = SCREEN_VER - 50
        End If

        ' The lookups run before the adapters below are primed. L_HOLE_HK sets daKABKOA's select
        ' and dtKABKOA on its own, and both are overwritten next.
        L_HOLE_VG()
        L_HOLE_HK()
        L_HOLE_ZO()
        L_HOLE_GR()

        L_LESE_ST()

        H_ME.DataSource = Lese_Mengeneinheiten()
        H_ME.DisplayMember = "ME"
        H_ME.ValueMember = "ME"

        Dim cmdKABKOA As New Odbc.OdbcCommand
        cmdKABKOA.Parameters.Clear()

        Try
            ' KABKOA und KABKOE
            cmdKABKOA.Connection = cnnPGMKAIBS
            ' Fill gives dtKABKOA the columns of KABKOA. OdbcCommandBuilder derives its statements
            ' from this select, so it must stay a single-table query. The command is not disposed
            ' because the adapter keeps using it.
            cmdKABKOA.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = -1"
            cmdKABKOA.CommandType = CommandType.Text
            daKABKOA.SelectCommand = cmdKABKOA

            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ins As Exception = ex
            Dim fm As New Fehlermeldung(st, ins, False, "")
            Exit Sub
        Finally
        End Try

        Try
            ' Passing True makes the builder use column names as parameter names. If the builder
            ' cannot generate update or delete, for example because the table has no key, the
            ' error is reported and startup stops here.
            cbKABKOA = New Odbc.OdbcCommandBuilder(daKABKOA)
            daKABKOA.InsertCommand = cbKABKOA.GetInsertCommand(True)
            daKABKOA.UpdateCommand = cbKABKOA.GetUpdateCommand(True)
            daKABKOA.DeleteCommand = cbKABKOA.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ins As Exception = ex
            Dim fm As New Fehlermeldung(st, ins, False, "")
            Exit Sub
        Finally
        End Try

        ' The project's cost types are read once the commands stand, so that "Jetzt Anlegen" can save.
        L_HOLE_KA()

        ' daKABKOE is primed the same way. L_ANL_KA later inserts through the commands built
        ' below.
        Dim cmdKABKOE As New Odbc.OdbcCommand
        cmdKABKOE.Parameters.Clear()

        Try
            cmdKABKOE.Connection = cnnPGMKAIBS
            cmdKABKOE.CommandText = "SELECT * FROM KABKOE WHERE FIRMA = -1"
            cmdKABKOE.CommandType = CommandType.Text
            daKABKOE.SelectCommand = cmdKABKOE

            dtKABKOE = New DataTable
            daKABKOE.Fill(dtKABKOE)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ins As Exception = ex
            Dim fm As New Fehlermeldung(st, ins, False, "")
            Exit Sub
        Finally
        End Try

        Try
            cbKABKOE = New Odbc.OdbcCommandBuilder(daKABKOE)
            daKABKOE.InsertCommand = cbKABKOE.GetInsertCommand(True)
            daKABKOE.UpdateCommand = cbKABKOE.GetUpdateCommand(True)
            daKABKOE.DeleteCommand = cbKABKOE.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ins As Exception = ex
            Dim fm As New Fehlermeldung(st, ins, False, "")
            Exit Sub
        Finally
        End Try

        ' Bauprezis
        Dim cmdKABPRZ As New Odbc.OdbcCommand
        cmdKABPRZ.Parameters.Clear()

        Try
            cmdKABPRZ.Connection = cnnPGMKAIBS
            ' daKABPRZ is primed and given builder commands in the same way as the two adapters
            ' above.
            cmdKABPRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = -1"
            cmdKABPRZ.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmdKABPRZ

            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ins As Exception = ex
            Dim fm As New Fehlermeldung(st, ins, False, "")
            Exit Sub
        Finally
        End Try

        Try
            cbKABPRZ = New Odbc.OdbcCommandBuilder(daKABPRZ)
            daKABPRZ.InsertCommand = cbKABPRZ.GetInsertCommand(True)
            daKABPRZ.UpdateCommand = cbKABPRZ.GetUpdateCommand(True)
            daKABPRZ.DeleteCommand = cbKABPRZ.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ins As Exception = ex
            Dim fm As New Fehlermeldung(st, ins, False, "")
            Exit Sub
        Finally
        End Try

        ' Tooltips stay on only when TOOLTIP_EIN is set and tsm_TT is checked. When TOOLTIP_EIN is
        ' False, the menu item is also unchecked.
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

        ' L_ANZ("1") runs only after all three adapters have their commands.
        L_ANZ("1")

        StartMerker = False  'Eventhandler Doppelanzeige vermeiden

        ' LB_Formel uses a fixed-width font, so characters in its text line up in columns.
        LB_Formel.Font = New System.Drawing.Font("Courier New", 7, FontStyle.Regular)

    End Sub
    '------------------------------------------------------------------------------------------------------------------------------------
    Private Sub L_SCHRIST()
        '------------------------------------------------------------------------------------------------------------------------------------
        If SCHRIST = "Bold" Then

            ' Bold applies when SCHRIST is "Bold" or tsm_SCHRIST is checked. Regular applies only
            ' when neither holds and SCHRIST is "Regular". Any other value leaves the fonts
            ' unchanged. Only Me.Controls is walked, so nested controls follow through WinForms
            ' ambient font inheritance unless they set their own font.
            For Each it As Control In Me.Controls
                it.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            Next

        ElseIf tsm_SCHRIST.Checked = True Then

            For Each it As Control In Me.Controls
                it.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            Next

        ElseIf SCHRIST = "Regular" Then

            For Each it As Control In Me.Controls
                it.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            Next

        End If

    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub tsm_SW_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SW.Click
        '----------------------------------------------------------------------------------------------------------------------------------------------------------------
        If tsm_SW.Checked = True Then
            ' ASKText is rebuilt from empty through PutItemID with entries T0 to T5, B0 to B5 and
            ' BI. Only T0, B0 and BI carry text here, and DollarStatus is reset to 0 before ASK is
            ' called.
            ASKText = ""

            PutItemID(ASKText, "T0", "Beim Export erfolgt die Ausgabe in Schwarz/Weiß")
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

        End If

        ' Both drop-downs are opened again after the click, whether or not the message was shown.
        tsm_OPTIONEN.ShowDropDown()

        tsm_GRAD.ShowDropDown()
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------------------------------------

#End Region   'Allgemeine Prozeduren

End Class
