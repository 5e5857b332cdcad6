' Holds the window, keyboard and settings logic of a graph display form, plus helpers that copy
' values between DataRow fields and input controls. The view choices are kept per form name and
' user in the KAVOR table, as keyed items inside the DRVOR string of a single row. L_SETZE_VG
' writes them back when the form closes and when it is reset to normal size. The Paint handler
' counts its calls in StartMerker and draws the graph exactly once, after deriving the base height
' and X scale from dtKOORDINATEN. F7, Escape and the end menu all lead to Close, so every exit
' path runs the save in FormClosing.
Imports GL
Imports GL.GLModule
Imports GL.UFModule
Imports GL.iBSTranslate

Partial Friend Class KABGR310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Dim Me_Text As String = "Grafikanzeige [Formel 22][28.02.2018]"

    ''' <summary>
    ''' Set by the caller; the value KAL370 makes L_SETZE_VG return at once, so nothing is saved for
    ''' that caller.
    ''' </summary>
    Public GR310_Aktion As String = ""
    Public GR310_Fläche As String = ""
    Public GR310_Datei As String = ""

    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben

    Dim cnnPGMDBIBS As New Odbc.OdbcConnection
    ''' <summary>
    ''' Serves both KAVOR queries; the data adapter's Fill and Update open and close it themselves
    ''' when it is closed.
    ''' </summary>
    Dim cnnPGMKAIBS As New Odbc.OdbcConnection

    ''' <summary>
    ''' Shared by L_SETZE_VG and tsm_INFO_Click; each one clears dtKAVOR and refills it with its own
    ''' query before use, so neither writes back the other's row.
    ''' </summary>
    Dim daKAVOR As New Odbc.OdbcDataAdapter
    Dim dtKAVOR As New DataTable
    ''' <summary>
    ''' Counts Paint events: the graph is drawn only on the Paint that finds it at 2, which is the
    ''' third one unless Shown jumps it to 2 on Mono.
    ''' </summary>
    Dim StartMerker As Integer = 0

    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100
    ''' <summary>
    ''' Horizontal origin of the graph; Paint sets it to 40 before drawing, and L_SETZE_VG stores
    ''' only the values 340, 240, 140 or 040.
    ''' </summary>
    Dim x0 As Integer = 0
    Dim y0 As Integer = 250
    Dim Stift As Integer = 1
    Dim Raster As Integer = 50
    Dim Warnhinweis As Boolean = False
    Dim Z_Paint As Integer = 0

    Dim dtPROTO As New DataTable
    Dim drPROTO As DataRow = dtPROTO.NewRow

    ''' <summary>
    ''' Reads this user's row for this form, rewrites every view item in its DRVOR string and sends
    ''' it back through the adapter. A row must already exist: an empty result makes Rows(0) throw,
    ''' the catch shows the error box, and no row is inserted.
    ''' </summary>
    Private Sub L_SETZE_VG()
        If GR310_Aktion = "KAL370" Then
            Return
        End If

        Dim cmdKAVOR As New Odbc.OdbcCommand
        cmdKAVOR.Parameters.Clear()

        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The builder derives the insert, update and delete commands from the select just run;
            ' True makes it use column names as parameter names. Update below needs the update
            ' command because the fetched row is modified.
            Dim bldKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = bldKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = bldKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = bldKAVOR.GetDeleteCommand(True)
            Dim sDRVOR As String = ""
            sDRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            With dtKAVOR.Rows(0)

                ' Only the maximized state is stored, as T or F; minimized counts as F.
                If Me.WindowState = FormWindowState.Maximized Then
                    PutItemID(sDRVOR, "MERKER_MAX", "T")
                Else
                    PutItemID(sDRVOR, "MERKER_MAX", "F")
                End If

                PutItemID(sDRVOR, "X_POS", Me.Location.X)
                PutItemID(sDRVOR, "Y_POS", Me.Location.Y)

                PutItemID(sDRVOR, "ME_X", Me.Width)
                PutItemID(sDRVOR, "ME_Y", Me.Height)

                PutItemID(sDRVOR, "YB", iBSInt(BHOEHE.Value))

                PutItemID(sDRVOR, "ANI", tsb_ANI.Text)

                ' Any other origin, for example 90, falls back to 040, the same as 40. The value
                ' 40 is written with a leading zero, giving three digits like the others.
                If x0 = 340 Then
                    PutItemID(sDRVOR, "X0", "340")
                ElseIf x0 = 240 Then
                    PutItemID(sDRVOR, "X0", "240")
                ElseIf x0 = 140 Then
                    PutItemID(sDRVOR, "X0", "140")
                ElseIf x0 = 40 Then
                    PutItemID(sDRVOR, "X0", "040")
                Else
                    PutItemID(sDRVOR, "X0", "040")
                End If

                ' The first checked menu item wins. With none checked, each group writes its
                ' default: STIFT 1, STFAR 2, X and Y 10, FUELLFAR 1, PIXEL 50.
                If tsm_01.Checked = True Then
                    PutItemID(sDRVOR, "STIFT", "1")
                ElseIf tsm_02.Checked = True Then
                    PutItemID(sDRVOR, "STIFT", "2")
                ElseIf tsm_03.Checked = True Then
                    PutItemID(sDRVOR, "STIFT", "3")
                ElseIf tsm_04.Checked = True Then
                    PutItemID(sDRVOR, "STIFT", "4")
                ElseIf tsm_05.Checked = True Then
                    PutItemID(sDRVOR, "STIFT", "5")
                Else
                    PutItemID(sDRVOR, "STIFT", "1")
                End If

                If tsm_STFAR_01.Checked = True Then
                    PutItemID(sDRVOR, "STFAR", "1")
                ElseIf tsm_STFAR_02.Checked = True Then
                    PutItemID(sDRVOR, "STFAR", "2")
                ElseIf tsm_STFAR_03.Checked = True Then
                    PutItemID(sDRVOR, "STFAR", "3")
                Else
                    PutItemID(sDRVOR, "STFAR", "2")
                End If

                If tsm_X10.Checked = True Then
                    PutItemID(sDRVOR, "X", "10")
                ElseIf tsm_X05.Checked = True Then
                    PutItemID(sDRVOR, "X", "05")
                Else
                    PutItemID(sDRVOR, "X", "10")
                End If

                If tsm_Y10.Checked = True Then
                    PutItemID(sDRVOR, "Y", "10")
                ElseIf tsm_Y05.Checked = True Then
                    PutItemID(sDRVOR, "Y", "05")
                Else
                    PutItemID(sDRVOR, "Y", "10")
                End If

                If tsm_FUELL.Checked = True Then
                    PutItemID(sDRVOR, "FUELL", "T")
                Else
                    PutItemID(sDRVOR, "FUELL", "F")
                End If

                If tsm_FUELL_01.Checked = True Then
                    PutItemID(sDRVOR, "FUELLFAR", "1")
                ElseIf tsm_FUELL_02.Checked = True Then
                    PutItemID(sDRVOR, "FUELLFAR", "2")
                ElseIf tsm_FUELL_03.Checked = True Then
                    PutItemID(sDRVOR, "FUELLFAR", "3")
                ElseIf tsm_FUELL_04.Checked = True Then
                    PutItemID(sDRVOR, "FUELLFAR", "4")
                Else
                    PutItemID(sDRVOR, "FUELLFAR", "1")
                End If

                If tsm_LEGENDE.Checked = True Then
                    PutItemID(sDRVOR, "LEGENDE", "T")
                Else
                    PutItemID(sDRVOR, "LEGENDE", "F")
                End If

                If tsm_HINWEIS.Checked = True Then
                    PutItemID(sDRVOR, "HINWEIS", "T")
                Else
                    PutItemID(sDRVOR, "HINWEIS", "F")
                End If

                If tsm_050.Checked = True Then
                    PutItemID(sDRVOR, "PIXEL", "50")
                ElseIf tsm_100.Checked = True Then
                    PutItemID(sDRVOR, "PIXEL", "100")
                Else
                    PutItemID(sDRVOR, "PIXEL", "50")
                End If

                If tsm_RASTER.Checked = True Then
                    PutItemID(sDRVOR, "RASTER", "T")
                Else
                    PutItemID(sDRVOR, "RASTER", "F")
                End If

                ' The string goes back into the row only after all items are set. PROGRAMM and
                ' BENUTZER get the same values that selected the row.
                .Item("DRVOR") = sDRVOR
                .Item("PROGRAMM") = Me.Name
                .Item("BENUTZER") = AppVar.BENUTZER
            End With

            daKAVOR.Update(dtKAVOR)
        Catch ex As System.Exception
            MessageBox.Show("Fehler beim Schreiben der KABGR310", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cmdKAVOR IsNot Nothing Then cmdKAVOR.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' F7 and Escape both click F7, which closes the form; returning True stops the base class from
    ''' handling them too. The Control and End branches do nothing and fall through to the base
    ''' call.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If keyData = Keys.Control Then
        ElseIf keyData = Keys.F7 Or keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = Keys.End Then
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter Then
            ' Enter becomes Tab only when LParam carries exactly this value; an ordinary Enter
            ' goes on to the base handler.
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
    ''' A DBNull field gives "" from ToString, so null fields take the empty branch; the combo then
    ''' gets Nothing.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)
        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Unlike the Integer and Long versions, zero and empty both show as 0 here, not as Nothing.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" Then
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
    ''' Zero shows as an empty editor: a field holding 0 gives Nothing, while 7 gives 7. Long below
    ''' behaves the same.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" Then
            If CInt(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CInt(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" Then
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
    ''' The reverse direction: a combo without a value stores DBNull when ue_DBNull is True,
    ''' otherwise ue_Wert. Only Nothing counts as no value here.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If ue_UCBO.Value IsNot Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = System.DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub
    ''' <summary>
    ''' Nothing, empty text and zero all count as no value. An editor showing 0 with ue_DBNull False
    ''' therefore stores ue_Wert, which may differ from 0.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = System.DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = System.DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = System.DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub

    Private Sub KABGR310_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    Private Sub KABGR310_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
    End Sub

    Private Sub KABGR310_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
    End Sub

    Private Sub KABGR310_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If StartMerker = 2 Then
            ' Rows(0) requires at least one coordinate row. The loop keeps the smallest Y of all
            ' rows.
            BHOEHE.Value = dtKOORDINATEN.Rows(0).Item("Y")
            For y = 1 To dtKOORDINATEN.Rows.Count - 1
                If CDec(iBSdec(BHOEHE.Value)) > CDec(iBSdec(dtKOORDINATEN.Rows(y).Item("Y"))) Then
                    BHOEHE.Value = CDec(iBSdec(dtKOORDINATEN.Rows(y).Item("Y"))).ToString("####0")
                End If
            Next

            ' Worked example: Y values 5, 3 and 8 give a minimum of 3, so BHOEHE becomes 2. A
            ' minimum of 1 or less gives 0.
            If CDec(iBSdec(BHOEHE.Value)) > 1 Then
                BHOEHE.Value = (CDec(iBSdec(BHOEHE.Value)) - 1).ToString("#####0")
            Else
                BHOEHE.Value = "0"
            End If

            ' The X scale starts at 05 and switches to 10 as soon as any row from index 1 onward
            ' has X above 30; the X of row 0 is not checked.
            tsm_X05.Checked = True
            tsm_X10.Checked = False
            For x = 1 To dtKOORDINATEN.Rows.Count - 1
                If CDec(iBSdec(dtKOORDINATEN.Rows(x).Item("X"))) > 30 Then
                    tsm_X10.Checked = True
                    tsm_X05.Checked = False
                End If
            Next

            x0 = 40
            L_GRAFIK()

        End If
        ' Runs on every Paint and only ever grows, so the drawing block above runs only once for
        ' this form.
        StartMerker = StartMerker + 1
    End Sub

    ''' <summary>
    ''' The StartMerker &lt; 2 guard keeps this from triggering the drawing a second time when Paint
    ''' has already reached 2.
    ''' </summary>
    Private Sub KABGR310_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Mono paints the opening form fewer times than Windows: the first drawing comes with its next Paint.
        If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso StartMerker < 2 Then StartMerker = 2 : Invalidate()
    End Sub

    ''' <summary>
    ''' The size is fixed: any resize snaps back to 700 by 450. The assignments raise Resize again,
    ''' but with the same values.
    ''' </summary>
    Private Sub KABGR310_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Width = 700
        Me.Height = 450
    End Sub

    Private Sub KABGR310_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub

    Private Sub KABGR310_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout
    End Sub

    Private Sub KABGR310_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        L_START()
        iBSTranslateControl(Me)
    End Sub

    ''' <summary>
    ''' Every way of closing passes here. Refresh paints the highlight colour at once, so it is
    ''' visible during the blocking 100 ms Sleep; the normal colour is restored before the settings
    ''' are saved.
    ''' </summary>
    Private Sub KABGR310_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        F7.BackColor = F7Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        L_SETZE_VG()
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "--- Button-Startfunktionen ---"

    Private Sub tsb_CALC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsb_EDITOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_EDITOR.Click
        EDITOR()
    End Sub

    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    Private Sub tsm_ENDE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Moves the form to the top left of the desktop at 700 by 450 in normal state, then saves at
    ''' once so the next opening uses this layout.
    ''' </summary>
    Private Sub tsm_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click
        X_POS = 0
        Y_POS = 0

        Me.Width = 700
        Me.Height = 450

        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)

        L_SETZE_VG()
    End Sub

#End Region

    Private Sub F7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Looks up the shared row GLOBAL/ALLE and builds the path of the info directory from its INFO
    ''' item. Without that row it shows the ASK dialog, with the message in T0 and OK as the only
    ''' button label B0, and leaves without opening the info window.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        Dim cmdKAVOR As New Odbc.OdbcCommand
        cmdKAVOR.Parameters.Clear()

        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim sDRVOR As String = ""

            If dtKAVOR.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")

                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                Exit Sub
            Else
                sDRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' Example: an INFO item of " D:\Info " becomes D:\Info\Grafikanzeige after trimming.
            PROGRAMM_INFO = iBSStr(GetItemID(sDRVOR, "INFO")).Trim & "\Grafikanzeige"

        Catch ex As System.Exception
        Finally
            If cmdKAVOR IsNot Nothing Then cmdKAVOR.Dispose()
        End Try

        ' An exception in the lookup above is swallowed. The info window still opens, with
        ' whatever PROGRAMM_INFO held before. As an owned form, it is minimized and closed along
        ' with this form.
        Dim AIF As New ANZINFO
        Me.AddOwnedForm(AIF)
        AIF.ShowInTaskbar = True
        AIF.Text = Me.Text

        Try
            AIF.Show()
            AIF.Activate()
        Catch ex As System.Exception
            ' A failure to show the window is passed to Fehlermeldung together with the current
            ' stack trace.
            Dim st As New System.Diagnostics.StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

    End Sub
    ''' <summary>
    ''' On hover, F7 gets the highlight colour, a bold font and the focus. MouseLeave restores the
    ''' normal colour and font.
    ''' </summary>
    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New System.Drawing.Font(FTAfx, 8, System.Drawing.FontStyle.Bold)
        F7.Focus()

    End Sub
    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub
End Class
