' Holds the startup, settings-saving and shutdown logic of the QUICKY form. Load calls L_START,
' which keeps the form hidden while it applies fonts and colours, opens both ODBC connections, and
' sets up the shared KAVOR and KAUSERZ adapters with generated commands. It then runs the L_HOLE_*
' loaders and shows the form. Closing is cancelled at first and only allowed once the optional
' confirmation passes. After that, L_SETZE_PF, L_SETZE_VG (which ends by calling L_SETZE_PV) and
' L_LIZ_AB write state back. Every method reuses the same adapter and table fields, so each one
' points the SelectCommand at its own query before filling.
Imports System.Drawing.Printing
Imports combit.ListLabel27
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS
''' <summary>
''' Fenster-Name : QUICKY
''' </summary>


Partial Public Class QUICKY
    Inherits iBSForm


    ''' <summary>
    ''' Writes the projects listed in the PVANZ grid into the ten company/project slot pairs of the
    ''' current user's KAUSERZ row, then saves that row.
    ''' </summary>
    Private Sub L_SETZE_PV()
        ' Modal instances hide PVANZ in L_START, so they have no list to save.
        If Me.Modal = True Then Exit Sub

        Dim daKAUSERZcmd As New Odbc.OdbcCommand
        Dim cbKAUSERZ As Odbc.OdbcCommandBuilder

        Try
            daKAUSERZcmd.Connection = cnnPGMKAIBS
            daKAUSERZcmd.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
            daKAUSERZcmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            daKAUSERZcmd.CommandType = CommandType.Text

            ' The shared adapter gets a new SelectCommand filtered by the current user. Fill adds
            ' the result to the dtKAUSERZ table that L_START created.
            daKAUSERZ.SelectCommand = daKAUSERZcmd

            daKAUSERZ.Fill(dtKAUSERZ)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim f As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        ' Insert, update and delete commands are rebuilt from this adapter's SelectCommand.
        ' Passing True makes the generated parameters take their names from the columns.
        cbKAUSERZ = New Odbc.OdbcCommandBuilder(daKAUSERZ)
        daKAUSERZ.InsertCommand = cbKAUSERZ.GetInsertCommand(True)
        daKAUSERZ.UpdateCommand = cbKAUSERZ.GetUpdateCommand(True)
        daKAUSERZ.DeleteCommand = cbKAUSERZ.GetDeleteCommand(True)

        Dim BEN As Integer
        Dim Proj As String
        BEN = AppVar.FIRMA
        Proj = PROJEKT_NR

        ' All ten slots are reset first. A slot that gets no grid entry below is then saved as 0
        ' and "", so it does not keep an old value.
        dtKAUSERZ.Rows(0).Item("P1_FIRMA") = 0
        dtKAUSERZ.Rows(0).Item("P1_PROJEKT") = ""
        dtKAUSERZ.Rows(0).Item("P2_FIRMA") = 0
        dtKAUSERZ.Rows(0).Item("P2_PROJEKT") = ""
        dtKAUSERZ.Rows(0).Item("P3_FIRMA") = 0
        dtKAUSERZ.Rows(0).Item("P3_PROJEKT") = ""
        dtKAUSERZ.Rows(0).Item("P4_FIRMA") = 0
        dtKAUSERZ.Rows(0).Item("P4_PROJEKT") = ""
        dtKAUSERZ.Rows(0).Item("P5_FIRMA") = 0
        dtKAUSERZ.Rows(0).Item("P5_PROJEKT") = ""
        dtKAUSERZ.Rows(0).Item("P6_FIRMA") = 0
        dtKAUSERZ.Rows(0).Item("P6_PROJEKT") = ""
        dtKAUSERZ.Rows(0).Item("P7_FIRMA") = 0
        dtKAUSERZ.Rows(0).Item("P7_PROJEKT") = ""
        dtKAUSERZ.Rows(0).Item("P8_FIRMA") = 0
        dtKAUSERZ.Rows(0).Item("P8_PROJEKT") = ""
        dtKAUSERZ.Rows(0).Item("P9_FIRMA") = 0
        dtKAUSERZ.Rows(0).Item("P9_PROJEKT") = ""
        dtKAUSERZ.Rows(0).Item("P0_FIRMA") = 0
        dtKAUSERZ.Rows(0).Item("P0_PROJEKT") = ""

        Dim P As String()
        Dim PPF As String()

        Dim ZP As Integer = 0

        Try
            For Each PV_ROW As UltraGridRow In PVANZ.Rows
                ' The PRO cell is split at the middle dot, and the part before it is split at "/".
                ' For example, "12/ABC · Text" gives P(0) = "12/ABC " and PPF = {"12", "ABC "}.
                ' That stores company 12 and project "ABC".
                P = iBSStr(PV_ROW.Cells("PRO").Value).Split("·")
                PPF = P(0).Split("/")

                Try
                    ' An entry with nothing after the dot is skipped and does not take a slot. An
                    ' entry without a dot, or without a "/", throws when P(1) or PPF(1) is read.
                    ' The inner Catch swallows that, so the row is skipped.
                    If P(1) = "" Then
                    Else
                        ' ZP is the next free slot. Slots fill in the order P1 to P9 and then P0
                        ' as the tenth. Once ZP reaches 10, no branch matches, so any further grid
                        ' rows are ignored.
                        If ZP = 0 Then
                            dtKAUSERZ.Rows(0).Item("P1_FIRMA") = iBSInt(PPF(0))
                            dtKAUSERZ.Rows(0).Item("P1_PROJEKT") = iBSStr(PPF(1)).Trim
                            ZP += 1
                        ElseIf ZP = 1 Then
                            dtKAUSERZ.Rows(0).Item("P2_FIRMA") = iBSInt(PPF(0))
                            dtKAUSERZ.Rows(0).Item("P2_PROJEKT") = iBSStr(PPF(1)).Trim
                            ZP += 1
                        ElseIf ZP = 2 Then
                            dtKAUSERZ.Rows(0).Item("P3_FIRMA") = iBSInt(PPF(0))
                            dtKAUSERZ.Rows(0).Item("P3_PROJEKT") = iBSStr(PPF(1)).Trim
                            ZP += 1
                        ElseIf ZP = 3 Then
                            dtKAUSERZ.Rows(0).Item("P4_FIRMA") = iBSInt(PPF(0))
                            dtKAUSERZ.Rows(0).Item("P4_PROJEKT") = iBSStr(PPF(1)).Trim
                            ZP += 1
                        ElseIf ZP = 4 Then
                            dtKAUSERZ.Rows(0).Item("P5_FIRMA") = iBSInt(PPF(0))
                            dtKAUSERZ.Rows(0).Item("P5_PROJEKT") = iBSStr(PPF(1)).Trim
                            ZP += 1
                        ElseIf ZP = 5 Then
                            dtKAUSERZ.Rows(0).Item("P6_FIRMA") = iBSInt(PPF(0))
                            dtKAUSERZ.Rows(0).Item("P6_PROJEKT") = iBSStr(PPF(1)).Trim
                            ZP += 1
                        ElseIf ZP = 6 Then
                            dtKAUSERZ.Rows(0).Item("P7_FIRMA") = iBSInt(PPF(0))
                            dtKAUSERZ.Rows(0).Item("P7_PROJEKT") = iBSStr(PPF(1)).Trim
                            ZP += 1
                        ElseIf ZP = 7 Then
                            dtKAUSERZ.Rows(0).Item("P8_FIRMA") = iBSInt(PPF(0))
                            dtKAUSERZ.Rows(0).Item("P8_PROJEKT") = iBSStr(PPF(1)).Trim
                            ZP += 1
                        ElseIf ZP = 8 Then
                            dtKAUSERZ.Rows(0).Item("P9_FIRMA") = iBSInt(PPF(0))
                            dtKAUSERZ.Rows(0).Item("P9_PROJEKT") = iBSStr(PPF(1)).Trim
                            ZP += 1
                        ElseIf ZP = 9 Then
                            dtKAUSERZ.Rows(0).Item("P0_FIRMA") = iBSInt(PPF(0))
                            dtKAUSERZ.Rows(0).Item("P0_PROJEKT") = iBSStr(PPF(1)).Trim
                            ZP += 1


                        End If
                    End If
                Catch ex As Exception

                End Try

            Next
        Catch ex As Exception
            ' If the loop over the grid fails as a whole, nothing is written back.
            Exit Sub
        End Try

        Try
            ' Errors from the save are swallowed. The command object is disposed whether or not
            ' the save succeeds.
            daKAUSERZ.Update(dtKAUSERZ)
        Catch ex As Exception
        Finally
            If Not daKAUSERZcmd Is Nothing Then daKAUSERZcmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Stores this form's window position, size, grid, splitter and menu-option state in the DRVOR
    ''' text of the KAVOR row for this program and user. Only after that save succeeds does it save
    ''' the project list.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim daKAVORcmd As New Odbc.OdbcCommand
        daKAVORcmd.Parameters.Clear()

        Try
            daKAVORcmd.Connection = cnnPGMKAIBS
            daKAVORcmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            daKAVORcmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            daKAVORcmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            daKAVORcmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = daKAVORcmd

            ' The table is cleared before the fill, so Rows(0) below is this program's row for
            ' this user and not a row left over from another query.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim DRVOR As String = ""
            ' If there is no matching row, Rows(0) throws. The Catch reports the error and exits
            ' before L_SETZE_PV runs.
            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            Dim row As DataRow
            row = dtKAVOR.Rows(0)


            ' Each setting is stored under its own key in the DRVOR text through putitemid.
            putitemid(DRVOR, "X_POS", Location.X)
            putitemid(DRVOR, "Y_POS", Location.Y)
            putitemid(DRVOR, "ME_X", Width)
            putitemid(DRVOR, "ME_Y", Height)
            putitemid(DRVOR, "PFANZ_ZH", PFANZ_ZH)
            putitemid(DRVOR, "PVANZ_ZH", PVANZ_ZH)
            putitemid(DRVOR, "LetzteVariante", FOLGE.Value)
            putitemid(DRVOR, "PFANZAktuell", PFANZAktuell)


            ' Only the first checked item of the three is stored. If none is checked, the
            ' tsm_AUFMIT key is not written in this pass.
            If tsm_PFANZ.Checked Then
                putitemid(DRVOR, "tsm_AUFMIT", "PFANZ")
            ElseIf tsm_PMANZ.Checked Then
                putitemid(DRVOR, "tsm_AUFMIT", "PRANZ")
            ElseIf tsm_FOLGE.Checked Then
                putitemid(DRVOR, "tsm_AUFMIT", "FOLGE")
            End If

            ' Menu checkboxes are stored as "T" or "F".
            If tsm_SCHRIST.Checked Then
                putitemid(DRVOR, "tsm_SCHRIST", "T")
            Else
                putitemid(DRVOR, "tsm_SCHRIST", "F")
            End If

            If tsm_ASYNC.Checked Then
                putitemid(DRVOR, "tsm_ASYNC", "T")
            Else
                putitemid(DRVOR, "tsm_ASYNC", "F")
            End If

            If tsm_PROENDE.Checked Then
                putitemid(DRVOR, "tsm_PROENDE", "T")
            Else
                putitemid(DRVOR, "tsm_PROENDE", "F")
            End If

            putitemid(DRVOR, "GridShift", GridShift)
            putitemid(DRVOR, "PMANZ_PVANZ", PMANZ_PVANZ)
            If tsm_TT.Checked Then
                putitemid(DRVOR, "tsm_TT", "T")
            Else
                putitemid(DRVOR, "tsm_TT", "F")
            End If

            ' Splitter positions are stored as pixel distances, so the saved layout matches the
            ' window size saved above.
            Dim SV As Integer = 0
            SV = Me.SPLITTER_VER.SplitterDistance
            putitemid(DRVOR, "SPLITTER_VER", SV)
            SV = SPLITTER_HOR.SplitterDistance
            putitemid(DRVOR, "SPLITTER_HOR", SV)

            ' The key columns are set to the same values the query filtered on. The edited text
            ' then goes back through the commands that L_START generated for daKAVOR, because this
            ' method does not rebuild them.
            row.Item("DRVOR") = DRVOR
            row.Item("PROGRAMM") = Me.Name
            row.Item("BENUTZER") = AppVar.BENUTZER
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim f As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not daKAVORcmd Is Nothing Then daKAVORcmd.Dispose()
        End Try

        ' Runs only after the settings row was saved, because every failure above leaves the
        ' method through the Catch.
        L_SETZE_PV()
    End Sub

    ''' <summary>
    ''' Lowers the LizenzAkt counter in the shared KAVOR row for program "MENUE" and user "firma" by
    ''' one.
    ''' </summary>
    Private Sub L_LIZ_AB()

        Dim daKAVORcmd As New Odbc.OdbcCommand
        daKAVORcmd.Parameters.Clear()

        Try
            daKAVORcmd.Connection = cnnPGMKAIBS
            daKAVORcmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            daKAVORcmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "MENUE"
            daKAVORcmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "firma"
            daKAVORcmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = daKAVORcmd

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)


            ' The commands are generated again here because the SelectCommand was replaced just
            ' above.
            Dim cbKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

            Dim DRVOR As String = dtKAVOR.Rows(0).Item("DRVOR")
            Dim row As DataRow = dtKAVOR.Rows(0)

            Dim PZ As Integer = 0
            ' For example, a stored "3" becomes "2". A value of 0 or less is left as it is, so the
            ' counter never goes below 0. The format "###0" still writes a single "0" when PZ is
            ' 1.
            PZ = iBSInt(getitemid(DRVOR, "LizenzAkt"))
            If PZ > 0 Then
                putitemid(DRVOR, "LizenzAkt", (PZ - 1).ToString("###0"))
            End If


            row.Item("DRVOR") = DRVOR
            row.Item("PROGRAMM") = "MENUE"
            row.Item("BENUTZER") = "firma"

            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim f As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not daKAVORcmd Is Nothing Then daKAVORcmd.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' Sets up the form before it is shown. It is called from the Load handler.
    ''' </summary>
    Public Sub L_START()
        Dim I As Integer
        Dim daKAVORcmd As Odbc.OdbcCommand
        Dim daKAUSERZcmd As Odbc.OdbcCommand

        ' The form stays hidden until the Show at the end. Any early Exit Sub below returns before
        ' Show runs, so the form stays hidden in that case.
        Hide()

        Me.PFANZ.Hide()
        Me.PMANZ.Hide()
        Me.PVANZ.Hide()

        If AppVar.BENUTZER = "xy" Then
            tsm_FastMaster.Visible = True
        End If

        ' KASOUT.START_INI is called here, before the fonts are set and before the controls pass
        ' through PALAB.
        KASOUT.START_INI()

        L_SCHRIST()

        Dim SF As Control
        SF = Me
        PALAB(SF)

        ' StartMerker stays True while the saved settings are applied below. It is reset just
        ' before the status hint is shown.
        StartMerker = True

        ' A modal instance only lets the user pick a program. It hides the extra tools, the PVANZ
        ' grid and the close options, pushes the splitter to 1000 and skips loading the global and
        ' user data.
        If Me.Modal = True Then
            Me.tsm_HOTLINE.Visible = False
            Me.tsb_PRSUCH.Visible = False
            Me.tsb_KABPR111.Visible = False
            Me.tsb_KABPO113.Visible = False

            Me.tsm_PRSUCH.Visible = False
            Me.tss_PRSUCH.Visible = False
            Me.tsb_EXPAND.Visible = False
            Me.tsb_GSHIFT.Visible = False
            Me.tsb_TAUSCH.Visible = False

            Me.ToolStripSeparator8.Visible = False
            Me.ToolStripSeparator18.Visible = False
            Me.ToolStripSeparator15.Visible = False
            Me.ToolStripSeparator3.Visible = False
            Me.ToolStripSeparator5.Visible = False
            Me.ToolStripSeparator16.Visible = False

            PVANZ.Hide()
            SPLITTER_HOR.SplitterDistance = 1000

            Me.tsm_ASYNC.Visible = False
            Me.tsm_PROENDE.Visible = False
            Me.tss_PROENDE.Visible = False
            F5.Visible = False
        Else
            ShowInTaskbar = True
            iBS_SetStatusText("Einlesen der Globaldaten aktiv...")
            Refresh()
            LADE_GLOBAL()
            iBS_SetStatusText("Einlesen der Benutzerdaten aktiv...")
            Refresh()
            LADE_USER()
            iBS_SetStatusText("")
            Refresh()

            MaximizeBox = True
        End If

        With GLDLLVar
            .PfadLLVorlagen = DRUCKVORLAGEN
        End With

        UTOOLTIP.InitialDelay = TT_DELAY

        UTOOLTIP.Enabled = TOOLTIP_EIN

        Text = Me_Text
        AutoScroll = True
        iBS_SetStatusTextWidth(9999)

        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        ' If either connection fails to open, only DollarStatus is set to -999. Setup carries on,
        ' and the next Fill reports its own error and stops setup.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
        End Try

        FolgeProgramm = ""

        With PFANZ
            .Dock = DockStyle.Fill
        End With

        With PMANZ
            .Dock = DockStyle.Fill
        End With


        With PVANZ
            .Dock = DockStyle.Fill
        End With

        ' The KAVOR adapter is filled using the user value "-1". The main purpose is to give the
        ' adapter a SelectCommand and the table a structure, which the command builder below
        ' needs.
        daKAVORcmd = New Odbc.OdbcCommand
        daKAVORcmd.Parameters.Clear()

        Try
            daKAVORcmd.Connection = cnnPGMKAIBS
            daKAVORcmd.CommandText = "SELECT * FROM KAVOR WHERE BENUTZER = ?"
            daKAVORcmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "-1"
            daKAVORcmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = daKAVORcmd
            ' A new DataTable replaces any earlier one, so the other methods work on the table
            ' created here.
            dtKAVOR = New DataTable

            daKAVOR.Fill(dtKAVOR)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim f As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try


        Try
            ' The commands generated here are the ones L_SETZE_VG later uses for its Update.
            cbKAVOR = New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

        Catch ex As Exception
            Dim st As New StackTrace
            Dim f As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try


        ' The KAUSERZ adapter is prepared the same way, using the user value "-1".
        daKAUSERZcmd = New Odbc.OdbcCommand
        daKAUSERZcmd.Parameters.Clear()

        Try
            daKAUSERZcmd.Connection = cnnPGMKAIBS
            daKAUSERZcmd.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
            daKAUSERZcmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "-1"
            daKAUSERZcmd.CommandType = CommandType.Text

            daKAUSERZ.SelectCommand = daKAUSERZcmd
            dtKAUSERZ = New DataTable

            daKAUSERZ.Fill(dtKAUSERZ)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim f As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        Try
            cbKAUSERZ = New Odbc.OdbcCommandBuilder(daKAUSERZ)
            daKAUSERZ.InsertCommand = cbKAUSERZ.GetInsertCommand(True)
            daKAUSERZ.UpdateCommand = cbKAUSERZ.GetUpdateCommand(True)
            daKAUSERZ.DeleteCommand = cbKAUSERZ.GetDeleteCommand(True)

        Catch ex As Exception
            Dim st As New StackTrace
            Dim f As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        ' The loaders run in this order. L_HOLE_FM and L_ANMELDEN run only for non-modal
        ' instances.
        L_HOLE_VG()

        L_HOLE_PF()
        If Me.Modal Then
        Else
            L_HOLE_FM()
        End If

        L_HOLE_PM()
        L_HOLE_PV()

        If Me.Modal Then
        Else
            L_ANMELDEN()

        End If


        ' The saved variant is shown in FOLGE only if it is greater than 0.
        If LetzteVariante > 0 Then
            FOLGE.Value = LetzteVariante
        End If

        FOLGE.Appearance.ForeColor = FARBE_AKT_V
        FOLGE.Appearance.BackColor = FARBE_AKT_H

        ' Focus goes to the area whose menu item is checked, checked in the order PFANZ, PMANZ,
        ' FOLGE.
        If tsm_PFANZ.Checked Then
            PFANZ.Focus()
        ElseIf tsm_PMANZ.Checked Then
            PMANZ.Focus()
        ElseIf tsm_FOLGE.Checked Then
            FOLGE.Focus()
        End If

        StartMerker = False

        iBS_SetStatusText("Wählen Sie das Programm: Pfeiltasten-->Enter oder F9 für direkte Nummerneingabe-->Enter.")

        Refresh()

        DD_AKTIV.BackColor = HeaderFarbe

        ' Tooltips stay enabled only if both the global switch TOOLTIP_EIN and the tsm_TT menu
        ' item allow them. If the global switch is off, the menu item is also unchecked.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then UTOOLTIP.Enabled = False
        End If

        Show()

    End Sub

    ''' <summary>
    ''' Sets the font of the form's direct child controls. The checks run in order: SCHRIST "Bold"
    ''' first, then a checked tsm_SCHRIST, then SCHRIST "Regular". With any other SCHRIST value and
    ''' the item unchecked, fonts are left unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()
        If SCHRIST = "Bold" Then
            For Each con As Control In Controls
                con.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next

        ElseIf tsm_SCHRIST.Checked Then

            For Each con As Control In Controls
                con.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next

        ElseIf SCHRIST = "Regular" Then

            For Each con As Control In Controls
                con.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                FOLGE.Appearance.FontData.Bold = DefaultableBoolean.True
            Next

        End If


    End Sub


    Private Sub QUICKY_Load(sender As Object, e As EventArgs) _
   Handles MyBase.Load
        L_START()
        ' Translation runs after L_START, so it also covers the visibility and texts set there.
        iBSTranslate.iBSTranslateControl(Me)

    End Sub

    ''' <summary>
    ''' Controls whether the form may close and, for a non-modal form, saves its state before
    ''' closing.
    ''' </summary>
    Private Sub QUICKY_FormClosing(sender As Object, e As FormClosingEventArgs) _
    Handles Me.FormClosing

        ' A modal instance closes at once and saves nothing.
        If Me.Modal Then Exit Sub
        ' The close is cancelled first, so leaving the method early through the cancel branch
        ' below keeps the form open.
        e.Cancel = True

        If tsm_PROENDE.Checked = False Then
        Else
            ' A confirmation is asked only when the close option is checked and the standard menu
            ' is "PFO". The dialog text, the button labels and the icon key are built into
            ' ASKText.
            If StandardMenue = "PFO" Then

                ASKText = ""
                putitemid(ASKText, "T0", "Bauauftragsrechnung beenden?")
                putitemid(ASKText, "T1", "")
                putitemid(ASKText, "T2", "")
                putitemid(ASKText, "T3", "")
                putitemid(ASKText, "T4", "")
                putitemid(ASKText, "T5", "")
                putitemid(ASKText, "B0", "OK")
                putitemid(ASKText, "B1", "Nicht beenden")
                putitemid(ASKText, "B2", "")
                putitemid(ASKText, "B3", "")
                putitemid(ASKText, "B4", "")
                putitemid(ASKText, "B5", "")
                putitemid(ASKText, "BI", "?")

                ' DollarStatus is reset before ASK, so the check below reads only the answer from
                ' this dialog.
                DollarStatus = 0
                ASK()

                If DollarStatus = vbCancel Then
                    Exit Sub
                End If
            End If

        End If

        e.Cancel = False
        If Me.Modal = False Then KASOUT.SOUND(TonProgrammEnde, 1000)
        QUICKY_NAM = ""

        ' F7 takes a different colour while the state is being saved and gets its other colour
        ' back once the saves finish.
        F7.BackColor = F7Farbe


        Me.Refresh()
        ' Refresh followed by a short pause lets the colour change appear on screen before the
        ' database writes block the UI thread.
        Threading.Thread.Sleep(100)
        ' The grid data is saved first, then the settings (which also save the project list), and
        ' the license counter is lowered last.
        Me.L_SETZE_PF()
        Me.L_SETZE_VG()

        Me.L_LIZ_AB()
        F7.BackColor = F7_FARBE_H
        Me.Refresh()

    End Sub

    Private Sub QUICKY_FormClosed(sender As Object, e As FormClosedEventArgs) _
    Handles Me.FormClosed

    End Sub

End Class
