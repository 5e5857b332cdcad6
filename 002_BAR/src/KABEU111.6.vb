' Sets up a window that takes lines pasted from the clipboard into a grid. L_START checks access,
' opens two ODBC connections and loads the current project row. It also loads empty schemas for
' several tables with command builders attached, and builds the eight-column table EXCEL_EIN bound
' to the grid EXANZ. L_EIN_PA then writes clipboard lines into the PA column of that grid, first
' creating numbered rows when HITS is 0. HITS, DollarStatus, ASKText and the adapters are form
' fields shared across these steps, so L_START must run before L_EIN_PA, which relies on
' EXCEL_EIN's columns.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports GL
Partial Friend Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Pastes the clipboard text line by line into the PA column of EXANZ, starting at the top row.
    ''' HITS = 0 means the grid has no rows yet; in that case the user is asked first, and rows are
    ''' generated from the lines themselves.
    ''' </summary>
    Private Sub L_EIN_PA()
        DollarStatus = 0
        If HITS = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Bitte erst die Spalte 'OZ' mit den Ordnungszahlen füllen!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "OZ automatisch erzeugen")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ' ASK leaves the chosen button in DollarStatus; a result of 1 ends the method with
            ' DollarStatus -1 and nothing pasted, and any other result goes on to generate rows
            ' below.
            ASK()
            If DollarStatus = 1 Then
                DollarStatus = -1
                Exit Sub
            End If
        End If
        Dim SS As String = System.Windows.Forms.Clipboard.GetText()
        ' Each piece after the first can still begin with the LF of a CRLF pair, which the loops
        ' below strip.
        Dim lines() As String = SS.Split(vbCrLf)

        Dim zeile As String = ""
        Dim i As Integer = 0
        ' Generated OZ values run in steps of 10: three lines give rows 10, 20 and 30, and HITS
        ' ends at 2 in the loop, then 3 after the increment.
        If HITS = 0 Then
            Dim _OZ As Integer = 10
            ' Clearing first keeps rows from an earlier paste from mixing with the new numbering.
            EXCEL_EIN.Clear()
            For i = 0 To lines.GetUpperBound(0)
                zeile = lines(i)
                Try
                    ' A line that starts with the leftover LF loses it; an empty line stays empty.
                    If zeile.StartsWith(vbLf) Then zeile = zeile.Substring(1)
                Catch ex As Exception
                    zeile = ""
                End Try
                ' Rows.Add fills columns by position (OZ, LV, ME, KT, LT, EP, DO), so the line
                ' text lands in DO here; PA stays empty until the second loop.
                EXCEL_EIN.Rows.Add(_OZ.ToString(0), "", "", "", "", "", zeile)
                _OZ += 10
                HITS = i
            Next i
            HITS += 1
            EIN_VON.Value = 1
            ' The range shown runs from 1 to the number of pasted lines.
            EIN_BIS.Value = HITS
            ' Setting the source to Nothing first makes the grid rebind to the refilled table.
            EXANZ.DataSource = Nothing
            EXANZ.DataSource = EXCEL_EIN
            EXANZ.PerformAction(UltraGridAction.FirstRowInGrid, False, False)
        End If
        EXANZ.PerformAction(UltraGridAction.FirstRowInGrid, False, False)
        ' Line n is written to the active row and the cursor then moves down one row, so line n
        ' lands in the n-th row from the top.
        For i = 0 To lines.GetUpperBound(0)
            zeile = lines(i)
            Try
                If zeile.StartsWith(vbLf) Then zeile = zeile.Substring(1)
            Catch ex As Exception
                zeile = ""
            End Try
            EXANZ.ActiveRow.Cells("PA").Value = zeile
            EXANZ.PerformAction(UltraGridAction.NextRowInGrid, False, False)
        Next i
        EXANZ.PerformAction(UltraGridAction.FirstRowInGrid, False, False)
    End Sub
    ''' <summary>
    ''' Runs the window's setup in a fixed order: access check, start-up helpers, connections,
    ''' layout, lookup loads, project and table schemas, then the grid table and tooltips. Several
    ''' failures end the setup early, and everything after that point is skipped; EXANZ, hidden
    ''' below, then stays hidden.
    ''' </summary>
    Private Sub L_START()
        ' A match closes the window before any connection is opened.
        If VerboteneVarianten.IndexOf("722") >= 0 Then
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
            Me.Close()
            Exit Sub
        End If
        Call KASOUT.START_INI()
        Call L_SCHRIST()
        Call PALAB(Me)
        StartMerker = True
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            ' A failed connection sets the status, is reported, and ends the setup.
            DollarStatus = -999
            Dim FM As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        End Try
        EXANZ.Hide()
        Me.Text = Me_Text
        Me.AutoScroll = True
        Me.iBS_SetStatusTextWidth(9999)
        Me.iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        Me.iBS_StatusStrip.BackColor = STATUS_FARBE_H
        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi
        ' On a short screen the form is 50 pixels shorter than the screen, e.g. 768 gives 718.
        ' Anchoring the panel without Bottom keeps it from stretching down with the form.
        If SCREEN_VER < 880 Then
            Panel1.Anchor = (CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
            Me.Height = SCREEN_VER - 50
        End If
        EXANZ.Dock = DockStyle.Fill
        ' These loads run only after both connections have opened.
        L_HOLE_VG()
        L_HOLE_PA()
        L_HOLE_GW()

        Dim KABPROCommand As OdbcCommand = New OdbcCommand()
        KABPROCommand.Parameters.Clear()
        Try
            KABPROCommand.Connection = cnnPGMKAIBS
            ' ODBC binds "?" markers by position, so the two parameters must be added in this
            ' order; their names are not used for matching.
            KABPROCommand.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            KABPROCommand.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
            KABPROCommand.Parameters.Add("NUMMER", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_AKT
            KABPROCommand.CommandType = CommandType.Text
            daKABPRO.SelectCommand = KABPROCommand
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)
            ' An empty result is turned into an exception so that the catch below reports it the
            ' same way as a failed read.
            If dtKABPRO.Rows.Count = 0 Then Throw New InvalidOperationException(PROJEKT_AKT)
        Catch ex As Exception
            ' A project that is missing or cannot be read is reported, and the window closes.
            ASKText = ""
            PutItemID(ASKText, "T0", "Projekt '" & PROJEKT_AKT & "' nicht gefunden!")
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
            Me.Close()
            Exit Sub
        Finally
        End Try
        Try
            ' The builder derives insert, update and delete statements from the select above.
            ' Passing True names their parameters after the columns. A table without a primary key
            ' or unique column makes the update and delete generation throw.
            cbKABPRO = New OdbcCommandBuilder(daKABPRO)
            daKABPRO.InsertCommand = cbKABPRO.GetInsertCommand(True)
            daKABPRO.UpdateCommand = cbKABPRO.GetUpdateCommand(True)
            daKABPRO.DeleteCommand = cbKABPRO.GetDeleteCommand(True)
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
        End Try
        ' These reads need the project row, which the check above makes sure of.
        G_OZST5 = iBSInt(dtKABPRO.Rows(0)("OZ_S5_STELLEN"))
        G_OZST4 = iBSInt(dtKABPRO.Rows(0)("OZ_S4_STELLEN"))
        G_OZST3 = iBSInt(dtKABPRO.Rows(0)("OZ_S3_STELLEN"))
        G_OZST2 = iBSInt(dtKABPRO.Rows(0)("OZ_S2_STELLEN"))
        G_OZST1 = iBSInt(dtKABPRO.Rows(0)("OZ_S1_STELLEN"))
        G_OZPOS = iBSInt(dtKABPRO.Rows(0)("OZ_PO_STELLEN"))
        G_OZIND = iBSInt(dtKABPRO.Rows(0)("OZ_IX_STELLEN"))

        Dim KABPRZCommand As OdbcCommand = New OdbcCommand()
        KABPRZCommand.Parameters.Clear()
        Try
            KABPRZCommand.Connection = cnnPGMKAIBS
            ' This select, like the others below with FIRMA = -1, serves to give the DataTable its
            ' columns and the builder a statement to derive commands from. It returns rows only if
            ' some row has FIRMA -1.
            KABPRZCommand.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = -1"
            KABPRZCommand.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = KABPRZCommand
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
        End Try
        Try
            cbKABPRZ = New OdbcCommandBuilder(daKABPRZ)
            daKABPRZ.InsertCommand = cbKABPRZ.GetInsertCommand(True)
            daKABPRZ.UpdateCommand = cbKABPRZ.GetUpdateCommand(True)
            daKABPRZ.DeleteCommand = cbKABPRZ.GetDeleteCommand(True)
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
        End Try

        Dim KABPOSCommand As OdbcCommand = New OdbcCommand()
        KABPOSCommand.Parameters.Clear()
        Try
            KABPOSCommand.Connection = cnnPGMKAIBS
            KABPOSCommand.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
            KABPOSCommand.CommandType = CommandType.Text
            daKABPOS.SelectCommand = KABPOSCommand
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
        End Try
        Try
            cbKABPOS = New OdbcCommandBuilder(daKABPOS)
            daKABPOS.InsertCommand = cbKABPOS.GetInsertCommand(True)
            daKABPOS.UpdateCommand = cbKABPOS.GetUpdateCommand(True)
            daKABPOS.DeleteCommand = cbKABPOS.GetDeleteCommand(True)
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
        End Try
        ' A second adapter and DataTable on the same KABPOS table, with its own builder, kept
        ' apart from daKABPOS.
        Dim OKABPOSCommand As OdbcCommand = New OdbcCommand()
        OKABPOSCommand.Parameters.Clear()
        Try
            OKABPOSCommand.Connection = cnnPGMKAIBS
            OKABPOSCommand.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
            OKABPOSCommand.CommandType = CommandType.Text
            daOKABPOS.SelectCommand = OKABPOSCommand
            dtOKABPOS = New DataTable
            daOKABPOS.Fill(dtOKABPOS)
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
        End Try
        Try
            cbOKABPOS = New OdbcCommandBuilder(daOKABPOS)
            daOKABPOS.InsertCommand = cbOKABPOS.GetInsertCommand(True)
            daOKABPOS.UpdateCommand = cbOKABPOS.GetUpdateCommand(True)
            daOKABPOS.DeleteCommand = cbOKABPOS.GetDeleteCommand(True)
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
        End Try
        Dim KABMEKCommand As OdbcCommand = New OdbcCommand()
        KABMEKCommand.Parameters.Clear()
        Try
            KABMEKCommand.Connection = cnnPGMKAIBS
            KABMEKCommand.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = -1"
            KABMEKCommand.CommandType = CommandType.Text
            daKABMEK.SelectCommand = KABMEKCommand
            dtKABMEK = New DataTable
            daKABMEK.Fill(dtKABMEK)
        Catch ex As Exception
            ' Unlike the steps before it, a failure on KABMEK or KABMED is reported without ending
            ' the setup; the same holds for the KABGOZ builder below.
            Dim FM As New Fehlermeldung(New StackTrace, ex, False)
        Finally
        End Try
        Try
            cbKABMEK = New OdbcCommandBuilder(daKABMEK)
            daKABMEK.InsertCommand = cbKABMEK.GetInsertCommand(True)
            daKABMEK.UpdateCommand = cbKABMEK.GetUpdateCommand(True)
            daKABMEK.DeleteCommand = cbKABMEK.GetDeleteCommand(True)
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False)
        Finally
        End Try

        Dim KABMEDCommand As OdbcCommand = New OdbcCommand()
        KABMEDCommand.Parameters.Clear()
        Try
            KABMEDCommand.Connection = cnnPGMKAIBS
            KABMEDCommand.CommandText = "SELECT * FROM KABMED WHERE FIRMA = -1"
            KABMEDCommand.CommandType = CommandType.Text
            daKABMED.SelectCommand = KABMEDCommand
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False)
        Finally
        End Try
        Try
            cbKABMED = New OdbcCommandBuilder(daKABMED)
            daKABMED.InsertCommand = cbKABMED.GetInsertCommand(True)
            daKABMED.UpdateCommand = cbKABMED.GetUpdateCommand(True)
            daKABMED.DeleteCommand = cbKABMED.GetDeleteCommand(True)
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False)
        Finally
        End Try

        Dim KABGOZCommand As OdbcCommand = New OdbcCommand()
        KABGOZCommand.Parameters.Clear()
        Try
            KABGOZCommand.Connection = cnnPGMKAIBS
            KABGOZCommand.CommandText = "SELECT * FROM KABGOZ WHERE FIRMA = -1"
            KABGOZCommand.CommandType = CommandType.Text
            daKABGOZ.SelectCommand = KABGOZCommand
            dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
        End Try
        Try
            cbKABGOZ = New OdbcCommandBuilder(daKABGOZ)
            daKABGOZ.InsertCommand = cbKABGOZ.GetInsertCommand(True)
            daKABGOZ.UpdateCommand = cbKABGOZ.GetUpdateCommand(True)
            daKABGOZ.DeleteCommand = cbKABGOZ.GetDeleteCommand(True)
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False)
        Finally
        End Try

        Try
            '************************************************************************
            'Große Daten Grid mit Leistungsverzeichnis initialisieren
            '************************************************************************
            EXCEL_EIN.TableName = "EXCEL_EIN"
            ' L_EIN_PA depends on this column order: it fills the first seven by position and
            ' addresses PA by name. These columns are added each time L_START runs on this table.
            EXCEL_EIN.Columns.Add("OZ", GetType(System.String))
            EXCEL_EIN.Columns.Add("LV", GetType(System.String))
            EXCEL_EIN.Columns.Add("ME", GetType(System.String))
            EXCEL_EIN.Columns.Add("KT", GetType(System.String))
            EXCEL_EIN.Columns.Add("LT", GetType(System.String))
            EXCEL_EIN.Columns.Add("EP", GetType(System.String))
            EXCEL_EIN.Columns.Add("DO", GetType(System.String))
            EXCEL_EIN.Columns.Add("PA", GetType(System.String))
            EXANZ.DataSource = EXCEL_EIN
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally

        End Try
        ' Tooltips end up enabled only when TOOLTIP_EIN is on and the menu item tsm_TT is checked;
        ' otherwise they are off.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY
        If Not TOOLTIP_EIN Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If Not tsm_TT.Checked Then UTOOLTIP.Enabled = False
        End If
        EXANZ.Show()
        ' The extra toolbar buttons depend on the user name or on substrings of the lower-cased
        ' firm name. Only the first branch that matches takes effect, and no match leaves both
        ' buttons as they are.
        If AppVar.BENUTZER = "demo" Then
            tsb_Calvavel.Visible = True
            tsb_ITM.Visible = True
        ElseIf AppVar.BEZ_FIRMA.ToLower.IndexOf("musterbau") >= 0 Then
            tsb_Calvavel.Visible = True
            tsb_ITM.Visible = True
        ElseIf AppVar.BEZ_FIRMA.ToLower.IndexOf("valnolio") >= 0 Then
            tsb_Calvavel.Visible = True
            tsb_ITM.Visible = True
        ElseIf AppVar.BEZ_FIRMA.ToLower.IndexOf("calvavel") >= 0 Then
            tsb_Calvavel.Visible = True
        ElseIf AppVar.BEZ_FIRMA.ToLower.IndexOf("altetro") >= 0 Then
            tsb_ITM.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Sets the font of the form's direct child controls. SCHRIST "Bold" or a checked tsm_SCHRIST
    ''' gives bold, and SCHRIST "Regular" with the item unchecked gives regular. Any other value
    ''' with the item unchecked leaves the fonts unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()
        If SCHRIST = "Bold" Then
            For Each tcds As Control In Controls
                tcds.Font = New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next tcds
        Else
            If tsm_SCHRIST.Checked = True Then
                For Each tcds As Control In Controls
                    tcds.Font = New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                Next tcds
            ElseIf SCHRIST = "Regular" Then
                For Each tcds As Control In Controls
                    tcds.Font = New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                Next tcds
            End If
        End If
    End Sub
    ''' <summary>
    ''' A right click on the grid hands off to L_EX_LOE, and a left click does nothing.
    ''' </summary>
    Private Sub EXANZ_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles EXANZ.MouseDown
        Select Case e.Button
            Case MouseButtons.Right
                Call L_EX_LOE()
            Case MouseButtons.Left

        End Select
    End Sub
End Class
