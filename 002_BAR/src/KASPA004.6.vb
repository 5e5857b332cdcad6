Imports System.Data.Odbc
Imports GL
Partial Class KASPA004
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The notice only appears when the item is now checked; unchecking is silent. In both cases
    ''' the options drop-down is reopened, so the menu stays open after the click.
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
    ''' Maps function keys to their toolbar buttons. Handled keys return True so the base class does
    ''' not process them again; Ctrl+F, End and any other key fall through to MyBase.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        If keyData = (Keys.Control Or Keys.F) Then
        ElseIf keyData = Keys.F1 Then
            ' Focus moves to the button before the click, so the control that had focus goes
            ' through its leave handling before the button's handler runs.
            F1.Focus()
            F1.PerformClick()
            Return True
        ElseIf keyData = Keys.F5 Then
            F5.Focus()
            F5.PerformClick()
            Return True
        ElseIf keyData = Keys.F6 Then
            F6.Focus()
            F6.PerformClick()
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = Keys.F11 Then
            F11.Focus()
            F11.PerformClick()
            Return True
        ElseIf keyData = Keys.F12 Then
            F12.Focus()
            F12.PerformClick()
            Return True
        ElseIf keyData = Keys.End Then
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        ' Only an Enter whose LParam equals this exact value becomes a Tab; every other Enter goes
        ' to the base handler unchanged.
        If keyData = Keys.Enter Then
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    ''' <summary>
    ''' Has no checks of its own and always reports success.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Return True
    End Function
    ''' <summary>
    ''' A DBNull field turns into "" through ToString, so the combo is cleared to Nothing; any other
    ''' value must convert with CInt or an exception reaches the caller.
    ''' </summary>
    Private Sub DB2UCBOInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)
        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Empty and zero give the same result, 0, unlike the Integer and Long versions, which clear
    ''' the editor to Nothing.
    ''' </summary>
    Private Sub DB2UNEDouble(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If
    End Sub
    ''' <summary>
    ''' Example: a field holding 0 or DBNull clears the editor to Nothing, while 12 sets it to 12.
    ''' </summary>
    Private Sub DB2UNEInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub
    Private Sub DB2UNELong(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' An empty combo writes DBNull when ue_DBNull is True and ue_Wert otherwise, so callers choose
    ''' per column whether the database may hold NULL.
    ''' </summary>
    Private Sub UCBO2DBInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ue_DBNull As Boolean, ue_Wert As Integer)
        If ue_UCBO.Value IsNot Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = System.DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub
    ''' <summary>
    ''' A zero in the editor counts as empty, so with ue_DBNull False a zero becomes ue_Wert and
    ''' with True it becomes DBNull.
    ''' </summary>
    Private Sub UNE2DBDouble(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Double)
            If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
                ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
            ElseIf ue_DBNull Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
    End Sub
    ''' <summary>
    ''' The non-zero test uses CDbl while the stored value uses CInt, so 0.4 passes the test and is
    ''' stored as 0, and 2.5 is stored as 2 because CInt rounds to even.
    ''' </summary>
    Private Sub UNE2DBInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Integer)
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = System.DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub
    Private Sub UNE2DBLong(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Long)
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = System.DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub
    ''' <summary>
    ''' Grid properties are set before the query, so they are in place even when loading the
    ''' settings row fails.
    ''' </summary>
    Private Sub L_HOLE_VG()
        PAANZ.iBSFirma = FIRMA
        PAANZ.iBSProgramm = Me.Name
        PAANZ.iBSBenutzer = BENUTZER
        PAANZ.iBSLayoutName = "STANDARD"
        PAANZ.iBSConnectionString = cnnStrgDBIBS

        PAANZ.iBSLayoutVerwalten = LayoutVerwalten
        'Tabellendaten
        Dim cmd As New OdbcCommand
        ' The command is disposed in Finally on every path, including the early Exit Sub below.
        cmd.Parameters.Clear()

        Try


            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The builder derives insert, update and delete statements from the SELECT, which the
            ' Update calls here and in L_SETZE_VG rely on.
            Dim cb As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)
            Dim drvor As String = ""
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                ' First use for this program and user: a default settings string is built, stored
                ' as a new row and written at once, so L_SETZE_VG later finds a row to update.
                Dim dr As DataRow = dtKAVOR.NewRow
                PutItemID(drvor, "tsm_TT", "T")
                PutItemID(drvor, "GRAD", "8")
                PutItemID(drvor, "PAANZ_ZH", "25")
                PutItemID(drvor, "PDF_QUER", "F")
                PutItemID(drvor, "SCHWARZ_WEISS", "F")
                PutItemID(drvor, "EXART_EXCEL", "T")
                PutItemID(drvor, "EXART_PDF", "F")
                PutItemID(drvor, "SPLITTER_VER", "305")
                PutItemID(drvor, "X_POS", "0")
                PutItemID(drvor, "Y_POS", "0")
                PutItemID(drvor, "ME_X", "1000")
                PutItemID(drvor, "ME_Y", "750")
                'MAXIMIERUNG DER MASKE
                PutItemID(drvor, "MERKER_MAX", "F")
                dr("DRVOR") = drvor
                dr("PROGRAMM") = Me.Name
                dr("BENUTZER") = BENUTZER
                dtKAVOR.Rows.Add(dr)
                daKAVOR.Update(dtKAVOR)
            Else
                drvor = dtKAVOR.Rows(0)("DRVOR")
            End If
            'MAXIMIERUNG DER MASKE
            If iBSStr(GetItemID(drvor, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                ' Fallback size used when the stored values are missing, cannot be converted or
                ' are below 200; for example ME_X = 150 becomes 1000.
                Dim me_x As Integer = 1000
                Dim me_y As Integer = 750
                Try
                    me_x = iBSInt(GetItemID(drvor, "ME_X"))
                    me_y = iBSInt(GetItemID(drvor, "ME_Y"))
                    If me_x < 200 Then me_x = 1000
                    If me_y < 200 Then me_y = 750
                Catch ex As Exception
                    me_x = 1000
                    me_y = 750
                End Try
                X_POS = iBSInt(GetItemID(drvor, "X_POS"))
                Y_POS = iBSInt(GetItemID(drvor, "Y_POS"))
                ' An X_POS of 0 centres the form whatever Y_POS is, and the stored width and
                ' height are then not applied.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, me_x, me_y)
                End If
                Dim ALLSCREENS() As Screen
                ALLSCREENS = Screen.AllScreens
                Dim V_ok = False
                Dim bildname As String = ""
                Dim me_y_scr As Integer
                Dim me_x_scr As Integer
                ' Each screen is checked by where it ends on the desktop. A position past the right
                ' or bottom edge of every screen resets the window through tsm_NORM.
                For Each scr As Screen In ALLSCREENS
                    bildname &= scr.DeviceName
                    me_x_scr = scr.Bounds.Right
                    me_y_scr = scr.Bounds.Bottom
                    ' The form counts as visible when, for at least one screen, X_POS is at most
                    ' its right edge and Y_POS at most its bottom edge; left and top edges are not
                    ' checked.
                    If X_POS <= me_x_scr AndAlso Y_POS <= me_y_scr Then V_ok = True
                Next
                If V_ok = False Then
                    ' StartMerker is False only while the tsm_NORM click runs and is set back to
                    ' True straight after it.
                    StartMerker = False
                    tsm_NORM.PerformClick()
                    StartMerker = True
                End If
            End If
            'PAANZ-Zeilenhöhe
            paanz_zh = iBSInt(GetItemID(drvor, "PAANZ_ZH"))
            ' A missing or zero row height falls back to 25.
            If paanz_zh = 0 Then paanz_zh = 25
            'ComboBoxen
            If iBSStr(GetItemID(drvor, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            ElseIf iBSStr(GetItemID(drvor, "tsm_SCHRIST")) = "T" Then
                tsm_SCHRIST.Checked = True
                L_SCHRIST()
            Else
                tsm_SCHRIST.Checked = False
            End If
            If iBSStr(GetItemID(drvor, "tsm_TON")) = "" Then
                tsm_TON.Checked = False
            ElseIf iBSStr(GetItemID(drvor, "tsm_TON")) = "T" Then
                tsm_TON.Checked = True
            Else
                tsm_TON.Checked = False
            End If
            If iBSStr(GetItemID(drvor, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            ElseIf iBSStr(GetItemID(drvor, "tsm_TT")) = "T" Then
                tsm_TT.Checked = True
            Else
                tsm_TT.Checked = False
            End If
            If iBSStr(GetItemID(drvor, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            ElseIf iBSStr(GetItemID(drvor, "PDF_QUER")) = "T" Then
                tsm_QUER.Checked = True
            Else
                tsm_QUER.Checked = False
            End If
            ' Only the item that matches is checked here, and any value other than 9 to 12 selects
            ' tsm_08.
            If iBSStr(GetItemID(drvor, "GRAD")) = "9" Then
                tsm_09.Checked = True
            ElseIf iBSStr(GetItemID(drvor, "GRAD")) = "10" Then
                tsm_10.Checked = True
            ElseIf iBSStr(GetItemID(drvor, "GRAD")) = "11" Then
                tsm_11.Checked = True
            ElseIf iBSStr(GetItemID(drvor, "GRAD")) = "12" Then
                tsm_12.Checked = True
            Else
                tsm_08.Checked = True
            End If
            If iBSStr(GetItemID(drvor, "SCHWARZ_WEISS")) = "" Then
                tsm_SW.Checked = False
            ElseIf iBSStr(GetItemID(drvor, "SCHWARZ_WEISS")) = "T" Then
                tsm_SW.Checked = True
            Else
                tsm_SW.Checked = False
            End If
            If iBSStr(GetItemID(drvor, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True
            ElseIf iBSStr(GetItemID(drvor, "EXART_EXCEL")) = "T" Then
                tsm_EXART_EXCEL.Checked = True
            Else
                tsm_EXART_EXCEL.Checked = False
            End If
            If iBSStr(GetItemID(drvor, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            ElseIf iBSStr(GetItemID(drvor, "EXART_PDF")) = "T" Then
                tsm_EXART_PDF.Checked = True
            Else
                tsm_EXART_PDF.Checked = False
            End If
            'Splitter_Hor
            Dim SplitVer As Integer = 0
            ' A bad stored splitter distance resets it to 305. Exit Sub here also skips the border
            ' setting and the F7/F8/F12 colour lines after the outer Try; the Finally still
            ' disposes cmd.
            Try
                SplitVer = iBSInt(GetItemID(drvor, "SPLITTER_VER"))
                If SplitVer = 0 Then SplitVer = 305
                SPLITTER_VER.SplitterDistance = SplitVer
            Catch ex As Exception
                SPLITTER_VER.SplitterDistance = 305
                Exit Sub
            End Try
            'Rahmen um Hintergrund
            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle
        Catch ex As Exception
            ' Any failure while loading leaves the form with designer defaults and is reported; the
            ' F7/F8/F12 colours below are still applied.
            Dim f As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
        F12.ForeColor = F12_FARBE_V
        F12.BackColor = F12_FARBE_H
    End Sub
    ''' <summary>
    ''' Needs the row created by L_HOLE_VG. If there is none, Rows(0) throws and the error dialog
    ''' below is shown instead of saving anything.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cb As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)
            Dim drvor As String = ""
            ' The existing string is changed in place, so keys this method does not write, such as
            ' any key kept from the defaults, keep their stored values.
            drvor = dtKAVOR.Rows(0)("DRVOR")
            Dim dr As DataRow = dtKAVOR.Rows(0)
            If Me.WindowState = Windows.Forms.FormWindowState.Maximized Then
                PutItemID(drvor, "MERKER_MAX", "T")
            Else
                PutItemID(drvor, "MERKER_MAX", "F")
            End If
            ' Location and size are saved even when the form is maximized. On reload, MERKER_MAX =
            ' "T" maximizes the form and these values are not used.
            PutItemID(drvor, "X_POS", Me.Location.X)
            PutItemID(drvor, "Y_POS", Me.Location.Y)
            PutItemID(drvor, "ME_X", Me.Width)
            PutItemID(drvor, "ME_Y", Me.Height)
            Dim SplitVer As Integer = 0
            SplitVer = SPLITTER_VER.SplitterDistance
            PutItemID(drvor, "SPLITTER_VER", SplitVer)
            If tsm_SCHRIST.Checked Then PutItemID(drvor, "tsm_SCHRIST", "T") Else PutItemID(drvor, "tsm_SCHRIST", "F")
            If tsm_TON.Checked Then PutItemID(drvor, "tsm_TON", "T") Else PutItemID(drvor, "tsm_TON", "F")
            If tsm_TT.Checked Then PutItemID(drvor, "tsm_TT", "T") Else PutItemID(drvor, "tsm_TT", "F")
            If tsm_EXART_EXCEL.Checked Then PutItemID(drvor, "EXART_EXCEL", "T") Else PutItemID(drvor, "EXART_EXCEL", "F")
            If tsm_SW.Checked Then PutItemID(drvor, "SCHWARZ_WEISS", "T") Else PutItemID(drvor, "SCHWARZ_WEISS", "F")
            If tsm_EXART_PDF.Checked Then PutItemID(drvor, "EXART_PDF", "T") Else PutItemID(drvor, "EXART_PDF", "F")
            If tsm_QUER.Checked Then PutItemID(drvor, "PDF_QUER", "T") Else PutItemID(drvor, "PDF_QUER", "F")
            ' The first checked size from 9 to 12 wins, and if none of them is checked 8 is
            ' stored.
            If tsm_09.Checked Then
                PutItemID(drvor, "GRAD", "9")
            ElseIf tsm_10.Checked Then
                PutItemID(drvor, "GRAD", "10")
            ElseIf tsm_11.Checked Then
                PutItemID(drvor, "GRAD", "11")
            ElseIf tsm_12.Checked Then
                PutItemID(drvor, "GRAD", "12")
            Else
                PutItemID(drvor, "GRAD", "8")
            End If
            ' If reading the active row's height fails, the error is ignored and the previously
            ' stored PAANZ_ZH is kept.
            Try
                PutItemID(drvor, "PAANZ_ZH", iBSInt(PAANZ.ActiveRow.Height))
            Catch ex As Exception
            End Try
            dr("DRVOR") = drvor
            dr("PROGRAMM") = Me.Name
            dr("BENUTZER") = BENUTZER
            ' Writes the changed row through the UpdateCommand built from the SELECT above.
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben.")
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
        Finally
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Sub

    Private Sub KASPA004_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' When "004" appears in VerboteneVarianten, the sound, the F7 flash, saving the settings
        ' and closing the connections are all skipped; the menu is still told that the program
        ' ended.
        If VerboteneVarianten.IndexOf("004") >= 0 Then

        Else
            If tsm_TON.Checked Then SOUND(TonProgrammEnde, 1000)
            F7.BackColor = F7Farbe
            Me.Refresh()
            ' F7 briefly shows F7Farbe for about 100 ms, and Refresh makes that colour appear
            ' before the sleep.
            System.Threading.Thread.Sleep(100)
            F7.BackColor = F7_FARBE_H
            ' The settings must be saved before cnnPGMKAIBS is closed, because L_SETZE_VG queries
            ' and updates KAVOR on that connection.
            L_SETZE_VG()
            Me.Dispose()
            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()
        End If
        ' Only a form shown without a modal owner reports its end to the menu, and only when a
        ' menu object exists.
        If Not Modal Then
            If Not AppVar.MENU Is Nothing Then
                AppVar.MENU.PGMEnde(Me.Name)
            End If
        End If
    End Sub

    Private Sub KASPA004_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' L_START runs before the controls are translated, so any controls it creates or changes
        ' are translated as well.
        Call L_START()
        iBSTranslateControl(Me)
    End Sub

    Private Sub KASPA004_Activated(sender As Object, e As EventArgs) Handles Me.Activated
    End Sub

    Private Sub KASPA004_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout
    End Sub

    Private Sub KAL603_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' When the form first appears, the cursor starts in H_NUMMER.
        H_NUMMER.Focus()
    End Sub

    Private Sub KASPA004_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
    End Sub
End Class
