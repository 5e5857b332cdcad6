' Sets up the KABFO310 form when it loads: Load runs L_START, which initialises settings and
' fonts, fills the controls, opens the two ODBC connections, applies colours and tooltips, and
' restores the per-user window layout from table KAVOR through L_HOLE_VG before L_HOLE_RB and
' L_HOLE_FO run. L_START then gives dtKABMED its column layout and builds the insert, update and
' delete commands for daKABMED, and finally shows PANEL_FOR with the sheet and address taken from
' KABME310_BLATT and KABME310_ADRESSE. Key overrides route F4, F7/Escape and F8 to their buttons.
' Small helpers copy values between DataRow fields and combo or numeric editors. cnnPGMKAIBS must
' be open before L_HOLE_VG and the KABMED query, because both run their commands on it.
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS

Imports GL
Imports GL.UFModule
Imports GL.iBSTranslate

Partial Class KABFO310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'DATAADAPTER für Tabelle der KAVOR

    'DATAADAPTER für Tabelle der Merkmal

    Public Sub L_START()
        START_INI()                                         'initialisierungen

        ' L_SCHRIST runs here with the menu state the designer set, and again from L_HOLE_VG once
        ' the stored tsm_SCHRIST setting is known.
        L_SCHRIST()

        Dim myCommand As OdbcCommand

        BAR_Subs.PALAB(Me)                                  'Steuerelemente füllen

        StartMerker = True

        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch myException As Exception
            ' A failed open only records -999 in DollarStatus and startup carries on, so the later
            ' queries on these connections fail inside their own Try blocks.
            DollarStatus = -999
        End Try

        Me.iBS_SetStatusTextWidth(9999)

        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi

        L_HOLE_VG()
        L_HOLE_RB()
        L_HOLE_FO()

        ' Example: with SCREEN_VER 900 the form height becomes 850, and the panel is anchored left
        ' and right so it follows the width.
        If SCREEN_VER < 991 Then
            PANEL_FOR.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Me.Height = SCREEN_VER - 50
        End If

        ADRESSE.Appearance.ForeColor = FARBE_WIF_V
        ADRESSE.Appearance.BackColor = FARBE_WIF_H

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        ' L_HOLE_VG has already set tsm_TT from the stored user setting, so a global TOOLTIP_EIN
        ' of False overrides the menu, while a True value still lets an unchecked menu switch
        ' tooltips off.
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then UTOOLTIP.Enabled = False
        End If


        '******************************************************************************************************************************************
        '*****************************************************  DATENTEIL    **********************************************************************
        '******************************************************************************************************************************************

        'Initialisieren der LayoutTabelle

        myCommand = New OdbcCommand

        myCommand.Parameters.Clear()

        Try
            myCommand.Connection = cnnPGMKAIBS
            myCommand.CommandText = "SELECT * FROM KABMED WHERE FIRMA = -1"
            myCommand.CommandType = CommandType.Text
            ' The Fill below adds the KABMED columns to the new, empty DataTable, and the command
            ' builder reads this SelectCommand to derive its statements.
            daKABMED.SelectCommand = myCommand

            dtKABMED = New System.Data.DataTable

            daKABMED.Fill(dtKABMED)
        Catch myException As Exception
            Dim myTrace As New StackTrace
            Dim myFehler As New Fehlermeldung(myTrace, myException, False, "")
            ' Leaving here also skips the panel and address setup at the end of L_START.
            Exit Sub

        Finally

        End Try

        Try
            cbKABMED = New OdbcCommandBuilder(daKABMED)

            ' The builder needs the SelectCommand assigned above; passing True makes the generated
            ' parameters take column names.
            daKABMED.InsertCommand = cbKABMED.GetInsertCommand(True)
            daKABMED.UpdateCommand = cbKABMED.GetUpdateCommand(True)
            daKABMED.DeleteCommand = cbKABMED.GetDeleteCommand(True)

        Catch myException As Exception
            Dim myTrace As New StackTrace
            Dim myFehler As New Fehlermeldung(myTrace, myException, False, "")
            Exit Sub

        Finally

        End Try

        Try

            ' Errors from L_EIN_INI or the grid loops are swallowed, so no row of RBANZ or FOANZ
            ' is left active or selected when it works, and startup still reaches the lines below
            ' when it does not.
            L_EIN_INI()
            For Each Zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In RBANZ.Rows
                Zeile.Activated = False
                Zeile.Selected = False
            Next
            For Each Zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In FOANZ.Rows
                Zeile.Activated = False
                Zeile.Selected = False
            Next
        Catch ex As Exception

        End Try

            'Variablen Changable innerhalbvon Initialisieren
            PANEL_FOR.Show()
            BLATT.Value = KABME310_BLATT
            ADRESSE.Value = KABME310_ADRESSE
            ' AdresseOrg keeps the address the form started with, separate from later edits to
            ' ADRESSE.
            AdresseOrg = KABME310_ADRESSE
            FOR_AUF.Text = ""
    End Sub
    ''' <summary>
    ''' Bold wins when SCHRIST is "Bold" or the menu item is checked; Regular is applied only when
    ''' SCHRIST is "Regular" and the menu is unchecked; any other value leaves fonts unchanged. Only
    ''' direct children of the form are assigned; nested controls take the font through the usual
    ''' WinForms inheritance unless they set their own.
    ''' </summary>
    Private Sub L_SCHRIST()
        If SCHRIST = "Bold" Then
            For Each MYFeld As Windows.Forms.Control In Me.Controls
                MYFeld.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        Else
                If tsm_SCHRIST.Checked = True Then
                For Each MYFeld As Windows.Forms.Control In Me.Controls
                    MYFeld.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                Next
            Else
                If SCHRIST = "Regular" Then
                    For Each MYFeld As Windows.Forms.Control In Me.Controls
                        MYFeld.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                    Next
                End If
            End If
            End If
    End Sub
    ''' <summary>
    ''' A lone Control key passes straight to the base. Focusing the button before PerformClick lets
    ''' the previously focused control's Leave and validation events run before the click handler,
    ''' and returning True stops further handling of the key.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Control Then
        Else
            If keyData = Keys.F4 Then
                Me.F4.Focus()
                Me.F4.PerformClick()
                Return True
            ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
                Me.F7.Focus()
                Me.F7.PerformClick()
                Return True
            ElseIf keyData = Keys.F8 Then
                Me.F8.Focus()
                Me.F8.PerformClick()
                Return True
            ElseIf keyData = Keys.End Then
            Else
            End If
        End If


        Return MyBase.ProcessDialogKey(keyData)
    End Function
    ''' <summary>
    ''' Only a Return message whose LParam has exactly this value is turned into a Tab; every other
    ''' Return goes to the base handler unchanged.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Return Then
            If CInt(msg.LParam) = 20080415 Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
                Return True
            Else
            End If
        End If


        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    Private Function InitPGM() As Boolean
        Return True
    End Function
    ''' <summary>
    ''' An empty field, including DBNull, whose ToString is "", clears the combo to Nothing;
    ''' otherwise the value is converted to Integer.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo)
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CType(ue_dr.Item(ue_FeldName), Integer)
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Unlike the Integer and Long variants, an empty or zero field shows 0 here rather than a
    ''' blank editor.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            If CDbl(ue_dr.Item(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CDbl(ue_dr.Item(ue_FeldName))
            Else
                ue_UNE.Value = 0
            End If
        Else
            ue_UNE.Value = 0
        End If
    End Sub
    ''' <summary>
    ''' Zero and empty both leave the editor blank; for example, a stored 0 shows as empty, while 12
    ''' shows 12.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            If CInt(ue_dr.Item(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CInt(ue_dr.Item(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub
    Private Sub DB2UNELong(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            If CLng(ue_dr.Item(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CLng(ue_dr.Item(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' A selected combo value is written as Integer; with no selection the field gets DBNull when
    ''' ue_DBNull is True, otherwise ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If ue_UCBO.Value Is Nothing = False Then
            ue_dr.Item(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            If ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
    ''' <summary>
    ''' A value of 0 counts as empty: for example, editor 0, ue_DBNull False and ue_Wert 5 store 5,
    ''' while editor 2.5 stores 2.5.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        If ue_UNE.Value Is Nothing = False AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr.Item(ue_FeldName) = CDbl(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
    ''' <summary>
    ''' The zero test uses CDbl but the stored value uses CInt, so 0.4 passes the test and is
    ''' written as CInt(0.4) = 0.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If ue_UNE.Value Is Nothing = False AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr.Item(ue_FeldName) = CInt(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
    ''' <summary>
    ''' Here the zero test itself uses CLng, so a fractional value that rounds to 0 is treated as
    ''' empty.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        If ue_UNE.Value Is Nothing = False AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr.Item(ue_FeldName) = CLng(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
    Private Sub KABFO310_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus

    End Sub
    Private Sub KABFO310_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave


    End Sub
    Private Sub KABFO310_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        L_START()

        ' Translation runs after L_START so it reaches the controls as they were set up there.
        Call iBSTranslateControl(Me)
    End Sub

    ''' <summary>
    ''' FOANZ gets its layout identity (company, program, user, layout name STANDARD) before any
    ''' data is read.
    ''' </summary>
    Private Sub L_HOLE_VG()
        FOANZ.iBSFirma = AppVar.FIRMA
        FOANZ.iBSProgramm = Me.Name
        FOANZ.iBSBenutzer = AppVar.BENUTZER
        FOANZ.iBSLayoutName = "STANDARD"
        FOANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        FOANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim myCommand As OdbcCommand
        Dim myCB As System.Data.Odbc.OdbcCommandBuilder

        Dim DRVOR As String
        Dim MeX, MeY As Integer

        myCommand = New OdbcCommand

        myCommand.Parameters.Clear()

        Try

            myCommand.Connection = cnnPGMKAIBS
            ' One KAVOR row per program name and user holds the stored view settings in its DRVOR
            ' string.
            myCommand.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            myCommand.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            myCommand.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            myCommand.CommandType = CommandType.Text
            daKAVOR.SelectCommand = myCommand

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder must exist before the Update below, which inserts a new default row
            ' through the generated InsertCommand.
            myCB = New OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = myCB.GetInsertCommand(True)
            daKAVOR.UpdateCommand = myCB.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = myCB.GetDeleteCommand(True)

            DRVOR = ""


            ' The number of rows returned by this second Fill decides the path: with none, a
            ' default settings string is built with PutItemID and saved for this program and user.
            If daKAVOR.Fill(dtKAVOR) = 0 Then

                Dim DRNEU As DataRow = dtKAVOR.NewRow

                PutItemID(DRVOR, "REB", "F")
                PutItemID(DRVOR, "tsm_NFE", "F")
                PutItemID(DRVOR, "tsm_TT", "T")
                PutItemID(DRVOR, "SPLITTER_FOR", "400")
                PutItemID(DRVOR, "SPLITTER_VER", "361")
                PutItemID(DRVOR, "SPLITTER_HOU", "150")

                PutItemID(DRVOR, "X_POS", "0")
                PutItemID(DRVOR, "Y_POS", "0")

                PutItemID(DRVOR, "ME_X", "750")
                PutItemID(DRVOR, "ME_Y", "900")

                PutItemID(DRVOR, "MERKER_MAX", "F")

                DRNEU("DRVOR") = DRVOR
                DRNEU("PROGRAMM") = Me.Name
                DRNEU("BENUTZER") = AppVar.BENUTZER

                dtKAVOR.Rows.Add(DRNEU)

                daKAVOR.Update(dtKAVOR)
            Else
                ' With existing settings, only the first row's DRVOR is used.
                DRVOR = CType(dtKAVOR.Rows(0).Item("DRVOR"), String)
            End If

            ' MERKER_MAX "T" maximizes the window, and X_POS and Y_POS are not read in that case,
            ' so the screen check below uses whatever those fields already hold.
            If iBSStr(GetItemID(DRVOR, "MERKER_MAX")) = "T" Then
                Me.WindowState = Windows.Forms.FormWindowState.Maximized
            Else
                MeX = 750
                MeY = 900

                Try
                    MeX = iBSInt(GetItemID(DRVOR, "ME_X"))
                    MeY = iBSInt(GetItemID(DRVOR, "ME_Y"))

                    ' A stored size under 200 falls back to the default; for example, ME_X 150
                    ' becomes 750, while ME_Y 600 is kept.
                    If MeX < 200 Then
                        MeX = 750
                    End If
                    If MeY < 200 Then
                        MeY = 900
                    End If

                Catch ex As Exception
                    MeX = 750
                    MeY = 900
                End Try

                X_POS = iBSInt(GetItemID(DRVOR, "X_POS"))
                Y_POS = iBSInt(GetItemID(DRVOR, "Y_POS"))

                ' X_POS 0 means no stored position, so the form is centred and Y_POS is ignored.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, MeX, MeY)
                End If
            End If

            Dim allMyScreens() As Windows.Forms.Screen
            Dim scnOK As Boolean
            Dim ScreenX, ScreenY As Integer
            Dim AllMyScreensInfo As String

            allMyScreens = Windows.Forms.Screen.AllScreens

            scnOK = False
            AllMyScreensInfo = ""

            ' The window is reset only when the stored position lies past the right or bottom
            ' edge of every screen. The loop stops at the first screen that holds it.
            For Each MyScreen As Windows.Forms.Screen In allMyScreens
                AllMyScreensInfo = AllMyScreensInfo & MyScreen.DeviceName

                ScreenX = MyScreen.Bounds.Right
                ScreenY = MyScreen.Bounds.Bottom

                ' Example: on a screen with right edge 1920 and bottom 1080, a stored X_POS of
                ' 2500 fails that screen, and the next screen is tried.
                If X_POS <= ScreenX AndAlso Y_POS <= ScreenY Then
                    scnOK = True
                    Exit For
                End If
            Next

            If scnOK = False Then
                'Das Fenster befindet sich NICHT auf der Bildschirmfläche deshalb bitte ein NORMALFENSTER ÖFFNEN

                StartMerker = False
                ' The normal-window menu command runs with StartMerker False, then the flag goes
                ' back to the True set in L_START.
                tsm_NORM.PerformClick()
                StartMerker = True
            End If


            ' An empty or any non-"T" value leaves the bold menu unchecked; "T" checks it and
            ' re-applies fonts, because the earlier L_SCHRIST call in L_START ran before this
            ' setting was known.
            If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "REB")) = "" Then
                CB_REB.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "REB")) = "T" Then
                    CB_REB.Checked = True
                Else
                    CB_REB.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "tsm_NFE")) = "" Then
                tsm_NFE.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_NFE")) = "T" Then
                    tsm_NFE.Checked = True
                Else
                    tsm_NFE.Checked = False
                End If
            End If

            ' Unlike REB and tsm_NFE, a missing tooltip setting defaults to checked; L_START reads
            ' this state when it enables UTOOLTIP.
            If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            'Splitfenster endposition

            Dim SP_FOR_POS, SP_VER_POS, SP_HOU_POS As Integer

            ' A stored 0, or an exception while reading it, falls back to 400; the other two
            ' splitters follow the same rule with 361 and 150.
            SP_FOR_POS = 0
            Try
                SP_FOR_POS = iBSInt(GetItemID(DRVOR, "SPLITTER_FOR"))
                If SP_FOR_POS = 0 Then
                    SP_FOR_POS = 400
                End If
            Catch ex As Exception
                SP_FOR_POS = 400
            End Try
            ' Any exception from setting a splitter distance reaches the outer Catch and ends
            ' L_HOLE_VG, skipping the remaining splitters and border styles.
            SPLITTER_FOR.SplitterDistance = SP_FOR_POS

            SP_VER_POS = 0
            Try
                SP_VER_POS = iBSInt(GetItemID(DRVOR, "SPLITTER_VER"))
                If SP_VER_POS = 0 Then
                    SP_VER_POS = 361
                End If
            Catch ex As Exception
                SP_VER_POS = 361
            End Try
            SPLITTER_VER.SplitterDistance = SP_VER_POS

            SP_HOU_POS = 0
            Try
                SP_HOU_POS = iBSInt(GetItemID(DRVOR, "SPLITTER_HOU"))
                If SP_HOU_POS = 0 Then
                    SP_HOU_POS = 150
                End If
            Catch ex As Exception
                SP_HOU_POS = 150
            End Try
            SPLITTER_HOU.SplitterDistance = SP_HOU_POS

            SPLITTER_FOR.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_HOU.BorderStyle = BorderStyle.FixedSingle

        Catch myException As Exception
            ' Errors here end the method without a message, unlike the KABMED setup in L_START,
            ' which reports through Fehlermeldung.
            Exit Sub
        Finally
            ' The command is disposed on every path, including the early exit from the Catch.
            If Not (myCommand Is Nothing) Then myCommand.Dispose()
        End Try

    End Sub
End Class
