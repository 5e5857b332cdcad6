' Runs the item-list form's keyboard navigation, field highlighting, incremental search box,
' list-view toggle and startup. L_START is the entry point: it checks access, opens the two ODBC
' connections, loads lookup data through the L_HOLE_* routines and builds adapters for KASTL and
' KASEKT. It then shows the EKANZ grid and clears StartMerker. StartMerker stays True while
' startup runs, so SUEIN_KeyDown ignores keys until then. The grids share one docked area and only
' one is visible at a time. CB_GE, CB_MA and CB_LO select which of GEANZ, MAANZ and LOANZ the B_UM
' button acts on.
Imports System.Data
Imports System.Data.Odbc
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports GL

Partial Friend Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Definitionen"

#End Region

#Region "Feld-Ereignisse"
    Private Sub DD_GRUPPE_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_GRUPPE.KeyDown
        ' The key cases with empty branches do nothing here; they do not set Handled, so normal
        ' key handling still runs.
        Select Case e.KeyValue
            Case Keys.Up
            Case Keys.Down
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                ' Enter moves on to the follow-up field, FOLGE.
                FOLGE.Focus()
            ' Key value 127 runs the F7 button's click handler, the same as FOLGE_KeyDown does.
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub DD_GRUPPE_Leave(sender As Object, e As EventArgs) Handles DD_GRUPPE.Leave
        ' Leaving the field restores the display colours that were replaced by the active-field
        ' colours.
        DD_GRUPPE.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_GRUPPE.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub FOLGE_Enter(sender As Object, e As EventArgs) Handles FOLGE.Enter
        ' The first time focus enters FOLGE while ebene is 1, the form moves to level 2 and
        ' L_SCHALTEN runs once. Later entries at level 2 skip this.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        ' AKT_FELD records the focused field by name for code elsewhere in the form.
        AKT_FELD = "FOLGE"
        FOLGE.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        FOLGE.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Diese Teilleistung wird danach aufgerufen.")
        Me.Refresh()
    End Sub
    Private Sub FOLGE_KeyDown(sender As Object, e As KeyEventArgs) Handles FOLGE.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                RAL.Focus()
            Case Keys.Down
                EKANZ.Focus()
                ' This needs EKANZ to have at least one row, because Rows(0) is addressed
                ' directly. Focus lands on the ART cell of the first row.
                EKANZ.ActiveCell = EKANZ.Rows(0).Cells("ART")
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                EKANZ.Focus()
                EKANZ.ActiveCell = EKANZ.Rows(0).Cells("ART")
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub FOLGE_Leave(sender As Object, e As EventArgs) Handles FOLGE.Leave
        FOLGE.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        FOLGE.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Only one list is toggled per click. CB_GE is checked first, then CB_MA, then CB_LO. Each
    ''' list has three flags that work the same way. When *_org is True, clicks alternate between
    ''' the flat load (L_*_EIN) and the tree load (L_*_TREE). For example, with gegru_org and gegru
    ''' both True, the first click calls L_GE_EIN and sets gegru False, and the second calls
    ''' L_GE_TREE and sets gegru True again. When *_org is False, each click only flips the *tre
    ''' flag and reloads the tree.
    ''' </summary>
    Private Sub B_UM_Click(sender As Object, e As EventArgs) Handles B_UM.Click
        If CB_GE.Checked Then
            If gegru_org And gegru Then
                gegru = False
                getre = False
                ' The grid's DataSource is cleared before each reload so the next load binds to an
                ' empty grid.
                GEANZ.DataSource = Nothing
                L_GE_EIN()
            ElseIf gegru_org And Not gegru Then
                gegru = True
                GEANZ.DataSource = Nothing
                L_GE_TREE()
            Else
                If Not getre Then
                    getre = True
                Else
                    getre = False
                End If
                GEANZ.DataSource = Nothing
                L_GE_TREE()
            End If
        ElseIf CB_MA.Checked Then
            If magru_org And magru Then
                magru = False
                matre = False
                MAANZ.DataSource = Nothing
                L_MA_EIN()
            ElseIf magru_org And Not magru Then
                magru = True
                MAANZ.DataSource = Nothing
                L_MA_TREE()
            Else
                If Not matre Then
                    matre = True
                Else
                    matre = False
                End If
                MAANZ.DataSource = Nothing
                L_MA_TREE()
            End If
        ElseIf CB_LO.Checked Then
            If logru_org And logru Then
                logru = False
                lotre = False
                LOANZ.DataSource = Nothing
                L_LO_EIN()
            ElseIf logru_org And Not logru Then
                logru = True
                LOANZ.DataSource = Nothing
                L_LO_TREE()
            Else
                If Not lotre Then
                    lotre = True
                Else
                    lotre = False
                End If
                LOANZ.DataSource = Nothing
                L_LO_TREE()
            End If
        End If
    End Sub
    Private Sub tsm_N_Click(sender As Object, e As EventArgs) Handles tsm_N.Click
        TLANZ.Focus()
    End Sub
    Private Sub tsm_F_Click(sender As Object, e As EventArgs) Handles tsm_F.Click
        ' The search box is hidden by default and is shown only through this menu item.
        SUEIN.Visible = True
        SUEIN.Focus()
    End Sub
    Private Sub tsm_X_Click(sender As Object, e As EventArgs) Handles tsm_X.Click
        H_NUMMER.Focus()
    End Sub
    Private Sub SUEIN_TextChanged(sender As Object, e As EventArgs) Handles SUEIN.TextChanged
        ' Input is trimmed, and L_START sets SUEIN to lower case. A leading '#' selects
        ' begins-with mode. For example, "#abc" searches "abc" with beginntMit True, while "abc"
        ' searches with beginntMit False. An empty box or a lone "#" returns without searching.
        Dim suchText As String = iBSStr(SUEIN.Value).Trim
        Dim beginntMit As Boolean = True
        If suchText = "" Then Exit Sub
        If suchText.Substring(0, 1) = "#" Then
            Dim laenge As Integer = suchText.Length
            If laenge = 1 Then Exit Sub
            beginntMit = True
            suchText = suchText.Substring(1, laenge - 1)
        Else
            beginntMit = False
        End If
        ' The search runs against the dvKASTL view on every keystroke.
        BAR_Subs.SUCHEN(dvKASTL, suchText, beginntMit)
    End Sub
    Private Sub SUEIN_Enter(sender As Object, e As EventArgs) Handles SUEIN.Enter
        iBS_SetStatusText("Suchbegriff 'Buchstabenweise' eingeben, dann mit Enter oder Strg+N in der Liste navigieren. Die Eingabe '#' und Suchbegriff sucht nach dem Schema: Beginnt mit...")
        Me.Refresh()
    End Sub
    Private Sub SUEIN_KeyDown(sender As Object, e As KeyEventArgs) Handles SUEIN.KeyDown
        ' Keys are ignored while L_START is still running, because StartMerker is set True there
        ' and reset only at the end of a successful start.
        If StartMerker Then Exit Sub
        Select Case e.KeyValue
            Case Keys.Up
            Case Keys.Down
                ' Down and Enter both hand focus to the TLANZ list and hide the search box again.
                TLANZ.Focus()
                SUEIN.Visible = False
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.PageUp
            Case Keys.Home
            Case Keys.Enter
                TLANZ.Focus()
                SUEIN.Visible = False
            Case Keys.End
        End Select
    End Sub
    Private Sub SUEIN_Leave(sender As Object, e As EventArgs) Handles SUEIN.Leave
    End Sub
#End Region

#Region "Steuerungsfunktionen"
    ''' <summary>
    ''' "AUS" hides the progress bar and shows the three list grids again. Any other ART shows the
    ''' bar in place of the grids. The bar is reset to 0 with Maximum V_MAX and a step of 1, so each
    ''' PerformStep advances by one.
    ''' </summary>
    Private Sub L_PB_ANZ(ART As String, V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
            MAANZ.Show()
            GEANZ.Show()
            LOANZ.Show()
        Else
            UPB.Value = 0
            UPB.Show()
            UPB.Width = 250
            MAANZ.Hide()
            GEANZ.Hide()
            LOANZ.Hide()
            UPB.Maximum = V_MAX
            ' UPB_WiN keeps the themed fill. Otherwise the theme alpha is made transparent so the
            ' global progress colours take effect.
            If BAR_Global.UPB_WiN Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
                UPB.FillAppearance.ForeColor = BAR_Global.UPB_FARBE_V
                UPB.FillAppearance.BackColor = BAR_Global.UPB_FARBE_H
            End If
            UPB.Step = 1
        End If
    End Sub
    Private Sub L_START()
        ' If "030" appears anywhere in the forbidden-variants string, an OK-only message is shown
        ' and the form closes before any connection is opened.
        If BAR_Global.VerboteneVarianten.IndexOf("030") >= 0 Then
            ' ASKText is rebuilt from empty. It holds text slots T0 to T5, button slots B0 to B5
            ' and the BI marker, and unused slots are set to "". DollarStatus is reset before
            ' BAR_Subs.ASK runs.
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
            BAR_Subs.ASK()
            Me.Close()
            Exit Sub
        End If
        KASOUT.START_INI()
        L_SCHRIST()

        PALAB(Me)

        ' These two labels are set bold after L_SCHRIST, so its font loop does not replace them.
        A_STD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        A_KOS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)


        ' StartMerker blocks SUEIN keyboard handling until startup completes.
        StartMerker = True
        SCHRITT.Height = 25
        SCHRITT.Value = 1
        H_COPY.Visible = False

        CB_LOE.Visible = False

        UPB.Width = 200
        SUEIN.Visible = False

        XXANZ.Hide()
        XXANZ.Width = TLANZ.Width
        XXANZ.Height = TLANZ.Height
        CB_SUCH.Visible = False

        Try

            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            ' A failed connection open is not reported here. It only sets DollarStatus to -999,
            ' which is checked after L_HOLE_VG.
            BAR_Global.DollarStatus = -999
        End Try

        EKANZ.Hide()
        ' All grids are docked to fill the same area and hidden. Callers choose which one to show.
        EKANZ.Dock = DockStyle.Fill
        TLANZ.Hide()
        TLANZ.Dock = DockStyle.Fill
        XXANZ.Hide()
        XXANZ.Dock = DockStyle.Fill
        MAANZ.Hide()
        MAANZ.Dock = DockStyle.Fill
        LOANZ.Hide()
        LOANZ.Dock = DockStyle.Fill
        GEANZ.Hide()
        GEANZ.Dock = DockStyle.Fill

        EKANZ.DataSource = Nothing

        Me.Text = "[" & BAR_Global.TL_FIRMA & "] · " & Me_Text
        Me.AutoScroll = True
        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = BAR_Global.STATUS_FARBE_V
        iBS_StatusStrip.BackColor = BAR_Global.STATUS_FARBE_H

        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi

        L_HOLE_VG()

        ' A negative DollarStatus, tested after L_HOLE_VG has run, sends the form to L_ENDE
        ' instead of loading data.
        If BAR_Global.DollarStatus < 0 Then
            L_ENDE()
        Else

            L_HOLE_SM()
            L_HOLE_GR()
            L_HOLE_KT()
            L_HOLE_KA()
            L_HOLE_SA()
            ' In batch mode L_HOLE_TL is skipped here, and the BGW worker is started at the end of
            ' startup instead.
            If tsm_BATCH.Checked = False Then
                L_HOLE_TL()
            End If

            ' The unit drop-down both shows and returns the ME column.
            H_ME.DataSource = BAR_Subs.Lese_Mengeneinheiten
            H_ME.DisplayMember = "ME"
            H_ME.ValueMember = "ME"

            L_LO_TREE()
            L_MA_TREE()
            L_GE_TREE()

            Dim cmdPGMDB As New OdbcCommand

            cmdPGMDB.Parameters.Clear()
            Try
                cmdPGMDB.Connection = cnnPGMKAIBS
                ' The FIRMA = -1 select supplies the adapter's SelectCommand. OdbcCommandBuilder
                ' derives the insert, update and delete commands from it, so the adapter must be
                ' assigned before the builder is created.
                cmdPGMDB.CommandText = "SELECT * FROM KASTL WHERE FIRMA = -1"
                cmdPGMDB.CommandType = CommandType.Text
                daKASTL.SelectCommand = cmdPGMDB
                dtKASTL = New DataTable()
                daKASTL.Fill(dtKASTL)
            Catch ex As Exception

                Dim neu As New Fehlermeldung(New StackTrace(), ex, False, "")
                ' On error the failure is reported through Fehlermeldung and startup returns at
                ' once. EKANZ stays hidden and StartMerker stays True.
                Exit Sub
            Finally

            End Try

            Try
                cbKASTL = New OdbcCommandBuilder(daKASTL)
                ' Passing True makes the generated commands use column names as parameter names.
                daKASTL.InsertCommand = cbKASTL.GetInsertCommand(True)
                daKASTL.UpdateCommand = cbKASTL.GetUpdateCommand(True)
                daKASTL.DeleteCommand = cbKASTL.GetDeleteCommand(True)
            Catch ex As Exception

                Dim neu As New Fehlermeldung(New StackTrace(), ex, False, "")
                Exit Sub
            Finally

            End Try


            Dim cmdPGMKA As New OdbcCommand

            cmdPGMKA.Parameters.Clear()
            Try
                cmdPGMKA.Connection = cnnPGMKAIBS
                ' KASEKT uses the same pattern as KASTL, on the same connection.
                cmdPGMKA.CommandText = "SELECT * FROM KASEKT WHERE FIRMA = -1"
                cmdPGMKA.CommandType = CommandType.Text
                daKASEKT.SelectCommand = cmdPGMKA
                dtKASEKT = New DataTable()
                daKASEKT.Fill(dtKASEKT)
            Catch ex As Exception

                Dim neu As New Fehlermeldung(New StackTrace(), ex, False, "")
                Exit Sub
            Finally

            End Try

            Try
                cbKASEKT = New OdbcCommandBuilder(daKASEKT)
                daKASEKT.InsertCommand = cbKASEKT.GetInsertCommand(True)
                daKASEKT.UpdateCommand = cbKASEKT.GetUpdateCommand(True)
                daKASEKT.DeleteCommand = cbKASEKT.GetDeleteCommand(True)
            Catch ex As Exception

                Dim neu As New Fehlermeldung(New StackTrace(), ex, False, "")
                Exit Sub
            Finally

            End Try

            SUEIN.Visible = False

            SUEIN.Appearance.ForeColor = Color.Black
            SUEIN.Appearance.BackColor = Color.Wheat
            SUEIN.CharacterCasing = CharacterCasing.Lower

            EKANZ.Show()

            UTOOLTIP.Enabled = BAR_Global.TOOLTIP_EIN
            UTOOLTIP.InitialDelay = BAR_Global.TT_DELAY
            ' Tooltips are enabled only when the global setting is on and the tsm_TT menu item is
            ' checked. When the global setting is off, the menu tick is cleared too.
            If BAR_Global.TOOLTIP_EIN = True Then
                If tsm_TT.Checked = False Then
                    UTOOLTIP.Enabled = False
                End If
            Else
                tsm_TT.Checked = False
                UTOOLTIP.Enabled = False
            End If
            L_ANZ()
            ' Startup always opens on the GE list, with the MA and LO check boxes cleared to
            ' match.
            CB_GE.Checked = True
            CB_MA.Checked = False
            CB_LO.Checked = False
            MAANZ.Hide()
            LOANZ.Hide()
            GEANZ.Show()
            If tsm_BATCH.Checked = True Then
                BGW.RunWorkerAsync()
            End If
            StartMerker = False
        End If

    End Sub
    Private Sub L_SCHRIST()

        ' Only controls placed directly on the form are changed, so nested children keep their own
        ' fonts. A global "Bold" setting takes precedence over the menu and also enlarges H_NUMMER
        ' to 9 pt. The tsm_SCHRIST menu item alone makes everything bold but leaves H_NUMMER as it
        ' was. "Regular" keeps H_NUMMER bold at 8 pt. Any other global value with the menu
        ' unticked leaves all fonts unchanged.
        If BAR_Global.SCHRIST = "Bold" Then

            For Each ctl As Windows.Forms.Control In Me.Controls
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            Next ctl
            H_NUMMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        ElseIf tsm_SCHRIST.Checked = True Then

            For Each ctl As Windows.Forms.Control In Me.Controls
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            Next ctl

        Else
            If BAR_Global.SCHRIST = "Regular" Then

                For Each ctl As Windows.Forms.Control In Me.Controls
                    ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                Next ctl
                H_NUMMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            End If
        End If
    End Sub

#End Region

#Region "Standard-Ereignisse"
    Private Sub H_ME_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles H_ME.InitializeLayout
        Try
            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            H_ME.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            H_ME.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            band.ColHeadersVisible = True

            For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In band.Columns

                col.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                col.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                ' Keys are compared in lower case, so column names match regardless of their case
                ' in the data. Every column other than the three listed is hidden.
                Select Case col.Key.ToLower

                    Case "me__"
                        col.Header.Caption = "ME"
                        col.Width = 60
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        col.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    Case "bez_"
                        col.Header.Caption = "Bezeichnung"
                        col.Width = 100
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        col.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H

                    Case "kzme"
                        col.Header.Caption = "Nr"
                        col.Width = 30
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        col.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H

                    Case Else
                        col.Hidden = True
                End Select

            Next
            Dim idx As Integer
            ' The counter starts at -1 so the three shown columns receive VisiblePositions 0, 1
            ' and 2 in the order ME, Bezeichnung, Nr.
            idx = -1
            idx = idx + 1
            ' These lookups address the columns by name directly. If any of the three is missing,
            ' the exception is caught and reported through Fehlermeldung.
            e.Layout.Bands(0).Columns("ME__").Header.VisiblePosition = idx
            idx = idx + 1
            e.Layout.Bands(0).Columns("BEZ_").Header.VisiblePosition = idx
            idx = idx + 1
            e.Layout.Bands(0).Columns("KZME").Header.VisiblePosition = idx

        Catch ex As Exception
            Dim neu As New Fehlermeldung(New StackTrace(), ex, False, "")
        End Try
    End Sub
    Private Sub tsm_SW_Click(sender As Object, e As EventArgs) Handles tsm_SW.Click
        ' The notice appears only when the item is ticked. Unticking it shows nothing.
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
            BAR_Subs.ASK()
        End If
        ' The options drop-down is reopened after the click, so the menu stays open for further
        ' settings.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

#End Region

End Class
