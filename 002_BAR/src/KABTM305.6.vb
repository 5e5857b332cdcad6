' Startup and helper logic for the KABTM305 form. L_START checks access, opens the two program
' connections, and prepares the KABPRZ and KABKTM adapters with generated write commands. It then
' fills the project path, the cost-carrier drop-down and the global RTF flag. The other routines
' share those connections, adapters and tables: L_HOLE_AR reuses daKABKTM for the selected
' carrier's sheet numbers, and L_HOLE_BA reuses daKABPRZ for the project record. The remaining
' handlers set fonts, keep one of the tsm_08 to tsm_12 menu items checked, and scale the progress
' bar.
Imports System.Data.SqlClient
Imports System.Data.OleDb

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports System.Data.Odbc
Imports GL

Partial Public Class KABTM305
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Entry routine that prepares the form; the access check comes first so that nothing is opened
    ''' for a user who is blocked.
    ''' </summary>
    Public Sub L_START()

        ' IndexOf finds a substring, so any occurrence of "305" in VerboteneVarianten blocks the
        ' user, wherever it appears in the string.
        If VerboteneVarianten.IndexOf("305") >= 0 Then

            ' ASK reads its message from keyed items in ASKText; the string is cleared first so
            ' items from an earlier message do not carry over.
            ASKText = ""
            PutItemID(ASKText, "T0", "Auf dieses Programm haben Sie leider keinen Zugriff!")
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
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            Call ASK()
            Me.Close()

            Exit Sub

        End If

        Call START_INI()

        L_SCHRIST()

        Call PALAB(Me)

        OZANZ.Hide()

        RTF_TEXT.Hide()

        LetztesProgramm = "KABTM305"

        tst_AR_TEXT.BackColor = HeaderFarbe
        tsn_TEXT.BackColor = HeaderFarbe

        ' A failed open only sets DollarStatus to -999; execution goes on, and the queries below
        ' then fail inside their own Try blocks.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception

            DollarStatus = -999

        End Try

        Dim cmdKABPRZ As New OdbcCommand

        With cmdKABPRZ

            .Parameters.Clear()

            Try

                .Connection = cnnPGMKAIBS
                ' Filling with FIRMA = -1 gives dtKABPRZ the table's columns. This select command
                ' is also what the OdbcCommandBuilder below derives its insert, update and delete
                ' statements from, so it must be set before the builder is created.
                .CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = -1"
                .CommandType = CommandType.Text

                daKABPRZ.SelectCommand = cmdKABPRZ

                dtKABPRZ = New DataTable
                daKABPRZ.Fill(dtKABPRZ)
            Catch ex As Exception
                Dim st As New StackTrace

                Dim fm As New Fehlermeldung(st, ex)

                Exit Sub
            Finally

            End Try

            Try
                ' GetInsertCommand(True) and the others use column names as parameter names. Each
                ' is assigned to the adapter explicitly, so later Update calls on daKABPRZ use
                ' these commands.
                cbKABPRZ = New OdbcCommandBuilder(daKABPRZ)
                daKABPRZ.InsertCommand = cbKABPRZ.GetInsertCommand(True)
                daKABPRZ.UpdateCommand = cbKABPRZ.GetUpdateCommand(True)
                daKABPRZ.DeleteCommand = cbKABPRZ.GetDeleteCommand(True)
            Catch ex As Exception

                Dim st As New StackTrace

                Dim fm As New Fehlermeldung(st, ex)

                Exit Sub
            Finally

            End Try

        End With

        Dim cmdKABKTM As New OdbcCommand

        With cmdKABKTM

            .Parameters.Clear()

            Try

                .Connection = cnnPGMKAIBS
                ' Same schema-only preparation as for KABPRZ, here for daKABKTM. Note that
                ' L_HOLE_AR later replaces this adapter's SelectCommand.
                .CommandText = "SELECT * FROM KABKTM WHERE FIRMA = -1"
                .CommandType = CommandType.Text

                daKABKTM.SelectCommand = cmdKABKTM

                dtKABKTM = New DataTable
                daKABKTM.Fill(dtKABKTM)
            Catch ex As Exception

                Dim st As New StackTrace

                Dim fm As New Fehlermeldung(st, ex)

                Exit Sub
            Finally

            End Try

            Try
                cbKABKTM = New OdbcCommandBuilder(daKABKTM)
                daKABKTM.InsertCommand = cbKABKTM.GetInsertCommand(True)
                daKABKTM.UpdateCommand = cbKABKTM.GetUpdateCommand(True)
                daKABKTM.DeleteCommand = cbKABKTM.GetDeleteCommand(True)
            Catch ex As Exception

                Dim st As New StackTrace

                Dim fm As New Fehlermeldung(st, ex)

                Exit Sub
            Finally

            End Try

        End With

        ' Order matters: the KABPRZ and KABKTM adapters must exist before these loaders run.
        ' L_HOLE_KT also sets DD_KTR to "0", which the status text below refers to.
        Call L_HOLE_VG()

        Call L_HOLE_BA()

        Call L_HOLE_KT()

        ' StartMerker is cleared only here, after loading. Until then L_HOLE_AR returns at once,
        ' so events raised during startup do not query sheets.
        StartMerker = False

        UTOOLTIP.Enabled = TOOLTIP_EIN

        UTOOLTIP.InitialDelay = TT_DELAY

        ' Tooltips are on only when TOOLTIP_EIN is set and tsm_TT is checked. When TOOLTIP_EIN is
        ' off, the menu check is also cleared so the two stay consistent.
        If TOOLTIP_EIN = False Then

            tsm_TT.Checked = False

            UTOOLTIP.Enabled = False

        Else

            If tsm_TT.Checked = False Then

                UTOOLTIP.Enabled = False

            End If

        End If

        RTF_TEXT.Enabled = False

        Me.iBS_SetStatusText("Wählen Sie den Kostenträger [Kostenträger = '0' ist der Hauptauftrag].")

        DD_KTR.Focus()

        ' The RTF flag is read from the database only while it is still False; once set, it is not
        ' reset here.
        If RTF_AKTIV = False Then

            Dim cmdKAVOR As New OdbcCommand

            With cmdKAVOR

                ' Only the first KAVOR row for PROGRAMM "GLOBAL" and BENUTZER "ALLE" is consulted.
                ' Any exception is swallowed, so RTF_AKTIV then simply stays False.
                Try

                    .Parameters.Clear()

                    .Connection = cnnPGMKAIBS
                    .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

                    .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
                    .Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"

                    .CommandType = CommandType.Text

                    daKAVOR.SelectCommand = cmdKAVOR

                    dtKAVOR.Clear()

                    daKAVOR.Fill(dtKAVOR)

                    Dim DRVOR As String = ""

                    If dtKAVOR.Rows.Count > 0 Then

                        DRVOR = dtKAVOR.Rows(0)("DRVOR")

                        ' RTF_AKTIV is set only when item "RTF" inside DRVOR trims to exactly "T";
                        ' any other value leaves it unchanged.
                        If iBSStr(GetItemID(DRVOR, "RTF")).Trim = "T" Then

                            RTF_AKTIV = True

                        End If

                    End If

                Catch ex As Exception


                Finally

                    If cmdKAVOR IsNot Nothing Then cmdKAVOR.Dispose()

                End Try

            End With

        End If

    End Sub

    ''' <summary>
    ''' Sets fonts on the form's direct child controls. The SCHRIST setting is tested first;
    ''' tsm_SCHRIST only counts when SCHRIST is not "Bold".
    ''' </summary>
    Private Sub L_SCHRIST()

        If SCHRIST = "Bold" Then

            For Each con As System.Windows.Forms.Control In Me.Controls

                con.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

            Next

            ' After the loop, A_PROJEKT gets its own font: 9 pt bold in the bold case and 8 pt
            ' bold in the regular case. The tsm_SCHRIST branch leaves it with the loop's font.
            A_PROJEKT.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)

        ElseIf tsm_SCHRIST.Checked = True Then

            For Each con As System.Windows.Forms.Control In Me.Controls

                con.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

            Next

        ElseIf SCHRIST = "Regular" Then

            For Each con As System.Windows.Forms.Control In Me.Controls

                con.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)

            Next

            A_PROJEKT.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        End If

    End Sub

    ''' <summary>
    ''' Shows the black/white notice only when the item ends up checked. The options menu is
    ''' reopened in every case so the drop-down stays visible after the click.
    ''' </summary>
    Private Sub tsm_SW_Click(sender As Object, e As EventArgs) Handles tsm_SW.Click

        If tsm_SW.Checked = True Then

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
            Call ASK()

        End If

        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' tsm_08 to tsm_12 behave as a group with one selection. If the clicked item is found
    ''' unchecked, it is checked again and nothing else changes, so one item always stays selected.
    ''' Otherwise the other four are cleared and L_OZ_LIST is rebuilt.
    ''' </summary>
    Private Sub tsm_08_Click(sender As Object, e As EventArgs) Handles tsm_08.Click

        If tsm_08.Checked = True Then

        Else

            ' Reopening tsm_OPTIONEN and then tsm_GRAD keeps the nested menu open; the parent has
            ' to be shown before the submenu.
            tsm_08.Checked = True

            tsm_OPTIONEN.ShowDropDown()

            tsm_GRAD.ShowDropDown()

            Exit Sub

        End If

        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        Call L_OZ_LIST()

        tsm_OPTIONEN.ShowDropDown()

        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same group logic as tsm_08_Click, with tsm_09 as the selected item.
    ''' </summary>
    Private Sub tsm_09_Click(sender As Object, e As EventArgs) Handles tsm_09.Click

        If tsm_09.Checked = True Then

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

        Call L_OZ_LIST()

        tsm_OPTIONEN.ShowDropDown()

        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same group logic as tsm_08_Click, with tsm_10 as the selected item.
    ''' </summary>
    Private Sub tsm_10_Click(sender As Object, e As EventArgs) Handles tsm_10.Click

        If tsm_10.Checked = True Then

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

        Call L_OZ_LIST()

        tsm_OPTIONEN.ShowDropDown()

        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same group logic as tsm_08_Click, with tsm_11 as the selected item.
    ''' </summary>
    Private Sub tsm_11_Click(sender As Object, e As EventArgs) Handles tsm_11.Click

        If tsm_11.Checked = True Then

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

        Call L_OZ_LIST()

        tsm_OPTIONEN.ShowDropDown()

        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same group logic as tsm_08_Click, with tsm_12 as the selected item.
    ''' </summary>
    Private Sub tsm_12_Click(sender As Object, e As EventArgs) Handles tsm_12.Click

        If tsm_12.Checked = True Then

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

        Call L_OZ_LIST()

        tsm_OPTIONEN.ShowDropDown()

        tsm_GRAD.ShowDropDown()

    End Sub

    Private Sub L_OZANZ_FONT()

    End Sub

    ''' <summary>
    ''' With ART "AUS", the bar is hidden and CB_M0 is shown. Otherwise the bar replaces CB_M0, and
    ''' its maximum is the item count divided into bands, minus one; counts below 50 are used as
    ''' they are.
    ''' </summary>
    Private Sub L_PB_ANZ(ART As String, V_MAX As Integer)

        If ART = "AUS" Then

            UPB.Hide()

            CB_M0.Show()

        Else

            UPB.Value = 0

            UPB.Show()

            ' Example: V_MAX 75 gives 75/10 - 1 = 6.5, rounded away from zero to 7. V_MAX 250
            ' gives 250/50 - 1 = 4. V_MAX 6000 gives 6000/1000 - 1 = 5. Callers must step the bar
            ' at the matching rate, or it will not end at the maximum.
            If V_MAX < 50 Then

            ElseIf V_MAX < 100 Then

                V_MAX = Math.Round(V_MAX / 10 - 1, 0, MidpointRounding.AwayFromZero)

            ElseIf V_MAX < 500 Then

                V_MAX = Math.Round(V_MAX / 50 - 1, 0, MidpointRounding.AwayFromZero)

            ElseIf V_MAX < 1000 Then

                V_MAX = Math.Round(V_MAX / 100 - 1, 0, MidpointRounding.AwayFromZero)

            ElseIf V_MAX < 2000 Then

                V_MAX = Math.Round(V_MAX / 200 - 1, 0, MidpointRounding.AwayFromZero)

            ElseIf V_MAX < 3000 Then

                V_MAX = Math.Round(V_MAX / 300 - 1, 0, MidpointRounding.AwayFromZero)

            ElseIf V_MAX < 4000 Then

                V_MAX = Math.Round(V_MAX / 400 - 1, 0, MidpointRounding.AwayFromZero)

            ElseIf V_MAX < 5000 Then

                V_MAX = Math.Round(V_MAX / 500 - 1, 0, MidpointRounding.AwayFromZero)

            Else

                V_MAX = Math.Round(V_MAX / 1000 - 1, 0, MidpointRounding.AwayFromZero)

            End If

            UPB.Maximum = V_MAX

            ' With UPB_WiN, the themed fill is kept; otherwise the configured colours UPB_FARBE_V
            ' and UPB_FARBE_H apply.
            If UPB_WiN = True Then

                UPB.FillAppearance.ThemedElementAlpha = Alpha.Default

            Else

                UPB.FillAppearance.ThemedElementAlpha = Alpha.UseAlphaLevel

                UPB.FillAppearance.ForeColor = UPB_FARBE_V

                UPB.FillAppearance.BackColor = UPB_FARBE_H

            End If

            UPB.Step = 1

            CB_M0.Hide()

        End If


    End Sub

    ''' <summary>
    ''' Rebuilds the cost-carrier list for the current project. The fixed row "0" / "Hauptauftrag"
    ''' always comes first, followed by the KABKTR rows in NUMMER order.
    ''' </summary>
    Private Sub L_HOLE_KT()

        Dim dt As New DataTable

        dt.Columns.Add("KTR", GetType(String))
        dt.Columns.Add("BEZ", GetType(String))

        ' The data source is detached before refilling, so the drop-down is not bound to a table
        ' while it is being replaced.
        DD_KTR.DataSource = Nothing

        Dim cmd As New OdbcCommand

        Try

            With cmd
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABKTR WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER ASC"

                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT


                .CommandType = CommandType.Text
                daKABKTR.SelectCommand = cmd
                dtKABKTR = New DataTable
                daKABKTR.Fill(dtKABKTR)



            End With
        Catch ex As Exception

            Dim st As New StackTrace

            Dim fm As New Fehlermeldung(st, ex)

        Finally

            If cmd IsNot Nothing Then cmd.Dispose()

        End Try

        ' The main order row is added even when the query failed, so the list always offers at
        ' least "0".
        dt.Rows.Add(New Object() {"0", "Hauptauftrag"})

        Try
            ' If dtKABKTR was never assigned because the query failed early, this loop throws. The
            ' routine then exits without binding, which leaves DD_KTR empty.
            For i = 0 To dtKABKTR.Rows.Count - 1

                Dim KTR As String = iBSStr(dtKABKTR.Rows(i)("NUMMER")).Trim
                Dim BEZ As String = iBSStr(dtKABKTR.Rows(i)("BEZ")).Trim

                dt.Rows.Add(New Object() {KTR, BEZ})

            Next
        Catch ex As Exception
            Dim st As New StackTrace

            Dim fm As New Fehlermeldung(st, ex)

            Exit Sub
        Finally

        End Try

        ' KTR is the stored value and BEZ the shown text. The value "0" preselects the main order,
        ' as the startup status text asks.
        DD_KTR.DataSource = dt
        DD_KTR.ValueMember = "KTR"
        DD_KTR.DisplayMember = "BEZ"
        DD_KTR.Value = "0"

        DD_KTR.Appearance.ForeColor = FARBE_ANZ_V
        DD_KTR.Appearance.BackColor = FARBE_ANZ_H

    End Sub

    ''' <summary>
    ''' Shows only the BEZ column, 371 wide and without headers. KTR stays in the row data as the
    ''' ValueMember but is hidden from view.
    ''' </summary>
    Private Sub DD_KTR_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles DD_KTR.InitializeLayout

        Try
            Dim band As UltraGridBand = e.Layout.Bands(0)

            band.ColHeadersVisible = False

            For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In band.Columns

                column.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle

                column.Header.Appearance.BackColor = HeaderFarbe

                column.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                Select Case column.Key.ToLower
                    Case "bez"

                        column.Header.Caption = ""

                        column.Width = 371

                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                        column.CellAppearance.ForeColor = FARBE_ANZ_V
                        column.CellAppearance.BackColor = FARBE_ANZ_H

                    Case Else

                        column.Hidden = True

                End Select

            Next

            Dim VIS As Integer = -1

            VIS = VIS + 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = VIS

        Catch ex As Exception

            Dim st As New StackTrace

            Dim fm As New Fehlermeldung(st, ex)

            Exit Sub
        End Try


    End Sub

    ''' <summary>
    ''' Lists the distinct BLATT values of KABKTM for the selected carrier. It does nothing while
    ''' StartMerker is set, which L_START clears after loading.
    ''' </summary>
    Private Sub L_HOLE_AR()

        If StartMerker = True Then

            Exit Sub

        End If

        Dim dt As New DataTable

        dt.Columns.Add("ANR", GetType(String))

        CE_ANR.DataSource = Nothing

        Dim cmd As New OdbcCommand

        cmd.Parameters.Clear()

        Try

            With cmd
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABKTM WHERE FIRMA = ? AND PROJEKT = ? AND KTR = ? ORDER BY BLATT ASC"

                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                ' DD_KTR.Value holds the KTR key, not the displayed description, because
                ' ValueMember is "KTR".
                .Parameters.Add("KTR", OdbcType.Char).Value = DD_KTR.Value


                .CommandType = CommandType.Text
                ' This replaces the schema-only SelectCommand that L_START set on daKABKTM.
                ' dtKABKTM now holds this carrier's rows.
                daKABKTM.SelectCommand = cmd
                dtKABKTM = New DataTable
                daKABKTM.Fill(dtKABKTM)

                ' With no rows, CE_ANR gets "001" as its value but no data source, because it was
                ' detached above. The Finally block still disposes cmd on this exit.
                If dtKABKTM.Rows.Count = 0 Then

                    CE_ANR.Value = "001"

                    Exit Sub

                End If


            End With
        Catch ex As Exception

            Dim st As New StackTrace

            Dim fm As New Fehlermeldung(st, ex)

            Exit Sub

        Finally

            If cmd IsNot Nothing Then cmd.Dispose()

        End Try

        ' The first BLATT value is added up front and then used as the comparison base, so the
        ' loop skips it when it sees it again at row 0.
        Dim ALTER_WERT As String = iBSStr(dtKABKTM.Rows(0)("BLATT")).Trim

        Dim ALTER_B As String = ALTER_WERT

        dt.Rows.Add(New Object() {ALTER_WERT})

        Try
            ' Rows come sorted by BLATT, so skipping a value equal to the previous one yields each
            ' sheet number once. For example, 001, 001, 002 gives 001, 002.
            For i = 0 To dtKABKTM.Rows.Count - 1

                ALTER_WERT = iBSStr(dtKABKTM.Rows(i)("BLATT")).Trim

                If ALTER_WERT <> ALTER_B Then

                    dt.Rows.Add(New Object() {iBSStr(dtKABKTM.Rows(i)("BLATT")).Trim})
                    ALTER_B = iBSStr(dtKABKTM.Rows(i)("BLATT")).Trim

                End If

            Next
        Catch ex As Exception
            Dim st As New StackTrace

            Dim fm As New Fehlermeldung(st, ex)

            Exit Sub
        Finally

        End Try

        CE_ANR.DataSource = dt
        CE_ANR.ValueMember = "ANR"

        ' Preselects the lowest sheet number, the first row of the sorted result.
        CE_ANR.Value = iBSStr(dtKABKTM.Rows(0)("BLATT")).Trim
        CE_ANR.Appearance.ForeColor = FARBE_ANZ_V
        CE_ANR.Appearance.BackColor = FARBE_ANZ_H

    End Sub

    ''' <summary>
    ''' Builds BAUAKTE_PROJEKT from the global base path and the project's BAUAKTE item. It returns
    ''' early when there is no base path.
    ''' </summary>
    Private Sub L_HOLE_BA()

        If BAR_Global.BAUAKTE = "" Then

            Exit Sub

        End If

        ' Cleared first, so every early exit below leaves the path empty rather than keeping a
        ' previous project's path.
        BAUAKTE_PROJEKT = ""

        Dim BAPFAD As String = ""

        Dim cmdKABPRZ As New OdbcCommand

        With cmdKABPRZ

            .Parameters.Clear()

            Try

                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .CommandType = CommandType.Text

                daKABPRZ.SelectCommand = cmdKABPRZ

                dtKABPRZ = New DataTable
                daKABPRZ.Fill(dtKABPRZ)

                If dtKABPRZ.Rows.Count = 0 Then

                    Exit Sub

                End If

                ' DATEN holds keyed items. A BAUAKTE value shorter than 4 characters is treated as
                ' no link, and BAUAKTE_PROJEKT stays empty.
                BAPFAD = iBSStr(GetItemID(dtKABPRZ.Rows(0)("DATEN"), "BAUAKTE"))

                If BAPFAD.Length < 4 Then

                    Exit Sub

                End If

                ' Example: base "A", BAPFAD "B123" and BAUAKTE_PR "C" give "A\B123\C". With
                ' BAUAKTE_PR blank, the result is "A\B123".
                If iBSStr(BAR_Global.BAUAKTE_PR).Trim = "" Then

                    BAUAKTE_PROJEKT = BAR_Global.BAUAKTE & "\" & BAPFAD

                Else

                    BAUAKTE_PROJEKT = BAR_Global.BAUAKTE & "\" & BAPFAD & "\" & BAR_Global.BAUAKTE_PR

                End If


            Catch ex As Exception

                Dim st As New StackTrace

                Dim fm As New Fehlermeldung(st, ex)

            Finally
                ' Inside the With block, .Dispose() acts on cmdKABPRZ. The Finally block also runs
                ' on the early Exit Sub paths above.
                If cmdKABPRZ IsNot Nothing Then
                    .Dispose()
                End If
            End Try
        End With

    End Sub

End Class
