' Prepares the form for reading position data into the current project. It checks access, styles
' the form, opens the two ODBC connections and loads the project row from KABPRO, which supplies
' the position-number digit counts and a status used to set IstAuftrag. It then sets up adapters
' whose insert, update and delete commands come from OdbcCommandBuilder for KABPRO, KABPOS,
' OKABPOS, KABPON, KABTL, KABEKT and KABGOZ, and defines the string columns of the in-memory
' GAEB_EIN table. The order matters: connections must be open before any query, and the project
' row must exist before its digit counts and status are read.
Imports System.Data.Odbc
Imports System.IO
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Shared
Imports Infragistics.Win.UltraWinToolTip
Imports System.Math
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Documents.Excel
Imports System.Drawing.Drawing2D
Imports System.Globalization.CultureInfo
Imports GL

Partial Friend Class KABDT111
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Runs the setup steps in sequence and returns at the first blocking failure, so anything
    ''' later code relies on (adapters, GAEB_EIN columns, tooltip and checkbox state) exists only if
    ''' every earlier step succeeded.
    ''' </summary>
    Private Sub L_START()
        ' The five header buttons take HeaderFarbe, and tsb_12 and tsb_23 are set apart in light
        ' blue.
        tsb_21.BackColor = HeaderFarbe
        tsb_32.BackColor = HeaderFarbe
        tsb_43.BackColor = HeaderFarbe
        tsb_54.BackColor = HeaderFarbe
        tsb_1P.BackColor = HeaderFarbe

        tsb_12.BackColor = Color.LightBlue
        tsb_23.BackColor = Color.LightBlue

        ' When "720" is found in VerboteneVarianten, an access-denied dialog is shown and the form
        ' closes before any connection is opened.
        If VerboteneVarianten.IndexOf("720") >= 0 Then
            ' ASKText is reset first so no keys from an earlier dialog remain, then filled with
            ' keyed entries: T0 to T5 for text lines, B0 to B5 for button captions and BI for the
            ' icon marker.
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

            ' DollarStatus is cleared before ASK. The project-size dialog further down reads it
            ' after ASK to decide whether to continue.
            DollarStatus = 0
            ASK()
            Me.Close()
            Exit Sub
        End If

        ' Settings and fonts are applied before PALAB and the translation pass, so those later
        ' steps work on the styled controls.
        Call START_INI()

        Call L_SCHRIST()

        tstb_STUFE.BackColor = HeaderFarbe

        ' The test button stays visible only for the user "dev".
        If BENUTZER <> "dev" Then
            tsb_TEST.Visible = False
        End If

        Call PALAB(Me)

        F5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)

        StartMerker = True

        DTANZ.DataSource = Nothing
        Call GL.iBSTranslate.iBSTranslateControl(Me)

        ' If either connection fails to open, DollarStatus is set to -999, the error is reported
        ' and the form closes.
        Try
            cnnPGMDBIBS.ConnectionString = cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            DollarStatus = -999
            Dim stTrace As New StackTrace()
            Dim prErr As New Fehlermeldung(stTrace, ex, False, "")
            Me.Close()
            Exit Sub
        End Try

        Call L_LIZ_PR()

        Dim rc As Boolean

        DTANZ.Hide()

        ' These controls start disabled, and nothing in this method enables them again.
        B_MARK.Enabled = False
        META_ST.Enabled = False
        META_KT.Enabled = False
        CB_META_1.Enabled = False
        CB_META_2.Enabled = False
        CB_META_3.Enabled = False
        CB_META_4.Enabled = False
        CB_META_5.Enabled = False
        B_META.Enabled = False
        F3.Enabled = False

        Me.Text = Me_Text
        Me.AutoScroll = True
        iBS_SetStatusTextWidth(9999)
        Me.iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        Me.iBS_StatusStrip.BackColor = STATUS_FARBE_H
        AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi

        ' A form taller than SCREEN_VER is shrunk to 50 below it. The panel is re-anchored without
        ' Bottom so it keeps its height, and AutoScroll makes the rest reachable. Example:
        ' SCREEN_VER 768 and Height 900 give a height of 718.
        If SCREEN_VER < Me.Height Then
            Me.Panel1.Anchor = (CType((Windows.Forms.AnchorStyles.Top Or (Windows.Forms.AnchorStyles.Left Or Windows.Forms.AnchorStyles.Right)), Windows.Forms.AnchorStyles))
            Me.Height = SCREEN_VER - 50
        End If

        GB_RTF.Hide()

        Call L_PB_ANZ("AUS", 0)

        L_HOLE_VG()

        L_HOLE_PE()

        L_HOLE_KA()

        L_HOLE_GW()

        KAS210.KAS210_HOLE_PA()

        ' PART is bound only after the lookup loads above. Its DisplayMember is set twice, and the
        ' second assignment wins, so the list shows the GAEB column while KEY is the value.
        PART.DataSource = dtKABPOA
        PART.ValueMember = "KEY"
        PART.DisplayMember = "BEZEICHNUNG"

        PART.DisplayMember = "GAEB"

        Dim cmdKALTEXT As New OdbcCommand

        cmdKALTEXT.Parameters.Clear()

        Try
            cmdKALTEXT.Connection = cnnPGMKAIBS
            ' ODBC placeholders are positional, so the parameters must be added in the order of
            ' the question marks. The names FIRMA and NUMMER are not used for matching.
            cmdKALTEXT.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmdKALTEXT.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKALTEXT.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_AKT

            cmdKALTEXT.CommandType = CommandType.Text

            daKABPRO.SelectCommand = cmdKALTEXT

            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)
        Catch ex As Exception
            ' A failed query gives the same "project not found" message as an empty result, and
            ' the form closes in both cases.
            Windows.Forms.MessageBox.Show("Projekt '" & PROJEKT_AKT & "' nicht gefunden!", "", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            cmdKALTEXT.Dispose()
            Me.Close()
            Exit Sub
        End Try

        If dtKABPRO.Rows.Count = 0 Then
            Windows.Forms.MessageBox.Show("Projekt '" & PROJEKT_AKT & "' nicht gefunden!", "", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            cmdKALTEXT.Dispose()
            Me.Close()
            Exit Sub
        End If

        ' The digit counts for each level of the position number (levels 5 to 1, position and
        ' index) come from the first project row. They are read only when the project was found.
        G_OZST5 = iBSInt(dtKABPRO.Rows(0)("OZ_S5_STELLEN"))
        G_OZST4 = iBSInt(dtKABPRO.Rows(0)("OZ_S4_STELLEN"))
        G_OZST3 = iBSInt(dtKABPRO.Rows(0)("OZ_S3_STELLEN"))
        G_OZST2 = iBSInt(dtKABPRO.Rows(0)("OZ_S2_STELLEN"))
        G_OZST1 = iBSInt(dtKABPRO.Rows(0)("OZ_S1_STELLEN"))
        G_OZPOS = iBSInt(dtKABPRO.Rows(0)("OZ_PO_STELLEN"))
        G_OZIND = iBSInt(dtKABPRO.Rows(0)("OZ_IX_STELLEN"))

        Try
            ' Passing True names the generated parameters after the columns. OdbcCommandBuilder
            ' needs the select to return key column information, or building the update and delete
            ' commands throws and setup stops here.
            cbKABPRO = New OdbcCommandBuilder(daKABPRO)
            daKABPRO.InsertCommand = cbKABPRO.GetInsertCommand(True)
            daKABPRO.UpdateCommand = cbKABPRO.GetUpdateCommand(True)
            daKABPRO.DeleteCommand = cbKABPRO.GetDeleteCommand(True)
        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim prErr As New Fehlermeldung(stTrace, ex, False, "")
            Exit Sub
        Finally
            ' The Finally block disposes the select command whether building the commands succeeds
            ' or fails.
            If cmdKALTEXT IsNot Nothing Then
                cmdKALTEXT.Dispose()
            End If
        End Try

        ' IstAuftrag stays False unless the project has a non-blank status whose KASPST row has
        ' category "A".
        IstAuftrag = False

        If iBSStr(dtKABPRO.Rows(0)("STATUS")).Trim <> "" Then
            Dim cmdKASPST As New OdbcCommand
            Try
                cmdKASPST.Connection = cnnPGMKAIBS
                cmdKASPST.CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? AND STATUS = ?"
                ' Status rows are looked up under ST_FIRMA, while the project itself uses
                ' PR_FIRMA.
                cmdKASPST.Parameters.Add("FIRMA", OdbcType.Int).Value = ST_FIRMA
                cmdKASPST.Parameters.Add("STATUS", OdbcType.Char).Value = iBSStr(dtKABPRO.Rows(0)("STATUS")).Trim
                cmdKASPST.CommandType = CommandType.Text
                daKASPST.SelectCommand = cmdKASPST
                dtKASPST = New DataTable
                daKASPST.Fill(dtKASPST)
                If dtKASPST.Rows.Count > 0 Then
                    If iBSStr(dtKASPST.Rows(0)("KATEGORIE")).Trim = "A" Then
                        IstAuftrag = True
                    End If
                End If
            Catch ex As Exception

            Finally
                If Not cmdKASPST Is Nothing Then cmdKASPST.Dispose()
                cmdKASPST = Nothing
            End Try
        End If

        Dim cmdKABPOS As New OdbcCommand

        cmdKABPOS.Parameters.Clear()

        Try
            cmdKABPOS.Connection = cnnPGMKAIBS
            ' Filtering on FIRMA = -1 gives the adapter the table's column layout, and the command
            ' builder derives the insert, update and delete commands from this select before the
            ' real project query replaces it.
            cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"

            cmdKABPOS.CommandType = CommandType.Text

            daKABPOS.SelectCommand = cmdKABPOS

            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim prErr As New Fehlermeldung(stTrace, ex, False, "")
            Exit Sub
        End Try

        Try
            cbKABPOS = New OdbcCommandBuilder(daKABPOS)
            daKABPOS.InsertCommand = cbKABPOS.GetInsertCommand(True)
            daKABPOS.UpdateCommand = cbKABPOS.GetUpdateCommand(True)
            daKABPOS.DeleteCommand = cbKABPOS.GetDeleteCommand(True)
        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim prErr As New Fehlermeldung(stTrace, ex, False, "")
            Exit Sub
        End Try

        ' The same command object is reused: its text and parameters are replaced, so from here on
        ' daKABPOS selects the project's positions.
        cmdKABPOS.Parameters.Clear()

        Try
            cmdKABPOS.Connection = cnnPGMKAIBS
            cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ?"
            cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
            cmdKABPOS.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmdKABPOS
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
            ' The warning appears only above two rows. Example: 3 existing positions show the
            ' dialog, while 2 pass silently.
            If dtKABPOS.Rows.Count > 2 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Das Projekt '" & PROJEKT_NR & "' enthält bereits '" & dtKABPOS.Rows.Count & "' Positionen!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "• Wenn Sie eine Datenart 84 (=Einheitspreise) einlesen, können Sie diese Meldung ignorieren!")
                PutItemID(ASKText, "T3", "• Ansonsten werden bereits vorhandene Positionen überschrieben, eine vorhandene Kalkulation bleibt dabei erhalten!")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "Abbruch")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                ASK()
                ' After ASK, a DollarStatus above 1 closes the form, and any other value continues
                ' with the remaining setup.
                If DollarStatus > 1 Then
                    Me.Close()
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim prErr As New Fehlermeldung(stTrace, ex, False, "")
            Exit Sub
        Finally
            If cmdKABPOS IsNot Nothing Then
                cmdKABPOS.Dispose()
            End If
            cmdKABPOS = Nothing
        End Try

        Dim cmdOKABPOS As New OdbcCommand

        cmdOKABPOS.Parameters.Clear()

        Try
            ' OKABPOS, KABPON, KABTL, KABEKT and KABGOZ follow the same pattern: each loads only
            ' the column layout through the FIRMA = -1 filter and gets builder-generated commands.
            ' No project rows are read for them here.
            cmdOKABPOS.Connection = cnnPGMKAIBS
            cmdOKABPOS.CommandText = "SELECT * FROM OKABPOS WHERE FIRMA = -1"

            cmdOKABPOS.CommandType = CommandType.Text

            daOKABPOS.SelectCommand = cmdOKABPOS

            dtOKABPOS = New DataTable
            daOKABPOS.Fill(dtOKABPOS)
        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim prErr As New Fehlermeldung(stTrace, ex, False, "")
            Exit Sub
        End Try

        Try
            cbOKABPOS = New OdbcCommandBuilder(daOKABPOS)
            daOKABPOS.InsertCommand = cbOKABPOS.GetInsertCommand(True)
            daOKABPOS.UpdateCommand = cbOKABPOS.GetUpdateCommand(True)
            daOKABPOS.DeleteCommand = cbOKABPOS.GetDeleteCommand(True)
        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim prErr As New Fehlermeldung(stTrace, ex, False, "")
            Exit Sub
        End Try

        Dim cmdKABPON As New OdbcCommand

        cmdKABPON.Parameters.Clear()

        Try
            cmdKABPON.Connection = cnnPGMKAIBS
            cmdKABPON.CommandText = "SELECT * FROM KABPON WHERE FIRMA = -1"

            cmdKABPON.CommandType = CommandType.Text

            daKABPON.SelectCommand = cmdKABPON

            dtKABPON = New DataTable
            daKABPON.Fill(dtKABPON)
        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim prErr As New Fehlermeldung(stTrace, ex, False, "")
            Exit Sub
        End Try

        Try
            cbKABPON = New OdbcCommandBuilder(daKABPON)
            daKABPON.InsertCommand = cbKABPON.GetInsertCommand(True)
            daKABPON.UpdateCommand = cbKABPON.GetUpdateCommand(True)
            daKABPON.DeleteCommand = cbKABPON.GetDeleteCommand(True)
        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim prErr As New Fehlermeldung(stTrace, ex, False, "")
            Exit Sub
        End Try

        Dim cmdKABTL As New OdbcCommand

        cmdKABTL.Parameters.Clear()

        Try
            cmdKABTL.Connection = cnnPGMKAIBS
            cmdKABTL.CommandText = "SELECT * FROM KABTL WHERE FIRMA = -1"

            cmdKABTL.CommandType = CommandType.Text

            daKABTL.SelectCommand = cmdKABTL

            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)
        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim prErr As New Fehlermeldung(stTrace, ex, False, "")
            Exit Sub
        End Try

        Try
            cbKABTL = New OdbcCommandBuilder(daKABTL)
            daKABTL.InsertCommand = cbKABTL.GetInsertCommand(True)
            daKABTL.UpdateCommand = cbKABTL.GetUpdateCommand(True)
            daKABTL.DeleteCommand = cbKABTL.GetDeleteCommand(True)
        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim prErr As New Fehlermeldung(stTrace, ex, False, "")
            Exit Sub
        End Try

        Dim cmdKABEKT As New OdbcCommand

        cmdKABEKT.Parameters.Clear()

        Try
            cmdKABEKT.Connection = cnnPGMKAIBS
            cmdKABEKT.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = -1"

            cmdKABEKT.CommandType = CommandType.Text

            daKABEKT.SelectCommand = cmdKABEKT

            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)
        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim prErr As New Fehlermeldung(stTrace, ex, False, "")
            Exit Sub
        End Try

        Try
            cbKABEKT = New OdbcCommandBuilder(daKABEKT)
            daKABEKT.InsertCommand = cbKABEKT.GetInsertCommand(True)
            daKABEKT.UpdateCommand = cbKABEKT.GetUpdateCommand(True)
            daKABEKT.DeleteCommand = cbKABEKT.GetDeleteCommand(True)
        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim prErr As New Fehlermeldung(stTrace, ex, False, "")
            Exit Sub
        End Try

        Dim cmdKABGOZ As New OdbcCommand

        cmdKABGOZ.Parameters.Clear()

        Try
            cmdKABGOZ.Connection = cnnPGMKAIBS
            cmdKABGOZ.CommandText = "SELECT * FROM KABGOZ WHERE FIRMA = -1"

            cmdKABGOZ.CommandType = CommandType.Text

            daKABGOZ.SelectCommand = cmdKABGOZ

            dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)
        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim prErr As New Fehlermeldung(stTrace, ex, False, "")
            Exit Sub
        End Try

        Try
            cbKABGOZ = New OdbcCommandBuilder(daKABGOZ)
            daKABGOZ.InsertCommand = cbKABGOZ.GetInsertCommand(True)
            daKABGOZ.UpdateCommand = cbKABGOZ.GetUpdateCommand(True)
            daKABGOZ.DeleteCommand = cbKABGOZ.GetDeleteCommand(True)
        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim prErr As New Fehlermeldung(stTrace, ex, False, "")
            Exit Sub
        End Try

        ' DTANZ is hidden again after all adapters are prepared.
        DTANZ.Hide()

        Try
            ' All GAEB_EIN columns hold strings. Clear removes only rows, so if the columns
            ' already exist, Columns.Add throws on the duplicate name and the empty Catch skips
            ' the remaining adds.
            GAEB_EIN.TableName = "GAEB_EIN"
            GAEB_EIN.Clear()
            GAEB_EIN.Columns.Add("SA", GetType(String))
            GAEB_EIN.Columns.Add("S5", GetType(String))
            GAEB_EIN.Columns.Add("S4", GetType(String))
            GAEB_EIN.Columns.Add("S3", GetType(String))
            GAEB_EIN.Columns.Add("S2", GetType(String))
            GAEB_EIN.Columns.Add("S1", GetType(String))
            GAEB_EIN.Columns.Add("PO", GetType(String))
            GAEB_EIN.Columns.Add("IX", GetType(String))
            GAEB_EIN.Columns.Add("LV", GetType(String))
            GAEB_EIN.Columns.Add("ME", GetType(String))
            GAEB_EIN.Columns.Add("PA", GetType(String))
            GAEB_EIN.Columns.Add("KT", GetType(String))
            GAEB_EIN.Columns.Add("LT", GetType(String))
            GAEB_EIN.Columns.Add("RT", GetType(String))
            GAEB_EIN.Columns.Add("EP", GetType(String))
            GAEB_EIN.Columns.Add("HT", GetType(String))
        Catch ex As Exception

        End Try

        ' Tooltip activation and delay come from the global settings, and the menu check mirrors
        ' the enabled state.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY
        tsm_TT.Checked = TOOLTIP_EIN

        iBS_SetStatusText("")
        Me.Refresh()

        ' The three Datenart-84 options start unchecked on every start.
        CB_84_EPF.Checked = False
        CB_84_EPZ.Checked = False
        CB_84_TL.Checked = False

        ' The per-user temporary directory is deleted with all its contents. A failure, for
        ' example a locked file, is ignored and can leave the directory partly removed.
        If System.IO.Directory.Exists(TMPDIR & BENUTZER) Then
            Try
                System.IO.Directory.Delete(TMPDIR & BENUTZER, True)
            Catch ex As Exception
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Sets the font only on the form's direct controls. Controls nested inside them inherit it
    ''' unless they set their own font. A SCHRIST value of "Bold" is checked first, then the checked
    ''' tsm_SCHRIST item, then "Regular". Example: SCHRIST "Regular" with the item checked gives
    ''' bold, and any other value leaves the fonts unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()

        If BAR_Global.SCHRIST = "Bold" Then
            Dim Control As Control
            For Each Control In Me.Controls()
                Control.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)
            Next

        ElseIf Me.tsm_SCHRIST.Checked = True Then
            Dim Control As Control
            For Each Control In Me.Controls()
                Control.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)
            Next
        ElseIf BAR_Global.SCHRIST = "Regular" Then
            Dim Control As Control
            For Each Control In Me.Controls()
                Control.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Regular)
            Next
        End If

    End Sub

End Class
