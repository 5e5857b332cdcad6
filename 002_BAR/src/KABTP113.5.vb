' Sets up a form that shows the positions of one project, identified by PR_FIRMA and PROJEKT_NR.
' L_START blocks access for a forbidden variant, opens the two ODBC connections and prepares the
' adapters for KABPRZ, KABPOS and a second KABPOS adapter. It then runs the helper loads, reloads
' KABPOS for the project, closes the form if there are no positions, builds the list through
' L_OZ_LIST, shows the GP_KAL total and sets the initial focus. The menu handlers tsm_08 to tsm_12
' act as one exclusive choice that rebuilds the list. L_HOLE_BA derives BAUAKTE_PROJEKT and then
' calls L_HOLE_PA, which loads KABPOA with one lookup row per NUMMER and one per KURZ.
Imports System.Data
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports GL
Partial Public Class KABTP113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Form-Basis"
    Public Sub L_START()

        ' VerboteneVarianten is searched as one string, so "210" anywhere inside it blocks the
        ' program before any connection is opened.
        If VerboteneVarianten.IndexOf("210") >= 0 Then
            ' ASKText is rebuilt from empty so no items from an earlier dialog carry over; only T0
            ' and B0 get text, and BI selects the dialog's icon code.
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

        START_INI()
        L_SCHRIST()
        Call PALAB(Me)
        LetztesProgramm = "KABTP113"

        ' A failure to open either connection does not stop here; it sets DollarStatus to -999.
        ' The Fill below would then fail and leave through its catch, and the check after
        ' L_ANMELDEN also closes the form on any negative status.
        Try
            cnnPGMDBIBS.ConnectionString = cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
        End Try

        Dim tmpCommand As New Odbc.OdbcCommand

        tmpCommand.Parameters.Clear()
        Try
            tmpCommand.Connection = cnnPGMKAIBS
            ' FIRMA = -1 is used to load only the table's column layout, so the command builder
            ' below has a schema to derive insert, update and delete commands from.
            tmpCommand.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = -1"
            tmpCommand.CommandType = CommandType.Text

            daKABPRZ.SelectCommand = tmpCommand
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)
        Catch ex As Exception
            Dim objFehler = New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        Try
            ' The builder derives its commands from daKABPOS's sibling pattern, here daKABPRZ's
            ' SelectCommand; passing True names the parameters after the columns. Any failure is
            ' reported through Fehlermeldung and leaves L_START at once.
            cbKABPRZ = New OdbcCommandBuilder(daKABPRZ)
            daKABPRZ.InsertCommand = cbKABPRZ.GetInsertCommand(True)
            daKABPRZ.UpdateCommand = cbKABPRZ.GetUpdateCommand(True)
            daKABPRZ.DeleteCommand = cbKABPRZ.GetDeleteCommand(True)
        Catch ex As Exception
            Dim objFehler = New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        Dim tmpCommand1 As New Odbc.OdbcCommand

        tmpCommand1.Parameters.Clear()
        Try
            tmpCommand1.Connection = cnnPGMKAIBS
            tmpCommand1.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
            tmpCommand1.CommandType = CommandType.Text

            daKABPOS.SelectCommand = tmpCommand1
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
        Catch ex As Exception
            Dim objFehler = New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        Try
            cbKABPOS = New OdbcCommandBuilder(daKABPOS)
            daKABPOS.InsertCommand = cbKABPOS.GetInsertCommand(True)
            daKABPOS.UpdateCommand = cbKABPOS.GetUpdateCommand(True)
            daKABPOS.DeleteCommand = cbKABPOS.GetDeleteCommand(True)
        Catch ex As Exception
            Dim objFehler = New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' daKABPOS1 is a second, independent adapter and table on KABPOS with its own generated
        ' commands, so it can be filled and saved separately from daKABPOS.
        Dim tmpCommand2 As New Odbc.OdbcCommand

        tmpCommand2.Parameters.Clear()
        Try
            tmpCommand2.Connection = cnnPGMKAIBS
            tmpCommand2.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
            tmpCommand2.CommandType = CommandType.Text

            daKABPOS1.SelectCommand = tmpCommand2
            dtKABPOS1 = New DataTable
            daKABPOS1.Fill(dtKABPOS1)
        Catch ex As Exception
            Dim objFehler = New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        Try
            cbKABPOS1 = New OdbcCommandBuilder(daKABPOS1)
            daKABPOS1.InsertCommand = cbKABPOS1.GetInsertCommand(True)
            daKABPOS1.UpdateCommand = cbKABPOS1.GetUpdateCommand(True)
            daKABPOS1.DeleteCommand = cbKABPOS1.GetDeleteCommand(True)
        Catch ex As Exception
            Dim objFehler = New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try


        ' L_HOLE_VG and L_ANMELDEN run before the status check; a negative DollarStatus after
        ' them, including -999 from a failed connection open, closes the form before anything
        ' project-specific is loaded.
        L_HOLE_VG()
        L_ANMELDEN()
        If DollarStatus < 0 Then
            Me.Close()
            Exit Sub
        End If
        L_HOLE_RTF()

        ' L_HOLE_BA does nothing when BAUAKTE is empty; otherwise it sets BAUAKTE_PROJEKT and
        ' loads KABPOA through L_HOLE_PA.
        L_HOLE_BA()



        ' tmpCommand1 is reused and is still daKABPOS's SelectCommand; clearing the parameters
        ' matters because the ? placeholders bind by position, FIRMA first and PROJEKT second.
        tmpCommand1.Parameters.Clear()
        tmpCommand1.Connection = cnnPGMKAIBS
        tmpCommand1.Connection = cnnPGMKAIBS
        tmpCommand1.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ?"
        tmpCommand1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
        tmpCommand1.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
        tmpCommand1.CommandType = CommandType.Text
        daKABPOS.SelectCommand = tmpCommand1
        dtKABPOS = New DataTable
        daKABPOS.Fill(dtKABPOS)

        ' A project without positions ends with a warning and closes the form, so PROTO, the list
        ' and the total are never built.
        If dtKABPOS.Rows.Count = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "In dem Projekt sind keine Positionen vorhanden!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            Me.Close()
            Exit Sub
        End If

        ' The one-column PROTO table and the counter dzPROTO are reset here, before L_OZ_LIST
        ' runs.
        dtPROTO = New Data.DataTable("PROTO")
        dtPROTO.Columns.Add("TEXT", GetType(String))
        dzPROTO = 0

        L_OZ_LIST()

        Dim Comm As New OdbcCommand
        Try
            Comm.Connection = cnnPGMKAIBS
            Comm.CommandText = "SELECT SUM (GP_KAL) FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ?"
            Comm.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            Comm.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            Comm.CommandType = CommandType.Text

            ' The format string gives group separators and two decimals in the current culture,
            ' for example 1234567.5 becomes "1.234.567,50 €" under German settings and
            ' "1,234,567.50 €" under English ones.
            GESAMT_B.Value = iBSDec(Comm.ExecuteScalar).ToString("###,###,###,##0.00") + " " & "€"
        Catch ex As Exception
            Dim objFehler = New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Comm.Dispose()
        End Try

        ' RTF_TEXT stays disabled unless the focus choice below hands the focus to it.
        RTF_TEXT.Enabled = False

        Dim ROWPR As UltraGridRow
        ' The first grid row is made active and its EPZI cell is put into edit mode, so the user
        ' can type into that cell at once.
        ROWPR = OZANZ.Rows(0)
        OZANZ.ActiveRow = ROWPR


        OZANZ.ActiveCell = OZANZ.ActiveRow.Cells("EPZI")

        OZANZ.PerformAction(UltraGridAction.EnterEditMode)

        StartMerker = False

        ' Tooltips end up enabled only when both the global TOOLTIP_EIN and the menu item tsm_TT
        ' are on; when the global switch is off, tsm_TT is also unticked.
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

        tsn_TEXT.BackColor = HeaderFarbe

        ' tsm_AUF decides where the focus starts: on the grid, or on the re-enabled RTF_TEXT box.
        If tsm_AUF.Checked Then
            OZANZ.Focus()
        Else
            RTF_TEXT.Enabled = True
            RTF_TEXT.Focus()
        End If

        ' Only when RTF_AKTIV is not already set, the global KAVOR defaults (PROGRAMM "GLOBAL",
        ' BENUTZER "ALLE") are read; an RTF item of "T" in the first row's DRVOR switches it on.
        ' Any exception is ignored, and RTF_AKTIV keeps its value.
        If RTF_AKTIV = False Then
            Try
                Comm.Parameters.Clear()
                Comm.Connection = cnnPGMKAIBS
                Comm.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                Comm.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
                Comm.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
                Comm.CommandType = CommandType.Text
                daKAVOR.SelectCommand = Comm
                dtKAVOR.Clear()

                daKAVOR.Fill(dtKAVOR)
                'setzen der Voreinstellung Variable
                Dim DrVor As String = ""
                If dtKAVOR.Rows.Count > 0 Then
                    DrVor = dtKAVOR.Rows(0).Item("DRVOR")
                    If iBSStr(GetItemID(DrVor, "RTF")).Trim = "T" Then
                        RTF_AKTIV = True
                    End If
                End If
            Catch ex As Exception

            Finally
                If Comm IsNot Nothing Then
                    Comm.Dispose()
                End If
            End Try

        End If

    End Sub

    ''' <summary>
    ''' "Bold" is tested first, so a ticked tsm_SCHRIST also gives bold even when SCHRIST is
    ''' "Regular"; any other value with the item unticked leaves the fonts unchanged. Only direct
    ''' child controls are set, and nested controls take the new font through the usual WinForms
    ''' font inheritance unless they set their own. A_PROJEKT is always bold, at 9 pt in the bold
    ''' modes and 8 pt otherwise.
    ''' </summary>
    Private Sub L_SCHRIST()
        'Handling der Schriftdarstellung
        If SCHRIST = "Bold" Then

            For Each Steuerelement As Control In Me.Controls
                Steuerelement.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next

            A_PROJEKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)


        ElseIf tsm_SCHRIST.Checked = True Then

            For Each Steuerelement As Control In Me.Controls
                Steuerelement.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next

            A_PROJEKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)
        ElseIf SCHRIST = "Regular" Then

            For Each Steuerelement As Control In Me.Controls
                Steuerelement.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next

            A_PROJEKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
        End If
    End Sub

#End Region

#Region "Menü"

    ''' <summary>
    ''' The note is shown only when tsm_SW is checked as the handler runs; the options drop-down is
    ''' then reopened so the menu stays visible.
    ''' </summary>
    Private Sub tsm_SW_Click(sender As Object, e As EventArgs) Handles tsm_SW.Click
        If tsm_SW.Checked Then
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
        tsm_OPTIONEN.ShowDropDown()
    End Sub


    ''' <summary>
    ''' Together with tsm_09 to tsm_12 this forms a radio group. If the item is unchecked when the
    ''' handler runs, it is checked again and the list is not rebuilt, so re-clicking the current
    ''' choice cannot leave all five unticked. Otherwise the other four are cleared and L_OZ_LIST
    ''' rebuilds the list; both drop-downs reopen in either case.
    ''' </summary>
    Private Sub tsm_08_Click(sender As Object, e As EventArgs) Handles tsm_08.Click
        If tsm_08.Checked = False Then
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
    ''' Same exclusive pattern as tsm_08_Click, with tsm_09 as the chosen item.
    ''' </summary>
    Private Sub tsm_09_Click(sender As Object, e As EventArgs) Handles tsm_09.Click
        If tsm_09.Checked = False Then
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
    ''' Same exclusive pattern, with tsm_10 as the chosen item.
    ''' </summary>
    Private Sub tsm_10_Click(sender As Object, e As EventArgs) Handles tsm_10.Click
        If tsm_10.Checked = False Then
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
    ''' Same exclusive pattern, with tsm_11 as the chosen item.
    ''' </summary>
    Private Sub tsm_11_Click(sender As Object, e As EventArgs) Handles tsm_11.Click
        If tsm_11.Checked = False Then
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
    ''' Same exclusive pattern, with tsm_12 as the chosen item.
    ''' </summary>
    Private Sub tsm_12_Click(sender As Object, e As EventArgs) Handles tsm_12.Click
        If tsm_12.Checked = False Then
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

#End Region

#Region "Anzeige"

    Private Sub L_OZANZ_FONT()
    End Sub

#End Region


    ''' <summary>
    ''' "AUS" hides the progress bar and brings back B_FONT; any other ART resets the bar to 0,
    ''' stretches it across Panel1 less the widths of F1, F2 and F7, and shows it.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)

        If ART = "AUS" Then

            UPB.Hide()

            B_FONT.Visible = True

        Else

            B_FONT.Visible = False

            UPB.Value = 0

            UPB.Width = Panel1.Width - F1.Width - F2.Width - F7.Width

            UPB.Show()

            ' Below 50, V_MAX is used as given; above that, it is divided by the band's block
            ' size, reduced by 1 and rounded away from zero. For example, 75 gives 7.5 - 1 = 6.5,
            ' which becomes 7; 450 gives 9 - 1 = 8; 1500 gives 7.5 - 1 = 6.5, which becomes 7;
            ' 6000 gives 6 - 1 = 5.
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

            ' With UPB_WiN the themed default look is used; otherwise the fill uses the alpha
            ' level with UPB_FARBE_V as the fore colour and UPB_FARBE_H as the back colour.
            If UPB_WiN Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else

                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.UseAlphaLevel
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If


            UPB.Step = 1

        End If


    End Sub

    ''' <summary>
    ''' Returning here also skips L_HOLE_PA and leaves BAUAKTE_PROJEKT as it was; the early exits
    ''' inside the Try below run the Finally but likewise skip L_HOLE_PA.
    ''' </summary>
    Private Sub L_HOLE_BA()
        If BAUAKTE = "" Then Exit Sub

        BAUAKTE_PROJEKT = ""
        Dim BA As String = ""

        Dim tmpCommand As New Odbc.OdbcCommand

        tmpCommand.Parameters.Clear()

        Try
            tmpCommand.Connection = cnnPGMKAIBS
            tmpCommand.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            tmpCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            tmpCommand.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            tmpCommand.CommandType = CommandType.Text

            daKABPRZ.SelectCommand = tmpCommand
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

            If dtKABPRZ.Rows.Count = 0 Then Exit Sub
            ' The BAUAKTE item is taken from the keyed DATEN field of the first KABPRZ row; a
            ' value shorter than 4 characters leaves BAUAKTE_PROJEKT empty.
            BA = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "BAUAKTE"))

            If BA.Length < 4 Then Exit Sub

            ' For example, BAUAKTE "Akten" with BA "1234" gives "Akten\1234", and a non-blank
            ' BAUAKTE_PR "P1" appends "\P1".
            If iBSStr(BAUAKTE_PR).Trim = "" Then
                BAUAKTE_PROJEKT = BAUAKTE & "\" & BA
            Else
                BAUAKTE_PROJEKT = BAUAKTE & "\" & BA & "\" & BAUAKTE_PR
            End If

        Catch ex As Exception
            Dim objFehler = New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If tmpCommand IsNot Nothing Then
                tmpCommand.Dispose()
            End If
        End Try


        L_HOLE_PA()



    End Sub


    ''' <summary>
    ''' This method opens its own connection outside the Try, so a failed open reaches the caller;
    ''' once opened, the connection is closed in the Finally.
    ''' </summary>
    Public Sub L_HOLE_PA()
        Dim cnn1 As New Odbc.OdbcConnection
        cnn1.ConnectionString = cnnStrgKAIBS
        cnn1.Open()
        Dim tmpCommand As New Odbc.OdbcCommand

        Try
            tmpCommand.Connection = cnn1
            tmpCommand.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ?"
            tmpCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            tmpCommand.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            tmpCommand.CommandType = CommandType.Text

            daKABPOA.SelectCommand = tmpCommand
            dtKABPOA = New DataTable
            daKABPOA.Fill(dtKABPOA)

            ' L_ANL_PA is called when the project has no KABPOA rows, and processing then
            ' continues on dtKABPOA.
            If dtKABPOA.Rows.Count = 0 Then L_ANL_PA()

            ' The KEY column exists only in memory; each fetched row gets its NUMMER as KEY and a
            ' trimmed BEZEICHNUNG.
            dtKABPOA.Columns.Add("KEY", GetType(String))
            For Each row As DataRow In dtKABPOA.Rows

                row("KEY") = row("NUMMER")
                row("BEZEICHNUNG") = iBSStr(row("BEZEICHNUNG")).Trim
            Next

            Dim dvKABPOA = New DataView(dtKABPOA)

            ' The loop bounds are fixed once at the start, and new rows are appended after the
            ' existing ones in the unsorted view. As a result, each original row is copied exactly
            ' once and no copy is copied again. For example, rows with NUMMER 1, 2, 3 and KURZ A,
            ' B, C give six rows with KEY 1, 2, 3, C, B, A.
            For i = dvKABPOA.Count - 1 To 0 Step -1
                Dim rowView = dvKABPOA.Item(i)

                Dim tmpRow = dtKABPOA.NewRow

                For Each column As DataColumn In dtKABPOA.Columns

                    ' The copy takes the trimmed KURZ as its KEY and every other column's value
                    ' from the original; the copy's own KURZ column is not filled.
                    If column.ColumnName = "KURZ" Then
                        tmpRow("KEY") = iBSStr(rowView(column.ColumnName)).Trim
                    ElseIf column.ColumnName = "KEY" Then
                    Else
                        tmpRow(column.ColumnName) = rowView(column.ColumnName)
                    End If
                Next

                dtKABPOA.Rows.Add(tmpRow)
            Next

        Catch ex As Exception
            Dim objFehler = New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If tmpCommand IsNot Nothing Then
                tmpCommand.Dispose()
            End If
            cnn1.Close()
        End Try
    End Sub

End Class
