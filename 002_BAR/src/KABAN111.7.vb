' Sets up a form that keeps per-user window and menu settings in the KAVOR table and handles its
' keyboard shortcuts. L_HOLE_VG reads the settings row for this form and user, creating a default
' row on first use. It applies the stored size, position, splitter distances, menu checks and mail
' paths, then reads the user's project from KAUSER. When the form closes, L_SETZE_VG writes the
' current state back into the same row, but only if mVorgabenGelesen shows the earlier read
' succeeded. StartMerker is shared by the key, load and paint handlers: combo key handling stays
' off until the first Paint clears it. The DB2…/…2DB helpers copy single values between DataRow
' fields and combo or numeric editor controls.
Imports GL
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports CYLARIA.ENTW.iBS
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABAN111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Set to True only as the last step of a successful KAVOR read in L_HOLE_VG. L_SETZE_VG
    ''' returns at once while it is False, so a failed read never leads to stored settings being
    ''' overwritten from an unprepared form.
    ''' </summary>
    Private mVorgabenGelesen As Boolean = False


    'Fenstergröße

    Private Sub tscb_DADI_KeyDown(sender As Object, e As KeyEventArgs) Handles tscb_DADI.KeyDown
        ' The clipboard is cleared on every key, before the StartMerker check, so even ignored or
        ' navigation keys leave it empty.
        Clipboard.Clear()

        ' StartMerker remains True from startup until the first Paint, so key presses in the combo
        ' during that time do nothing beyond clearing the clipboard.
        If StartMerker Then
            Exit Sub
        End If

        ' Navigation, IME, Space and End keys match empty cases and are ignored. Only Escape, Tab
        ' and Enter act, and Escape just moves focus to RTF_TEXT.
        Select Case e.KeyValue
            Case (Keys.Up)
            Case (Keys.Down)
            Case (Keys.Right)
            Case (Keys.Left)
            Case (Keys.PageDown)
            Case (Keys.PageUp)
            Case (Keys.Home)
            Case (Keys.Escape)
                RTF_TEXT.Focus()
            Case (Keys.Tab)
                Try
                    SM_DADI = False

                    If tscb_DADI.Text <> "" Then
                        Dim ItemToken() As String
                        ' Only the part before the first "=" is copied. For an entry "ABC=Some
                        ' text" the clipboard gets "ABC", and text without "=" is copied whole.
                        ' Empty text skips both the copy and the focus move.
                        ItemToken = tscb_DADI.Text.Split("="c)
                        Clipboard.SetText(ItemToken(0))
                        RTF_TEXT.Focus()
                    End If
                Catch ex As Exception
                End Try
            Case (Keys.Enter)
                ' Enter repeats exactly what Tab does: reset SM_DADI, copy the key part, focus
                ' RTF_TEXT.
                Try
                    SM_DADI = False

                    If tscb_DADI.Text <> "" Then
                        Dim ItemToken() As String
                        ItemToken = tscb_DADI.Text.Split("="c)
                        Clipboard.SetText(ItemToken(0))
                        RTF_TEXT.Focus()
                    End If
                Catch ex As Exception
                End Try
            Case Keys.IMEConvert
            Case Keys.IMENonconvert
            Case Keys.IMEAccept
            Case Keys.IMEModeChange
            Case Keys.Space
            Case Keys.End
        End Select
    End Sub



    ''' <summary>
    ''' Catches shortcut keys at form level before the focused control handles them. F7, Escape, F8,
    ''' F10, F11 and F12 each focus and click their button and return True so the key goes no
    ''' further. Escape is routed to the F7 button as well.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        ' Ctrl+F bypasses every check below and goes straight to the base handling.
        If keyData = (Keys.Control Or Keys.F) Then
        Else
            If keyData = Keys.F7 Then
                F7.Focus()
                F7.PerformClick()
                Return True
            End If

            If keyData = Keys.Escape Then
                F7.Focus()
                F7.PerformClick()
                Return True
            End If

            If keyData = Keys.F8 Then
                F8.Focus()
                F8.PerformClick()
                Return True
            End If

            If keyData = Keys.F10 Then
                F10.Focus()
                F10.PerformClick()
                Return True
            End If

            If keyData = Keys.F11 Then
                F11.Focus()
                F11.PerformClick()
                Return True
            End If

            If keyData = Keys.F12 Then
                F12.Focus()
                F12.PerformClick()
                Return True
            End If

            ' Enter and End take no action here and reach the base class like any unlisted key.
            If keyData = Keys.Enter Then

                Dim MERKER As Integer = 0

            ElseIf keyData = Keys.End Then

            End If
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function
    ''' <summary>
    ''' Enter is turned into a Tab only when the message's LParam equals the exact value compared
    ''' here. Every other Enter, and every other key, goes to the base handling unchanged.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        If keyData = Keys.Enter Then

            If msg.LParam.ToInt32 = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    ''' <summary>
    ''' Always reports success without doing any work.
    ''' </summary>
    Private Function InitPGM() As Boolean

        Return True


    End Function

#Region "DB2UC"


    ''' <summary>
    ''' A field counts as empty when its ToString is "", which is true for DBNull. An empty field
    ''' clears the combo to Nothing; otherwise the value is converted with CInt.
    ''' </summary>
    Private Sub DB2UCBOInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UCBO As iBSuCombo)
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' For doubles, zero and empty both show as 0, so a stored 2.5 shows 2.5 while 0.0 and DBNull
    ''' both show 0.
    ''' </summary>
    Private Sub DB2UNEDouble(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            If CDbl(ue_dr.Item(ue_FeldName)) <> 0.0 Then
                ue_UNE.Value = CDbl(ue_dr.Item(ue_FeldName))
            Else
                ue_UNE.Value = 0
            End If
        Else
            ue_UNE.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Unlike the double helper, zero and empty both clear the editor to Nothing, so a stored 0
    ''' appears blank.
    ''' </summary>
    Private Sub DB2UNEInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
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

    ''' <summary>
    ''' Same rule as the Integer helper, using Long conversion: 0 or an empty field leaves the
    ''' editor blank.
    ''' </summary>
    Private Sub DB2UNELong(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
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
    ''' Runs the other way. A selected combo value is stored with CInt; when the combo is Nothing,
    ''' ue_DBNull chooses between DBNull and the fallback ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UCBO As iBSuCombo, ue_DBNull As Boolean, ue_Wert As Integer)
        If ue_UCBO.Value IsNot Nothing Then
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
    ''' Nothing, empty text and zero all count as no value and take the same branch. For example,
    ''' with ue_DBNull False and ue_Wert 1.0, an editor showing 0 stores 1.0.
    ''' </summary>
    Private Sub UNE2DBDouble(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Double)
        If ue_UNE.Value IsNot Nothing Then
            If ue_UNE.Value.ToString <> "" Then
                If CDbl(ue_UNE.Value) <> 0.0 Then
                    ue_dr.Item(ue_FeldName) = CDbl(ue_UNE.Value)
                Else
                    If ue_DBNull = True Then
                        ue_dr.Item(ue_FeldName) = DBNull.Value
                    Else
                        ue_dr.Item(ue_FeldName) = ue_Wert
                    End If
                End If
            Else
                If ue_DBNull = True Then
                    ue_dr.Item(ue_FeldName) = DBNull.Value
                Else
                    ue_dr.Item(ue_FeldName) = ue_Wert
                End If
            End If
        Else
            If ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    ''' <summary>
    ''' The zero test converts to Double, but the stored value goes through CInt, which rounds. An
    ''' editor value of 2.6 therefore passes the test and is stored as 3.
    ''' </summary>
    Private Sub UNE2DBInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Integer)
        If ue_UNE.Value IsNot Nothing Then
            If ue_UNE.Value.ToString <> "" Then
                If CDbl(ue_UNE.Value) <> 0.0 Then
                    ue_dr.Item(ue_FeldName) = CInt(ue_UNE.Value)
                Else
                    If ue_DBNull = True Then
                        ue_dr.Item(ue_FeldName) = DBNull.Value
                    Else
                        ue_dr.Item(ue_FeldName) = ue_Wert
                    End If
                End If
            Else
                If ue_DBNull = True Then
                    ue_dr.Item(ue_FeldName) = DBNull.Value
                Else
                    ue_dr.Item(ue_FeldName) = ue_Wert
                End If
            End If
        Else
            If ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    ''' <summary>
    ''' Long variant of the same rules, with both the zero test and the stored value using CLng.
    ''' </summary>
    Private Sub UNE2DBLong(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Long)
        If ue_UNE.Value IsNot Nothing Then
            If ue_UNE.Value.ToString <> "" Then
                If CLng(ue_UNE.Value) <> 0 Then
                    ue_dr.Item(ue_FeldName) = CLng(ue_UNE.Value)
                Else
                    If ue_DBNull = True Then
                        ue_dr.Item(ue_FeldName) = DBNull.Value
                    Else
                        ue_dr.Item(ue_FeldName) = ue_Wert
                    End If
                End If
            Else
                If ue_DBNull = True Then
                    ue_dr.Item(ue_FeldName) = DBNull.Value
                Else
                    ue_dr.Item(ue_FeldName) = ue_Wert
                End If
            End If
        Else
            If ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub


#End Region

    ''' <summary>
    ''' The form's controls are translated only after L_START has run.
    ''' </summary>
    Private Sub KABAN111_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        L_START()


        iBSTranslate.iBSTranslateControl(Me)
    End Sub


    ''' <summary>
    ''' Loads the stored settings for this form and user and applies them in order: window size or
    ''' maximize, an on-screen check of the position, splitter distances, menu check marks and mail
    ''' paths. It then reads the user's KAUSER row for the project number and sets the button
    ''' colours.
    ''' </summary>
    Private Sub L_HOLE_VG()

        ' TXANZ, AGANZ and WBANZ receive the same layout settings, keyed by firm, this form's name
        ' and the user, with the layout name "STANDARD".
        TXANZ.iBSFirma = AppVar.FIRMA
        TXANZ.iBSProgramm = Me.Name
        TXANZ.iBSBenutzer = AppVar.BENUTZER
        TXANZ.iBSLayoutName = "STANDARD"
        TXANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        TXANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        AGANZ.iBSFirma = AppVar.FIRMA
        AGANZ.iBSProgramm = Me.Name
        AGANZ.iBSBenutzer = AppVar.BENUTZER
        AGANZ.iBSLayoutName = "STANDARD"
        AGANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        AGANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        WBANZ.iBSFirma = AppVar.FIRMA
        WBANZ.iBSProgramm = Me.Name
        WBANZ.iBSBenutzer = AppVar.BENUTZER
        WBANZ.iBSLayoutName = "STANDARD"
        WBANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        WBANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten


        ' Disposed in Finally whether or not the read succeeds.
        Dim tmpCommand As New Odbc.OdbcCommand

        tmpCommand.Parameters.Clear()

        Try

            tmpCommand.Connection = cnnPGMKAIBS
            tmpCommand.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            tmpCommand.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            tmpCommand.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            tmpCommand.CommandType = CommandType.Text


            ' The adapter keeps this select command, so the command builder below can generate
            ' insert, update and delete statements from it. Both the Update at the end of the
            ' default branch and L_SETZE_VG rely on those.
            daKAVOR.SelectCommand = tmpCommand
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)


            Dim ObjBuilderGMBA As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = ObjBuilderGMBA.GetInsertCommand(True)
            daKAVOR.UpdateCommand = ObjBuilderGMBA.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = ObjBuilderGMBA.GetDeleteCommand(True)
            Dim DRVOR As String = ""



            ' A fill that reports zero rows means no settings exist yet for this form and user. A
            ' default record is then built, added and written at once, so that L_SETZE_VG later
            ' finds row 0.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim ObjDRKAVOR As DataRow = dtKAVOR.NewRow

                ' Defaults are added to the DRVOR string item by item with PutItemID and are read
                ' back below with GetItemID under the same keys.
                UFModule.PutItemID(DRVOR, "tsm_TT", "T")
                UFModule.PutItemID(DRVOR, "ANFANG_ENDE", "A")
                UFModule.PutItemID(DRVOR, "SPLITTER_VER", "250")

                UFModule.PutItemID(DRVOR, "X_POS", "0")
                UFModule.PutItemID(DRVOR, "Y_POS", "0")
                UFModule.PutItemID(DRVOR, "ME_X", "900")
                UFModule.PutItemID(DRVOR, "ME_Y", "400")
                ' The defaults include neither SPLITTER_LHO nor tsm_SCHRIST. Those fall back below
                ' to 585 and to unchecked.
                UFModule.PutItemID(DRVOR, "MERKER_MAX", "F")


                ObjDRKAVOR.Item("DRVOR") = DRVOR
                ObjDRKAVOR.Item("PROGRAMM") = Me.Name
                ObjDRKAVOR.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(ObjDRKAVOR)
                daKAVOR.Update(dtKAVOR)
            Else
                DRVOR = CStr(dtKAVOR.Rows(0).Item("DRVOR"))
            End If


            ' With "T" the window is maximized, and the stored size and position are not read at
            ' all.
            If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                ' 1170 by 884 is used when a stored width or height is below 200 or cannot be
                ' converted; for example, a stored ME_X of "150" gives a width of 1170. The
                ' first-use default of 900 by 400 passes this check.
                Dim ME_X As Integer = 1170
                Dim ME_Y As Integer = 884
                Try
                    ME_X = GLModule.iBSInt(UFModule.GetItemID(DRVOR, "ME_X"))
                    ME_Y = GLModule.iBSInt(UFModule.GetItemID(DRVOR, "ME_Y"))
                    If ME_X < 200 Then ME_X = 1170
                    If ME_Y < 200 Then ME_Y = 884
                Catch ex As Exception
                    ME_X = 1170
                    ME_Y = 884
                End Try

                X_POS = GLModule.iBSInt(UFModule.GetItemID(DRVOR, "X_POS"))
                Y_POS = GLModule.iBSInt(UFModule.GetItemID(DRVOR, "Y_POS"))

                ' An X_POS of 0 means the form opens centred. Any other value places it at the
                ' stored position and size, even when Y_POS is 0.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, ME_X, ME_Y)
                End If
            End If

            'Sichtbarkeit des Formulars ueberpruefen und evtl. korrigieren
            Dim ScreenArray() As Screen
            Dim ScreenHight As Integer
            Dim ScreenWidth As Integer
            Dim X_Position_Gueltig As Boolean
            Dim DeviceSumme As String

            'Sichtbarkeit ueberpruefen
            ScreenArray = Screen.AllScreens()
            X_Position_Gueltig = False 'Zunaechst davon ausgehen, dass nicht sichtbar ist
            DeviceSumme = ""

            ' The position counts as visible when it lies no further right and no further down
            ' than the right and bottom edges of at least one monitor.
            For Each ScreenElement As Screen In ScreenArray
                'Bei mehreren Monitoren die Namen aller Geraete zusammenziehen
                DeviceSumme = DeviceSumme + ScreenElement.DeviceName

                ScreenWidth = ScreenElement.Bounds.Right
                ScreenHight = ScreenElement.Bounds.Bottom

                ' Only the right and bottom edges are compared. On a single screen whose right
                ' edge is 1920, an X_POS of 2500 fails, so the flag stays False unless another
                ' screen reaches that far.
                If X_POS <= ScreenWidth AndAlso Y_POS <= ScreenHight Then
                    X_Position_Gueltig = True
                End If
            Next

            ' If no screen accepts the position, tsm_NORM is clicked with StartMerker briefly
            ' False. StartMerker is then set back to True so that key suppression lasts until the
            ' first Paint.
            If X_Position_Gueltig = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            'Splittervorgabe
            Dim SPLITTER_VER As Integer = 0

            Try
                ' A value of 0 is replaced by 350 for SPLITTER_VER and by 585 for SPLITTER_LHO.
                ' The first-use default of 250 for SPLITTER_VER is kept.
                SPLITTER_VER = GLModule.iBSInt(UFModule.GetItemID(DRVOR, "SPLITTER_VER"))
                If SPLITTER_VER = 0 Then SPLITTER_VER = 350
                Me.SPLITTER_VER.SplitterDistance = SPLITTER_VER

                SPLITTER_VER = GLModule.iBSInt(UFModule.GetItemID(DRVOR, "SPLITTER_LHO"))
                If SPLITTER_VER = 0 Then SPLITTER_VER = 585
                Me.SPLITTER_LHO.SplitterDistance = SPLITTER_VER
            Catch ex As Exception
                Me.SPLITTER_VER.SplitterDistance = 350
                Me.SPLITTER_LHO.SplitterDistance = 585
                ' If a distance is rejected, both splitters are reset and loading goes on.
            End Try


            'Menu
            If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                ' A missing or empty tsm_SCHRIST leaves the item unchecked. Only "T" checks it,
                ' and in that case L_SCHRIST runs as well.
                Me.tsm_SCHRIST.Checked = False
            Else
                If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
                    Me.tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    Me.tsm_SCHRIST.Checked = False
                End If
            End If

            ' tsm_TT has the opposite default: a missing or empty value leaves it checked. Only a
            ' value other than "T" unchecks it.
            If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "tsm_TT")) = "" Then
                Me.tsm_TT.Checked = True
            Else
                If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "tsm_TT")) = "T" Then
                    Me.tsm_TT.Checked = True

                Else
                    Me.tsm_TT.Checked = False
                End If
            End If
            Me.SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle
            ' The mail paths are read back trimmed and are written again unchanged by L_SETZE_VG.
            PfadnameMail = GLModule.iBSStr(UFModule.GetItemID(DRVOR, "PfadnameMail")).Trim
            PfadnameAnhang = GLModule.iBSStr(UFModule.GetItemID(DRVOR, "PfadnameAnhang")).Trim
            ' Reached only when every step above completed without an exception.
            mVorgabenGelesen = True
        Catch ex As Exception
            ' Any other failure here is reported. The project and button colours are still loaded,
            ' and the settings are not written back on close.
            Dim Meldung As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If tmpCommand IsNot Nothing Then
                tmpCommand.Dispose()

            End If
        End Try

        ' The KAUSER read runs even when the KAVOR part failed and was reported.
        Dim tmpCommand2 As New Odbc.OdbcCommand


        Try
            tmpCommand2.Connection = cnnPGMKAIBS
            tmpCommand2.CommandText = "SELECT * FROM KAUSER WHERE BENUTZER = ?"
            tmpCommand2.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            tmpCommand2.CommandType = CommandType.Text
            daKAUSER.SelectCommand = tmpCommand2
            daKAUSER.Fill(dtKAUSER)

            ' The project comes from the first KAUSER row. If the user has no row, Rows(0) throws,
            ' the error is reported, and Exit Sub skips the button colours.
            PROJEKT_NR = GLModule.iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")).Trim

            ' The generated commands let daKAUSER write changes back to KAUSER later.
            Dim ObjBuilderKAUSER As New Odbc.OdbcCommandBuilder(daKAUSER)
            daKAUSER.InsertCommand = ObjBuilderKAUSER.GetInsertCommand(True)
            daKAUSER.UpdateCommand = ObjBuilderKAUSER.GetUpdateCommand(True)
            daKAUSER.DeleteCommand = ObjBuilderKAUSER.GetDeleteCommand(True)
        Catch ex As Exception
            Dim Meldung As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If tmpCommand2 IsNot Nothing Then
                tmpCommand2.Dispose()

            End If
        End Try


        ' The button colours are set only when the KAUSER read succeeded.
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
        F12.ForeColor = F12_FARBE_V
        F12.BackColor = F12_FARBE_H

    End Sub

    ''' <summary>
    ''' Rereads this form's KAVOR row and replaces items in its DRVOR string with the current state.
    ''' That state covers maximized flag, position, size, both menu checks, mail paths and both
    ''' splitter distances. The row is then written back.
    ''' </summary>
    Private Sub L_SETZE_VG()

        ' Skips saving entirely when L_HOLE_VG did not finish, which keeps the stored values
        ' intact.
        If Not mVorgabenGelesen Then Exit Sub

        Dim Command4 As New Odbc.OdbcCommand

        Command4.Parameters.Clear()
        Try

            Command4.Connection = cnnPGMKAIBS
            Command4.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            Command4.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            Command4.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            Command4.CommandType = CommandType.Text


            ' The row is fetched fresh, so the Update below changes the row now in the database,
            ' using newly built commands.
            daKAVOR.SelectCommand = Command4
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)


            Dim ObjBuilderKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = ObjBuilderKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = ObjBuilderKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = ObjBuilderKAVOR.GetDeleteCommand(True)
            Dim DRVOR As String = ""

            ' Assumes a row exists, normally created by L_HOLE_VG on first use. With no row,
            ' Rows(0) throws and the Catch shows the error dialog.
            DRVOR = CStr(dtKAVOR.Rows(0).Item("DRVOR"))


            Dim ObjDRKAVOR As DataRow
            ObjDRKAVOR = dtKAVOR.Rows(0)

            ' Position and size are saved even when the window is maximized. At the next start,
            ' MERKER_MAX "T" means they are not read.
            If Me.WindowState = FormWindowState.Maximized Then
                UFModule.PutItemID(DRVOR, "MERKER_MAX", "T")
            Else
                UFModule.PutItemID(DRVOR, "MERKER_MAX", "F")
            End If

            UFModule.PutItemID(DRVOR, "X_POS", CStr(Me.Location.X))
            UFModule.PutItemID(DRVOR, "Y_POS", CStr(Me.Location.Y))
            UFModule.PutItemID(DRVOR, "ME_X", CStr(Me.Width))
            UFModule.PutItemID(DRVOR, "ME_Y", CStr(Me.Height))

            If Me.tsm_SCHRIST.Checked = True Then
                UFModule.PutItemID(DRVOR, "tsm_SCHRIST", "T")
            Else
                UFModule.PutItemID(DRVOR, "tsm_SCHRIST", "F")
            End If

            If Me.tsm_TT.Checked = True Then
                UFModule.PutItemID(DRVOR, "tsm_TT", "T")
            Else
                UFModule.PutItemID(DRVOR, "tsm_TT", "F")
            End If
            UFModule.PutItemID(DRVOR, "PfadnameMail", PfadnameMail)
            UFModule.PutItemID(DRVOR, "PfadnameAnhang", PfadnameAnhang)
            Dim SPLITTER_VER As Integer = 0
            SPLITTER_VER = Me.SPLITTER_VER.SplitterDistance
            UFModule.PutItemID(DRVOR, "SPLITTER_VER", CStr(SPLITTER_VER))

            SPLITTER_VER = Me.SPLITTER_LHO.SplitterDistance
            UFModule.PutItemID(DRVOR, "SPLITTER_LHO", CStr(SPLITTER_VER))

            ' PROGRAMM and BENUTZER are set to the same values used in the select, so the row
            ' keeps its key.
            ObjDRKAVOR.Item("DRVOR") = DRVOR
            ObjDRKAVOR.Item("PROGRAMM") = Me.Name
            ObjDRKAVOR.Item("BENUTZER") = AppVar.BENUTZER

            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception

            ' ASKText is rebuilt from empty. T0 holds the message and B0 the single button label,
            ' and every other T and B item is set empty, so nothing from an earlier dialog carries
            ' over before ASK runs.
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben")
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
            ASK()
            Exit Sub
        Finally
            If Command4 IsNot Nothing Then
                Command4.Dispose()

            End If
        End Try

    End Sub


    ''' <summary>
    ''' On close, the F7 button flashes, the settings are saved, and then the form is disposed and
    ''' both connections are closed.
    ''' </summary>
    Private Sub KABAN111_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        ' F7 is shown in F7Farbe for about 100 ms with a forced repaint and then returned to
        ' F7_FARBE_H.
        F7.BackColor = F7Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        ' Saving comes before Dispose and before the connections close, because L_SETZE_VG reads
        ' control values and uses cnnPGMKAIBS.
        L_SETZE_VG()

        Me.Dispose()

        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

    End Sub

    Private Sub KABAN111_Activated(sender As Object, e As EventArgs) Handles Me.Activated
    End Sub

    Private Sub KABAN111_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout

    End Sub

    ''' <summary>
    ''' The first paint ends the startup phase: it clears StartMerker, which enables the combo's key
    ''' handling, and moves focus to RTF_TEXT. Later paints return at once.
    ''' </summary>
    Private Sub KABAN111_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If StartMerker = False Then Exit Sub
        StartMerker = False
        RTF_TEXT.Focus()
    End Sub
End Class
