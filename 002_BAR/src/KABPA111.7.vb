' Moves values between DataRow columns and the form's numeric and combo editors, and keeps this
' form's per-user settings in one KAVOR row keyed by program name and user. L_HOLE_VG reads that
' row, or creates it with defaults, and applies window bounds, splitter distance, grid row height
' and menu check states. L_SETZE_VG collects the same settings back into the row; closing the form
' and the reset command both call it. Both methods share daKAVOR, dtKAVOR and cnnPGMKAIBS, and
' FormClosed closes that connection only after its final save. Function-key buttons show their
' pressed colour for 100 ms. F7 steps back from level 2 or closes the form, and F8 saves and
' returns to level 1.
Imports System.Data.Odbc
Imports System.Threading

Partial Class KABPA111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "BAR Subs und Funktionen"
#Region "Subs und Funktionen"

    ''' <summary>
    ''' Loads a Double column into a numeric editor. A DBNull cell gives an empty string from
    ''' ToString, so both DBNull and 0 end as editor value 0. Unlike the Integer and Long variants,
    ''' a stored 0 therefore shows as 0 and not as an empty editor.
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
    ''' Loads an Integer column into an editor, but maps both DBNull and 0 to Nothing, so a stored 0
    ''' leaves the editor empty. A non-numeric cell text makes CInt throw to the caller.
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

    ''' <summary>
    ''' Same as DB2UNEInteger but converts with CLng, so values beyond the Integer range still load;
    ''' 0 and DBNull leave the editor empty.
    ''' </summary>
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
    ''' Writes a combo selection as an Integer. A selected value is written even when it is 0. With
    ''' no selection the column gets DBNull when ue_DBNull is True, otherwise ue_Wert.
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
    ''' Writes an editor value into a Double column. Nothing, empty text and exactly 0 all count as
    ''' no value. For example, editor 0 with ue_DBNull False and ue_Wert 5 stores 5, while with
    ''' ue_DBNull True it stores DBNull.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)

        If ue_UNE.Value IsNot Nothing Then
            If ue_UNE.Value.ToString <> "" Then
                If CDbl(ue_UNE.Value) <> 0 Then
                    ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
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
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same rule as UNE2DBDouble, but zero is tested with CDbl and the stored value uses CInt. So
    ''' 0.4 passes the zero test and is written as CInt(0.4) = 0, and 2.5 is written as 2 because
    ''' CInt rounds halves to even.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If ue_UNE.Value IsNot Nothing Then
            If ue_UNE.Value.ToString <> "" Then
                If CDbl(ue_UNE.Value) <> 0 Then
                    ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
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
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    ''' <summary>
    ''' Long variant: here the zero test itself uses CLng, so 0.4 rounds to 0 and is handled as no
    ''' value (DBNull or ue_Wert).
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)

        If ue_UNE.Value IsNot Nothing Then
            If ue_UNE.Value.ToString <> "" Then
                If CLng(ue_UNE.Value) <> 0 Then
                    ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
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
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

#End Region
#End Region

#Region "Variablen"

    ''' <summary>
    ''' Title text for the form; it is not used anywhere in this file.
    ''' </summary>
    Dim Me_Text As String = "Projektpositionsarten [11.11.2020]"
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben

    ''' <summary>
    ''' Two ODBC connections owned by the form; FormClosed closes both after the settings have been
    ''' saved through cnnPGMKAIBS.
    ''' </summary>
    Dim cnnPGMDBIBS As New OdbcConnection
    Dim cnnPGMKAIBS As New OdbcConnection

    '*****GLSL_UST
    Dim daGLSL_UST As New OdbcDataAdapter
    Dim dtGLSL_UST As New DataTable

    '*****KAVOR
    Dim daKAVOR As New OdbcDataAdapter
    ''' <summary>
    ''' Holds at most the one KAVOR settings row for this form and user; L_HOLE_VG and L_SETZE_VG
    ''' both clear and refill it before use.
    ''' </summary>
    Dim dtKAVOR As New DataTable

    '*****KASFIT
    Dim daKASFIT As New OdbcDataAdapter
    Dim dtKASFIT As New DataTable

    '*****KASPOA
    Dim daKASPOA As New OdbcDataAdapter
    Dim dtKASPOA As New DataTable

    '*****KABPRO
    Dim daKABPRO As New OdbcDataAdapter
    Dim dtKABPRO As New DataTable
    Dim cbKABPRO As New OdbcCommandBuilder

    '*****KABPOA
    Dim cbKABPOA As New OdbcCommandBuilder

    '*****KABPAP
    Dim daKABPAP As New OdbcDataAdapter
    Dim dtKABPAP As New DataTable

    '*****KABPOS
    Dim daKABPOS As New OdbcDataAdapter
    Dim dtKABPOS As New DataTable

    Dim dtPROTO As New DataTable
    ''' <summary>
    ''' Row created from dtPROTO when the form is constructed, while dtPROTO still has no columns.
    ''' </summary>
    Dim drPROTO As DataRow = dtPROTO.NewRow()

    Dim letztesFeld As Boolean = False

    Dim P_TRE As Boolean = True
    ''' <summary>
    ''' While True, tsm_NORM_Click returns at once. L_HOLE_VG sets it to False only around its own
    ''' PerformClick, so the layout reset runs in that case.
    ''' </summary>
    Dim StartMerker As Boolean = True

    ''' <summary>
    ''' Current editing level. F7 at level 2 returns to level 1 and reloads; at any other level F7
    ''' closes the form. F8 always ends at level 1.
    ''' </summary>
    Dim ebene As Integer = 1
    Dim nicht_da_pr As Boolean = True
    Dim AKT_FELD As String = ""
    Dim P_SORT As String = ""
    Dim loe_projekt As String = ""
    Dim nichts_machen As Boolean = False

    Dim HITS As Integer = 0
    Dim hits_ba As Integer = 0

    Dim ADNR As Integer = 0

    ''' <summary>
    ''' Saved window position. An X_POS of 0 makes L_HOLE_VG centre the form instead of placing it.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100

    Dim rsplitter As Integer = 0
    ''' <summary>
    ''' Grid row height read from PAANZ_ZH, with 25 as fallback when the stored value is 0.
    ''' </summary>
    Dim paanz_zh As Integer = 25

#End Region

    ''' <summary>
    ''' L_START runs before the form's controls are translated.
    ''' </summary>
    Private Sub KABPA111_Load(sender As Object, e As EventArgs) Handles Me.Load
        L_START()
        GL.iBSTranslate.iBSTranslateControl(Me)
    End Sub

    ''' <summary>
    ''' Sets up the PAANZ grid's layout storage, then loads or creates the KAVOR settings row and
    ''' applies each stored value to the form. If any step inside the Try fails, the method returns
    ''' early and the F7/F8/F12 colouring at its end is skipped.
    ''' </summary>
    Sub L_HOLE_VG()

        PAANZ.iBSFirma = AppVar.FIRMA
        PAANZ.iBSProgramm = Me.Name
        PAANZ.iBSBenutzer = AppVar.BENUTZER
        PAANZ.iBSLayoutName = "STANDARD"
        PAANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        PAANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim cmdKAIBS As New OdbcCommand()
        cmdKAIBS.Parameters.Clear()

        Try

            cmdKAIBS.Connection = cnnPGMKAIBS
            cmdKAIBS.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAIBS.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmdKAIBS.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdKAIBS.CommandType = CommandType.Text
            ' The command builder derives its insert, update and delete commands from this
            ' SelectCommand, so the select must be set before the builder is created.
            daKAVOR.SelectCommand = cmdKAIBS
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cbKAVOR As New OdbcCommandBuilder(daKAVOR)
            ' Passing True makes the generated parameters use column names rather than positional
            ' names.
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

            Dim drVN As String = ""

            ' A second Fill decides whether a settings row exists. If it returns 0 rows, a row is
            ' built with the defaults below and written at once, so L_SETZE_VG later finds
            ' Rows(0).
            If daKAVOR.Fill(dtKAVOR) = 0 Then

                Dim rowKAVOR As DataRow = dtKAVOR.NewRow()

                GL.UFModule.PutItemID(drVN, "tsm_TT", "T")
                GL.UFModule.PutItemID(drVN, "GRAD", "8")
                GL.UFModule.PutItemID(drVN, "PAANZ_ZH", "25")
                GL.UFModule.PutItemID(drVN, "PDF_QUER", "F")
                GL.UFModule.PutItemID(drVN, "SCHWARZ_WEISS", "F")
                GL.UFModule.PutItemID(drVN, "EXART_EXCEL", "T")
                GL.UFModule.PutItemID(drVN, "EXART_PDF", "F")
                GL.UFModule.PutItemID(drVN, "SPLITTER_VER", "305")
                GL.UFModule.PutItemID(drVN, "X_POS", "0")
                GL.UFModule.PutItemID(drVN, "Y_POS", "0")
                GL.UFModule.PutItemID(drVN, "ME_X", "1000")
                GL.UFModule.PutItemID(drVN, "ME_Y", "750")
                GL.UFModule.PutItemID(drVN, "MERKER_MAX", "F")

                ' All settings travel together as the single DRVOR string, built with PutItemID
                ' and read back with GetItemID.
                rowKAVOR("DRVOR") = drVN
                rowKAVOR("PROGRAMM") = Me.Name
                rowKAVOR("BENUTZER") = AppVar.BENUTZER

                dtKAVOR.Rows.Add(rowKAVOR)
                daKAVOR.Update(dtKAVOR)
            Else
                drVN = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' A maximized state overrides stored size and position; otherwise the saved bounds are
            ' used.
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drVN, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Dim me_x As Integer = 1000
                Dim me_y As Integer = 750
                Try
                    me_x = GL.GLModule.iBSInt(GL.UFModule.GetItemID(drVN, "ME_X"))
                    me_y = GL.GLModule.iBSInt(GL.UFModule.GetItemID(drVN, "ME_Y"))
                    ' Sizes under 200 pixels fall back to the defaults, for example a stored ME_X
                    ' of 150 becomes 1000. A conversion error also resets both sizes to 1000 by
                    ' 750.
                    If me_x < 200 Then me_x = 1000
                    If me_y < 200 Then me_y = 750
                Catch ex As Exception
                    me_x = 1000
                    me_y = 750
                End Try

                X_POS = GL.GLModule.iBSInt(GL.UFModule.GetItemID(drVN, "X_POS"))
                Y_POS = GL.GLModule.iBSInt(GL.UFModule.GetItemID(drVN, "Y_POS"))
                ' X_POS 0 means no placement was saved, so Y_POS is ignored and the form starts
                ' centred.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, me_x, me_y)
                End If
            End If

            ' Anzahl der Bildschirme ermitteln
            Dim screens() As Screen = Screen.AllScreens
            Dim givenScreen As Screen
            Dim ok As Boolean = False
            Dim name As String = ""
            Dim y As Integer
            Dim x As Integer

            For Each givenScreen In screens
                name = name & givenScreen.DeviceName
                x = givenScreen.Bounds.Right
                y = givenScreen.Bounds.Bottom

                ' A saved position beyond the right or bottom edge of every screen counts as
                ' off-screen, for example X_POS 2100 with only one 1920 pixel wide screen. The loop
                ' stops at the first screen that holds the position.
                If (X_POS <= x) AndAlso (Y_POS <= y) Then ok = True : Exit For
            Next

            ' When no screen holds the saved position, the window is reset through tsm_NORM.
            ' StartMerker is cleared only for that call so the handler does not return early.
            If ok = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            '*****PAANZ_ZH
            paanz_zh = GL.GLModule.iBSInt(GL.UFModule.GetItemID(drVN, "PAANZ_ZH"))
            ' A missing or unreadable row height (0) falls back to 25.
            If paanz_zh = 0 Then
                paanz_zh = 25
            End If

            '*****tsm_TT
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drVN, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drVN, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            '*****PDF_QUER
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drVN, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drVN, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If

            '*****Grad
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drVN, "GRAD")) = "9" Then
                tsm_09.Checked = True
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drVN, "GRAD")) = "10" Then
                    tsm_10.Checked = True
                Else
                    If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drVN, "GRAD")) = "11" Then
                        tsm_11.Checked = True
                    Else
                        If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drVN, "GRAD")) = "12" Then
                            tsm_12.Checked = True
                        Else
                            tsm_08.Checked = True
                        End If
                    End If
                End If
            End If

            '*****SCHWARZ_WEISS
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drVN, "SCHWARZ_WEISS")) = "" Then
                tsm_SW.Checked = False
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drVN, "SCHWARZ_WEISS")) = "T" Then
                    tsm_SW.Checked = True
                Else
                    tsm_SW.Checked = False
                End If
            End If

            '*****EXART_EXCEL
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drVN, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drVN, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If
            End If

            '*****EXART_PDF
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drVN, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drVN, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If

            '*****tsm_SCHRIST
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drVN, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drVN, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            '*****SPLITTER_VER
            Dim rsplitter As Integer = 0
            Try
                rsplitter = GL.GLModule.iBSInt(GL.UFModule.GetItemID(drVN, "SPLITTER_VER"))
                ' A stored 0 falls back to 305. If the splitter rejects the distance, it is set to
                ' 305 and the method returns without colouring the buttons.
                If rsplitter = 0 Then
                    rsplitter = 305
                End If
                SPLITTER_VER.SplitterDistance = rsplitter
            Catch ex As Exception
                SPLITTER_VER.SplitterDistance = 305
                Exit Sub
            End Try

            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle

        Catch ex As Exception
            Exit Sub
        Finally
            If cmdKAIBS IsNot Nothing Then
                cmdKAIBS.Dispose()
            End If
        End Try

        ' The button colours come from BAR_Global and are applied only when the settings block
        ' above finished without an exception.
        F7.ForeColor = BAR_Global.F7_FARBE_V
        F7.BackColor = BAR_Global.F7_FARBE_H

        F8.ForeColor = BAR_Global.F8_FARBE_V
        F8.BackColor = BAR_Global.F8_FARBE_H

        F12.ForeColor = BAR_Global.F12_FARBE_V
        F12.BackColor = BAR_Global.F12_FARBE_H

    End Sub

    ''' <summary>
    ''' Writes the current window and menu state back into the existing KAVOR row. It expects
    ''' Rows(0) to exist; without it the exception leads to the error dialog in the Catch block.
    ''' </summary>
    Sub L_SETZE_VG()

        Dim cmdKAIBS As New OdbcCommand()
        cmdKAIBS.Parameters.Clear()

        Try

            cmdKAIBS.Connection = cnnPGMKAIBS
            cmdKAIBS.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAIBS.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmdKAIBS.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdKAIBS.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAIBS
            dtKAVOR.Clear()

            ' The table is reloaded from the database, so the row holds the stored DRVOR before
            ' any key in it is replaced.
            daKAVOR.Fill(dtKAVOR)

            Dim cbKAVOR As New OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

            Dim drVN As String = ""

            drVN = dtKAVOR.Rows(0).Item("DRVOR")

            With dtKAVOR.Rows(0)

                '*****MERKER_MAX
                If Me.WindowState = FormWindowState.Maximized Then
                    GL.UFModule.PutItemID(drVN, "MERKER_MAX", "T")
                Else
                    GL.UFModule.PutItemID(drVN, "MERKER_MAX", "F")
                End If

                '*****X_POS, Y_POS
                GL.UFModule.PutItemID(drVN, "X_POS", If(Me.WindowState = FormWindowState.Minimized, Me.RestoreBounds.X, Me.Location.X))
                GL.UFModule.PutItemID(drVN, "Y_POS", If(Me.WindowState = FormWindowState.Minimized, Me.RestoreBounds.Y, Me.Location.Y))

                GL.UFModule.PutItemID(drVN, "ME_X", Me.Width)
                GL.UFModule.PutItemID(drVN, "ME_Y", Me.Height)

                '*****SPLITTER_VER
                Dim rsplitter As Integer = 0
                rsplitter = SPLITTER_VER.SplitterDistance
                GL.UFModule.PutItemID(drVN, "SPLITTER_VER", rsplitter)

                '*****tsm_SCHRIST
                If tsm_SCHRIST.Checked = True Then
                    GL.UFModule.PutItemID(drVN, "tsm_SCHRIST", "T")
                Else
                    GL.UFModule.PutItemID(drVN, "tsm_SCHRIST", "F")
                End If

                '*****tsm_TT
                If tsm_TT.Checked = True Then
                    GL.UFModule.PutItemID(drVN, "tsm_TT", "T")
                Else
                    GL.UFModule.PutItemID(drVN, "tsm_TT", "F")
                End If

                '*****EXART_EXCEL
                If tsm_EXART_EXCEL.Checked = True Then
                    GL.UFModule.PutItemID(drVN, "EXART_EXCEL", "T")
                Else
                    GL.UFModule.PutItemID(drVN, "EXART_EXCEL", "F")
                End If

                '*****SCHWARZ_WEISS
                If tsm_SW.Checked = True Then
                    GL.UFModule.PutItemID(drVN, "SCHWARZ_WEISS", "T")
                Else
                    GL.UFModule.PutItemID(drVN, "SCHWARZ_WEISS", "F")
                End If

                '*****EXART_PDF
                If tsm_EXART_PDF.Checked = True Then
                    GL.UFModule.PutItemID(drVN, "EXART_PDF", "T")
                Else
                    GL.UFModule.PutItemID(drVN, "EXART_PDF", "F")
                End If

                '*****PDF_QUER
                If tsm_QUER.Checked = True Then
                    GL.UFModule.PutItemID(drVN, "PDF_QUER", "T")
                Else
                    GL.UFModule.PutItemID(drVN, "PDF_QUER", "F")
                End If

                '*****Grad
                If tsm_09.Checked = True Then
                    GL.UFModule.PutItemID(drVN, "GRAD", "9")
                Else
                    If tsm_10.Checked = True Then
                        GL.UFModule.PutItemID(drVN, "GRAD", "10")
                    Else
                        If tsm_11.Checked = True Then
                            GL.UFModule.PutItemID(drVN, "GRAD", "11")
                        Else
                            If tsm_12.Checked = True Then
                                GL.UFModule.PutItemID(drVN, "GRAD", "12")
                            Else
                                GL.UFModule.PutItemID(drVN, "GRAD", "8")
                            End If
                        End If
                    End If
                End If

                ' Without an active grid row, reading ActiveRow.Height throws; the empty Catch
                ' then keeps the previous PAANZ_ZH entry.
                Try
                    GL.UFModule.PutItemID(drVN, "PAANZ_ZH", GL.GLModule.iBSInt(PAANZ.ActiveRow.Height))
                Catch ex As Exception
                End Try

            End With

            ' The edited string is put back into the row, because PutItemID changed only the local
            ' drVN. The key columns are rewritten with the same values.
            dtKAVOR.Rows(0)("DRVOR") = drVN
            dtKAVOR.Rows(0)("PROGRAMM") = Me.Name
            dtKAVOR.Rows(0)("BENUTZER") = AppVar.BENUTZER

            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ' On any failure, ASKText is filled with the message text under T0 and a single OK
            ' under B0, DollarStatus is reset, and BAR_Subs.ASK shows the message.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben")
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
            Call BAR_Subs.ASK()
            Exit Sub
        Finally
            If cmdKAIBS IsNot Nothing Then
                cmdKAIBS.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Shows the F7 pressed colour briefly, then saves the settings. This save must come before the
    ''' connection closes, because L_SETZE_VG reads and updates through cnnPGMKAIBS.
    ''' </summary>
    Private Sub KABPA111_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        F7.BackColor = BAR_Global.F7Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = BAR_Global.F7_FARBE_H

        L_SETZE_VG()
        Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub

    Private Sub KABPA111_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub KABPA111_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout

    End Sub

    Private Sub KABPA111_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Starts the Windows calculator by file name through Process.Start.
    ''' </summary>
    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        Process.Start("calc.exe")
    End Sub

    ''' <summary>
    ''' Starts the Windows text editor by file name through Process.Start.
    ''' </summary>
    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")
    End Sub

    ''' <summary>
    ''' Refresh forces the pressed colour to paint before the 100 ms pause; without it the colour
    ''' change would not be visible.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        '*****BUTTON BEARBEITEN
        F7.BackColor = BAR_Global.F7Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = BAR_Global.F7_FARBE_H

        ' At level 2, F7 goes back to level 1 and reloads the record whose number is in H_NUMMER.
        ' It does not close the form.
        If ebene = 2 Then
            ebene = 1
            L_SCHALTEN()
            L_ANZ(GL.GLModule.iBSInt(H_NUMMER.Value))
            DollarStatus = 0
            H_NUMMER.Focus()
            Exit Sub
        End If

        Me.Close()
    End Sub

    ''' <summary>
    ''' The pressed colour stays on while L_SPEICHERN runs and is restored afterwards. The form then
    ''' goes back to level 1 with focus on H_NUMMER.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        F8.BackColor = BAR_Global.F8Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)

        L_SPEICHERN()

        F8.BackColor = BAR_Global.F8_FARBE_H

        ebene = 1
        L_SCHALTEN()
        H_NUMMER.Focus()
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        Call BAR_Subs.RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        GL.GLModule.HardCopy(Me)
    End Sub

    ''' <summary>
    ''' The toolbar delete button does the same as a click on F12.
    ''' </summary>
    Private Sub tsb_LOESCHEN_Click(sender As Object, e As EventArgs) Handles tsb_LOESCHEN.Click
        F12.PerformClick()
    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Resets the window to 1000 by 750 at the desktop origin, with splitter distance 305, and
    ''' saves at once. The saved X_POS of 0 makes the next L_HOLE_VG centre the form.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        If StartMerker = True Then Exit Sub

        X_POS = 0
        Y_POS = 0
        Me.Width = 1000
        Me.Height = 750
        SPLITTER_VER.SplitterDistance = 305

        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(0, 0, Me.Width, Me.Height)
        L_SETZE_VG()
    End Sub

    ''' <summary>
    ''' Shows the current window coordinates in the status bar each time the form moves.
    ''' </summary>
    Private Sub KABPA111_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        Dim x As Integer = Me.Location.X
        Dim y As Integer = Me.Location.Y
        Me.iBS_SetStatusText("X=" & x & " Y=" & y)
        Refresh()
    End Sub

    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click
        ' Moves the grid to the next cell without Shift or Ctrl semantics; F6 below moves to the
        ' cell underneath.
        PAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell, False, False)
    End Sub

    Private Sub F6_Click(sender As Object, e As EventArgs) Handles F6.Click
        PAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
    End Sub

End Class
