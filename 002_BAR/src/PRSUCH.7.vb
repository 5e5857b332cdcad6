' Manages the search form's startup. It loads the status lookup into the DD_STATUS dropdown and
' shows only its description column. It also restores the user's saved window and menu settings
' from KAVOR rows keyed by program and user. L_PB_ANZ switches the area under SUEIN between the
' search input and a progress bar whose maximum is a scaled-down item count. L_HOLE_VG reads this
' form's settings row, then the KABPR111 and PROANZ rows for the same user, and finishes by
' calling L_HOLE_REF; any caught error in the first two reads leaves before that call.
Option Strict Off
Option Explicit On

Imports EI = Infragistics.Win
Imports EUG = Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports GL

Partial Public Class PRSUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Passing "AUS" hides the progress bar and shows SUEIN again. Any other value hides SUEIN and
    ''' puts a reset bar of the same width in its place.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
            SUEIN.Show()
            Exit Sub
        End If

        ' Value is reset first so a bar reused from an earlier run starts empty.
        UPB.Value = 0
        UPB.Show()
        UPB.Width = SUEIN.Width
        UPB.FillAppearance.BackColor = BAR_Global.HeaderFarbe
        SUEIN.Hide()

        ' Counts under 50 are used as they are. Larger counts are divided by a band-dependent step
        ' and reduced by one, rounding halves away from zero. For example, 75 gives 75/10-1 = 6.5,
        ' which becomes 7. A count of 250 gives 250/50-1 = 4, and 12000 gives 12000/1000-1 = 11.
        If V_MAX < 50 Then
            'nichts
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


        ' With Step fixed at 1, this maximum is the number of single steps needed to fill the bar.
        UPB.Maximum = V_MAX

        ' With UPB_WiN set, the themed fill is kept. Otherwise the configured foreground and
        ' background colours are applied.
        If BAR_Global.UPB_WiN Then
            UPB.FillAppearance.ThemedElementAlpha = 0
        Else
            UPB.FillAppearance.ThemedElementAlpha = 3
            UPB.FillAppearance.ForeColor = BAR_Global.UPB_FARBE_V
            UPB.FillAppearance.BackColor = BAR_Global.UPB_FARBE_H
        End If
        UPB.Step = 1
    End Sub

    ''' <summary>
    ''' Loads the status rows for company BAR_Global.ST_FIRMA into a fresh dtKASPST and binds it to
    ''' DD_STATUS. The connection is opened before the Try, so a failure to open is not handled by
    ''' this method's Catch.
    ''' </summary>
    Private Sub L_HOLE_ST()
        ' Hole  Status-Daten
        Dim cnn As OdbcConnection
        cnn = New OdbcConnection
        cnn.ConnectionString = AppVar.cnnStrgKAIBS
        cnn.Open()

        Dim cmd As OdbcCommand
        cmd = New OdbcCommand
        Try
            With cmd
                .Connection = cnn
                ' The ? placeholder is positional in ODBC, so the parameter added next supplies
                ' its value whatever name it is given.
                .CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? ORDER BY STATUS"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.ST_FIRMA
                .CommandType = CommandType.Text

                daKASPST.SelectCommand = cmd
                ' A new table is created on each call, so reloading replaces the dropdown's rows
                ' instead of adding to them.
                dtKASPST = New DataTable

                daKASPST.Fill(dtKASPST)


                ' KEY, BEZ and KAT are added after Fill and filled per row from STATUS and the
                ' trimmed BEZEICHNUNG and KATEGORIE. The dropdown binds to these fixed names, not
                ' to the database columns.
                dtKASPST.Columns.Add("KEY", GetType(System.String))
                dtKASPST.Columns.Add("BEZ", GetType(System.String))
                dtKASPST.Columns.Add("KAT", GetType(System.String))

                For Each dr As DataRow In dtKASPST.Rows
                    dr("KEY") = dr("STATUS")
                    ' iBSStr is applied before Trim so that a database null does not reach the
                    ' Trim call.
                    dr("BEZ") = iBSStr(dr("BEZEICHNUNG")).Trim
                    dr("KAT") = iBSStr(dr("KATEGORIE")).Trim
                Next
            End With

        Catch ex As Exception
            ' Errors are reported through Fehlermeldung instead of being rethrown. The binding
            ' after the Finally block still runs with whatever dtKASPST holds.
            Dim ST As New StackTrace(True)
            Dim FM As New Fehlermeldung(ST, ex, False, "")
        Finally
            cmd.Dispose()
            cnn.Dispose()
        End Try

        ' UltraCombo aufbauen
        DD_STATUS.DataSource = dtKASPST
        DD_STATUS.ValueMember = "KEY"
        DD_STATUS.DisplayMember = "BEZ"
    End Sub

    ''' <summary>
    ''' Runs when DD_STATUS lays out its bound columns. It leaves only the description visible, with
    ''' no header row.
    ''' </summary>
    Private Sub DD_STATUS_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_STATUS.InitializeLayout
        Try
            Dim Band0 As EUG.UltraGridBand = e.Layout.Bands(0)
            Call SetzeGridColor(DD_STATUS)
            ' UltraCombo spaltenkopfloss
            Band0.ColHeadersVisible = False

            ' Gridspalten ausblenden
            For Each cCol As EUG.UltraGridColumn In Band0.Columns
                cCol.Header.Appearance.TextVAlign = EI.VAlign.Middle
                cCol.CellAppearance.TextVAlign = EI.VAlign.Middle
                ' Keys are compared in lower case, so the "BEZ" column added in L_HOLE_ST matches
                ' "bez". Every other column, including KEY and the raw database columns, is
                ' hidden.
                Select Case cCol.Key.ToLower
                    Case "bez"
                        cCol.Header.Caption = "Beschreibung"
                        cCol.Width = 200
                        cCol.CellAppearance.TextHAlign = EI.HAlign.Left
                        cCol.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        cCol.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    Case Else
                        cCol.Hidden = True
                End Select
            Next

            ' Spaltenreihenfolge anordnen
            Dim intPos As Integer = -1
            ' Only one column stays visible, so it is placed first at position 0. Further visible
            ' columns would take the next values of intPos.
            intPos = intPos + 1 'bez
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = intPos

        Catch ex As Exception
            Dim ST As New StackTrace(True)
            Dim FM As New Fehlermeldung(ST, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Sets the hover highlight colours, dark blue text on light blue, for cells of the given
    ''' combo.
    ''' </summary>
    Private Sub SetzeGridColor(ByVal uCombo As EUG.UltraCombo)
        uCombo.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
        uCombo.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
    End Sub

    ''' <summary>
    ''' Prepares the form before data is read: title, status bar, size, position and the menu checks
    ''' saved for this program and user. It ends by calling L_HOLE_REF.
    ''' </summary>
    Private Sub L_HOLE_VG()
        Dim str_merk As String

        Me.Text = Me_Text
        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = BAR_Global.STATUS_FARBE_V
        iBS_StatusStrip.BackColor = BAR_Global.STATUS_FARBE_H

        ' If the form is taller than the screen height in SCREEN_VER, it is shrunk to 50 less than
        ' that height. Panel1 is first anchored to left, right and top so it is not stretched with
        ' the bottom edge.
        If BAR_Global.SCREEN_VER < Me.Height Then
            Me.Panel1.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
            Me.Height = BAR_Global.SCREEN_VER - 50
        End If

        ' These properties point PRANZ at the "STANDARD" layout for this firm, program and user.
        PRANZ.iBSFirma = AppVar.FIRMA
        PRANZ.iBSProgramm = Me.Name
        PRANZ.iBSBenutzer = AppVar.BENUTZER
        PRANZ.iBSLayoutName = "STANDARD"
        PRANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        PRANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim cmd As OdbcCommand
        cmd = New OdbcCommand
        cmd.Parameters.Clear()

        Try

            With cmd
                .Connection = cnnPGMKAIBS
                ' Settings live in one KAVOR row per program name and user. The DRVOR column holds
                ' all items, read with GetItemID.
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
            End With

            daKAVOR.SelectCommand = cmd

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The command builder produces insert, update and delete commands with parameters
            ' named after the columns. daKAVOR.Update needs these to write the default row created
            ' below.
            Dim CommandBuilder As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = CommandBuilder.GetInsertCommand(True)
            daKAVOR.UpdateCommand = CommandBuilder.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = CommandBuilder.GetDeleteCommand(True)

            Dim DRVOR As String = ""
            ' A first run for this user has no row yet. Default items are accumulated into DRVOR
            ' through PutItemID, and the new row is saved straight away.
            If dtKAVOR.Rows.Count = 0 Then
                Dim dr As DataRow = dtKAVOR.NewRow()
                PutItemID(DRVOR, "tsm_TT", "T")
                PutItemID(DRVOR, "GRAD", "8")
                PutItemID(DRVOR, "PRANZ_ZH", "25")
                PutItemID(DRVOR, "PDF_QUER", "F")
                PutItemID(DRVOR, "SCHWARZ_WEISS", "F")
                PutItemID(DRVOR, "EXART_EXCEL", "T")
                PutItemID(DRVOR, "EXART_PDF", "F")
                PutItemID(DRVOR, "STATUS", "T")
                PutItemID(DRVOR, "KUBEZ1", "T")
                PutItemID(DRVOR, "KUBEZ2", "F")
                PutItemID(DRVOR, "KUBEZ3", "F")
                PutItemID(DRVOR, "NAME1", "F")
                PutItemID(DRVOR, "KALKULATOR", "F")
                PutItemID(DRVOR, "SUBMISSION", "F")
                PutItemID(DRVOR, "KALKULIERT", "F")
                PutItemID(DRVOR, "BAULEITER", "F")
                PutItemID(DRVOR, "X_POS", "0")
                PutItemID(DRVOR, "Y_POS", "0")
                PutItemID(DRVOR, "ME_X", "1100")
                PutItemID(DRVOR, "ME_Y", "650")
                PutItemID(DRVOR, "MERKER_MAX", "F")


                dr("DRVOR") = DRVOR
                dr("PROGRAMM") = Me.Name
                dr("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(dr)
                daKAVOR.Update(dtKAVOR)
            Else
                DRVOR = dtKAVOR.Rows(0)("DRVOR")
            End If

            ' A stored "T" opens the form maximised. Any other value uses the saved width and
            ' height.
            str_merk = iBSStr(GetItemID(DRVOR, "MERKER_MAX"))

            If str_merk = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else

                Dim intx As Integer = 1100
                Dim inty As Integer = 650

                Try
                    intx = iBSInt(GetItemID(DRVOR, "ME_X"))
                    inty = iBSInt(GetItemID(DRVOR, "ME_Y"))
                    ' Widths or heights under 200 fall back to 1100 by 650, as does a value that
                    ' fails to convert. For example, a stored ME_X of 150 gives a width of 1100.
                    If intx < 200 Then intx = 1100
                    If inty < 200 Then inty = 650
                Catch ex As Exception
                    intx = 1100
                    inty = 650
                End Try
                Me.SetDesktopBounds(x_pos, y_pos, intx, inty)
            End If


            x_pos = iBSInt(GetItemID(DRVOR, "X_POS"))
            y_pos = iBSInt(GetItemID(DRVOR, "Y_POS"))

            ' An X_POS of 0 means no saved position, so the form is centred. A non-zero value
            ' moves the form there and keeps its current size.
            If x_pos = 0 Then
                Me.StartPosition = FormStartPosition.CenterScreen
            Else
                Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
            End If

            Dim list As Screen() = Screen.AllScreens
            Dim max_x_pos As Boolean = False
            Dim DeviceName As String = ""
            Dim w As Integer
            Dim h As Integer

            ' Checks the saved position against each screen's right and bottom edge. If it is past
            ' those of every screen, the normal position is restored below.
            For Each scr As Screen In list
                ' The loop ends on the first screen whose right and bottom edges are not smaller
                ' than the saved position. w, h and DeviceName only describe the screens visited
                ' up to that point.
                DeviceName = DeviceName & scr.DeviceName

                w = scr.Bounds.Width
                h = scr.Bounds.Height

                If x_pos <= scr.Bounds.Right AndAlso y_pos <= scr.Bounds.Bottom Then
                    max_x_pos = True
                    Exit For
                End If

            Next

            If max_x_pos = False Then
                ' StartMerker is cleared around the simulated click on tsm_NORM and set back to
                ' True afterwards.
                StartMerker = False

                tsm_NORM.PerformClick()

                StartMerker = True
            End If
            ' The form is shown and refreshed before the remaining settings are read, so the
            ' status text is visible while data loads.
            Me.Show()
            iBS_SetStatusText("Einlesen der Daten aktiv...")
            Me.Refresh()

            ' tsm_SCHRIST
            str_merk = iBSStr(GetItemID(DRVOR, "tsm_SCHRIST"))
            ' If SCHRIST is enabled, L_SCHRIST is also called straight away.
            If str_merk = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If str_merk = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            pranz_zh = iBSInt(GetItemID(DRVOR, "PRANZ_ZH"))
            ' A missing or zero PRANZ_ZH becomes 25, the same value the default row stores.
            If pranz_zh = 0 Then pranz_zh = 25

            ' tsm_TT
            str_merk = iBSStr(GetItemID(DRVOR, "tsm_TT"))
            ' For tsm_TT and EXART_EXCEL a missing item means checked. For the other flags a
            ' missing item means unchecked. In every case only "T" counts as on.
            If str_merk = "" Then
                tsm_TT.Checked = True
            Else
                If str_merk = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            ' tsm_QUER
            str_merk = iBSStr(GetItemID(DRVOR, "PDF_QUER"))
            If str_merk = "" Then
                tsm_QUER.Checked = False
            Else
                If str_merk = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If

            ' GRAD
            str_merk = iBSStr(GetItemID(DRVOR, "GRAD"))
            ' Only "9" to "12" select their font-size item. Anything else, including an empty
            ' value, checks tsm_08.
            If str_merk = "9" Then
                tsm_09.Checked = True
            ElseIf str_merk = "10" Then
                tsm_10.Checked = True
            ElseIf str_merk = "11" Then
                tsm_11.Checked = True
            ElseIf str_merk = "12" Then
                tsm_12.Checked = True
            Else
                tsm_08.Checked = True
            End If

            ' tsm_SW
            str_merk = iBSStr(GetItemID(DRVOR, "SCHWARZ_WEISS"))
            If str_merk = "" Then
                tsm_SW.Checked = False
            Else
                If str_merk = "T" Then
                    tsm_SW.Checked = True
                Else
                    tsm_SW.Checked = False
                End If
            End If

            ' EXART_EXCEL
            str_merk = iBSStr(GetItemID(DRVOR, "EXART_EXCEL"))
            If str_merk = "" Then
                tsm_EXART_EXCEL.Checked = True
            Else
                If str_merk = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If
            End If

            ' EXART_PDF
            str_merk = iBSStr(GetItemID(DRVOR, "EXART_PDF"))
            If str_merk = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If str_merk = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If

            str_merk = iBSStr(GetItemID(DRVOR, "STATUS"))
            If str_merk = "T" Then
                tsm_STATUS.Checked = True
            Else
                tsm_STATUS.Checked = False
            End If

            str_merk = iBSStr(GetItemID(DRVOR, "KUBEZ1"))
            If str_merk = "T" Then
                tsm_KUBEZ1.Checked = True
            Else
                tsm_KUBEZ1.Checked = False
            End If
            str_merk = iBSStr(GetItemID(DRVOR, "KUBEZ2"))
            If str_merk = "T" Then
                tsm_KUBEZ2.Checked = True
            Else
                tsm_KUBEZ2.Checked = False
            End If
            str_merk = iBSStr(GetItemID(DRVOR, "KUBEZ3"))
            If str_merk = "T" Then
                tsm_KUBEZ3.Checked = True
            Else
                tsm_KUBEZ3.Checked = False
            End If
            str_merk = iBSStr(GetItemID(DRVOR, "NAME1")) ' Bauherr
            If str_merk = "T" Then
                tsm_BAUHERR.Checked = True
            Else
                tsm_BAUHERR.Checked = False
            End If

            str_merk = iBSStr(GetItemID(DRVOR, "KALKULATOR"))
            If str_merk = "T" Then
                tsm_KALKULATOR.Checked = True
            Else
                tsm_KALKULATOR.Checked = False
            End If
            str_merk = iBSStr(GetItemID(DRVOR, "SUBMISSION"))
            If str_merk = "T" Then
                tsm_SUBMISSION.Checked = True
            Else
                tsm_SUBMISSION.Checked = False
            End If

            str_merk = iBSStr(GetItemID(DRVOR, "KALKULIERT"))
            If str_merk = "T" Then
                tsm_KALKULIERT.Checked = True
            Else
                tsm_KALKULIERT.Checked = False
            End If

            str_merk = iBSStr(GetItemID(DRVOR, "BAULEITER"))
            If str_merk = "T" Then
                tsm_BAULEITER.Checked = True
            Else
                tsm_BAULEITER.Checked = False
            End If

            str_merk = iBSStr(GetItemID(DRVOR, "PLANER"))
            If str_merk = "T" Then
                tsm_PLANER.Checked = True
            Else
                tsm_PLANER.Checked = False
            End If

            ' The radio buttons are not saved. Each load starts with RB_ALL selected and the
            ' others cleared.
            RB_ALL.Checked = True
            RB_KUBEZ1.Checked = False
            RB_BAUHERR.Checked = False
            RB_KALKULATOR.Checked = False
            RB_BAULEITER.Checked = False

        Catch ex As Exception
            Dim ST As New StackTrace(True)
            Dim FM As New Fehlermeldung(ST, ex, False, "")
            ' Leaving here skips the later reads and the call to L_HOLE_REF.
            Exit Sub
        Finally
            cmd.Dispose()
        End Try

        F7.ForeColor = BAR_Global.F7_FARBE_V
        F7.BackColor = BAR_Global.F7_FARBE_H

        ' The same command and adapter are reused to read the KABPR111 settings row of the current
        ' user. Only its GRUPPE_PRSUCH item is used.
        cmd.Parameters.Clear()
        Try
            With cmd
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KABPR111"
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
            End With

            daKAVOR.SelectCommand = cmd

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim CommandBuilder As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = CommandBuilder.GetInsertCommand(True)
            daKAVOR.UpdateCommand = CommandBuilder.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = CommandBuilder.GetDeleteCommand(True)


            Dim DRVOR As String = ""
            ' If that user has no KABPR111 row, tsm_GRUPPE keeps its current state.
            If dtKAVOR.Rows.Count > 0 Then
                DRVOR = dtKAVOR.Rows(0)("DRVOR")

                ' tsm_GRUPPE
                str_merk = iBSStr(GetItemID(DRVOR, "GRUPPE_PRSUCH"))
                If str_merk = "" Then
                    tsm_GRUPPE.Checked = False
                Else
                    If str_merk = "T" Then
                        tsm_GRUPPE.Checked = True
                    Else
                        tsm_GRUPPE.Checked = False
                    End If
                End If
            End If

        Catch ex As Exception
            Dim ST As New StackTrace(True)
            Dim FM As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally
            cmd.Dispose()
        End Try

        ' The PROANZ settings row of the same user supplies the starting range and group. This
        ' third read has no Try, so errors here reach the caller.
        cmd.Parameters.Clear()

        cmd.Connection = cnnPGMKAIBS
        cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
        cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "PROANZ"
        cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
        cmd.CommandType = CommandType.Text

        daKAVOR.SelectCommand = cmd

        dtKAVOR.Clear()
        daKAVOR.Fill(dtKAVOR)

        If dtKAVOR.Rows.Count > 0 Then

            Dim DRVOR As String = dtKAVOR.Rows(0)("DRVOR")

            pr_von1 = iBSStr(GetItemID(DRVOR, "PR_VON"))
            pr_bis1 = iBSStr(GetItemID(DRVOR, "PR_BIS"))
            pr_gruppe = iBSStr(GetItemID(DRVOR, "PR_GRUPPE"))

            ' The bounds are Strings, so this check compares them as text. When PR_VON sorts after
            ' PR_BIS, the upper bound is raised to the lower one. For example, "500" and "200"
            ' become "500" and "500".
            If pr_von1 > pr_bis1 Then
                pr_bis1 = pr_von1
            End If

        End If


        ' L_HOLE_REF runs only when the reads above did not leave early through a Catch.
        Call L_HOLE_REF()

    End Sub

End Class
