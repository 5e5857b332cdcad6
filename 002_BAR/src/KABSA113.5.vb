' Opens two ODBC connections at load. It prepares a KABPOS data adapter whose insert, update and
' delete commands are generated from a select, then applies fonts, status-strip colours, tooltip
' and progress-bar settings before filling the OZANZ grid through L_OZ_LIST. L_AUFRUF refills the
' grid and moves the cursor to a column chosen by the two-digit code in AE_FELD, while L_HOLE_OZ
' walks the grid's row hierarchy to activate the row whose OZ cell equals LEPO. Function keys and
' Escape are routed to the F3, F5, F7 and F8 buttons, and small helpers copy values between
' DataRow fields and combo or numeric editor controls. Messages are shown by filling ASKText and
' resetting DollarStatus before calling ASK.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid  'für UltraGrid
Imports GL

Partial Friend Class KABSA113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Vom Windows Form Designer generierter Code"

#End Region

    ''' <summary>
    ''' Depth-first search below udr: each child row's OZ text is compared with LEPO, a match is
    ''' activated and True returned at once, and a non-matching row is searched recursively, so the
    ''' first match in band and row order wins.
    ''' </summary>
    Private Function L_HOLE_OZ(ByRef udr As UltraGridRow) As Boolean

        If udr.HasChild Then
            For Each ubdC As UltraGridChildBand In udr.ChildBands
                For Each udrx As UltraGridRow In ubdC.Rows
                    Dim abc As String = iBSStr(udrx.Cells("OZ").Value)
                    If iBSStr(udrx.Cells("OZ").Value) = LEPO Then
                        udrx.Activated = True
                        Return True
                    Else
                        If L_HOLE_OZ(udrx) = True Then
                            Return True
                        End If
                    End If
                Next
            Next
        Else
            ' A match can only happen here for the row passed in at the top level, because child
            ' rows are already compared before recursing; such a match is activated but the
            ' function still returns False.
            If iBSStr(udr.Cells("OZ").Value) = LEPO Then
                udr.Activated = True
            End If
        End If

        Return False

    End Function

    ''' <summary>
    ''' Reloads the grid with MitStufen False and collapses every row. It then activates the cell of
    ''' the column named by the AE_FELD code and tabs once, so the cursor lands on the cell after
    ''' that column. A code with no branch, such as "04", leaves the cursor where the collapse left
    ''' it.
    ''' </summary>
    Private Sub L_AUFRUF()

        Try

            MitStufen = False
            Call L_OZ_LIST()

            OZANZ.PerformAction(UltraGridAction.CollapseAll, False, False)

            If AE_FELD = "01" Then
                OZANZ.ActiveRow.Cells("LVME").Activated = True
                OZANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
            ElseIf AE_FELD = "02" Then
                OZANZ.ActiveRow.Cells("VAME").Activated = True
                OZANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
            ElseIf AE_FELD = "03" Then
                OZANZ.ActiveRow.Cells("ME__").Activated = True
                OZANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
            ElseIf AE_FELD = "05" Then
                OZANZ.ActiveRow.Cells("NANR").Activated = True
                OZANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
            ElseIf AE_FELD = "10" Then
                OZANZ.ActiveRow.Cells("FEST").Activated = True
                OZANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
            ElseIf AE_FELD = "11" Then
                OZANZ.ActiveRow.Cells("EPFA").Activated = True
                OZANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
            ElseIf AE_FELD = "20" Then
                OZANZ.ActiveRow.Cells("EFB_").Activated = True
                OZANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
            ElseIf AE_FELD = "21" Then
                OZANZ.ActiveRow.Cells("BP__").Activated = True
                OZANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
            ElseIf AE_FELD = "25" Then
                OZANZ.ActiveRow.Cells("PROZ").Activated = True
                OZANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
            ElseIf AE_FELD = "30" Then
                OZANZ.ActiveRow.Cells("MAUS").Activated = True
                OZANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
            ElseIf AE_FELD = "35" Then
                OZANZ.ActiveRow.Cells("DRUCK_OZ").Activated = True
                OZANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
            End If

        Catch ex As Exception
            ' Any exception in the block, for instance no active row after the reload, ends here;
            ' ASKText is rebuilt from empty with the keyed items T0 to T5, B0 to B5 and BI, and
            ' DollarStatus is set to 0 before ASK is called.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die gewünschte Datenart ist nicht vorhanden!")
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
            Call ASK()

        End Try

    End Sub

    ''' <summary>
    ''' Fonts and PALAB are applied first. The connections must be open before the KABPOS select
    ''' runs and before L_OZ_LIST fills the grid, and an adapter failure below also ends startup
    ''' before the grid is filled.
    ''' </summary>
    Public Sub L_START()

        Call KASOUT.START_INI()
        Call L_SCHRIST()

        Call PALAB(Me)

        ' Failure to open either connection sets DollarStatus to -999, reports the error and ends
        ' startup here.
        StartMerker = True

        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
            Dim ioFehler = New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return
        End Try

        OZANZ.Hide()

        Me.Text = Me_Text

        iBS_SetStatusTextWidth(9999)

        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi

        ' For values below 991 the form becomes 50 less than SCREEN_VER, e.g. 900 gives a height
        ' of 850, and the panel is re-anchored to stretch horizontally without being tied to the
        ' bottom edge.
        If SCREEN_VER < 991 Then
            Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Me.Height = SCREEN_VER - 50
        End If

        ' Hides the progress bar; the maximum of 0 is ignored for "AUS".
        Call L_PB_ANZ("AUS", 0)

        Call L_HOLE_VG()

        PROJEKT_REF = PROJEKT_NR

        ' Fill builds dtKABPOS's columns from this select's result, and the command builder below
        ' derives its statements from the same SelectCommand, so it must be assigned first.
        Dim cmdSelect As New Odbc.OdbcCommand
        cmdSelect.Parameters.Clear()

        Try

            cmdSelect.Connection = cnnPGMKAIBS
            cmdSelect.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
            cmdSelect.CommandType = CommandType.Text

            daKABPOS.SelectCommand = cmdSelect

            dtKABPOS = New DataTable

            daKABPOS.Fill(dtKABPOS)

        Catch ex As Exception
            Dim ioFehler = New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return
        Finally
        End Try

        Try

            cbKABPOS = New Odbc.OdbcCommandBuilder(daKABPOS)

            ' Passing True names parameters after columns; GetUpdateCommand and GetDeleteCommand
            ' throw when the select returns no key column information, which lands in this catch
            ' and ends startup.
            daKABPOS.InsertCommand = cbKABPOS.GetInsertCommand(True)
            daKABPOS.UpdateCommand = cbKABPOS.GetUpdateCommand(True)
            daKABPOS.DeleteCommand = cbKABPOS.GetDeleteCommand(True)

        Catch ex As Exception
            Dim ioFehler = New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return
        Finally
        End Try

        ' Tooltips end up enabled only when TOOLTIP_EIN is True and the tsm_TT item is checked;
        ' when TOOLTIP_EIN is False the menu item is unchecked as well.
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

        ' Same list load as in L_AUFRUF but with MitStufen True.
        MitStufen = True
        Call L_OZ_LIST()

        OZANZ.Focus()

    End Sub

    ''' <summary>
    ''' Checked in order: SCHRIST "Bold" wins over the tsm_SCHRIST check, which wins over "Regular".
    ''' The menu-check branch leaves A_PROJEKT's font alone, and any other setting with the item
    ''' unchecked changes nothing. Only controls directly in Me.Controls are set here.
    ''' </summary>
    Private Sub L_SCHRIST()

        If SCHRIST = "Bold" Then

            For Each ctlX As Windows.Forms.Control In Me.Controls
                ctlX.Font = New Drawing.Font("Microsoft Sans Serif", 8.0!, Drawing.FontStyle.Bold)
            Next

            A_PROJEKT.Font = New Drawing.Font("Microsoft Sans Serif", 9.0!, Drawing.FontStyle.Bold)

        ElseIf tsm_SCHRIST.Checked = True Then

            For Each ctlX As Windows.Forms.Control In Me.Controls
                ctlX.Font = New Drawing.Font("Microsoft Sans Serif", 8.0!, Drawing.FontStyle.Bold)
            Next

        ElseIf SCHRIST = "Regular" Then

            For Each ctlX As Windows.Forms.Control In Me.Controls
                ctlX.Font = New Drawing.Font("Microsoft Sans Serif", 8.0!, Drawing.FontStyle.Regular)
            Next

            A_PROJEKT.Font = New Drawing.Font("Microsoft Sans Serif", 8.0!, Drawing.FontStyle.Bold)

        End If

    End Sub

    ''' <summary>
    ''' The message shows only when the click left the item checked; the options drop-down is
    ''' reopened in either case so the menu stays open after the click.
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
    ''' Each handled key moves focus to its button before clicking it, so the control being edited
    ''' loses focus first. It then returns True so the key goes no further, and Escape runs the same
    ''' button as F7. Control and End fall through to the base class like any other key.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Control Then
        ElseIf keyData = Windows.Forms.Keys.F3 Then
            F3.Focus()
            F3.PerformClick()
            Return True
        ElseIf keyData = Windows.Forms.Keys.F5 Then
            F5.Focus()
            F5.PerformClick()
            Return True
        ElseIf keyData = Windows.Forms.Keys.F7 Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = Windows.Forms.Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = Windows.Forms.Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = Windows.Forms.Keys.End Then
        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As Windows.Forms.Message, ByVal keyData As Windows.Forms.Keys) As Boolean

        If keyData = Windows.Forms.Keys.Enter Then
            ' Only an Enter whose message LParam carries exactly this marker value becomes a Tab;
            ' any other Enter is passed to the base class unchanged.
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    ''' <summary>
    ''' Always returns True.
    ''' </summary>
    Private Function InitPGM() As Boolean
        InitPGM = True
    End Function

    ''' <summary>
    ''' A field whose text is empty, which includes DBNull, clears the combo; otherwise the value is
    ''' converted with CInt, which throws on non-numeric text.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)

        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Empty text and zero both put 0 in the editor, whereas DB2UNEInteger and DB2UNELong put
    ''' Nothing for the same inputs.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr.Item(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CDbl(ue_dr.Item(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If

    End Sub

    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr.Item(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr.Item(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr.Item(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' An unset control writes DBNull when ue_DBNull is True and ue_Wert otherwise; for the combo
    ''' only Nothing counts as unset, so a value of 0 is written as 0.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ue_DBNull As Boolean, ue_Wert As Integer)

        If Not ue_UCBO.Value Is Nothing Then
            ue_dr.Item(ue_FeldName) = CInt(ue_UCBO.Value)
        ElseIf ue_DBNull = True Then
            ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If

    End Sub

    ''' <summary>
    ''' For numeric editors Nothing, empty text and zero all count as unset, so an editor showing 0
    ''' with ue_DBNull False and ue_Wert 7 stores 7, not 0.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Double)

        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr.Item(ue_FeldName) = CDbl(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If

    End Sub

    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Integer)

        ' The zero test uses CDbl but the value is stored with CInt, so 0.4 passes the test and is
        ' written as 0.
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr.Item(ue_FeldName) = CInt(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If

    End Sub

    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Long)

        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr.Item(ue_FeldName) = CLng(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If

    End Sub

    Private Sub KABSA113_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Translation runs after L_START even when startup returned early on a connection or
        ' adapter error.
        Call L_START()
        iBSTranslate.iBSTranslateControl(Me)
    End Sub

    ''' <summary>
    ''' "AUS" hides the bar and ignores V_MAX. Any other ART resets the bar to 0, shows it and sets
    ''' its maximum to V_MAX with a step of 1. It uses the themed fill when UPB_WiN is True and the
    ''' UPB_FARBE colours otherwise.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)

        If ART = "AUS" Then

            UPB.Hide()

        Else

            UPB.Value = 0
            UPB.Show()

            UPB.Maximum = V_MAX

            If UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If

            UPB.Step = 1

        End If

    End Sub

End Class
