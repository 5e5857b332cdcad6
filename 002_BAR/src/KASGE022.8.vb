' Form logic for the device-detail fields (SAKO, LSTG, VERBRAUCH, SCHMIFA, DD_GRUPPE, STD_REIFEN),
' the lookups of KASKOA, KASLON and KASMAT rows over ODBC, and the form's start routine. Enter,
' KeyDown and Leave handlers share the same form state: the ebene level, AKT_FELD, the
' active/display colour pairs and the status text. The lookup methods report their outcome only
' through DollarStatus (0 found, -1 not found, empty input or error) and show a one-button ASK
' message when a key is missing. L_START checks access, opens both connections, loads the lookup
' lists, prepares an updatable empty dtKASGER, and calls L_ANZ last.
Imports VB = Microsoft.VisualBasic
Imports GL
Imports CYLARIA.ENTW.iBS
Imports System.Data
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports Infragistics.Win

Partial Friend Class KASGE022
    Inherits iBSForm

#Region "Enter..."
    ''' <summary>
    ''' Each Enter handler here shows GEANZ and hides LOANZ and MAANZ, so the GEANZ panel is the one
    ''' visible while these fields have focus. It records the field name in AKT_FELD, paints the
    ''' field in the active colours and sets a status text for it. The matching Leave handler below
    ''' restores the display colours and clears the status text.
    ''' </summary>
    Private Sub SAKO_Enter(sender As Object, e As EventArgs) Handles SAKO.Enter
        GEANZ.Show()
        LOANZ.Hide()
        MAANZ.Hide()

        ' Only a step from level 1 changes ebene and calls L_SCHALTEN, so it runs once on the
        ' first entry into these fields; at any other level ebene stays as it is.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "SAKO"
        SAKO.Appearance.ForeColor = FARBE_AKT_V
        SAKO.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Sachkonto in der Betriebsbuchhaltung.")
        ' Refresh repaints at once, so the new colours and status text are visible before the next
        ' input is handled.
        Me.Refresh()
    End Sub
    Private Sub LSTG_Enter(sender As Object, e As EventArgs) Handles LSTG.Enter
        GEANZ.Show()
        LOANZ.Hide()
        MAANZ.Hide()

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "LSTG"
        LSTG.Appearance.ForeColor = FARBE_AKT_V
        LSTG.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Leistung dieses Gerätes in KW.")
        Me.Refresh()
    End Sub
    Private Sub VERBRAUCH_Enter(sender As Object, e As EventArgs) Handles VERBRAUCH.Enter
        GEANZ.Show()
        LOANZ.Hide()
        MAANZ.Hide()

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "VERBRAUCH"
        VERBRAUCH.Appearance.ForeColor = FARBE_AKT_V
        VERBRAUCH.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Verbrauch des Gerätes in Ltr / KW x Stunden.")
        Me.Refresh()
    End Sub
    Private Sub SCHMIFA_Enter(sender As Object, e As EventArgs) Handles SCHMIFA.Enter
        GEANZ.Show()
        LOANZ.Hide()
        MAANZ.Hide()

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "SCHMIFA"
        SCHMIFA.Appearance.ForeColor = FARBE_AKT_V
        SCHMIFA.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Schmierstofffaktor für dieses Gerät.")
        Me.Refresh()
    End Sub
    Private Sub DD_GRUPPE_Enter(sender As Object, e As EventArgs) Handles DD_GRUPPE.Enter
        GEANZ.Show()
        LOANZ.Hide()
        MAANZ.Hide()

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "DD_GRUPPE"
        DD_GRUPPE.Appearance.ForeColor = FARBE_AKT_V
        DD_GRUPPE.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Gerätegruppe für dieses Gerät.")
        Me.Refresh()
    End Sub
#End Region

#Region "KeyDowns..."
    ''' <summary>
    ''' The KeyDown handlers form one vertical chain: STD_REIFEN, SAKO, LSTG, VERBRAUCH, SCHMIFA,
    ''' DD_GRUPPE, then the F8 button. Up moves one field back, and Down and Enter move one field
    ''' forward.
    ''' </summary>
    Private Sub STD_REIFEN_KeyDown(sender As Object, e As KeyEventArgs) Handles STD_REIFEN.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                GEWICHT.Focus()
            Case Keys.Down
                SAKO.Focus()
            ' Right, Left, PageDown, Home and End have empty cases, so these keys get no special
            ' handling in this field; the same holds in every handler of this region.
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                SAKO.Focus()
            ' F16 clicks F7 from any field in the chain, so F7's action does not depend on which
            ' field has focus.
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub SAKO_KeyDown(sender As Object, e As KeyEventArgs) Handles SAKO.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                STD_REIFEN.Focus()
            Case Keys.Down
                LSTG.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                LSTG.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub LSTG_KeyDown(sender As Object, e As KeyEventArgs) Handles LSTG.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                SAKO.Focus()
            Case Keys.Down
                VERBRAUCH.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                VERBRAUCH.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub VERBRAUCH_KeyDown(sender As Object, e As KeyEventArgs) Handles VERBRAUCH.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                LSTG.Focus()
            Case Keys.Down
                SCHMIFA.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                SCHMIFA.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub SCHMIFA_KeyDown(sender As Object, e As KeyEventArgs) Handles SCHMIFA.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                VERBRAUCH.Focus()
            Case Keys.Down
                DD_GRUPPE.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                DD_GRUPPE.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' DD_GRUPPE is the end of the chain: Down and Enter leave the input fields and put focus on
    ''' the F8 button.
    ''' </summary>
    Private Sub DD_GRUPPE_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_GRUPPE.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                SCHMIFA.Focus()
            Case Keys.Down
                F8.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                F8.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
#End Region

#Region "Leave..."
    ''' <summary>
    ''' Each Leave handler switches its field back to the display colours FARBE_ANZ_V/FARBE_ANZ_H
    ''' and empties the status text set on Enter.
    ''' </summary>
    Private Sub STD_REIFEN_Leave(sender As Object, e As EventArgs) Handles STD_REIFEN.Leave
        STD_REIFEN.Appearance.ForeColor = FARBE_ANZ_V
        STD_REIFEN.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub SAKO_Leave(sender As Object, e As EventArgs) Handles SAKO.Leave
        SAKO.Appearance.ForeColor = FARBE_ANZ_V
        SAKO.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub LSTG_Leave(sender As Object, e As EventArgs) Handles LSTG.Leave
        LSTG.Appearance.ForeColor = FARBE_ANZ_V
        LSTG.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub VERBRAUCH_Leave(sender As Object, e As EventArgs) Handles VERBRAUCH.Leave
        VERBRAUCH.Appearance.ForeColor = FARBE_ANZ_V
        VERBRAUCH.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub SCHMIFA_Leave(sender As Object, e As EventArgs) Handles SCHMIFA.Leave
        SCHMIFA.Appearance.ForeColor = FARBE_ANZ_V
        SCHMIFA.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub DD_GRUPPE_Leave(sender As Object, e As EventArgs) Handles DD_GRUPPE.Leave
        DD_GRUPPE.Appearance.ForeColor = FARBE_ANZ_V
        DD_GRUPPE.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
#End Region

#Region "Besonderheiten..."
    ''' <summary>
    ''' L_PB_ANZ configures the UPB progress bar. ART = "AUS" only hides it. Any other value resets
    ''' it to 0, shows it 250 wide, and sets Maximum to V_MAX with Step 1. For example, V_MAX = 40
    ''' takes 40 single steps to fill the bar.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String,
                 ByVal V_MAX As Int32)


        If ART = "AUS" Then
            UPB.Hide()
            Exit Sub
        End If

        UPB.Value = 0
        UPB.Show()
        UPB.Width = 250
        UPB.Maximum = V_MAX

        ' With UPB_WiN the themed fill is kept; otherwise the theme alpha is made transparent so
        ' that the UPB_FARBE colours are what is drawn.
        If UPB_WiN = True Then
            UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
        Else
            UPB.FillAppearance.ThemedElementAlpha = Alpha.Transparent
            UPB.FillAppearance.ForeColor = UPB_FARBE_V
            UPB.FillAppearance.BackColor = UPB_FARBE_H
        End If

        UPB.Step = 1
    End Sub
    ''' <summary>
    ''' L_LESE_KASKOA loads the cost type row for company KA_FIRMA and number _knr into dtKASKOA.
    ''' DollarStatus is 0 when a row is found and -1 otherwise.
    ''' </summary>
    Public Overloads Sub L_LESE_KASKOA(_knr As String)

        DollarStatus = 0

        ' When DD_KA_LO is empty, the method returns -1 without querying, and dtKASKOA keeps
        ' whatever it held before.
        If DD_KA_LO.Value = "" Then
            DollarStatus = -1
            Exit Sub
        End If

        Dim cmdKASKOA As New OdbcCommand

        Try

            With cmdKASKOA
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KASKOA WHERE FIRMA = ? AND NUMMER = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KA_FIRMA
                .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _knr
                .CommandType = CommandType.Text
            End With

            ' The adapter keeps this command as its SelectCommand. A new DataTable on every call
            ' means rows from an earlier lookup never mix with the new result.
            daKASKOA.SelectCommand = cmdKASKOA

            dtKASKOA = New DataTable
            daKASKOA.Fill(dtKASKOA)

            ' No row: ASKText is rebuilt from scratch with the message in T0, T1–T5 empty, and
            ' only button B0 labelled "OK", with BI set to "F". DollarStatus is set to 0 before
            ' ASK and to -1 after it, so the caller sees -1 whatever ASK leaves in the flag.
            If dtKASKOA.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Kostenart '" & _knr & "' ist nicht vorhanden!")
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
                DollarStatus = -1
                Exit Sub
            End If

        Catch ex As Exception
            ' Any ODBC or fill error is passed with the current stack trace to Fehlermeldung, and
            ' the lookup counts as failed (-1).
            Dim st = New StackTrace(0)
            Dim fm As New Fehlermeldung(st, ex, False, "")

            DollarStatus = -1
        Finally
            ' The Finally block disposes the command on every path, including the Exit Sub inside
            ' the Try. The adapter still references the disposed command afterwards.
            If Not cmdKASKOA Is Nothing Then
                cmdKASKOA.Dispose()
            End If
        End Try


    End Sub
    ''' <summary>
    ''' L_LESE_KASLON follows the same pattern as L_LESE_KASKOA. It uses a three-part key (company
    ''' LO_FIRMA, catalog DD_KT_LO, number LO_GRU), fills dtKASLON and returns -1 when LO_GRU is
    ''' empty, the row is missing or the query fails.
    ''' </summary>
    Public Overloads Sub L_LESE_KASLON()

        DollarStatus = 0

        If LO_GRU.Value = "" Then
            DollarStatus = -1
            Exit Sub
        End If

        Dim cmdKASLON As New OdbcCommand

        Try

            With cmdKASLON
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KASLON WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = LO_FIRMA
                .Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KT_LO.Value
                .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = LO_GRU.Value
                .CommandType = CommandType.Text
            End With

            daKASLON.SelectCommand = cmdKASLON

            dtKASLON = New DataTable
            daKASLON.Fill(dtKASLON)

            If dtKASLON.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Lohngruppe '" & LO_GRU.Value & "' ist nicht vorhanden!")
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
                DollarStatus = -1
                Exit Sub
            End If

        Catch ex As Exception
            Dim st = New StackTrace(0)
            Dim fm As New Fehlermeldung(st, ex, False, "")

            DollarStatus = -1
        Finally
            If Not cmdKASLON Is Nothing Then
                cmdKASLON.Dispose()
            End If
        End Try


    End Sub
    ''' <summary>
    ''' L_LESE_KASMAT repeats the pattern for dtKASMAT. The key is company LO_FIRMA (the same
    ''' company value as the KASLON lookup), catalog DD_KT_MA and number MA_GRU.
    ''' </summary>
    Public Overloads Sub L_LESE_KASMAT()

        DollarStatus = 0

        If MA_GRU.Value = "" Then
            DollarStatus = -1
            Exit Sub
        End If

        Dim cmdKASMAT As New OdbcCommand

        Try

            With cmdKASMAT
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = LO_FIRMA
                .Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KT_MA.Value
                .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = MA_GRU.Value
                .CommandType = CommandType.Text
            End With

            daKASMAT.SelectCommand = cmdKASMAT

            dtKASMAT = New DataTable
            daKASMAT.Fill(dtKASMAT)

            If dtKASMAT.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Das Material '" & MA_GRU.Value & "' ist nicht vorhanden!")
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
                DollarStatus = -1
                Exit Sub
            End If

        Catch ex As Exception
            Dim st = New StackTrace(0)
            Dim fm As New Fehlermeldung(st, ex, False, "")

            DollarStatus = -1
        Finally
            If Not cmdKASMAT Is Nothing Then
                cmdKASMAT.Dispose()
            End If
        End Try


    End Sub
    ''' <summary>
    ''' L_START runs the form's setup in a fixed order: access check, connections, panel layout,
    ''' lookup lists, an updatable empty dtKASGER, the search box and tooltips, and finally L_ANZ.
    ''' </summary>
    Private Sub L_START()

        ' IndexOf is a substring test, so the form is blocked whenever "022" occurs anywhere in
        ' VerboteneVarianten, for example inside "0221" as well.
        If VerboteneVarianten.IndexOf("022") >= 0 Then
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
            ASK()

            ' Exit Sub after Close keeps the rest of the setup, including opening the connections,
            ' from running.
            Close()
            Exit Sub
        End If

        KASOUT.START_INI()

        L_SCHRIST()

        PALAB(Me)

        H_COPY.Visible = False
        H_COPY_KAT.Visible = False
        CB_LOE.Visible = False
        StartMerker = True
        SUEIN.Visible = False

        SCHRITT.Height = 25
        SCHRITT.Value = 1

        ' A failure to open either connection only sets DollarStatus to -999, with no message.
        ' Setup continues, and the check after L_HOLE_VG ends the form through L_ENDE if the
        ' status is still negative there.
        Try

            cnnPGMDBIBS.ConnectionString = cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            DollarStatus = -999
        End Try


        ' All four panels start hidden and docked to fill the same area; the Enter handlers later
        ' show the one that matches the focused field.
        GEANZ.Hide()
        GEANZ.Dock = DockStyle.Fill

        LOANZ.Hide()
        LOANZ.Dock = DockStyle.Fill

        MAANZ.Hide()
        MAANZ.Dock = DockStyle.Fill

        XXANZ.Hide()
        XXANZ.Dock = DockStyle.Fill

        ' The title shows the company in brackets; GE_FIRMA = 5 gives "[5] · " followed by
        ' Me_Text.
        Me.Text = "[" & GE_FIRMA & "] · " & Me_Text

        Me.AutoScroll = True

        iBS_SetStatusTextWidth(9999)

        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        Me.AutoScaleMode = AutoScaleMode.Dpi

        L_HOLE_VG()

        ' A negative status at this point ends the form through L_ENDE, before any of the lookup
        ' lists below are loaded.
        If DollarStatus < 0 Then
            L_ENDE()
            Exit Sub
        End If

        ' The remaining lookup loaders run in this fixed order, and their DollarStatus is not
        ' checked here.
        L_HOLE_SM()
        L_HOLE_KT()
        L_HOLE_KA()
        L_HOLE_LO()
        L_HOLE_MA()
        L_HOLE_GR()
        L_HOLE_GE()

        ' The H_ME list is bound with ME as both the shown text and the stored value, so the
        ' selected value is the unit text itself.
        H_ME.DataSource = Lese_Mengeneinheiten()
        H_ME.DisplayMember = "ME"
        H_ME.ValueMember = "ME"


        ' The FIRMA = -1 query fills dtKASGER with the KASGER columns. The command builder needs
        ' this SelectCommand to derive the insert, update and delete commands below.
        Dim cmdKASGER As New OdbcCommand

        cmdKASGER.Parameters.Clear()

        Try
            With cmdKASGER
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KASGER WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With

            daKASGER.SelectCommand = cmdKASGER

            dtKASGER = New DataTable
            daKASGER.Fill(dtKASGER)
        Catch ex As Exception
            Dim st = New StackTrace(0)
            Dim fm As New Fehlermeldung(st, ex, False, "")
            ' A failure here stops L_START, so the command builder, the search box, the tooltip
            ' setup and L_ANZ are all skipped.
            Exit Sub
        Finally

        End Try

        Try
            cbKASGER = New OdbcCommandBuilder(daKASGER)
            ' Passing True makes the generated commands name their parameters after the KASGER
            ' columns, for the later Update calls through daKASGER.
            daKASGER.InsertCommand = cbKASGER.GetInsertCommand(True)
            daKASGER.UpdateCommand = cbKASGER.GetUpdateCommand(True)
            daKASGER.DeleteCommand = cbKASGER.GetDeleteCommand(True)

        Catch ex As Exception
            Dim st = New StackTrace(0)
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub

        Finally

        End Try

        SUEIN.Visible = False
        ' SUEIN sits 10 pixels right of the splitter position and 25 down; a SplitterDistance of
        ' 300 puts it at x = 310. Typed text is converted to lower case.
        SUEIN.Location = New System.Drawing.Point(SPLITTER_VER.SplitterDistance + 10, 25)
        SUEIN.Width = 250
        SUEIN.Appearance.ForeColor = Color.Black
        SUEIN.Appearance.BackColor = Color.Wheat
        SUEIN.CharacterCasing = CharacterCasing.Lower

        UTOOLTIP.Enabled = TOOLTIP_EIN    'Init

        UTOOLTIP.InitialDelay = TT_DELAY  'Init

        ' With TOOLTIP_EIN off, tooltips are disabled and the menu check is cleared. With it on,
        ' they stay enabled only while tsm_TT is checked.
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If

        ' L_ANZ runs last, after the connections, the lookup lists and dtKASGER are in place.
        L_ANZ()

    End Sub
#End Region

End Class
