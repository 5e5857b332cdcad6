' Sets up a form with a 99-row entry grid and loads and converts data for it. The Load handler
' calls L_START and then translates the controls. L_START runs a fixed sequence: font style, two
' ODBC connections, window layout, the grid table (L_PVINI), then a KABPOV adapter whose insert,
' update and delete commands come from a command builder. StartMerker is raised during setup and
' DollarStatus records a failed connection. Key overrides turn F7, F8 and F12 into button clicks,
' and the DB2…/…2DB helpers move values between DataRow fields and combo or numeric editor
' controls.
Imports System.Windows.Forms
Imports GL

Imports System.Data
Imports System.Data.Odbc

Partial Friend Class KABPV215
    Inherits CYLARIA.ENTW.iBS.iBSForm




    Private Sub L_START()

        KASOUT.START_INI()

        L_SCHRIST()

        PALAB(Me)

        '================================================================================================
        '                         MERKER FÜR EIN CLICK NICHT NA TOP-Click
        StartMerker = True
        '================================================================================================
        Try
            ' The connections are opened in order, so if the first Open fails the second is never
            ' attempted.
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            ' A failed Open sets DollarStatus, reports the error and ends the setup.
            DollarStatus = -999

            Dim ObjFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub

        End Try

        ' The grid stays hidden until L_PVINI has bound its table and shows it again; if L_PVINI
        ' fails, the grid remains hidden.
        PVEIN.Hide()

        ' The organisation code is appended in brackets, so a title "Liste" with OZ_ORG "12"
        ' becomes "Liste[12]".
        Me.Text = Me_Text & "[" & OZ_ORG & "]"

        Me.AutoScroll = True

        Me.iBS_SetStatusTextWidth(9999)

        Me.iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        Me.iBS_StatusStrip.BackColor = STATUS_FARBE_H

        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi

        ' On a screen height below 743, for example 720, the form becomes 670 high, and the panel
        ' is no longer anchored to the bottom so it does not stretch with the form.
        If SCREEN_VER < 743 Then
            Panel1.Anchor = System.Windows.Forms.AnchorStyles.Left Or AnchorStyles.Right _
            Or System.Windows.Forms.AnchorStyles.Top
            Me.Height = SCREEN_VER - 50
        End If

        ' "AUS" only hides the progress bar, so the 0 passed as maximum is ignored.
        L_PB_ANZ("AUS", 0)

        L_PVINI()
        L_HOLE_VG()

        ' DATA ADAPTER 
        Dim ubcmd_OdbcCommand As New Odbc.OdbcCommand()

        ubcmd_OdbcCommand.Parameters.Clear()

        Try
            ubcmd_OdbcCommand.Connection = cnnPGMKAIBS


            ' This query gives the adapter and dtKABPOV the column layout of KABPOV; it returns
            ' rows only where FIRMA is -1.
            ubcmd_OdbcCommand.CommandText = "SELECT * FROM KABPOV WHERE FIRMA = -1"

            ubcmd_OdbcCommand.CommandType = CommandType.Text

            daKABPOV.SelectCommand = ubcmd_OdbcCommand

            dtKABPOV = New DataTable

            daKABPOV.Fill(dtKABPOV)

        Catch ex As Exception

            Dim ObjFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub

        Finally

        End Try


        Try

            ' The command builder derives its statements from the adapter's SelectCommand, so the
            ' SELECT above must stay a single-table query. Passing True to each Get…Command names
            ' the parameters after the columns.
            cbKABPOV = New Odbc.OdbcCommandBuilder(daKABPOV)

            daKABPOV.InsertCommand = cbKABPOV.GetInsertCommand(True)
            daKABPOV.UpdateCommand = cbKABPOV.GetUpdateCommand(True)
            daKABPOV.DeleteCommand = cbKABPOV.GetDeleteCommand(True)


        Catch ex As Exception

            Dim ObjFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub

        Finally

        End Try


        A_OZ.Appearance.ForeColor = FARBE_WIF_V
        A_OZ.Appearance.BackColor = FARBE_WIF_H


        A_OZ.Value = OZ_ANZ

        L_ANZ()


        PVEIN.Focus()
        ' Moving the active cell down and then back up after Focus activates a cell in the grid,
        ' so input can start there.
        PVEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell)
        PVEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell)


        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        ' Tooltips stay on only when TOOLTIP_EIN is set and the menu item is checked; when
        ' TOOLTIP_EIN is off, the menu item is also unchecked.
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If
    End Sub


    ''' <summary>
    ''' Applies a font style only to the form's direct child controls. "Bold" always gives bold;
    ''' otherwise a checked menu item gives bold, "Regular" gives regular, and any other value
    ''' leaves the fonts unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()

        Dim Ctrl As System.Windows.Forms.Control

        If SCHRIST = "Bold" Then

            For Each Ctrl In Me.Controls()

                Ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)

            Next
        Else

            If tsm_SCHRIST.Checked = True Then

                For Each Ctrl In Me.Controls()

                    Ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                Next

            ElseIf SCHRIST = "Regular" Then

                For Each Ctrl In Me.Controls()

                    Ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                Next
            End If
        End If
    End Sub


    ''' <summary>
    ''' When the item is checked, a one-button notice is shown. ASKText is filled with text slots
    ''' T0–T5, button slots B0–B5 and BI, and DollarStatus is reset before ASK runs. The options
    ''' dropdown is reopened afterwards so the menu stays visible.
    ''' </summary>
    Private Sub tsm_SW_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SW.Click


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


    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = (Keys.Control Or Keys.F) Then


        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then

            ' Escape is matched in this branch, so it triggers the F7 button. The focus moves to
            ' the button before the click, and returning True stops further key handling.
            F7.Focus()
            F7.PerformClick()


            Return True


        ElseIf keyData = Keys.F8 OrElse keyData = Keys.Escape Then

            F8.Focus()
            F8.PerformClick()


            Return True


        ElseIf keyData = Keys.F12 Then

            F12.Focus()
            F12.PerformClick()


            Return True


        ElseIf keyData = Keys.End Then

        End If


        Return MyBase.ProcessDialogKey(keyData)

    End Function


    ''' <summary>
    ''' Enter is turned into a TAB only when the message's LParam equals the fixed value; every
    ''' other key, including a plain Enter, goes to the base handler.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Enter Then

            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If

        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    Private Function InitPGM() As Boolean

        Return True
    End Function

    ''' <summary>
    ''' An empty field, which includes DBNull because its ToString is empty, clears the combo. Any
    ''' other value must convert with CInt, or an exception is thrown.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)

        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Unlike the Integer and Long variants, an empty or zero field gives 0 here rather than
    ''' Nothing; for example 12.5 shows as 12.5 and 0.0 shows as 0.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0.0 Then
            ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If

    End Sub

    ''' <summary>
    ''' Empty and zero fields both clear the editor, so a stored 0 appears blank.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub


    ''' <summary>
    ''' A combo with no value writes DBNull when ue_DBNull is True, and otherwise writes ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If ue_UCBO.Value IsNot Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    ''' <summary>
    ''' A null, empty or zero editor counts as no value. With ue_DBNull False and ue_Wert 5, an
    ''' entered 0 is stored as 5.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)

        If ue_UNE.Value IsNot Nothing AndAlso (ue_UNE.Value).ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0.0 Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        ' The zero test uses CDbl, while the stored value is converted with CInt.
        If ue_UNE.Value IsNot Nothing AndAlso (ue_UNE.Value).ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0.0 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)

        ' The same rules as the other UNE2DB helpers apply: no value, empty or zero falls back to
        ' DBNull or ue_Wert.
        If ue_UNE.Value IsNot Nothing AndAlso (ue_UNE.Value).ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub


    Private Sub KABPV215_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        L_START()

        ' Translation runs after L_START, so the texts set during startup are already in place
        ' when they are translated.
        iBSTranslateControl(Me)
    End Sub

    '================================================================================================
    '               H A U P T P R O G R A M M   P E R   I N I T I A L I S I E R U N G 
    '================================================================================================

    '       ALLGEMEINE PROZEDUREN     ALLGEMEINE PROZEDUREN     ALLGEMEINE PROZEDUREN  

    Private Sub L_PVINI()

        ' StartMerker stays True while the grid is unbound and rebuilt. It returns to False only
        ' on success; after an exception it stays True.
        StartMerker = True

        PVEIN.DataSource = Nothing
        ' The grid's value lists are cleared along with the data source before the new table is
        ' bound.
        PVEIN.DisplayLayout.ValueLists.Clear()

        Dim R_DT As New DataTable

        R_DT.Columns.Add("MAR", GetType(System.String))

        R_DT.Columns.Add("VNR", GetType(System.String))
        R_DT.Columns.Add("VWE", GetType(System.String))
        R_DT.Columns.Add("BEZ", GetType(System.String))
        R_DT.Columns.Add("FOR", GetType(System.String))


        Try

            ' Builds 99 rows (indices 0 to 98). Row ii takes POV_01…POV_10 for ii 0 to 9 when that
            ' value is non-empty, and all other cells start empty.
            For ii As Integer = 0 To 98

                Dim R_DR As DataRow = R_DT.NewRow

                ' MAR is a String column, so the Boolean False is stored as the text "False".
                R_DR("MAR") = False
                R_DR("VNR") = ""
                R_DR("VWE") = ""
                R_DR("BEZ") = ""
                R_DR("FOR") = ""

                If ii = 0 And POV_01 <> "" Then R_DR("VNR") = POV_01
                If ii = 1 And POV_02 <> "" Then R_DR("VNR") = POV_02
                If ii = 2 And POV_03 <> "" Then R_DR("VNR") = POV_03
                If ii = 3 And POV_04 <> "" Then R_DR("VNR") = POV_04
                If ii = 4 And POV_05 <> "" Then R_DR("VNR") = POV_05
                If ii = 5 And POV_06 <> "" Then R_DR("VNR") = POV_06
                If ii = 6 And POV_07 <> "" Then R_DR("VNR") = POV_07
                If ii = 7 And POV_08 <> "" Then R_DR("VNR") = POV_08
                If ii = 8 And POV_09 <> "" Then R_DR("VNR") = POV_09
                If ii = 9 And POV_10 <> "" Then R_DR("VNR") = POV_10

                R_DT.Rows.Add(R_DR)

            Next

            PVEIN.DataSource = R_DT

        Catch ex As Exception

            Dim ObjFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub

        Finally

        End Try


        StartMerker = False

        ' **** GRID ANZEIGEN *****

        PVEIN.Show()

    End Sub

    '       LOKALE PROZEDUREN         LOKALE PROZEDUREN        LOKALE PROZEDUREN 

    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)

        ' Any ART other than "AUS" resets the bar to 0, sets V_MAX as the maximum and uses a step
        ' of 1.
        If ART = "AUS" Then

            UPB.Hide()
            Exit Sub

        Else

            UPB.Value = 0

            UPB.Show()
            UPB.Maximum = V_MAX

            ' The theme setting decides the fill: UPB_WiN keeps the themed look, and the other
            ' branch sets explicit fore and back colours.
            If UPB_WiN = True Then

                UPB.FillAppearance.ThemedElementAlpha = 0

            Else

                UPB.FillAppearance.ThemedElementAlpha = 3

                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If

            UPB.Step = 1

        End If

    End Sub

End Class
