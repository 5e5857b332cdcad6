' Sets up, runs and closes a form that keeps per-user settings. On load, L_START opens the two
' ODBC connections, applies the status-bar colours and the screen-height limit, and presets the
' form's fields. L_HOLE_VG then restores the user's saved layout from the KAVOR row for this form
' and user. L_START also makes sure the KABBIE table exists, creating it with DDL for the
' configured database type. On close, L_SETZE_VG writes the current layout back into that same
' KAVOR row, and only then are the connections closed. So the row that L_HOLE_VG creates on first
' use must exist before the save can succeed.
Imports System.Data.Odbc
Imports GL.UFModule
Imports GL.GLModule
Imports BAR.BAR_Subs
Imports system
Imports Microsoft
Imports System.Xml.Serialization
Imports System.Windows.Forms

Partial Class KADPP995
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Neue Access-Datenbankkonnektoren

    'Subs und Funktionen dieses Programmes
#Region "Declarations"

#End Region

    ''' <summary>
    ''' Called from the Load handler. START_INI and L_SCHRIST run first, so the stored font setting
    ''' is applied before any controls are changed. If either connection cannot be opened, the
    ''' exception is swallowed and DollarStatus is set to -999, but start-up continues. Each later
    ''' query then fails inside its own Try block.
    ''' </summary>
    Public Sub L_START()
        START_INI()
        L_SCHRIST()

        ' StartMerker = True lets XXX_Shown move focus once after start-up. L_HOLE_VG clears it
        ' only for the moment it clicks tsm_NORM.
        StartMerker = True


        Dim v_CMD As OdbcCommand                  'für SQL-Statements

        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999

        End Try


        PPANZ.Hide()

        Me.Text = Me_Text

        iBS_SetStatusTextWidth(9999)
        'Farbe der HaupStatuszeile sezten
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H
        'Bildschirmgröße einstellen

        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi


        ' On screens shorter than 991 pixels, Panel1 loses its bottom anchor and the form is made
        ' 50 pixels shorter than the screen. For example, a SCREEN_VER of 900 gives a form height
        ' of 850.
        If SCREEN_VER < 991 Then
            Panel1.Anchor = (System.Windows.Forms.AnchorStyles.Top Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right))

            Me.Height = SCREEN_VER - 50
        End If

        ' With "AUS" the progress bar is only hidden, and the maximum of 0 is not used.
        L_PB_ANZ("AUS", 0)

        ' L_HOLE_VG sets tsm_TT.Checked from the saved settings, so the tooltip check below must
        ' run after it.
        L_HOLE_VG()
        L_HOLE_US()
        L_HOLE_KA()

        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        ' Tooltips stay enabled only when the global TOOLTIP_EIN is on and the user's tsm_TT menu
        ' item is also checked.
        If TOOLTIP_EIN = False Then
            'Tooltips müssen eingeschaltet sein.
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If

        ' QFIRMA and ZFIRMA get the fixed preset values "98" and "01" and the display colours.
        QFIRMA.Value = "98"
        QFIRMA.Appearance.ForeColor = FARBE_ANZ_V
        QFIRMA.Appearance.BackColor = FARBE_ANZ_H

        ZFIRMA.Value = "01"
        ZFIRMA.Appearance.ForeColor = FARBE_ANZ_V
        ZFIRMA.Appearance.BackColor = FARBE_ANZ_H

        F12.Enabled = False

        PPANZ.Focus()


        ' Erstellen des Befehls zum Lesen der KABBIE-Datei

        v_CMD = New OdbcCommand
        v_CMD.Parameters.Clear()

        Try
            v_CMD.Connection = cnnPGMKAIBS
            ' FIRMA = -1 matches no rows, so this query only tests whether KABBIE can be read. Any
            ' exception, not only a missing table, leads to the CREATE TABLE attempt below.
            v_CMD.CommandText = "SELECT * FROM KABBIE WHERE FIRMA = -1"
            v_CMD.CommandType = CommandType.Text

            daKABBIE.SelectCommand = v_CMD
            dtKABBIE = New DataTable
            daKABBIE.Fill(dtKABBIE)

        Catch ex As Exception

            v_CMD.Parameters.Clear()
            Try
                v_CMD.Connection = cnnPGMKAIBS

                ' AppVar.DBIBS_DBTYP picks the DDL. "MSS" uses NUMERIC, DATETIME and VARCHAR(MAX);
                ' any other value uses NUMBER, DATE and LONG. Both versions use the primary key
                ' FIRMA, PROJEKT, NUMMER.
                If AppVar.DBIBS_DBTYP = "MSS" Then
                    v_CMD.CommandText = "CREATE TABLE KABBIE (FIRMA NUMERIC (3) NOT NULL, PROJEKT CHAR(10) NOT NULL, NUMMER CHAR(10) NOT NULL," &
                                    "BIETER NUMERIC (10)," &
                                    "AUSGANG DATETIME," &
                                    "EINGANG DATETIME," &
                                    "B1 NUMERIC (10,2)," &
                                    "B2 NUMERIC (10,2)," &
                                    "P1 NUMERIC (10,2)," &
                                    "P2 NUMERIC (10,2)," &
                                    "U_VERSION CHAR(1)," &
                                    "TEXT VARCHAR(MAX), " &
                                    " CONSTRAINT KABBIE_PK PRIMARY KEY (FIRMA,PROJEKT,NUMMER))"
                Else
                    v_CMD.CommandText = "CREATE TABLE KABBIE (FIRMA NUMBER (3) NOT NULL, PROJEKT CHAR(10) NOT NULL, NUMMER CHAR(10) NOT NULL," &
                                        "BIETER NUMBER (10)," &
                                        "AUSGANG DATE," &
                                        "EINGANG DATE," &
                                        "B1 NUMBER (10,2)," &
                                        "B2 NUMBER (10,2)," &
                                        "P1 NUMBER (10,2)," &
                                        "P2 NUMBER (10,2)," &
                                        "U_VERSION CHAR(1)," &
                                        "TEXT LONG, " &
                                        " CONSTRAINT KABBIE_PK PRIMARY KEY (FIRMA,PROJEKT,NUMMER))"
                End If
                v_CMD.CommandType = CommandType.Text

                v_CMD.ExecuteNonQuery()
            Catch ex1 As Exception
                ' If the CREATE fails, the exception and a stack trace of the current frame go to
                ' GL.Fehlermeldung, and start-up then continues.
                Dim ST As New StackTrace(New StackFrame(0, True))
                Dim E As New GL.Fehlermeldung(ST, (ex1), True)
            Finally

            End Try


        Finally

        End Try


        SELECT_E.Enabled = False
        SELECT_B.Enabled = False


        ' The GB_XR group box is made visible only for the user "xy".
        If AppVar.BENUTZER = "xy" Then GB_XR.Visible = True

    End Sub

    ''' <summary>
    ''' Sets the font of each direct child of the form (Me.Controls, not nested controls) to
    ''' Microsoft Sans Serif 8. SCHRIST = "Bold" takes precedence. Otherwise a checked tsm_SCHRIST
    ''' gives bold, and SCHRIST = "Regular" gives regular. Any other combination leaves the fonts as
    ''' they are. It runs at start and again from L_HOLE_VG when the saved setting is "T".
    ''' </summary>
    Private Sub L_SCHRIST()

        If SCHRIST = "Bold" Then
            For Each s As Control In Me.Controls
                s.Font = New Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
            Next
        ElseIf (tsm_SCHRIST.Checked = True) Then
            For Each s As Control In Me.Controls
                s.Font = New Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then
            For Each s As Control In Me.Controls
                s.Font = New Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Regular)
            Next
            Return
        End If



    End Sub

    ''' <summary>
    ''' F2, F7/Escape and F11 first move focus to their button and then click it, so that button's
    ''' validation and focus handling run. F12 is clicked without a focus change. Returning True
    ''' consumes the key. Control, End and all other keys go to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        If keyData = Keys.Control Then
        ElseIf keyData = Keys.F2 Then
            F2.Focus()
            F2.PerformClick()
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = Keys.F11 Then
            F11.Focus()
            F11.PerformClick()
            Return True
        ElseIf keyData = Keys.F12 Then
            F12.PerformClick()
            Return True
        ElseIf keyData = Keys.End Then
        End If

        ' Wird verwendet, um weitere Prozessierungen zu starten.
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' An Enter press is replaced by a Tab keystroke only when its LParam equals the fixed value
    ''' 20080415, which moves focus to the next control. Every other Enter goes to the base
    ''' handling.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If (keyData = Keys.Enter) Then

            If msg.LParam = 20080415 Then
                SendKeys.Send("{TAB}")

                Return True
            End If

        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function


    Private Function InitPGM() As Boolean

        InitPGM = True

    End Function

#Region "DB-->UCBO"

    ''' <summary>
    ''' DBNull turns into "" with ToString, so an empty field clears the combo to Nothing. Otherwise
    ''' the value is converted with CInt; for example, "7" becomes 7.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)

        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub

#End Region

#Region "DB-->UNE"
    ''' <summary>
    ''' Unlike the Integer and Long variants, an empty or zero field puts 0 into the editor, not
    ''' Nothing. For example, 12.5 shows as 12.5 and DBNull shows as 0.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If

    End Sub
    ''' <summary>
    ''' An empty field, or one that rounds to zero under CInt, leaves the editor blank (Nothing).
    ''' For example, 0.4 gives CInt 0, so the editor stays blank.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Same rule as the Integer variant, but with CLng, so values above the Integer range are kept.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

#End Region

#Region "UCBO-->DB"
    ''' <summary>
    ''' Three cases: a selected combo value is stored as CInt. With no value, ue_DBNull = True
    ''' stores DBNull; otherwise the fallback ue_Wert is stored.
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
#End Region

#Region "UNE-->DB"

    ''' <summary>
    ''' Nothing, "" and 0 all count as no value. For example, an editor showing 0 with ue_DBNull =
    ''' False and ue_Wert = 5 stores 5, not 0.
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
    ''' <summary>
    ''' The zero test uses CDbl, but the stored value is CInt, which rounds half to even. For
    ''' example, 2.5 is stored as 2.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = System.DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub
    ''' <summary>
    ''' Both the zero test and the stored value use CLng.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = System.DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub
#End Region

    ''' <summary>
    ''' After L_START, GL.iBSTranslate.iBSTranslateControl is applied to the whole form, so it works
    ''' on controls already set up by the start-up code.
    ''' </summary>
    Private Sub KADPP995_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        L_START()

        GL.iBSTranslate.iBSTranslateControl(CType(Me, Control))

    End Sub

    ''' <summary>
    ''' Any ART other than "AUS" resets the bar to 0, shows it, and sets its maximum to V_MAX and
    ''' its step to 1. UPB_WiN chooses between the default themed fill and the custom UPB_FARBE
    ''' colours.
    ''' </summary>
    Private Sub L_PB_ANZ(ART As String, V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
        Else
            'Progress-bar einleiten.
            UPB.Value = 0
            UPB.Show()
            UPB.Maximum = V_MAX
            If UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.UseAlphaLevel
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If
            UPB.Step = 1
        End If

    End Sub

    ''' <summary>
    ''' Sets up PPANZ with firm, program name, user, the layout "STANDARD" and the connection
    ''' string. It then loads this form's KAVOR row for the current user. All settings live in one
    ''' DRVOR string of key/value items, written with PutItemID and read with GetItemID.
    ''' </summary>
    Private Sub L_HOLE_VG()


        PPANZ.iBSFirma = AppVar.FIRMA
        PPANZ.iBSProgramm = Me.Name
        PPANZ.iBSBenutzer = AppVar.BENUTZER
        PPANZ.iBSLayoutName = "STANDARD"

        PPANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        PPANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim v_CMD As OdbcCommand                  'für SQL-Statements


        v_CMD = New OdbcCommand
        v_CMD.Parameters.Clear()

        Try
            v_CMD.Connection = cnnPGMKAIBS
            v_CMD.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            v_CMD.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            v_CMD.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            v_CMD.CommandType = CommandType.Text

            daKAVOR.SelectCommand = v_CMD
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The command builder derives insert, update and delete commands from the select, so
            ' daKAVOR.Update can write the table back. GetXxxCommand(True) names the parameters
            ' after the columns.
            Dim xxxcbk As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = xxxcbk.GetInsertCommand(True)
            daKAVOR.UpdateCommand = xxxcbk.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = xxxcbk.GetDeleteCommand(True)

            Dim KOMMANDO As String = ""

            ' The second Fill returns the number of rows read. A result of 0 means no settings
            ' exist yet for this form and user.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                'Kenner 'PPANZ' nicht in KAVOR vorhanden, d.h. anlegen.

                Dim DR_KAVOR As DataRow
                DR_KAVOR = dtKAVOR.NewRow

                ' Defaults for a new row: tooltips on, splitter at 630, position 0/0, size 1100 x
                ' 800, not maximized. The row is saved immediately so that L_SETZE_VG later finds
                ' Rows(0).
                PutItemID(KOMMANDO, "tsm_TT", "T")
                PutItemID(KOMMANDO, "SPLITTER_VER", "630")
                PutItemID(KOMMANDO, "X_POS", "0")
                PutItemID(KOMMANDO, "Y_POS", "0")
                PutItemID(KOMMANDO, "ME_X", "1100")
                PutItemID(KOMMANDO, "ME_Y", "800")
                PutItemID(KOMMANDO, "MERKER_MAX", "F")

                DR_KAVOR("DRVOR") = KOMMANDO
                DR_KAVOR("PROGRAMM") = Me.Name
                DR_KAVOR("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(DR_KAVOR)
                daKAVOR.Update(dtKAVOR)
            Else
                KOMMANDO = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' When MERKER_MAX is not "T", the stored size is used. A width or height below 200, or
            ' one that fails to convert, falls back to 1100 or 800; for example, a stored ME_X of
            ' "150" becomes 1100.
            If iBSStr(GetItemID(KOMMANDO, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Dim ME_X As Integer = 1100
                Dim ME_Y As Integer = 800
                Try
                    ME_X = iBSInt(GetItemID(KOMMANDO, "ME_X"))
                    ME_Y = iBSInt(GetItemID(KOMMANDO, "ME_Y"))
                    If ME_X < 200 Then ME_X = 1100
                    If ME_Y < 200 Then ME_Y = 800
                Catch ex As Exception
                    ME_X = 1100
                    ME_Y = 800
                End Try

                X_POS = iBSInt(GetItemID(KOMMANDO, "X_POS"))
                Y_POS = iBSInt(GetItemID(KOMMANDO, "Y_POS"))

                ' An X_POS of 0 means the form is centred and Y_POS is ignored. Any other value
                ' places the form at the stored bounds.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, ME_X, ME_Y)
                End If

            End If


            'Prüfen, ob Pos. außerhalb der momentanen Bildschirmdarstellung.  18.11.2019

            Dim myscreens As Screen() = Screen.AllScreens

            ' The loop stops at the first screen whose width or height is smaller than the saved
            ' position. For example, with screens of 1920x1080 and 1280x1024, an X_POS of 1500
            ' already fails on the second screen and resets the position.
            Dim X_IO As Boolean = True
            Dim DOK_ANZ As String = ""

            Dim SVER As Integer
            Dim SHOR As Integer

            For Each myScreen As Screen In myscreens
                DOK_ANZ = DOK_ANZ & myScreen.DeviceName
                SHOR = myScreen.Bounds.Width    'For example, screen device \\.\DISPLAY1
                SVER = myScreen.Bounds.Height
                If X_POS > SHOR Then
                    X_IO = False
                    Exit For
                End If
                If Y_POS > SVER Then
                    X_IO = False
                    Exit For
                End If
            Next

            ' StartMerker is False only while tsm_NORM's click runs. It is then set back to True,
            ' so XXX_Shown still sets the focus.
            If X_IO = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If


            ' A tsm_SCHRIST value of "T" checks the menu item and applies the bold font right
            ' away; an empty or any other value unchecks it. For tsm_TT, an empty value or "T"
            ' means checked, so a missing key defaults to tooltips on.
            If iBSStr(GetItemID(KOMMANDO, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            ElseIf iBSStr(GetItemID(KOMMANDO, "tsm_SCHRIST")) = "T" Then
                tsm_SCHRIST.Checked = True
                L_SCHRIST()
            Else
                tsm_SCHRIST.Checked = False
            End If

            If iBSStr(GetItemID(KOMMANDO, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            ElseIf iBSStr(GetItemID(KOMMANDO, "tsm_TT")) = "T" Then
                tsm_TT.Checked = True
            Else
                tsm_TT.Checked = False
            End If

            ' The local SPLITTER_VER shadows the splitter control, which is why Me. is used for
            ' the control. A value of zero or one that fails to convert gives 630.
            Dim SPLITTER_VER As Integer = 0
            Try
                SPLITTER_VER = iBSInt(GetItemID(KOMMANDO, "SPLITTER_VER"))
                If SPLITTER_VER = 0 Then SPLITTER_VER = 630
            Catch ex As Exception
                SPLITTER_VER = 630
            End Try
            Me.SPLITTER_VER.SplitterDistance = SPLITTER_VER
            Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle


        Catch ex As Exception
            Return
        Finally
            ' The Finally block disposes the command even after the early Return in the Catch.
            ' That Return also skips the F7 and F12 colours below.
            If v_CMD IsNot Nothing Then v_CMD.Dispose()
        End Try

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

        F12.ForeColor = F12_FARBE_V
        F12.BackColor = F12_FARBE_H

    End Sub

    ''' <summary>
    ''' Reads the same KAVOR row and writes the current state into the existing DRVOR string:
    ''' maximized flag, position, size, splitter, bold font and tooltips. Other keys in the string
    ''' are kept. Rows(0) requires the row that L_HOLE_VG created. Any failure, including a missing
    ''' row, shows the error dialog below.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim v_CMD As OdbcCommand                  'für SQL-Statements

        v_CMD = New OdbcCommand
        v_CMD.Parameters.Clear()

        Try
            v_CMD.Connection = cnnPGMKAIBS
            v_CMD.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            v_CMD.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            v_CMD.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            v_CMD.CommandType = CommandType.Text

            daKAVOR.SelectCommand = v_CMD
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim xxxcbk As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = xxxcbk.GetInsertCommand(True)
            daKAVOR.UpdateCommand = xxxcbk.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = xxxcbk.GetDeleteCommand(True)

            Dim KOMMANDO As String = ""

            KOMMANDO = dtKAVOR.Rows(0).Item("DRVOR")


            Dim DR_KAVOR As DataRow
            DR_KAVOR = dtKAVOR.Rows(0)

            If Me.WindowState = FormWindowState.Maximized Then
                PutItemID(KOMMANDO, "MERKER_MAX", "T")
            Else
                PutItemID(KOMMANDO, "MERKER_MAX", "F")
            End If

            PutItemID(KOMMANDO, "X_POS", CStr(Me.Location.X))
            PutItemID(KOMMANDO, "Y_POS", CStr(Me.Location.Y))
            PutItemID(KOMMANDO, "ME_X", CStr(Me.Width))
            PutItemID(KOMMANDO, "ME_Y", CStr(Me.Height))


            Dim SPLITTER_VER As Integer = 0
            SPLITTER_VER = Me.SPLITTER_VER.SplitterDistance
            PutItemID(KOMMANDO, "SPLITTER_VER", CStr(SPLITTER_VER))

            If tsm_SCHRIST.Checked = True Then
                PutItemID(KOMMANDO, "tsm_SCHRIST", "T")
            Else
                PutItemID(KOMMANDO, "tsm_SCHRIST", "F")
            End If

            If tsm_TT.Checked = True Then
                PutItemID(KOMMANDO, "tsm_TT", "T")
            Else
                PutItemID(KOMMANDO, "tsm_TT", "F")
            End If

            DR_KAVOR("DRVOR") = KOMMANDO
            DR_KAVOR("PROGRAMM") = Me.Name
            DR_KAVOR("BENUTZER") = AppVar.BENUTZER
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ' Builds the ASKText string for ASK: text line T0 holds the message, T1 to T5 are
            ' empty, B0 is the only button ("OK"), and BI is "F". DollarStatus is reset to 0
            ' before ASK is called.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der KADPP995n")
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
            If v_CMD IsNot Nothing Then v_CMD.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' F7 briefly shows F7Farbe; Refresh and the 100 ms pause make the change visible before it
    ''' returns to F7_FARBE_H. L_SETZE_VG needs cnnPGMKAIBS to be open, so the settings are saved
    ''' before the connections are closed.
    ''' </summary>
    Private Sub KADPP995_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)

        ' Hier Farbe zurück in Normalfarbe............


        F7.BackColor = F7_FARBE_H

        L_SETZE_VG()

        Me.Dispose()

        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub

    Private Sub KADPP995_Activated(sender As Object, e As EventArgs) Handles Me.Activated
    End Sub

    Private Sub KADPP995_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout

    End Sub

    ''' <summary>
    ''' Runs its body only on the first Shown after L_START. It focuses B_ADRESSEN and clears
    ''' StartMerker, so later Shown events do nothing.
    ''' </summary>
    Private Sub XXX_Shown(sender As Object, e As EventArgs) Handles Me.Shown


        If StartMerker = False Then Exit Sub
        B_ADRESSEN.Focus()

        StartMerker = False
    End Sub

    Private Sub KADPP995_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
    End Sub
End Class
