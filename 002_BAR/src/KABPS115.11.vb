' Saves and restores this form's per-user screen settings and prepares the form for work. L_START
' opens the two database connections, prepares three empty tables with generated write commands,
' then calls the loading routines in a fixed order before reading the grid data with L_LESE_OZ.
' L_SETZE_VG does the reverse: it packs the window position, size and every option menu state as
' keyed items into the DRVOR text of the KAVOR row for this program and user, and writes that row
' back. The StartMerker flag is shared with the change handlers, which do nothing while it is
' True.
Imports Infragistics.Win.UltraWinGrid
Imports VB = Microsoft.VisualBasic
Imports GL
Imports UFCS = GL.UFModule
Partial Class KABPS115
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Reads the KAVOR row for this form and user, and replaces single keyed items inside its DRVOR
    ''' text. Items that are not written here keep the values they already had in the loaded text.
    ''' If no row exists, reading Rows(0) throws, the error goes to Fehlermeldung and nothing is
    ''' saved.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim myCommand As New Odbc.OdbcCommand
        myCommand.Parameters.Clear()
        Try
            With myCommand
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
            End With
            ' The select command must be set on the adapter before the command builder is created,
            ' because the builder derives the insert, update and delete statements from it.
            daKAVOR.SelectCommand = myCommand
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' *** Update-CommandBuilder einfügen ***
            Dim myCMDBuilder As New Odbc.OdbcCommandBuilder(daKAVOR)
            ' Passing True makes the generated parameters use column names rather than positional
            ' names.
            daKAVOR.InsertCommand = myCMDBuilder.GetInsertCommand(True)
            daKAVOR.UpdateCommand = myCMDBuilder.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = myCMDBuilder.GetDeleteCommand(True)
            Dim KAVOR As String = ""
            KAVOR = dtKAVOR.Rows(0).Item("DRVOR")
            Dim dr As DataRow
            dr = dtKAVOR.Rows(0)
            ' Each menu group is written as one code. Within a group the first checked item in If
            ' order wins, and a fixed default applies when none is checked.
            If Me.WindowState = FormWindowState.Maximized Then
                Call UFCS.PutItemID(KAVOR, "MERKER_MAX", "T")
            Else
                Call UFCS.PutItemID(KAVOR, "MERKER_MAX", "F")
            End If                                                        ' Ende IF ME.WINDOWSTATE ...
            Call UFCS.PutItemID(KAVOR, "X_POS", Convert.ToString(Me.Location.X))
            Call UFCS.PutItemID(KAVOR, "Y_POS", Convert.ToString(Me.Location.Y))
            Call UFCS.PutItemID(KAVOR, "ME_X", Convert.ToString(Me.Width))
            Call UFCS.PutItemID(KAVOR, "ME_Y", Convert.ToString(Me.Height))
            If tsm_SCHRIST.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "tsm_SCHRIST", "T")
            Else
                Call UFCS.PutItemID(KAVOR, "tsm_SCHRIST", "F")
            End If
            If tsm_TT.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "tsm_TT", "T")
            Else
                Call UFCS.PutItemID(KAVOR, "tsm_TT", "F")
            End If
            If tsm_ANZ_IB.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "ANZ_IB", "T")
            Else
                Call UFCS.PutItemID(KAVOR, "ANZ_IB", "F")
            End If
            If tsm_SW.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "SCHWARZ_WEISS", "T")
            Else
                Call UFCS.PutItemID(KAVOR, "SCHWARZ_WEISS", "F")
            End If
            If tsm_KZ_HOCH_B.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "KZ_HOCH", "B")
            ElseIf tsm_KZ_HOCH_I.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "KZ_HOCH", "I")
            ElseIf tsm_KZ_HOCH_P.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "KZ_HOCH", "P")
            Else
                Call UFCS.PutItemID(KAVOR, "KZ_HOCH", "K")
            End If
            If tsm_KZ_TIEF_B.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "KZ_TIEF", "B")
            ElseIf tsm_KZ_TIEF_I.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "KZ_TIEF", "I")
            ElseIf tsm_KZ_TIEF_M.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "KZ_TIEF", "M")
            Else
                Call UFCS.PutItemID(KAVOR, "KZ_TIEF", "K")
            End If
            If tsm_FP_HOCH.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "FEHL_PREIS", "H")
            ElseIf tsm_FP_MITT.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "FEHL_PREIS", "M")
            ElseIf tsm_FP_TIEF.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "FEHL_PREIS", "T")
            Else
                Call UFCS.PutItemID(KAVOR, "FEHL_PREIS", "N")
            End If
            ' EIGENE_PREISE falls back to E when nothing is checked, which is the same code as
            ' tsm_EP_EP.
            If tsm_EP_EP.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "EIGENE_PREISE", "E")
            ElseIf tsm_EP_LO.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "EIGENE_PREISE", "L")
            ElseIf tsm_EP_MA.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "EIGENE_PREISE", "M")
            ElseIf tsm_EP_KO.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "EIGENE_PREISE", "K")
            Else
                Call UFCS.PutItemID(KAVOR, "EIGENE_PREISE", "E")
            End If
            If tsm_EXART_EXCEL.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "EXART_EXCEL", "T")
            Else
                Call UFCS.PutItemID(KAVOR, "EXART_EXCEL", "F")
            End If
            If tsm_EXART_PDF.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "EXART_PDF", "T")
            Else
                Call UFCS.PutItemID(KAVOR, "EXART_PDF", "F")
            End If
            If tsm_FAUTO.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "FAUTO", "T")
            Else
                Call UFCS.PutItemID(KAVOR, "FAUTO", "F")
            End If
            If tsm_BIEANZ.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "BIEANZ", "T")
            Else
                Call UFCS.PutItemID(KAVOR, "BIEANZ", "F")
            End If
            If tsm_BIEUEB.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "BIEUEB", "T")
            Else
                Call UFCS.PutItemID(KAVOR, "BIEUEB", "F")
            End If
            ' Only the text before the first space is stored, so a KA_UEB text of "3 x" stores
            ' "3". If reading or splitting the text throws, 2 is stored instead.
            Try
                Dim sTeile() As String = KA_UEB.Text.Split(CType(" ", Char))
                Call UFCS.PutItemID(KAVOR, "KA_UEB", sTeile(0).Trim)
            Catch ex As Exception
                Call UFCS.PutItemID(KAVOR, "KA_UEB", "2")
            End Try
            If tsm_QUER.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "PDF_QUER", "T")
            Else
                Call UFCS.PutItemID(KAVOR, "PDF_QUER", "F")
            End If
            If tsm_09.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "GRAD", "9")
            ElseIf tsm_10.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "GRAD", "10")
            ElseIf tsm_11.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "GRAD", "11")
            ElseIf tsm_12.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "GRAD", "12")
            Else
                Call UFCS.PutItemID(KAVOR, "GRAD", "8")
            End If
            ' These three values are each guarded separately. If the grid has no active row, or
            ' the menu text is not a number iBSInt accepts, the item is skipped and keeps its
            ' previous stored value; the rest of the save goes on.
            Try
                Call UFCS.PutItemID(KAVOR, "DRANZ_ZH", Convert.ToString(GLModule.iBSInt(DRANZ.ActiveRow.Height)))
            Catch ex As Exception
            End Try
            Try
                Call UFCS.PutItemID(KAVOR, "OZANZ_ZH", Convert.ToString(GLModule.iBSInt(OZANZ.ActiveRow.Height)))
            Catch ex As Exception
            End Try
            Try
                Call UFCS.PutItemID(KAVOR, "MAANZ_BI", Convert.ToString(GLModule.iBSInt(tsm_BIANZ.Text)))
            Catch ex As Exception
            End Try
            If tsm_TLB_U.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "TLB", "U")
            ElseIf tsm_TLB_40.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "TLB", "40")
            ElseIf tsm_TLB_30.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "TLB", "30")
            ElseIf tsm_TLB_20.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "TLB", "20")
            ElseIf tsm_TLB_10.Checked = True Then
                Call UFCS.PutItemID(KAVOR, "TLB", "10")
            Else
                Call UFCS.PutItemID(KAVOR, "TLB", "0")
            End If
            ' The row loaded above is changed in place, so Update sends an UPDATE through the
            ' generated command rather than an INSERT.
            dr("DRVOR") = KAVOR
            dr("PROGRAMM") = Me.Name
            dr("BENUTZER") = AppVar.BENUTZER
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            Dim myStack As New StackTrace
            Dim myFM As New Fehlermeldung(myStack, ex, False, "")
            Exit Sub
        Finally
            If (Not myCommand Is Nothing) Then myCommand.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Startup sequence for the form. StartMerker is True throughout, so the value-changed handlers
    ''' ignore values set while the form is being filled. If the settings load or any of the three
    ''' empty tables cannot be prepared, the error is reported and the remaining steps are not run.
    ''' </summary>
    Public Sub L_START()
        ' KAIB-KONST-Modul Start - Variablen füllen
        Call KASOUT.START_INI()
        ' Fonts are applied before the connections and grids are set up.
        Call L_SCHRIST()
        Call BAR_Subs.PALAB(Me)
        StartMerker = True
        OZANZ.Hide()
        ' A connection failure is not reported here. It only sets DollarStatus to -999, and the
        ' startup steps below still run.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            BAR_Global.DollarStatus = -999 ' Programm wird beendet
        End Try
        ' Both grids get the same company, program, user and connection settings, and the layout
        ' name STANDARD, so their saved layouts are looked up per program and user.
        OZANZ.iBSFirma = AppVar.FIRMA
        OZANZ.iBSProgramm = Me.Name
        OZANZ.iBSBenutzer = AppVar.BENUTZER
        OZANZ.iBSLayoutName = "STANDARD"
        OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        DRANZ.iBSFirma = AppVar.FIRMA
        DRANZ.iBSProgramm = Me.Name
        DRANZ.iBSBenutzer = AppVar.BENUTZER
        DRANZ.iBSLayoutName = "STANDARD"
        DRANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        DRANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        Me.Text = Me_Text
        Me.AutoScroll = True
        Call Me.iBS_SetStatusTextWidth(9999)
        Me.iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        Me.iBS_StatusStrip.BackColor = STATUS_FARBE_H
        ' On screens less than 1024 pixels high the window is made 50 pixels shorter than the
        ' screen. For example, 768 gives a height of 718.
        If SCREEN_VER < 1024 Then
            Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Me.Height = SCREEN_VER - 50
        End If
        Panel1.AutoScroll = True
        Dim myCommand As New Odbc.OdbcCommand
        myCommand.Parameters.Clear()
        Try
            myCommand.Connection = cnnPGMKAIBS
            ' FIRMA = -1 is used so the fill gives dtKABKOA the table's columns. The command
            ' builder below needs this select to generate the write commands that are kept in
            ' daKABKOA and cbKABKOA.
            myCommand.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = -1"
            myCommand.CommandType = CommandType.Text
            daKABKOA.SelectCommand = myCommand
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)
        Catch ex As Exception
            Dim myStack As New StackTrace
            Dim myFM As New Fehlermeldung(myStack, ex, False, "")
            Exit Sub
        Finally
        End Try
        ' Building the commands is guarded on its own, so an error is reported separately from a
        ' failed fill.
        Try
            cbKABKOA = New Odbc.OdbcCommandBuilder(daKABKOA)
            daKABKOA.InsertCommand = cbKABKOA.GetInsertCommand(True)
            daKABKOA.UpdateCommand = cbKABKOA.GetUpdateCommand(True)
            daKABKOA.DeleteCommand = cbKABKOA.GetDeleteCommand(True)
        Catch ex As Exception
            Dim myStack As New StackTrace
            Dim myFM As New Fehlermeldung(myStack, ex, False, "")
            Exit Sub
        Finally
        End Try
        Dim myCommand1 As New Odbc.OdbcCommand
        myCommand1.Parameters.Clear()
        Try
            myCommand1.Connection = cnnPGMKAIBS
            ' Same pattern as for KABKOA: an empty-filter select gives the column layout, and the
            ' builder then creates the write commands for daKABTL.
            myCommand1.CommandText = "SELECT * FROM KABTL WHERE FIRMA = -1"
            myCommand1.CommandType = CommandType.Text
            daKABTL.SelectCommand = myCommand1
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)
        Catch ex As Exception
            Dim myStack As New StackTrace
            Dim myFM As New Fehlermeldung(myStack, ex, False, "")
            Exit Sub
        Finally
        End Try
        Try
            cbKABTL = New Odbc.OdbcCommandBuilder(daKABTL)
            daKABTL.InsertCommand = cbKABTL.GetInsertCommand(True)
            daKABTL.UpdateCommand = cbKABTL.GetUpdateCommand(True)
            daKABTL.DeleteCommand = cbKABTL.GetDeleteCommand(True)
        Catch ex As Exception
            Dim myStack As New StackTrace
            Dim myFM As New Fehlermeldung(myStack, ex, False, "")
            Exit Sub
        Finally
        End Try
        Dim myCommand2 As New Odbc.OdbcCommand
        myCommand2.Parameters.Clear()
        Try
            myCommand2.Connection = cnnPGMKAIBS
            ' Same pattern for KABEKT. All three adapters use the KAIBS connection opened above.
            myCommand2.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = -1"
            myCommand2.CommandType = CommandType.Text
            daKABEKT.SelectCommand = myCommand2
            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)
        Catch ex As Exception
            Dim myStack As New StackTrace
            Dim myFM As New Fehlermeldung(myStack, ex, False, "")
            Exit Sub
        Finally
        End Try
        Try
            cbKABEKT = New Odbc.OdbcCommandBuilder(daKABEKT)
            daKABEKT.InsertCommand = cbKABEKT.GetInsertCommand(True)
            daKABEKT.UpdateCommand = cbKABEKT.GetUpdateCommand(True)
            daKABEKT.DeleteCommand = cbKABEKT.GetDeleteCommand(True)
        Catch ex As Exception
            Dim myStack As New StackTrace
            Dim myFM As New Fehlermeldung(myStack, ex, False, "")
            Exit Sub
        Finally
        End Try
        Call iBS_SetStatusText("Einlesen der Vorgaben...")
        ' The loading routines run in this order, with a status text before each one. Settings are
        ' loaded first, and the menu checks read further down are only looked at after all four
        ' routines have run.
        Call L_HOLE_VG()
        ' After the window has its size: a panel anchored to the right would otherwise grow with it past the screen's width.
        ' For example, a screen width of 1920 gives a panel width of 1911.
        Panel1.Width = SCREEN_HOR - 9
        Call iBS_SetStatusText("Einlesen der Bauakte....")
        Call L_HOLE_BA()
        Call iBS_SetStatusText("Einlesen der Kostenarten...")
        Call L_HOLE_KA()
        Call iBS_SetStatusText("Einlesen der Gewerke...")
        Call L_HOLE_GW()
        ' The TLB submenu is only offered when PDF export is checked.
        If tsm_EXART_PDF.Checked = True Then
            tsm_TLB.Visible = True
        Else
            tsm_TLB.Visible = False
        End If
        DD_GW.Value = GEWERK_NR
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        ' Tooltips are active only when the global TOOLTIP_EIN is on and tsm_TT is checked. When
        ' TOOLTIP_EIN is off, the menu check is also cleared.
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
        H_FAK.Appearance.ForeColor = FARBE_ANZ_V
        H_FAK.Appearance.BackColor = FARBE_ANZ_H
        ' The factor is set as text with a comma as the decimal separator.
        H_FAK.Value = "1,00"
        ' The quantity source always starts as LV, with a matching button text, whatever was
        ' selected before.
        tsm_MH_LV.Checked = True
        tssb_MH.Text = "Mengenherkunft: LV"
        Call L_LESE_OZ()
        StartMerker = True
    End Sub
    ''' <summary>
    ''' Sets the font style of the form's direct child controls. A SCHRIST of Bold wins first, then
    ''' a checked tsm_SCHRIST; Regular applies only when the menu is not checked. Any other SCHRIST
    ''' value leaves the fonts unchanged. The face and size are always Microsoft Sans Serif at 8
    ''' points.
    ''' </summary>
    Private Sub L_SCHRIST()
        ' FETT NORMAL
        If SCHRIST = "Bold" Then
            Dim Ctrl As Control
            For Each Ctrl In Controls
                Ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            Next
            ' tsm_SCHRIST - Menueschrift wird festgelegt
        ElseIf tsm_SCHRIST.Checked = True Then
            Dim Ctrl As Control
            For Each Ctrl In Controls
                Ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then
            Dim Ctrl As Control
            For Each Ctrl In Controls
                Ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Outside startup, a new trade selection clears entries 0 to 100 of anz_tab and anz_bez, which
    ''' is 101 slots, and then reads the grid data again. Both arrays must therefore reach index
    ''' 100.
    ''' </summary>
    Private Sub DD_GW_ValueChanged(sender As Object, e As EventArgs) Handles DD_GW.ValueChanged
        If StartMerker = True Then
            Exit Sub
        Else
            For i As Integer = 0 To 100
                anz_tab(i) = 0
                anz_bez(i) = ""
            Next
            Call L_LESE_OZ()
        End If
    End Sub
    ''' <summary>
    ''' Only the BEZ column stays visible, and column keys are matched without regard to case. A
    ''' missing BEZ column makes the final lookup throw, and the error is reported through
    ''' Fehlermeldung.
    ''' </summary>
    Private Sub DD_GW_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles DD_GW.InitializeLayout
        Try
            Dim UB As UltraGridBand = e.Layout.Bands(0)
            DD_GW.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_GW.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            ' Headers are hidden, so the caption and header colors only take effect if headers are
            ' shown again.
            UB.ColHeadersVisible = False
            For Each Col As Infragistics.Win.UltraWinGrid.UltraGridColumn In UB.Columns
                Col.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                Col.Header.Appearance.BackColor = BAR.BAR_Global.HeaderFarbe
                Col.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                Select Case Col.Key.ToLower
                    Case "bez"
                        Col.Header.Caption = "Gewerk"
                        Col.Header.Appearance.BackColor = BAR.BAR_Global.HeaderFarbe
                        Col.Width = 265
                        Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Col.CellAppearance.ForeColor = FARBE_ANZ_V
                        Col.CellAppearance.BackColor = FARBE_ANZ_H
                    Case Else
                        Col.Hidden = True
                End Select
            Next
            ' The position works out to 0, so BEZ is placed first.
            Dim pos As Integer
            pos = -1
            pos += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = pos
        Catch ex As Exception
            Dim myStack As New StackTrace
            Dim myFM As New Fehlermeldung(myStack, ex, False, "")
        Finally
        End Try
    End Sub

    Private Sub H_BIE_ValueChanged(sender As Object, e As EventArgs) Handles H_BIE.ValueChanged
        If StartMerker = True Then
            Exit Sub
        Else
            Dim BI_Nr As Integer
            BI_Nr = CInt(H_BIE.Value)
        End If
    End Sub
    ''' <summary>
    ''' Same layout as the trade dropdown, with the caption Bieter and a BEZ width of 200 instead of
    ''' 265.
    ''' </summary>
    Private Sub H_BIE_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles H_BIE.InitializeLayout
        Try
            Dim UB As UltraGridBand = e.Layout.Bands(0)
            UB.ColHeadersVisible = False
            For Each Col As Infragistics.Win.UltraWinGrid.UltraGridColumn In UB.Columns
                Col.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                Col.Header.Appearance.BackColor = BAR.BAR_Global.HeaderFarbe
                Col.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                Select Case Col.Key.ToLower
                    Case "bez"
                        Col.Header.Caption = "Bieter"
                        Col.Header.Appearance.BackColor = BAR.BAR_Global.HeaderFarbe
                        Col.Width = 200
                        Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Col.CellAppearance.ForeColor = FARBE_ANZ_V
                        Col.CellAppearance.BackColor = FARBE_ANZ_H
                    Case Else
                        Col.Hidden = True
                End Select
            Next
            Dim pos As Integer
            pos = -1
            pos += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = pos
        Catch ex As Exception
            Dim myStack As New StackTrace
            Dim myFM As New Fehlermeldung(myStack, ex, False, "")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' When black-and-white is checked, the user sees a one-line information message with a single
    ''' OK button. Nothing is shown when the option is unchecked.
    ''' </summary>
    Private Sub tsm_SW_Click(sender As Object, e As EventArgs) Handles tsm_SW.Click
        If tsm_SW.Checked = True Then
            ' ASKText is cleared first, and every text and button key is written, so nothing from
            ' an earlier message is carried over into BAR_Subs.ASK.
            ASKText = "" ' Textfelder löschen
            Call UFCS.PutItemID(ASKText, "T0", "Beim Export erfolgt die Ausgabe in Schwarz/Weiß")
            Call UFCS.PutItemID(ASKText, "T1", "")
            Call UFCS.PutItemID(ASKText, "T2", "")
            Call UFCS.PutItemID(ASKText, "T3", "")
            Call UFCS.PutItemID(ASKText, "T4", "")
            Call UFCS.PutItemID(ASKText, "T5", "")
            Call UFCS.PutItemID(ASKText, "B0", "OK") ' 1.Button  = Akzeptiert
            Call UFCS.PutItemID(ASKText, "B1", "") ' 2.Button  = ggf. Löschen
            Call UFCS.PutItemID(ASKText, "B2", "") ' 3.Button  = ggf. Löschen
            Call UFCS.PutItemID(ASKText, "B3", "") ' 4.Button  = ggf. Löschen
            Call UFCS.PutItemID(ASKText, "B4", "") ' 5.Button  = ggf. Löschen
            Call UFCS.PutItemID(ASKText, "B5", "") ' 6.Button  = ggf. Löschen
            Call UFCS.PutItemID(ASKText, "BI", "I") ' Icon i anzeigen
            ' DollarStatus is reset before the dialog, so any later check reads the result of this
            ' dialog only.
            DollarStatus = 0
            Call BAR_Subs.ASK()
        End If
        ' Reopening the options dropdown keeps the menu open after the click.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The four missing-price items act as a single choice. If this item reads as unchecked when
    ''' the handler runs, it is checked again, so the group is never left empty and no reload
    ''' happens. Otherwise the other three are cleared and the grid data is read again.
    ''' </summary>
    Private Sub tsm_FP_NEIN_Click(sender As Object, e As EventArgs) Handles tsm_FP_NEIN.Click
        If Not tsm_FP_NEIN.Checked Then
            tsm_FP_NEIN.Checked = True
        Else
            tsm_FP_HOCH.Checked = False
            tsm_FP_MITT.Checked = False
            tsm_FP_TIEF.Checked = False
            Call L_LESE_OZ()
        End If
        tsm_FP.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same single-choice handling as tsm_FP_NEIN_Click, with the HOCH item as the one that stays
    ''' checked.
    ''' </summary>
    Private Sub tsm_FP_HOCH_Click(sender As Object, e As EventArgs) Handles tsm_FP_HOCH.Click
        If Not tsm_FP_HOCH.Checked Then
            tsm_FP_HOCH.Checked = True
        Else
            tsm_FP_NEIN.Checked = False
            tsm_FP_MITT.Checked = False
            tsm_FP_TIEF.Checked = False
            Call L_LESE_OZ()
        End If
        tsm_FP.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same single-choice handling, except that selecting MITT also clears tsm_ANZ_IB before the
    ''' grid data is read again.
    ''' </summary>
    Private Sub tsm_FP_MITT_Click(sender As Object, e As EventArgs) Handles tsm_FP_MITT.Click
        If Not tsm_FP_MITT.Checked Then
            tsm_FP_MITT.Checked = True
        Else
            tsm_FP_NEIN.Checked = False
            tsm_FP_HOCH.Checked = False
            tsm_FP_TIEF.Checked = False
            tsm_ANZ_IB.Checked = False
            Call L_LESE_OZ()
        End If
        tsm_FP.ShowDropDown()
    End Sub

End Class
