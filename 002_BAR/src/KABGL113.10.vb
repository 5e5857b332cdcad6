' Sets up and drives a WinForms form that works on the KABPOS and KABGOZ tables over ODBC and
' lists the position types (KABPOA) of the current project. Form load calls L_START, which applies
' fonts, opens both connections, loads lookup data, prepares adapters with generated insert,
' update and delete commands, and then reads and lists the OZ data. Conversion helpers move values
' between DataRow fields and the iBS combo and numeric-editor controls, mapping empty, null and
' zero to Nothing, 0, DBNull or a caller default. Key overrides route F2, F3, F7/Escape, F8 and
' F12 to their buttons and turn a marked virtual Enter into Tab.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports System.Data.Odbc
Imports BAR.KASOUT

Partial Friend Class KABGL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Public Sub L_START()

        ' Fonts are applied before anything else, so controls created or filled later in this
        ' method keep the chosen style only if they are among the form's direct controls.
        START_INI()
        L_SCHRIST()

        BAR_Subs.PALAB(Me)
        StartMerker = True

        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            ' If either Open fails, DollarStatus is set to -999 and startup still continues, so
            ' the later queries run against whichever connections are open.
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception

            DollarStatus = -999

        End Try

        OZANZ.Hide()

        Me.Text = Me_Text

        ' globale Vorbelegungen

        iBS_SetStatusTextWidth(9999)
        Me.iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        Me.iBS_StatusStrip.BackColor = STATUS_FARBE_H

        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi

        If SCREEN_VER < 991 Then
            Panel1.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
            Me.Height = SCREEN_VER - 50
        End If

        ' Passing "AUS" only hides the progress bar; its maximum is not touched here.
        L_PB_ANZ("AUS", 0)

        L_HOLE_VG()
        L_HOLE_AR()
        L_HOLE_GR()
        L_HOLE_PA()
        L_HOLE_GW()

        ' PROJEKT_REF is taken from PROJEKT_NR after the L_HOLE_* lookups have run.
        PROJEKT_REF = PROJEKT_NR

        Dim daKABPOSCmd As New Data.Odbc.OdbcCommand
        daKABPOSCmd.Parameters.Clear()

        Try
            daKABPOSCmd.Connection = cnnPGMKAIBS

            ' Filling with this filter gives dtKABPOS the KABPOS column layout, which the command
            ' builder below needs to derive its insert, update and delete statements.
            daKABPOSCmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"

            daKABPOSCmd.CommandType = System.Data.CommandType.Text
            daKABPOS.SelectCommand = daKABPOSCmd

            dtKABPOS = New DataTable

            daKABPOS.Fill(dtKABPOS)

        Catch ex As Exception
            Dim st As New Diagnostics.StackTrace()
            Dim FM As New GL.Fehlermeldung(st, ex, False, "")
            ' Any failure here returns from L_START, so the command builders, tooltip setup and OZ
            ' listing are all skipped.
            Exit Sub
        Finally
        End Try

        Try
            cbKABPOS = New Odbc.OdbcCommandBuilder(daKABPOS)
            ' Passing True makes the builder name the generated parameters after the table's
            ' columns where it can.
            daKABPOS.InsertCommand = cbKABPOS.GetInsertCommand(True)
            daKABPOS.UpdateCommand = cbKABPOS.GetUpdateCommand(True)
            daKABPOS.DeleteCommand = cbKABPOS.GetDeleteCommand(True)

        Catch ex As Exception
            Dim st As New Diagnostics.StackTrace()
            Dim FM As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        Dim daKABGOZCmd As New Data.Odbc.OdbcCommand
        daKABGOZCmd.Parameters.Clear()

        Try
            daKABGOZCmd.Connection = cnnPGMKAIBS

            ' This is the same schema load as for KABPOS. An error here or below is reported
            ' and ends L_START.
            daKABGOZCmd.CommandText = "SELECT * FROM KABGOZ WHERE FIRMA = -1"

            daKABGOZCmd.CommandType = System.Data.CommandType.Text
            daKABGOZ.SelectCommand = daKABGOZCmd

            dtKABGOZ = New DataTable

            daKABGOZ.Fill(dtKABGOZ)

        Catch ex As Exception
            Dim st As New Diagnostics.StackTrace()
            Dim FM As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try

        Try
            cbKABGOZ = New Odbc.OdbcCommandBuilder(daKABGOZ)
            daKABGOZ.InsertCommand = cbKABGOZ.GetInsertCommand(True)
            daKABGOZ.UpdateCommand = cbKABGOZ.GetUpdateCommand(True)
            daKABGOZ.DeleteCommand = cbKABGOZ.GetDeleteCommand(True)

        Catch ex As Exception
            Dim st As New Diagnostics.StackTrace()
            Dim FM As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        ' The tooltip ends up enabled only when TOOLTIP_EIN is True and the tsm_TT menu item is
        ' checked; TOOLTIP_EIN False also unchecks the menu item.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then UTOOLTIP.Enabled = False
        End If

        ' L_OZ_LESEN runs before L_OZ_LIST, and the G_OZST1 to G_OZST5 checks below come after
        ' both.
        L_OZ_LESEN()
        L_OZ_LIST()

        ' Each level button H_ST1 to H_ST5 is disabled when its G_OZST value is 0 and otherwise
        ' left in its existing state.
        If G_OZST5 = 0 Then H_ST5.Enabled = False
        If G_OZST4 = 0 Then H_ST4.Enabled = False
        If G_OZST3 = 0 Then H_ST3.Enabled = False
        If G_OZST2 = 0 Then H_ST2.Enabled = False
        If G_OZST1 = 0 Then H_ST1.Enabled = False

        OZANZ.Focus()
    End Sub

    ''' <summary>
    ''' The SCHRIST setting is checked first, so "Bold" wins over the menu check; "Regular" applies
    ''' only when SCHRIST is not "Bold" and tsm_SCHRIST is unchecked. For Each over Me.Controls
    ''' reaches only direct children, and nested controls pick up the new font from their parent
    ''' unless they set their own.
    ''' </summary>
    Private Sub L_SCHRIST()

        '************************************************
        ' FORMATIERUNG Anhand einer Routine im Hauptmenü
        '************************************************

        If SCHRIST = "Bold" Then

            For Each c As Control In Me.Controls
                c.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
            A_PROJEKT.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)

        ElseIf tsm_SCHRIST.Checked = True Then

            For Each c As Control In Me.Controls
                c.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next

        ElseIf SCHRIST = "Regular" Then

            For Each c As Control In Me.Controls
                c.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
            A_PROJEKT.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        End If

    End Sub

    ''' <summary>
    ''' The notice appears only when the click leaves the item checked; unchecking shows nothing. In
    ''' both cases the options drop-down is reopened afterwards.
    ''' </summary>
    Private Sub tsm_SW_Click(sender As Object, e As EventArgs) Handles tsm_SW.Click

        If tsm_SW.Checked = True Then

            ' ASKText is rebuilt from empty so no text or button from an earlier dialog is carried
            ' over; unused slots T1 to T5 and B1 to B5 are set to empty.
            ASKText = ""

            UFModule.PutItemID(ASKText, "T0", "Beim Export erfolgt die Ausgabe in Schwarz/Weiß")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")

            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")

            UFModule.PutItemID(ASKText, "BI", "I")

            DollarStatus = 0

            BAR_Subs.ASK()

        End If

        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Each handled function key gets focus before PerformClick, so any validation tied to leaving
    ''' the current control runs first; F12 clicks without moving focus.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Control Then
        ElseIf keyData = Keys.F2 Then                'Sondertaste F2 festlegen
            F2.Focus()
            F2.PerformClick()
            Return True                                        'Taste als behandelt kennzeichnen
        ElseIf keyData = Keys.F3 Then                'Sondertaste F3 festlegen
            F3.Focus()
            F3.PerformClick()
            Return True                                        'Taste als behandelt kennzeichnen
        ElseIf keyData = Keys.F7 Or keyData = Keys.Escape Then  'Sondertaste F7 festlegen
            F7.Focus()
            F7.PerformClick()
            Return True                                        'Taste als behandelt kennzeichnen
        ElseIf keyData = Keys.F8 Then                'Sondertaste F8 festlegen
            F8.Focus()
            F8.PerformClick()
            Return True                                        'Taste als behandelt kennzeichnen
        ElseIf keyData = Keys.F12 Then                'Sondertaste F12 festlegen
            F12.PerformClick()
            Return True                                        'Taste als behandelt kennzeichnen
        ElseIf keyData = Keys.End Then
        End If
        ' Keys.Control, Keys.End and every unlisted key fall through to the base handling.
        Return MyBase.ProcessDialogKey(keyData)            'Hier wird die Taste an Windows weitergegeben


    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter Then
            ' Only an Enter with this exact LParam value is converted; an ordinary Enter goes to
            ' the base handler unchanged.
            If CInt(msg.LParam) = 20080415 Then    'Virtueller Tastendruck wurde gemeldet (TimeTrigger / Script)
                SendKeys.Send("{TAB}")           'Simulierte Enter-Taste TAB senden
                Return True                      'Taste gekennzeichnet
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Does no initialisation and always returns True.
    ''' </summary>
    Private Function InitPGM() As Boolean

        ' *************************************************************
        ' Initialisierungen, Parameter um Programm vom Hauptmenü aus
        ' zu starten
        ' (in Main()-Teil während SRIP-Abfrage aufrufen)
        ' *************************************************************

        Return True

    End Function


    ''' <summary>
    ''' DBNull.ToString gives an empty string, so a null column clears the combo to Nothing; any
    ''' other value must convert with CInt or an exception is thrown.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo)

        If CStr(ue_dr(ue_FeldName).ToString) <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Both null and zero show as 0; for example a stored 12 shows as 12.0 and a null shows as 0.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)

        '****************************************************************************
        ' DB => UNE

        ' Integer wird als Double angezeigt
        '****************************************************************************

        If CStr(ue_dr(ue_FeldName).ToString) <> "" Then
            If CDbl(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = 0
            End If
        Else
            ue_UNE.Value = 0
        End If

    End Sub

    ''' <summary>
    ''' Unlike the Double variant, zero and null both clear the editor to Nothing, so a stored 0
    ''' shows as an empty field.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)

        '****************************************************************************
        ' DB => UNE

        ' Null wenn 0, sonst Integer angezeigt
        '****************************************************************************

        If CStr(ue_dr(ue_FeldName).ToString) <> "" Then
            If CInt(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CInt(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Same rule as DB2UNEInteger with Long, so values beyond the Integer range are kept.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)

        '****************************************************************************
        ' DB => UNE

        ' Null wenn 0, sonst Long angezeigt
        '****************************************************************************

        If CStr(ue_dr(ue_FeldName).ToString) <> "" Then
            If CLng(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CLng(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Any non-Nothing combo value is written with CInt; an empty combo writes DBNull when
    ''' ue_DBNull is True, otherwise the caller's ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If ue_UCBO.Value IsNot Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)

        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = System.DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    ''' <summary>
    ''' Nothing, an empty string and zero all count as no entry, so a typed 0 is stored as DBNull or
    ''' ue_Wert, never as 0 unless ue_Wert is 0.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = System.DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        ' The zero test uses CDbl but the stored value uses CInt, which rounds half to even: 2.5
        ' is stored as 2 and 3.5 as 4.
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = System.DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)

        ' Both the test and the stored value use CLng, so a value such as 0.4 rounds to 0 and is
        ' treated as no entry.
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = System.DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    ''' <summary>
    ''' Translation runs after L_START so it also covers the title and texts set during startup.
    ''' </summary>
    Private Sub KABGL113_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        L_START()

        iBSTranslate.iBSTranslateControl(Me)

    End Sub

    ''' <summary>
    ''' Any ART other than "AUS" resets the bar to 0 and shows it. V_MAX is scaled down so the bar
    ''' has few steps: below 50 it is kept, 75 becomes 75/10-1 = 6.5, rounded away from zero to 7,
    ''' 250 becomes 4, 1500 becomes 7, and 6000 becomes 5.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)

        If ART = "AUS" Then
            UPB.Hide()
        Else

            UPB.Value = 0

            UPB.Show()

            If V_MAX < 50 Then
            ElseIf V_MAX < 100 Then
                V_MAX = CInt(Math.Round(V_MAX / 10 - 1, 0, MidpointRounding.AwayFromZero))
            ElseIf V_MAX < 500 Then
                V_MAX = CInt(Math.Round(V_MAX / 50 - 1, 0, MidpointRounding.AwayFromZero))
            ElseIf V_MAX < 1000 Then
                V_MAX = CInt(Math.Round(V_MAX / 100 - 1, 0, MidpointRounding.AwayFromZero))
            ElseIf V_MAX < 2000 Then
                V_MAX = CInt(Math.Round(V_MAX / 200 - 1, 0, MidpointRounding.AwayFromZero))
            ElseIf V_MAX < 3000 Then
                V_MAX = CInt(Math.Round(V_MAX / 300 - 1, 0, MidpointRounding.AwayFromZero))
            ElseIf V_MAX < 4000 Then
                V_MAX = CInt(Math.Round(V_MAX / 400 - 1, 0, MidpointRounding.AwayFromZero))
            ElseIf V_MAX < 5000 Then
                V_MAX = CInt(Math.Round(V_MAX / 500 - 1, 0, MidpointRounding.AwayFromZero))
            Else
                V_MAX = CInt(Math.Round(V_MAX / 1000 - 1, 0, MidpointRounding.AwayFromZero))
            End If

            UPB.Maximum = V_MAX

            ' With UPB_WiN the themed look is kept; otherwise the fill is made opaque and uses the
            ' configured colours.
            If UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If

            ' A step of 1 means each PerformStep advances the bar by one scaled unit.
            UPB.Step = 1
        End If

    End Sub

    ''' <summary>
    ''' Looks up one position type by number or short code using the same text for both, and returns
    ''' its trimmed BEZEICHNUNG, taking the first row if several match.
    ''' </summary>
    Private Sub L_LESE_PA(ByVal _part As String, ByRef _pabez As String)

        ' _pabez is cleared first, so it stays empty when no row matches or the query fails.
        _pabez = ""

        Dim cmdDB As New Odbc.OdbcCommand

        Try

            cmdDB.Connection = cnnPGMKAIBS

            cmdDB.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND (NUMMER = ? OR KURZ = ?)"

            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR

            cmdDB.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = iBSInt(_part)
            cmdDB.Parameters.Add("KURZ", Odbc.OdbcType.Char).Value = CStr(_part)

            cmdDB.CommandType = System.Data.CommandType.Text
            daKABPOA.SelectCommand = cmdDB

            ' This replaces dtKABPOA, the same table L_HOLE_PA fills, so a lookup overwrites the
            ' last loaded list.
            dtKABPOA = New DataTable

            daKABPOA.Fill(dtKABPOA)

            If dtKABPOA.Rows.Count = 0 Then
                Exit Sub
            End If

            _pabez = iBSStr(dtKABPOA.Rows(0)("BEZEICHNUNG")).Trim

        Catch ex As Exception
            Dim st As New Diagnostics.StackTrace()
            Dim FM As New GL.Fehlermeldung(st, ex, False, "")

        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Loads all position types of PROJEKT_AKT ordered by NUMMER and shows them in PAANZ through a
    ''' new in-memory table.
    ''' </summary>
    Private Sub L_HOLE_PA()

        '#########################################################################
        ' PA holen
        '#########################################################################

        PAANZ.DataSource = Nothing

        Dim cmdDB As New Odbc.OdbcCommand

        cmdDB.Parameters.Clear()

        Try

            cmdDB.Connection = cnnPGMKAIBS

            cmdDB.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER ASC"

            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT

            cmdDB.CommandType = System.Data.CommandType.Text
            daKABPOA.SelectCommand = cmdDB

            dtKABPOA = New DataTable

            daKABPOA.Fill(dtKABPOA)

            If dtKABPOA.Rows.Count = 0 Then
                ASKText = ""

                UFModule.PutItemID(ASKText, "T0", "In diesem Projekt existieren keine Positionsarten!")
                UFModule.PutItemID(ASKText, "T1", "")
                UFModule.PutItemID(ASKText, "T2", "")
                UFModule.PutItemID(ASKText, "T3", "")
                UFModule.PutItemID(ASKText, "T4", "")
                UFModule.PutItemID(ASKText, "T5", "")

                UFModule.PutItemID(ASKText, "B0", "OK")
                UFModule.PutItemID(ASKText, "B1", "")
                UFModule.PutItemID(ASKText, "B2", "")
                UFModule.PutItemID(ASKText, "B3", "")
                UFModule.PutItemID(ASKText, "B4", "")
                UFModule.PutItemID(ASKText, "B5", "")

                UFModule.PutItemID(ASKText, "BI", "F")

                DollarStatus = 0

                ' After the notice the method returns without building the display table.
                BAR_Subs.ASK()
                Exit Sub

            End If
        Catch ex As Exception
            Dim st As New Diagnostics.StackTrace()
            Dim FM As New GL.Fehlermeldung(st, ex, False, "")

        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try

        ' MAR starts as False for every row; NEP holds a display label rather than the database
        ' flag.
        Dim dt As New DataTable("PA")

        dt.Columns.Add("MAR", GetType(Boolean))   ' Markierung
        dt.Columns.Add("PNR", GetType(String))    ' PNR
        dt.Columns.Add("KUR", GetType(String))    ' Kurz
        dt.Columns.Add("BEZ", GetType(String))    ' PA-Bez
        dt.Columns.Add("NEP", GetType(String))


        For i As Integer = 0 To dtKABPOA.Rows.Count - 1

            ' 1.1 PA übernehmen

            drPA = dt.NewRow

            drPA("MAR") = False
            drPA("PNR") = iBSStr(dtKABPOA.Rows(i)("NUMMER")).Trim
            drPA("KUR") = iBSStr(dtKABPOA.Rows(i)("KURZ")).Trim
            drPA("BEZ") = iBSStr(dtKABPOA.Rows(i)("BEZEICHNUNG")).Trim

            ' Only one label is shown, in the order Fiktiv, Text, ***NEP, Nachtrag: a row with
            ' both FIKTIV and NEP set shows "Fiktiv", and a row with none of the flags leaves NEP
            ' as DBNull.
            If iBSBool(dtKABPOA.Rows(i)("FIKTIV")) Then
                drPA("NEP") = "Fiktiv"
            ElseIf iBSBool(dtKABPOA.Rows(i)("NURTEXT")) Then
                drPA("NEP") = "Text"
            ElseIf iBSBool(dtKABPOA.Rows(i)("NEP")) Then
                drPA("NEP") = "***NEP"
            ElseIf iBSBool(dtKABPOA.Rows(i)("NACHTRAG")) Then
                drPA("NEP") = "Nachtrag"
            End If

            dt.Rows.Add(drPA)

        Next i

        ' Binding happens once after all rows are added, so the grid is filled in a single step.
        PAANZ.DataSource = dt

    End Sub

End Class
