' Opens the KABSK210 form and supplies its helpers. L_START runs the setup in a fixed order. It
' checks access and opens the two ODBC connections. It prepares adapters for KABPRZ and KABPOS and
' then loads the project's KABPOS rows for PR_FIRMA and PROJEKT_NR. Finally it builds the grid
' list, shows the GP_KAL total and sets focus. The tsm_08 to tsm_12 handlers act as a
' single-choice group that rebuilds the list through L_OZ_LIST. L_PB_ANZ scales the progress bar,
' L_HOLE_BA derives the BAUAKTE_PROJEKT folder path, and L_HOLE_PA loads KABPOA rows so each row
' can be found by NUMMER or by KURZ.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinListView
Imports System.Drawing.Printing
Imports Infragistics.Win
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinToolTip
Imports Infragistics.Win.UltraWinStatusBar
Imports GL
Partial Public Class KABSK210
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Public Sub L_START()

        'Pruefen, ob Zugriff erlaubt wird

        If VerboteneVarianten.IndexOf("210") >= 0 Then
            ' The dialog text is rebuilt from an empty ASKText. Every text slot T0 to T5 and
            ' button slot B0 to B5 is set, with unused slots left empty, and BI is set too.
            ' DollarStatus is reset before ASK is called.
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

        KASOUT.START_INI()
        L_SCHRIST()

        Call PALAB(Me)
        LetztesProgramm = "KABSK210"

        ' A connection failure is only recorded as DollarStatus = -999 and is not rethrown, so the
        ' steps below still run against these connections.
        Try
            cnnPGMDBIBS.ConnectionString = cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
        End Try

        ' Filling with FIRMA = -1 gives the adapter a select over all KABPRZ columns. The
        ' OdbcCommandBuilder below derives the insert, update and delete commands from that
        ' select.
        Dim daCMD As New OdbcCommand
        daCMD.Parameters.Clear()
        Try

            daCMD.Connection = cnnPGMKAIBS
            daCMD.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = -1"
            daCMD.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = daCMD
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)
        Catch ex As Exception
            ' On any failure here the error goes to Fehlermeldung and L_START returns without
            ' closing the form, so every later setup step is skipped.
            Dim STR1 = New System.Diagnostics.StackTrace
            Dim Fehler As New Fehlermeldung(STR1, ex, False)
            Exit Sub
        Finally

        End Try

        Try
            cbKABPRZ = New OdbcCommandBuilder(daKABPRZ)
            daKABPRZ.InsertCommand = cbKABPRZ.GetInsertCommand(True)
            daKABPRZ.UpdateCommand = cbKABPRZ.GetUpdateCommand(True)
            daKABPRZ.DeleteCommand = cbKABPRZ.GetDeleteCommand(True)
        Catch ex As Exception
            Dim STR1 = New System.Diagnostics.StackTrace
            Dim Fehler As New Fehlermeldung(STR1, ex, False)
            Exit Sub
        Finally

        End Try

        ' KABPOS gets the same schema-first setup as KABPRZ. Its select is replaced further down
        ' by the project query.
        Dim daCMD1 As New OdbcCommand
        daCMD1.Parameters.Clear()
        Try

            daCMD1.Connection = cnnPGMKAIBS
            daCMD1.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
            daCMD1.CommandType = CommandType.Text
            daKABPOS.SelectCommand = daCMD1
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
        Catch ex As Exception
            Dim STR1 = New System.Diagnostics.StackTrace
            Dim Fehler As New Fehlermeldung(STR1, ex, False)
            Exit Sub
        Finally

        End Try

        Try
            cbKABPOS = New OdbcCommandBuilder(daKABPOS)
            daKABPOS.InsertCommand = cbKABPOS.GetInsertCommand(True)
            daKABPOS.UpdateCommand = cbKABPOS.GetUpdateCommand(True)
            daKABPOS.DeleteCommand = cbKABPOS.GetDeleteCommand(True)
        Catch ex As Exception
            Dim STR1 = New System.Diagnostics.StackTrace
            Dim Fehler As New Fehlermeldung(STR1, ex, False)
            Exit Sub
        Finally

        End Try

        ' A second KABPOS adapter, daKABPOS1, is set up the same way. In this method it keeps the
        ' FIRMA = -1 select and is not refilled.
        Dim daCMD2 As New OdbcCommand
        daCMD2.Parameters.Clear()
        Try

            daCMD2.Connection = cnnPGMKAIBS
            daCMD2.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
            daCMD2.CommandType = CommandType.Text
            daKABPOS1.SelectCommand = daCMD2
            dtKABPOS1 = New DataTable
            daKABPOS1.Fill(dtKABPOS1)
        Catch ex As Exception
            Dim STR1 = New System.Diagnostics.StackTrace
            Dim Fehler As New Fehlermeldung(STR1, ex, False)
            Exit Sub
        Finally

        End Try

        Try
            cbKABPOS1 = New OdbcCommandBuilder(daKABPOS1)
            daKABPOS1.InsertCommand = cbKABPOS1.GetInsertCommand(True)
            daKABPOS1.UpdateCommand = cbKABPOS1.GetUpdateCommand(True)
            daKABPOS1.DeleteCommand = cbKABPOS1.GetDeleteCommand(True)
        Catch ex As Exception
            Dim STR1 = New System.Diagnostics.StackTrace
            Dim Fehler As New Fehlermeldung(STR1, ex, False)
            Exit Sub
        Finally

        End Try

        L_HOLE_VG()

        L_ANMELDEN()
        ' A negative DollarStatus at this point closes the form and ends startup.
        If DollarStatus < 0 Then
            Me.Close()
            Exit Sub
        End If

        L_HOLE_RTF()

        ' L_HOLE_BA and the query below use PR_FIRMA and PROJEKT_NR, so they run only after
        ' L_ANMELDEN.
        L_HOLE_BA()
        daCMD1.Parameters.Clear()
        daCMD1.Connection = cnnPGMKAIBS
        daCMD1.Connection = cnnPGMKAIBS
        ' ODBC "?" markers are positional, so the parameters must be added in the same order as
        ' the markers: FIRMA, then PROJEKT.
        daCMD1.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ?"
        daCMD1.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
        daCMD1.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
        daCMD1.CommandType = CommandType.Text
        daKABPOS.SelectCommand = daCMD1
        dtKABPOS = New DataTable
        daKABPOS.Fill(dtKABPOS)

        ' A project without KABPOS rows gets a warning and the form closes. Because of this, every
        ' step below sees at least one position.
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

        ' Starts an empty one-column table dtPROTO and resets its counter dzPROTO.
        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("TEXT", GetType(System.String))
        dzPROTO = 0

        L_OZ_LIST()
        Dim daMAIN As New OdbcCommand

        Try
            daMAIN.Connection = cnnPGMKAIBS


            ' The sum is passed through iBSDec before formatting. The separators come from the
            ' current culture, so 1234.5 becomes "1,234.50 €" under an English culture.
            daMAIN.CommandText = "SELECT SUM (GP_KAL) FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ?"
            daMAIN.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            daMAIN.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            daMAIN.CommandType = CommandType.Text
            GESAMT_B.Value = iBSDec(daMAIN.ExecuteScalar).ToString("###,###,###,##0.00") & " €"
        Catch ex As Exception
            Dim STR1 = New System.Diagnostics.StackTrace
            Dim Fehler As New Fehlermeldung(STR1, ex, False)
            Exit Sub
        Finally
            daMAIN.Dispose()
        End Try

        RTF_TEXT.Enabled = False
        ' Needs the grid to have a first row and an "EPZI" column once L_OZ_LIST has run. Leaving
        ' edit mode afterwards stops the cell from opening in edit mode.
        Dim ROW As UltraGridRow = OZANZ.Rows(0)
        OZANZ.ActiveRow = ROW
        OZANZ.ActiveCell = ROW.Cells("EPZI")
        OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
        StartMerker = False
        ' Tooltips end up enabled only when TOOLTIP_EIN is true and tsm_TT is checked. When
        ' TOOLTIP_EIN is false, the menu item is also unchecked.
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
        ' RTF_TEXT was disabled above. It is enabled again and gets focus only when tsm_AUF is
        ' unchecked; otherwise the grid gets focus.
        If tsm_AUF.Checked Then
            OZANZ.Focus()
        Else
            RTF_TEXT.Enabled = True
            RTF_TEXT.Focus()
        End If

        ' RTF_AKTIV is only ever switched on here, when the first KAVOR row for PROGRAMM "GLOBAL"
        ' and BENUTZER "ALLE" has "T" in the RTF item of DRVOR. Any error in this block is
        ' swallowed.
        If RTF_AKTIV = False Then

            Try
                daMAIN.Parameters.Clear()
                daMAIN.Connection = cnnPGMKAIBS
                daMAIN.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                daMAIN.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
                daMAIN.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
                daMAIN.CommandType = CommandType.Text
                daKAVOR.SelectCommand = daMAIN
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)

                Dim hDRVOR = ""
                If dtKAVOR.Rows.Count > 0 Then

                    hDRVOR = dtKAVOR.Rows(0).Item("DRVOR")
                    If GL.iBSStr(GetItemID(hDRVOR, "RTF")).Trim = "T" Then
                        RTF_AKTIV = True
                    End If
                End If

            Catch ex As Exception

            Finally
                If daMAIN IsNot Nothing Then daMAIN.Dispose()
            End Try
        End If


    End Sub


    ''' <summary>
    ''' SCHRIST "Bold" is tested first, then the tsm_SCHRIST check, then "Regular". A checked menu
    ''' item therefore overrides "Regular", and any other value leaves the fonts unchanged. Only
    ''' direct children of the form are changed; A_PROJEKT gets its own size afterwards.
    ''' </summary>
    Private Sub L_SCHRIST()
        If SCHRIST = "Bold" Then
            For Each ctrl As Control In Me.Controls
                ctrl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
            A_PROJEKT.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        ElseIf tsm_SCHRIST.Checked Then
            For Each ctrl As Control In Me.Controls
                ctrl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
            A_PROJEKT.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        ElseIf SCHRIST = "Regular" Then
            For Each ctrl As Control In Me.Controls
                ctrl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
            A_PROJEKT.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        End If
    End Sub

    ''' <summary>
    ''' The notice appears only when the item is checked. The Options drop-down is reopened in both
    ''' cases, so the menu stays visible after the click.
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
            ASK()
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' If the clicked item reads unchecked inside the handler, it is checked again and the list is
    ''' not rebuilt, so one of the five items always stays checked. Otherwise the other four are
    ''' cleared and L_OZ_LIST rebuilds the list. Both drop-downs are then reopened.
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
    ''' Same single-choice pattern as tsm_08, with tsm_09 as the selected item.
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
    ''' Same single-choice pattern, with tsm_10 as the selected item.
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
    ''' Same single-choice pattern, with tsm_11 as the selected item.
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
    ''' Same single-choice pattern, with tsm_12 as the selected item.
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

    Private Sub L_OZANZ_FONT()

    End Sub

    ''' <summary>
    ''' ART "AUS" hides the bar and shows B_FONT again. Any other ART shows the bar in place of
    ''' B_FONT, starting at 0, with its width equal to Panel1 minus F1, F2 and F7.
    ''' </summary>
    Private Sub L_PB_ANZ(ART As String, V_MAX As Integer)


        If ART = "AUS" Then
            UPB.Hide()
            B_FONT.Visible = True
            Exit Sub
        End If

        B_FONT.Visible = False
        UPB.Value = 0
        UPB.Width = Panel1.Width - F1.Width - F2.Width - F7.Width
        UPB.Show()

        ' Totals below 50 are kept as they are. Larger totals are divided by a bucket size,
        ' reduced by one and rounded away from zero. For example, 250 gives 250/50 - 1 = 4, 1500
        ' gives 1500/200 - 1 = 6.5, which rounds to 7, and 7000 gives 6.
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

        ' UPB_WiN keeps the themed default fill. Otherwise the fill uses the alpha level with
        ' UPB_FARBE_V as fore colour and UPB_FARBE_H as back colour.
        If UPB_WiN = True Then
            UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
        Else
            UPB.FillAppearance.ThemedElementAlpha = Alpha.UseAlphaLevel
            UPB.FillAppearance.ForeColor = UPB_FARBE_V
            UPB.FillAppearance.BackColor = UPB_FARBE_H
        End If
        UPB.Step = 1
    End Sub

    Private Sub L_HOLE_BA()
        ' When BAUAKTE is empty the method returns before the reset, so BAUAKTE_PROJEKT keeps its
        ' earlier value. Otherwise the value stays empty unless a path is built below.
        If BAR_Global.BAUAKTE = "" Then Exit Sub
        BAUAKTE_PROJEKT = ""
        Dim STR As String = ""
        Dim daMAIN As New OdbcCommand

        daMAIN.Parameters.Clear()

        Try
            daMAIN.Connection = cnnPGMKAIBS
            daMAIN.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            daMAIN.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            daMAIN.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            daMAIN.CommandType = CommandType.Text
            ' This replaces the KABPRZ select and table set up in L_START. From here on, dtKABPRZ
            ' holds this project's rows.
            daKABPRZ.SelectCommand = daMAIN
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)
            If dtKABPRZ.Rows.Count = 0 Then Exit Sub

            STR = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "BAUAKTE"))
            ' A BAUAKTE item shorter than 4 characters gives no path. Otherwise the path is
            ' BAUAKTE\item, with \BAUAKTE_PR added when that is not blank. For example,
            ' "D:\Akten", "P1234" and "Plan" give "D:\Akten\P1234\Plan".
            If STR.Length < 4 Then Exit Sub
            If iBSStr(BAR_Global.BAUAKTE_PR).Trim = "" Then
                BAUAKTE_PROJEKT = BAR_Global.BAUAKTE & "\" & STR
            Else
                BAUAKTE_PROJEKT = BAR_Global.BAUAKTE & "\" & STR & "\" & BAR_Global.BAUAKTE_PR
            End If
        Catch ex As Exception
            Dim STR1 = New System.Diagnostics.StackTrace
            Dim Fehler As New Fehlermeldung(STR1, ex, False)
            Exit Sub
        Finally
            If daMAIN IsNot Nothing Then daMAIN.Dispose()
        End Try

    End Sub

    Public Sub L_HOLE_PA()

        ' Uses its own connection, which is disposed in Finally. The Open call is outside the Try,
        ' so an open failure reaches the caller instead of Fehlermeldung.
        Dim cnnSub As New OdbcConnection
        cnnSub.ConnectionString = AppVar.cnnStrgKAIBS
        cnnSub.Open()

        Dim daMAIN As New OdbcCommand


        Try
            daMAIN.Connection = cnnSub
            daMAIN.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ?"
            daMAIN.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            daMAIN.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            daMAIN.CommandType = CommandType.Text
            daKABPOA.SelectCommand = daMAIN
            dtKABPOA = New DataTable
            daKABPOA.Fill(dtKABPOA)
            ' When KABPOA has no rows for the project, L_ANL_PA is called. dtKABPOA is not
            ' refilled here, so it stays empty for the rest of this method.
            If dtKABPOA.Rows.Count = 0 Then
                L_ANL_PA()
            End If

            ' KEY is a client-side column only. In the original rows it holds NUMMER, and
            ' BEZEICHNUNG is trimmed.
            dtKABPOA.Columns.Add("KEY", GetType(System.String))

            For Each rowOZ As DataRow In dtKABPOA.Rows
                rowOZ("KEY") = rowOZ("NUMMER")
                rowOZ("BEZEICHNUNG") = GL.iBSStr(rowOZ("BEZEICHNUNG")).Trim
            Next

            Dim dv = New DataView(dtKABPOA)

            ' The loop bound is read once, and rows added to the table appear after the original
            ' rows in the unsorted view. Because of this, each original row is copied exactly
            ' once. With 3 rows the table ends with 6, and the copies are added in reverse order.
            For i = dv.Count - 1 To 0 Step -1
                Dim row = dv(i)


                Dim neueZeile As DataRow = dtKABPOA.NewRow()

                For Each dataColumn As DataColumn In dtKABPOA.Columns
                    ' In each copy, KEY takes the trimmed KURZ value and every other column is
                    ' copied as is. KURZ itself is not written into the copy.
                    If dataColumn.ColumnName = "KURZ" Then
                        neueZeile("KEY") = GL.iBSStr(row(dataColumn.ColumnName)).Trim
                    ElseIf dataColumn.ColumnName = "KEY" Then
                        Continue For
                    Else
                        neueZeile(dataColumn.ColumnName) = row(dataColumn.ColumnName)
                    End If
                Next
                dtKABPOA.Rows.Add(neueZeile)
            Next


        Catch ex As Exception
            Dim STR1 = New System.Diagnostics.StackTrace
            Dim Fehler As New Fehlermeldung(STR1, ex, False)
            Exit Sub
        Finally
            If daMAIN IsNot Nothing Then daMAIN.Dispose()
            cnnSub.Dispose()
        End Try
    End Sub
End Class
