' Part of the form class KABKO113: it copies values from combo and numeric editors into DataRow
' fields, falling back to DBNull or a given default, sets up the bar UPB with a scaled maximum,
' and on load restores settings stored for this form and the current user. L_HOLE_VG configures
' four grids, reads the KAVOR row matching the form's Name and AppVar.BENUTZER or creates one with
' defaults, then applies keyed values from its DRVOR text to window size and position, menu check
' states, zianz_zh and splitter distances. The adapter daKAVOR and table dtKAVOR keep the
' generated insert, update and delete commands after that method returns. The fields X_POS, Y_POS,
' zianz_zh and StartMerker are set here as class state.
Partial Friend Class KABKO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Funktionen"

    ''' <summary>
    ''' Any non-Nothing combo value is stored through CInt, so a value that cannot convert to
    ''' Integer raises an exception that is not caught here. Only Nothing triggers the fallback:
    ''' DBNull when ue_DBNull is True, otherwise ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If ue_UCBO.Value IsNot Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
    ''' <summary>
    ''' A value of exactly 0 is handled like an empty editor and gets the fallback instead of being
    ''' stored. For example, 2.5 is stored as 2.5, while 0 with ue_DBNull False and ue_Wert 1 stores
    ''' 1.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        If ue_UNE.Value IsNot Nothing Then
            If ue_UNE.Value.ToString <> "" Then
                If CDbl(ue_UNE.Value) = 0 Then
                    If ue_DBNull = True Then
                        ue_dr(ue_FeldName) = DBNull.Value
                    Else
                        ue_dr(ue_FeldName) = ue_Wert
                    End If
                Else
                    ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
                End If
            Else
                If ue_DBNull = True Then
                    ue_dr(ue_FeldName) = DBNull.Value
                Else
                    ue_dr(ue_FeldName) = ue_Wert
                End If
            End If
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
    ''' <summary>
    ''' The zero test uses CDbl, but the stored value uses CInt, which rounds to the nearest even
    ''' integer. So 0.4 passes the test and is stored as 0, not as the fallback, and 2.5 is stored
    ''' as 2.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If ue_UNE.Value IsNot Nothing Then
            If ue_UNE.Value.ToString <> "" Then
                If CDbl(ue_UNE.Value) = 0 Then
                    If ue_DBNull = True Then
                        ue_dr(ue_FeldName) = DBNull.Value
                    Else
                        ue_dr(ue_FeldName) = ue_Wert
                    End If
                Else
                    ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
                End If
            Else
                If ue_DBNull = True Then
                    ue_dr(ue_FeldName) = DBNull.Value
                Else
                    ue_dr(ue_FeldName) = ue_Wert
                End If
            End If
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
    ''' <summary>
    ''' Unlike UNE2DBInteger, the zero test here already converts with CLng. So 0.4 rounds to 0 and
    ''' gets the fallback, while 1.5 is stored as 2.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        If ue_UNE.Value IsNot Nothing Then
            If ue_UNE.Value.ToString <> "" Then
                If CLng(ue_UNE.Value) = 0 Then
                    If ue_DBNull = True Then
                        ue_dr(ue_FeldName) = DBNull.Value
                    Else
                        ue_dr(ue_FeldName) = ue_Wert
                    End If
                Else
                    ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
                End If
            Else
                If ue_DBNull = True Then
                    ue_dr(ue_FeldName) = DBNull.Value
                Else
                    ue_dr(ue_FeldName) = ue_Wert
                End If
            End If
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

#End Region

#Region "Load und Init"


    Private Sub KABKO113_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Translation runs only after L_START returns, so it works on the controls in the state
        ' L_START leaves them.
        L_START()
        '
        ' DICT
        '
        Call GL.iBSTranslate.iBSTranslateControl(Me)
    End Sub

    ''' <summary>
    ''' V_MAX is passed ByVal, so scaling it below does not change the caller's value.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)

        ' "AUS" only hides the bar and returns, leaving its Maximum, colours and Step as they
        ' were.
        If ART = "AUS" Then
            UPB.Hide()
            Exit Sub
        End If
        UPB.Value = 0
        UPB.Width = 250
        UPB.Show()
        ' Below 50 the maximum is kept as given. Higher ranges divide by a band-specific step and
        ' subtract 1, rounding halves away from zero. For example, 75 gives 75/10-1 = 6.5, which
        ' becomes 7; 999 gives 8.99, which becomes 9; 12000 gives 11.
        If V_MAX < 50 Then
        ElseIf V_MAX < 100 Then
            V_MAX = CInt(Math.Round((V_MAX / 10) - 1, 0, MidpointRounding.AwayFromZero))
        ElseIf V_MAX < 500 Then
            V_MAX = CInt(Math.Round((V_MAX / 50) - 1, 0, MidpointRounding.AwayFromZero))
        ElseIf V_MAX < 1000 Then
            V_MAX = CInt(Math.Round((V_MAX / 100) - 1, 0, MidpointRounding.AwayFromZero))
        ElseIf V_MAX < 2000 Then
            V_MAX = CInt(Math.Round((V_MAX / 200) - 1, 0, MidpointRounding.AwayFromZero))
        ElseIf V_MAX < 3000 Then
            V_MAX = CInt(Math.Round((V_MAX / 300) - 1, 0, MidpointRounding.AwayFromZero))
        ElseIf V_MAX < 4000 Then
            V_MAX = CInt(Math.Round((V_MAX / 400) - 1, 0, MidpointRounding.AwayFromZero))
        ElseIf V_MAX < 5000 Then
            V_MAX = CInt(Math.Round((V_MAX / 500) - 1, 0, MidpointRounding.AwayFromZero))
        Else
            V_MAX = CInt(Math.Round((V_MAX / 1000) - 1, 0, MidpointRounding.AwayFromZero))
        End If

        UPB.Maximum = V_MAX
        '
        ' einstellungen nach Win
        '
        If BAR_Global.UPB_WiN = True Then
            ' With UPB_WiN set, the themed default look is used, and the colour fields from
            ' BAR_Global are not applied.
            UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
        Else
            UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.UseAlphaLevel
            UPB.FillAppearance.ForeColor = BAR_Global.UPB_FARBE_V
            UPB.FillAppearance.BackColor = BAR_Global.UPB_FARBE_H
        End If

        UPB.Step = 1
    End Sub


    Private Sub L_ANZ_UM()
        ' PRANZ is unbound before L_HOLE_PR runs, and L_HOLE_PR is called with an empty CODE.
        PRANZ.DataSource = Nothing
        '
        ' Produkt neu lesen
        '
        Dim CODE As String = ""
        L_HOLE_PR(CODE)

    End Sub


    Private Sub L_HOLE_VG()

        ' All four grids get the same firm, program, user, connection and layout-management
        ' values. Each uses the layout name "STANDARD", with the form's own Name as the program
        ' key.
        PRANZ.iBSFirma = AppVar.FIRMA
        PRANZ.iBSProgramm = Me.Name
        PRANZ.iBSBenutzer = AppVar.BENUTZER
        PRANZ.iBSLayoutName = "STANDARD"
        PRANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        PRANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        OZANZ.iBSFirma = AppVar.FIRMA
        OZANZ.iBSProgramm = Me.Name
        OZANZ.iBSBenutzer = AppVar.BENUTZER
        OZANZ.iBSLayoutName = "STANDARD"
        OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        ZIANZ.iBSFirma = AppVar.FIRMA
        ZIANZ.iBSProgramm = Me.Name
        ZIANZ.iBSBenutzer = AppVar.BENUTZER
        ZIANZ.iBSLayoutName = "STANDARD"
        ZIANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        ZIANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        QUANZ.iBSFirma = AppVar.FIRMA
        QUANZ.iBSProgramm = Me.Name
        QUANZ.iBSBenutzer = AppVar.BENUTZER
        QUANZ.iBSLayoutName = "STANDARD"
        QUANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        QUANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim cmdmyDB As New Odbc.OdbcCommand


        cmdmyDB.Parameters.Clear()
        Try
            cmdmyDB.Connection = cnnPGMKAIBS
            ' ODBC placeholders are positional, so the parameters must be added in the order
            ' PROGRAMM, then BENUTZER.
            cmdmyDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdmyDB.Parameters.Add("PROGRAMM", Data.Odbc.OdbcType.Char).Value = Me.Name
            cmdmyDB.Parameters.Add("BENUTZER", Data.Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdmyDB.CommandType = CommandType.Text
            Me.daKAVOR.SelectCommand = cmdmyDB
            Me.dtKAVOR.Clear()
            Me.daKAVOR.Fill(Me.dtKAVOR)
            ' The command builder derives insert, update and delete commands from the select just
            ' assigned. Passing True names their parameters after the columns, and the Update call
            ' below relies on the insert command.
            Dim DBCMDB As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder(Me.daKAVOR)
            Me.daKAVOR.InsertCommand = DBCMDB.GetInsertCommand(True)
            Me.daKAVOR.UpdateCommand = DBCMDB.GetUpdateCommand(True)
            Me.daKAVOR.DeleteCommand = DBCMDB.GetDeleteCommand(True)
            Dim DRVOR As String = ""
            ' The decision rests on the row count returned by this second Fill. Zero means no
            ' settings exist yet for this form and user, so a row with defaults is created and
            ' written back at once.
            If Me.daKAVOR.Fill(Me.dtKAVOR) = 0 Then
                Dim NEW_DR As DataRow
                ' Neuanlage
                NEW_DR = Me.dtKAVOR.NewRow
                '
                GL.UFModule.PutItemID(DRVOR, "tsm_TT", "T")
                ' These are the only keys given defaults. tsm_SCHRIST, tsm_SOFORT, tsm_EP, tsm_OZ
                ' and MIT_AUST are not written, so they rely on the empty-value fallbacks further
                ' down.
                GL.UFModule.PutItemID(DRVOR, "MIT_KAL", "T")
                GL.UFModule.PutItemID(DRVOR, "MIT_MAS", "T")
                GL.UFModule.PutItemID(DRVOR, "MIT_AUS", "T")
                GL.UFModule.PutItemID(DRVOR, "MIT_IND", "F")
                GL.UFModule.PutItemID(DRVOR, "GRAD", "8")
                GL.UFModule.PutItemID(DRVOR, "ZIANZ_ZH", "25")
                GL.UFModule.PutItemID(DRVOR, "PDF_QUER", "F")
                GL.UFModule.PutItemID(DRVOR, "EXART_EXCEL", "T")
                GL.UFModule.PutItemID(DRVOR, "EXART_PDF", "F")
                GL.UFModule.PutItemID(DRVOR, "SPLITTER_HLI", "500")
                GL.UFModule.PutItemID(DRVOR, "SPLITTER_VLI", "360")
                GL.UFModule.PutItemID(DRVOR, "SPLITTER_HRE", "770")
                GL.UFModule.PutItemID(DRVOR, "SPLITTER_VR1", "448")
                GL.UFModule.PutItemID(DRVOR, "SPLITTER_VR2", "448")
                GL.UFModule.PutItemID(DRVOR, "X_POS", "0")
                GL.UFModule.PutItemID(DRVOR, "Y_POS", "0")
                GL.UFModule.PutItemID(DRVOR, "ME_X", "1280")
                GL.UFModule.PutItemID(DRVOR, "ME_Y", "1024")
                GL.UFModule.PutItemID(DRVOR, "MERKER_MAX", "T")
                NEW_DR("DRVOR") = DRVOR
                NEW_DR("PROGRAMM") = Me.Name
                NEW_DR("BENUTZER") = AppVar.BENUTZER
                '
                Me.dtKAVOR.Rows.Add(NEW_DR)
                Me.daKAVOR.Update(Me.dtKAVOR)

            Else
                ' When rows exist, only the first row's DRVOR is used.
                DRVOR = CStr(Me.dtKAVOR.Rows(0).Item("DRVOR"))

            End If
            ' When the form opens maximized, X_POS and Y_POS are not read here, so the screen
            ' check below sees whatever those fields already hold.
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "MERKER_MAX")) = "T" Then
                Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
            Else
                Dim X_WIN As Integer = 1280
                Dim Y_WIN As Integer = 1024
                Try
                    X_WIN = GL.GLModule.iBSInt(GL.UFModule.GetItemID(DRVOR, "ME_X"))
                    Y_WIN = GL.GLModule.iBSInt(GL.UFModule.GetItemID(DRVOR, "ME_Y"))
                    ' Stored sizes below 200 fall back to the defaults. For example, ME_X = 150
                    ' gives a width of 1280.
                    If X_WIN < 200 Then
                        X_WIN = 1280
                    End If
                    If Y_WIN < 200 Then
                        Y_WIN = 1024
                    End If
                Catch ex As Exception
                    X_WIN = 1280
                    Y_WIN = 1024
                End Try
                X_POS = GL.GLModule.iBSInt(GL.UFModule.GetItemID(DRVOR, "X_POS"))
                Y_POS = GL.GLModule.iBSInt(GL.UFModule.GetItemID(DRVOR, "Y_POS"))
                ' An X_POS of 0 means centring on screen, whatever Y_POS holds. Any other value
                ' places the form at the stored bounds.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, X_WIN, Y_WIN)
                End If
            End If
            '
            ' STIMMT die Position auf dem Bildschirm noch
            '
            Dim alleScreens() As Screen = Screen.AllScreens
            Dim SCR As Boolean = True
            Dim Screens As String = ""

            ' Each screen's width and height are compared with the position, and the first screen
            ' smaller than it stops the loop. For example, screens 1920 and 1280 wide with X_POS
            ' 1500 give SCR False at the second screen.
            For Each aktScreen As Screen In alleScreens
                Screens = Screens + aktScreen.DeviceName
                Dim breite As Integer = aktScreen.Bounds.Width
                Dim hoehe As Integer = aktScreen.Bounds.Height
                If X_POS > breite Then
                    SCR = False
                    Exit For
                End If
                If Y_POS > hoehe Then
                    SCR = False
                    Exit For
                End If
            Next
            If SCR = False Then
                ' StartMerker is False only while tsm_NORM's click is performed, and it is set
                ' back to True right after.
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If
            '

            zianz_zh = GL.GLModule.iBSInt(GL.UFModule.GetItemID(DRVOR, "ZIANZ_ZH"))
            ' A stored 0 or a value that yields 0 from iBSInt becomes 25.
            If zianz_zh = 0 Then
                zianz_zh = 25
            End If
            '
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If
            ' Unlike most flags, an empty tsm_TT value leaves the item checked.
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "tsm_SOFORT")) = "" Then
                tsm_SOFORT.Checked = False
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "tsm_SOFORT")) = "T" Then
                    tsm_SOFORT.Checked = True
                Else
                    tsm_SOFORT.Checked = False
                End If
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "MIT_KAL")) = "" Then
                tsm_KAL.Checked = False
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "MIT_KAL")) = "T" Then
                    tsm_KAL.Checked = True
                Else
                    tsm_KAL.Checked = False
                End If
            End If
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "MIT_MAS")) = "" Then
                tsm_MAS.Checked = False
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "MIT_MAS")) = "T" Then
                    tsm_MAS.Checked = True
                Else
                    tsm_MAS.Checked = False
                End If
            End If
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "MIT_AUS")) = "" Then
                tsm_AUS.Checked = False
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "MIT_AUS")) = "T" Then
                    tsm_AUS.Checked = True
                Else
                    tsm_AUS.Checked = False
                End If
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "tsm_EP")) = "" Then
                tsm_EP.Checked = False
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "tsm_EP")) = "T" Then
                    tsm_EP.Checked = True
                Else
                    tsm_EP.Checked = False
                End If
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "tsm_OZ")) = "" Then
                tsm_OZ.Checked = False
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "tsm_OZ")) = "T" Then
                    tsm_OZ.Checked = True
                Else
                    tsm_OZ.Checked = False
                End If
            End If
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "MIT_AUST")) = "" Then
                tsm_AUST.Checked = False
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "MIT_AUST")) = "T" Then
                    tsm_AUST.Checked = True
                Else
                    tsm_AUST.Checked = False
                End If
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "MIT_IND")) = "" Then
                tsm_IND.Checked = False
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "MIT_IND")) = "T" Then
                    tsm_IND.Checked = True
                Else
                    tsm_IND.Checked = False
                End If
            End If
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If
            ' Only the matching item is checked, and the others are not unchecked here. Any value
            ' other than 9 to 12, including "8" or empty, checks tsm_08.
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "GRAD")) = "9" Then
                tsm_09.Checked = True
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "GRAD")) = "10" Then
                tsm_10.Checked = True
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "GRAD")) = "11" Then
                tsm_11.Checked = True
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "GRAD")) = "12" Then
                tsm_12.Checked = True
            Else
                tsm_08.Checked = True
            End If

            ' An empty EXART_EXCEL value checks Excel export, while an empty EXART_PDF value
            ' leaves PDF unchecked.
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If
            End If
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If

            '
            ' SplitterPos
            '
            Dim SP_POS As Integer = 0
            Try
                SP_POS = GL.GLModule.iBSInt(GL.UFModule.GetItemID(DRVOR, "SPLITTER_VLI"))
                ' A zero distance, whether stored or from an empty key, falls back to that
                ' splitter's fixed default.
                If SP_POS = 0 Then SP_POS = 360
                SPLITTER_VLI.SplitterDistance = SP_POS

                SP_POS = GL.GLModule.iBSInt(GL.UFModule.GetItemID(DRVOR, "SPLITTER_HLI"))
                If SP_POS = 0 Then SP_POS = 500
                SPLITTER_HLI.SplitterDistance = SP_POS

                SP_POS = GL.GLModule.iBSInt(GL.UFModule.GetItemID(DRVOR, "SPLITTER_HRE"))
                If SP_POS = 0 Then SP_POS = 770
                SPLITTER_HRE.SplitterDistance = SP_POS

                SP_POS = GL.GLModule.iBSInt(GL.UFModule.GetItemID(DRVOR, "SPLITTER_VR1"))
                If SP_POS = 0 Then SP_POS = 448
                SPLITTER_VR1.SplitterDistance = SP_POS

                SP_POS = GL.GLModule.iBSInt(GL.UFModule.GetItemID(DRVOR, "SPLITTER_VR2"))
                If SP_POS = 0 Then SP_POS = 448
                SPLITTER_VR2.SplitterDistance = SP_POS

            Catch ex As Exception

                ' On any failure, this resets SPLITTER_VLI, SPLITTER_HRE, SPLITTER_VR1 and
                ' SPLITTER_VR2 and leaves the method. SPLITTER_HLI keeps its current distance, and
                ' the border styles below are not applied.
                SPLITTER_VLI.SplitterDistance = 360
                SPLITTER_HRE.SplitterDistance = 770
                SPLITTER_VR1.SplitterDistance = 448
                SPLITTER_VR2.SplitterDistance = 448
                Exit Sub
            End Try
            SPLITTER_VLI.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_HLI.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_HRE.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_VR1.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_VR2.BorderStyle = BorderStyle.FixedSingle

        Catch ex As Exception
            ' Any other failure ends loading silently. Settings applied before the failing step
            ' stay in effect.
            Exit Sub
        Finally
            ' The command is disposed on every exit path, including the early Exit Sub statements
            ' inside the Try.
            If cmdmyDB IsNot Nothing Then
                cmdmyDB.Dispose()
            End If
        End Try

    End Sub
#End Region

End Class
