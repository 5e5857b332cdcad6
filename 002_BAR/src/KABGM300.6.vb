' Restores a per-user, per-program settings record from the KAVOR table, applies it to the window,
' the menu check states, the splitters and the OZANZ grid, then loads the current project row from
' KABPRO to fill the project caption and the OZ digit counts. All settings live in one DRVOR
' string of keyed items, read with GL.UFModule.GetItemID and written with PutItemID. L_HOLE_VG
' creates the KAVOR row when it is missing. L_SETZE_VG reads that same row back, overwrites it
' from the current form state and saves it, so it finds nothing to save unless the row already
' exists. F7 and Escape both act as the F7 button.
Imports System.Data.Odbc
Imports GL.iBSTranslate
Imports Infragistics

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid

Imports Infragistics.Win.FormattedLinkLabel



Imports Infragistics.Win.UltraWinGrid.ExcelExport.ExcelComplexFormulaExportEventArgs

Partial Public Class KABGM300
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Initial Deklarationen"

    ''' <summary>
    ''' Caption assigned to Me.Text at the start of L_HOLE_VG.
    ''' </summary>
    Dim Me_Text As String = "300 Gesamtmengenfaktura [03.03.2024]"

    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben

    Dim cnnPGMDBIBS As New OdbcConnection
    Dim cnnPGMKAIBS As New OdbcConnection

    ''' <summary>
    ''' Saved desktop position from the X_POS and Y_POS items. Both stay 0 when the window restores
    ''' maximized, which also passes the on-screen check in L_HOLE_VG.
    ''' </summary>
    Dim x_pos As Integer = 0
    Dim y_pos As Integer = 0
    Dim HITS As Integer = 0

    ''' <summary>
    ''' Holds the single KAVOR row for this form name and user. L_HOLE_VG and L_SETZE_VG both refill
    ''' it and give its adapter fresh insert, update and delete commands.
    ''' </summary>
    Dim daKAVOR As New OdbcDataAdapter
    Dim dtKAVOR As New DataTable

    ''' <summary>
    ''' Holds the KABPRO project row selected by company and project number in L_HOLE_VG.
    ''' </summary>
    Dim daKABPRO As New OdbcDataAdapter
    Dim dtKABPRO As New DataTable

    Dim daKABPRZ As New OdbcDataAdapter
    Dim dtKABPRZ As New DataTable
    Dim cbKABPRZ As New OdbcCommandBuilder

    Dim daKABPOS As New OdbcDataAdapter
    Dim dtKABPOS As New DataTable

    Dim dbCommandKABPOS1 As New OdbcCommand
    Dim daKABPOS1 As New OdbcDataAdapter
    Dim dtKABPOS1 As New DataTable

    ''' <summary>
    ''' True except during the programmatic tsm_NORM click in L_HOLE_VG. The Paint handler returns
    ''' early while it is True.
    ''' </summary>
    Dim StartMerker As Boolean = True
    Dim nichts_machen As Boolean = False

    Dim p_sort As String = ""


    Dim BAUAKTE_PROJEKT As String = ""


    ''' <summary>
    ''' Row height restored from the OZANZ_ZH item. Values below 20 fall back to 25, and L_SETZE_VG
    ''' saves the active row's height back.
    ''' </summary>
    Dim ozanz_zh As Integer = 25

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Laden Form - Start"

    Private Sub KABGM300_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call L_START()
        iBSTranslateControl(Me)
    End Sub

#Region "Vorbereitung für Grid "


    ''' <summary>
    ''' Runs in two phases. The first reads or creates the settings row, applies it and shows the
    ''' form. The second loads the project and closes the form if the project is not found or an
    ''' error occurs.
    ''' </summary>
    Private Sub L_HOLE_VG()

        Me.Text = Me_Text

        ' Gives the status strip text the whole available width.
        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = BAR_Global.STATUS_FARBE_V
        iBS_StatusStrip.BackColor = BAR_Global.STATUS_FARBE_H

        Me.AutoScaleMode = AutoScaleMode.Dpi

        'Höhe der Form nach der Auflösung des Bildschirms einstellen
        If BAR_Global.SCREEN_VER < 991 Then
            ' Only on screens shorter than 991 pixels: the panel follows the width while the
            ' height is capped, e.g. a 900-pixel screen gives a form 850 high.
            Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Me.Height = BAR_Global.SCREEN_VER - 50
        End If

        Panel1.AutoScroll = True

        ' The grid layout is keyed by company, this form's Name and the user, the same form/user
        ' pair that selects the KAVOR row.
        OZANZ.iBSFirma = AppVar.FIRMA
        OZANZ.iBSProgramm = Me.Name
        OZANZ.iBSBenutzer = AppVar.BENUTZER
        OZANZ.iBSLayoutName = "STANDARD"
        OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim dbCommand As New OdbcCommand
        Dim dbCommand1 As New OdbcCommand
        With dbCommand
            .Parameters.Clear()

            ' An exception anywhere else in this block ends L_HOLE_VG before the project is
            ' loaded. An out-of-range SplitterDistance is skipped.
            Try
                ' The ? markers are positional in ODBC, so the parameters must be added in the
                ' same order as they appear in the SQL: PROGRAMM, then BENUTZER.
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
                daKAVOR.SelectCommand = dbCommand
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                ' The command builder derives insert, update and delete statements from this
                ' SELECT, so daKAVOR.Update can write the row back. It can only build update and
                ' delete when the SELECT returns a primary key or unique column.
                Dim builder As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = builder.GetInsertCommand(True)
                daKAVOR.UpdateCommand = builder.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = builder.GetDeleteCommand(True)



                ' Key/value string stored in the DRVOR column. Items are read and changed only
                ' through GetItemID and PutItemID.
                Dim drvor_absatz As String = ""

                ' First run for this form and user: defaults are written into a new row and saved
                ' at once, so later calls to L_SETZE_VG find Rows(0).
                If dtKAVOR.Rows.Count = 0 Then
                    Dim r As DataRow
                    r = dtKAVOR.NewRow

                    Call GL.UFModule.PutItemID(drvor_absatz, "tsm_TT", "T")
                    Call GL.UFModule.PutItemID(drvor_absatz, "GRAD", "8")
                    Call GL.UFModule.PutItemID(drvor_absatz, "PDF_QUER", "F")
                    Call GL.UFModule.PutItemID(drvor_absatz, "SCHWARZ_WEISS", "F")

                    Call GL.UFModule.PutItemID(drvor_absatz, "EXART_EXCEL", "T")
                    Call GL.UFModule.PutItemID(drvor_absatz, "EXART_PDF", "F")

                    Call GL.UFModule.PutItemID(drvor_absatz, "OZANZ_ZH", "25")

                    Call GL.UFModule.PutItemID(drvor_absatz, "X_POS", "0")
                    Call GL.UFModule.PutItemID(drvor_absatz, "Y_POS", "0")
                    Call GL.UFModule.PutItemID(drvor_absatz, "ME_X", "1200")
                    Call GL.UFModule.PutItemID(drvor_absatz, "ME_Y", "800")

                    Call GL.UFModule.PutItemID(drvor_absatz, "SPLITTER_HOR", "150")
                    Call GL.UFModule.PutItemID(drvor_absatz, "SPLITTER_VER", "1150")

                    Call GL.UFModule.PutItemID(drvor_absatz, "MERKER_MAX", "T")

                    r("DRVOR") = drvor_absatz
                    r("PROGRAMM") = Me.Name
                    r("BENUTZER") = AppVar.BENUTZER
                    dtKAVOR.Rows.Add(r)
                    daKAVOR.Update(dtKAVOR)

                Else
                    ' Only the first returned row is used, even if the query returns several.
                    drvor_absatz = dtKAVOR.Rows(0).Item("DRVOR")
                End If

                ' A missing MERKER_MAX is treated as T, so the window opens maximized. The change
                ' is only in the local string and is not saved here.
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor_absatz, "MERKER_MAX")) = "" Then
                    Call GL.UFModule.PutItemID(drvor_absatz, "MERKER_MAX", "T")
                End If

                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor_absatz, "MERKER_MAX")) = "T" Then
                    Me.WindowState = FormWindowState.Maximized
                Else

                    ' Sizes below 200 fall back to 1200 by 800, e.g. a saved ME_X of 150 opens
                    ' 1200 wide. A conversion error resets both sizes.
                    Dim me_x As Integer = 1200
                    Dim me_y As Integer = 800
                    Try
                        me_x = GL.GLModule.iBSInt(GL.UFModule.GetItemID(drvor_absatz, "ME_X"))
                        me_y = GL.GLModule.iBSInt(GL.UFModule.GetItemID(drvor_absatz, "ME_Y"))

                        If me_x < 200 Then
                            me_x = 1200
                        End If

                        If me_y < 200 Then
                            me_y = 800
                        End If


                    Catch ex As Exception

                        me_x = 1200
                        me_y = 800

                    End Try

                    x_pos = GL.GLModule.iBSInt(GL.UFModule.GetItemID(drvor_absatz, "X_POS"))
                    y_pos = GL.GLModule.iBSInt(GL.UFModule.GetItemID(drvor_absatz, "Y_POS"))

                    ' An X_POS of 0 counts as no saved position, so the form is centered and Y_POS
                    ' is ignored. StartPosition still takes effect because Me.Show is called later
                    ' in this method.
                    If x_pos = 0 Then
                        Me.StartPosition = FormStartPosition.CenterScreen
                    Else

                        Me.SetDesktopBounds(x_pos, y_pos, me_x, me_y)


                    End If

                End If


                'schauen, ob die Form auch im sichbaren bereich liegt:
                Dim screens() As Screen = Screen.AllScreens()

                Dim Ycool As Boolean = False
                Dim Ypos As Integer = 0
                Dim Xpos As Integer = 0
                Dim teststring As String = ""
                ' The saved position is checked against each screen's right and bottom edges. One
                ' screen that it does not lie past is enough to stop the loop.
                For Each Screen As Screen In screens
                    teststring = teststring & Screen.DeviceName
                    Xpos = Screen.Bounds.Width
                    Ypos = Screen.Bounds.Height

                    ' Only the right and bottom edges are compared. With one 1920x1080 screen,
                    ' x_pos 2500 fails, while a second screen whose Bounds.Right is 3840 lets it
                    ' pass.
                    If x_pos <= Screen.Bounds.Right AndAlso y_pos <= Screen.Bounds.Bottom Then
                        Ycool = True
                        Exit For
                    End If

                Next

                ' No screen matched: the tsm_NORM item is clicked in code so its handler runs,
                ' with StartMerker False only for the duration of that call.
                If Ycool = False Then
                    StartMerker = False

                    tsm_NORM.PerformClick()

                    StartMerker = True

                End If

                ' A missing item reads as 0 and, like any value below 20, becomes 25; e.g. a saved
                ' 18 is also replaced by 25.
                ozanz_zh = GL.GLModule.iBSInt(GL.UFModule.GetItemID(drvor_absatz, "OZANZ_ZH"))

                If ozanz_zh < 20 Then
                    ozanz_zh = 25
                End If

                ' Each menu flag follows one rule: T checks the item, any other value unchecks it.
                ' An empty value gives the default: TT, EXART_EXCEL and MIT start checked, the
                ' others unchecked.
                If (GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor_absatz, "tsm_TON"))) = "" Then
                    tsm_TON.Checked = False
                ElseIf (GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor_absatz, "tsm_TON"))) = "T" Then
                    tsm_TON.Checked = True
                Else
                    tsm_TON.Checked = False
                End If


                If (GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor_absatz, "tsm_SCHRIST"))) = "" Then
                    tsm_SCHRIST.Checked = False
                ElseIf (GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor_absatz, "tsm_SCHRIST"))) = "T" Then
                    tsm_SCHRIST.Checked = True
                    ' A stored T for SCHRIST also calls L_SCHRIST during startup, not just the
                    ' check mark.
                    Call L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If

                If (GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor_absatz, "tsm_TT"))) = "" Then
                    tsm_TT.Checked = True
                ElseIf (GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor_absatz, "tsm_TT"))) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If


                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor_absatz, "PDF_QUER")) = "" Then
                    tsm_QUER.Checked = False
                ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor_absatz, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If

                ' Exactly one of the size items is checked. A missing or unknown GRAD, such as 7,
                ' checks tsm_08, and the other items keep their designer state.
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor_absatz, "GRAD")) = "9" Then
                    tsm_09.Checked = True
                ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor_absatz, "GRAD")) = "10" Then
                    tsm_10.Checked = True
                ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor_absatz, "GRAD")) = "11" Then
                    tsm_11.Checked = True
                ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor_absatz, "GRAD")) = "12" Then
                    tsm_12.Checked = True
                Else
                    tsm_08.Checked = True
                End If


                If (GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor_absatz, "EXART_EXCEL"))) = "" Then
                    tsm_EXART_EXCEL.Checked = True
                ElseIf (GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor_absatz, "EXART_EXCEL"))) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If

                If (GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor_absatz, "SCHWARZ_WEISS"))) = "" Then
                    tsm_SW.Checked = False
                ElseIf (GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor_absatz, "SCHWARZ_WEISS"))) = "T" Then
                    tsm_SW.Checked = True
                Else
                    tsm_SW.Checked = False
                End If

                If (GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor_absatz, "EXART_PDF"))) = "" Then
                    tsm_EXART_PDF.Checked = False
                ElseIf (GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor_absatz, "EXART_PDF"))) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If

                If (GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor_absatz, "tsm_MIT"))) = "" Then
                    tsm_MIT.Checked = True
                ElseIf (GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor_absatz, "tsm_MIT"))) = "T" Then
                    tsm_MIT.Checked = True
                Else
                    tsm_MIT.Checked = False
                End If

                If (GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor_absatz, "tsm_OHNE"))) = "" Then
                    tsm_OHNE.Checked = False
                ElseIf (GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor_absatz, "tsm_OHNE"))) = "T" Then
                    tsm_OHNE.Checked = True
                Else
                    tsm_OHNE.Checked = False
                End If

                ' A missing or zero SPLITTER_VER, or a failed conversion, gives 1150.
                Dim spv As Integer = 0
                Try

                    spv = GL.GLModule.iBSInt(GL.UFModule.GetItemID(drvor_absatz, "SPLITTER_VER"))

                    If spv = 0 Then
                        spv = 1150
                    End If

                Catch ex As Exception
                    spv = 1150
                End Try

                Try
                    SPLITTER_VER.SplitterDistance = spv
                Catch ex As Exception
                End Try


                ' Same fallback as the vertical splitter, with a default of 150.
                Dim sph As Integer = 0
                Try

                    sph = GL.GLModule.iBSInt(GL.UFModule.GetItemID(drvor_absatz, "SPLITTER_HOR"))

                    If sph = 0 Then
                        sph = 150
                    End If

                Catch ex As Exception
                    sph = 150
                End Try

                Try
                    SPLITTER_HOR.SplitterDistance = sph
                Catch ex As Exception
                End Try


                ' The form is shown before the project query runs, so the restored layout and the
                ' status text are visible while the project loads.
                Me.Show()

                iBS_SetStatusText("Start aktiv...")
                Refresh()

            Catch ex As Exception
                ' The error is reported through GL.Fehlermeldung with the stack trace. The Finally
                ' block still disposes the command.
                Dim programmcodezeile As New Diagnostics.StackTrace(ex, True)
                Dim FM = New GL.Fehlermeldung(programmcodezeile, ex, False)
                Exit Sub
            Finally
                Call dbCommand.Dispose()
            End Try
        End With

        With dbCommand1
            Try

                .Connection = cnnPGMKAIBS
                ' Company and project number come from BAR_Global and are bound positionally,
                ' FIRMA before NUMMER.
                .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                .Parameters.Add("NUMMER", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                .CommandType = CommandType.Text
                daKABPRO.SelectCommand = dbCommand1

                daKABPRO.Fill(dtKABPRO)


                ' Project not found: an ASK dialog is prepared with the message in T0, a single OK
                ' button in B0, and the other text and button slots empty. After ASK returns, the
                ' form closes and the rest of the setup is skipped. The message names the PROJEKT
                ' column of BAR_Global.dtKAUSER row 0, not BAR_Global.PROJEKT_NR.
                If dtKABPRO.Rows.Count = 0 Then

                    BAR_Global.ASKText = ""
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Projekt " & GL.GLModule.iBSStr(BAR_Global.dtKAUSER.Rows(0)("PROJEKT")) & " nicht gefunden!")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")

                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")


                    GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")

                    BAR_Global.DollarStatus = 0


                    Call ASK()
                    Me.Close()
                    Exit Sub
                End If

                Dim text1 As String = ""
                Dim text2 As String = ""
                Dim text3 As String = ""
                Dim text4 As String = ""
                Dim text23 As String = ""
                Dim text24 As String = ""
                Dim text25 As String = ""
                ' The caption always shows the number and KUBEZ1. KUBEZ2 is added when it is not
                ' empty, and a non-empty KUBEZ3 adds both parts. For example, NUMMER 4711, KUBEZ1
                ' Bau, an empty KUBEZ2 and KUBEZ3 Nord give "4711 - Bau -  - Nord".
                text2 = GL.GLModule.iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
                text3 = GL.GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
                text4 = GL.GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
                text23 = GL.GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim
                If text23 <> "" Then
                    A_PROJEKT.Text = text2 & " - " & text3 & " - " & text4 & " - " & text23
                ElseIf text4 <> "" Then
                    A_PROJEKT.Text = text2 & " - " & text3 & " - " & text4
                Else
                    A_PROJEKT.Text = text2 & " - " & text3
                End If

                ' The project's digit-count columns for the five OZ levels, the position and the
                ' index are copied through iBSInt into the G_OZ variables.
                G_OZST5 = GL.GLModule.iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
                G_OZST4 = GL.GLModule.iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
                G_OZST3 = GL.GLModule.iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
                G_OZST2 = GL.GLModule.iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
                G_OZST1 = GL.GLModule.iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
                G_OZPOS = GL.GLModule.iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
                G_OZIND = GL.GLModule.iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))


            Catch ex As Exception
                ' Any failure while loading the project closes the form, as a missing project
                ' does.
                Dim programmcodezeile As New Diagnostics.StackTrace(ex, True)
                Dim FM = New GL.Fehlermeldung(programmcodezeile, ex, False)
                Me.Close()
                Exit Sub
            Finally
                dbCommand1.Dispose()
                If Not dbCommand1 Is Nothing Then
                    dbCommand1.Dispose()
                End If
            End Try
        End With
        ' The colors are only applied when both phases finish. Every early exit above skips them.
        A_PROJEKT.Appearance.ForeColor = BAR_Global.FARBE_PRO_V
        A_PROJEKT.Appearance.BackColor = BAR_Global.FARBE_PRO_H

        F7.ForeColor = BAR_Global.F7_FARBE_V
        F7.BackColor = BAR_Global.F7_FARBE_H

    End Sub


#End Region

#Region "Terminieren und Schreiben Vorbereich in KAVOR"

    ''' <summary>
    ''' Re-reads the settings row, overwrites its items from the current form state and saves it.
    ''' Items that are not set here, such as position and size while maximized, keep their previous
    ''' values. If the row is missing, Rows(0) throws, the error is reported and nothing is saved.
    ''' </summary>
    Private Sub L_SETZE_VG()


        Dim dbCommand As New OdbcCommand
        With dbCommand
            .Parameters.Clear()

            Try
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
                daKAVOR.SelectCommand = dbCommand
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                Dim builder As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = builder.GetInsertCommand(True)
                daKAVOR.UpdateCommand = builder.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = builder.GetDeleteCommand(True)

                Dim drvor_absatz As String = ""
                drvor_absatz = dtKAVOR.Rows(0).Item("DRVOR")

                Dim r As DataRow = dtKAVOR.Rows(0)

                ' When maximized, only MERKER_MAX becomes T. The last normal bounds stay stored,
                ' so a later non-maximized start can still use them.
                If Me.WindowState = FormWindowState.Maximized Then
                    Call GL.UFModule.PutItemID(drvor_absatz, "MERKER_MAX", "T")
                Else

                    Call GL.UFModule.PutItemID(drvor_absatz, "MERKER_MAX", "F")
                    Call GL.UFModule.PutItemID(drvor_absatz, "X_POS", Me.Location.X)
                    Call GL.UFModule.PutItemID(drvor_absatz, "Y_POS", Me.Location.Y)
                    Call GL.UFModule.PutItemID(drvor_absatz, "ME_X", Me.Width)
                    Call GL.UFModule.PutItemID(drvor_absatz, "ME_Y", Me.Height)

                End If

                Dim spv As Integer = 0

                ' The same local variable carries first the vertical and then the horizontal
                ' splitter distance.
                spv = SPLITTER_VER.SplitterDistance

                Call GL.UFModule.PutItemID(drvor_absatz, "SPLITTER_VER", CStr(spv))


                spv = SPLITTER_HOR.SplitterDistance

                Call GL.UFModule.PutItemID(drvor_absatz, "SPLITTER_HOR", CStr(spv))

                Try


                    ' This throws when the grid has no active row. The exception is swallowed, and
                    ' the previously stored OZANZ_ZH stays.
                    Call GL.UFModule.PutItemID(drvor_absatz, "OZANZ_ZH", CStr(GL.GLModule.iBSInt(OZANZ.ActiveRow.Height)))

                Catch ex As Exception
                End Try


                ' Each flag is saved as T or F, the same encoding L_HOLE_VG reads back.
                If tsm_SCHRIST.Checked = True Then
                    Call GL.UFModule.PutItemID(drvor_absatz, "tsm_SCHRIST", "T")
                Else
                    Call GL.UFModule.PutItemID(drvor_absatz, "tsm_SCHRIST", "F")
                End If

                If tsm_TON.Checked = True Then
                    Call GL.UFModule.PutItemID(drvor_absatz, "tsm_TON", "T")
                Else
                    Call GL.UFModule.PutItemID(drvor_absatz, "tsm_TON", "F")
                End If

                If tsm_TT.Checked = True Then
                    Call GL.UFModule.PutItemID(drvor_absatz, "tsm_TT", "T")
                Else
                    Call GL.UFModule.PutItemID(drvor_absatz, "tsm_TT", "F")
                End If

                If tsm_EXART_EXCEL.Checked = True Then
                    Call GL.UFModule.PutItemID(drvor_absatz, "EXART_EXCEL", "T")
                Else
                    Call GL.UFModule.PutItemID(drvor_absatz, "EXART_EXCEL", "F")
                End If

                If tsm_EXART_PDF.Checked = True Then
                    Call GL.UFModule.PutItemID(drvor_absatz, "EXART_PDF", "T")
                Else
                    Call GL.UFModule.PutItemID(drvor_absatz, "EXART_PDF", "F")
                End If

                If tsm_SW.Checked = True Then
                    Call GL.UFModule.PutItemID(drvor_absatz, "SCHWARZ_WEISS", "T")
                Else
                    Call GL.UFModule.PutItemID(drvor_absatz, "SCHWARZ_WEISS", "F")
                End If

                If tsm_QUER.Checked = True Then
                    Call GL.UFModule.PutItemID(drvor_absatz, "PDF_QUER", "T")
                Else
                    Call GL.UFModule.PutItemID(drvor_absatz, "PDF_QUER", "F")
                End If

                If tsm_MIT.Checked = True Then
                    Call GL.UFModule.PutItemID(drvor_absatz, "tsm_MIT", "T")
                Else
                    Call GL.UFModule.PutItemID(drvor_absatz, "tsm_MIT", "F")
                End If

                If tsm_OHNE.Checked = True Then
                    Call GL.UFModule.PutItemID(drvor_absatz, "tsm_OHNE", "T")
                Else
                    Call GL.UFModule.PutItemID(drvor_absatz, "tsm_OHNE", "F")
                End If

                ' The first checked item in the order 9, 10, 11, 12 decides. If none of them is
                ' checked, 8 is stored.
                If tsm_09.Checked = True Then
                    Call GL.UFModule.PutItemID(drvor_absatz, "GRAD", "9")
                ElseIf tsm_10.Checked = True Then
                    Call GL.UFModule.PutItemID(drvor_absatz, "GRAD", "10")
                ElseIf tsm_11.Checked = True Then
                    Call GL.UFModule.PutItemID(drvor_absatz, "GRAD", "11")
                ElseIf tsm_12.Checked = True Then
                    Call GL.UFModule.PutItemID(drvor_absatz, "GRAD", "12")
                Else
                    Call GL.UFModule.PutItemID(drvor_absatz, "GRAD", "8")
                End If

                ' PROGRAMM and BENUTZER are written with the values used in the query. Update
                ' sends the changed row through the builder's update command.
                r("DRVOR") = drvor_absatz
                r("PROGRAMM") = Me.Name
                r("BENUTZER") = AppVar.BENUTZER
                daKAVOR.Update(dtKAVOR)

            Catch ex As Exception
                Dim programmcodezeile As New Diagnostics.StackTrace(ex, True)
                Dim FM = New GL.Fehlermeldung(programmcodezeile, ex, False)
                Exit Sub
            Finally
                If Not dbCommand Is Nothing Then
                    dbCommand.Dispose()
                End If
            End Try
        End With
    End Sub

#End Region

#Region "Form Actovated"
    Private Sub KABGM300_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub
#End Region

#Region "Layout Form"
    Private Sub KABGM300_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout


    End Sub
#End Region

#Region "Shown Form"

    ''' <summary>
    ''' Puts the cursor into the SFME cell of the first grid row in edit mode. If there are no rows
    ''' or the column is missing, the exception is ignored and the form stays as it is.
    ''' </summary>
    Private Sub KABGM300_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try
            OZANZ.Focus()
            Dim oneRow As UltraWinGrid.UltraGridRow = OZANZ.Rows(0) 'First row
            OZANZ.ActiveRow = oneRow
            OZANZ.ActiveCell = oneRow.Cells("SFME")
            OZANZ.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode, False, False)

        Catch ex As Exception
        End Try

    End Sub

#End Region

#Region "Paint Form nur beim Start aktiv"
    ''' <summary>
    ''' Returns early while StartMerker is True and does nothing else otherwise.
    ''' </summary>
    Private Sub KABGM300_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If StartMerker = True Then
            Exit Sub
        End If

    End Sub
#End Region

#End Region

#Region "Funktionstasten"

    ''' <summary>
    ''' F7 and Escape both focus the F7 button, click it and report the key as handled. Focusing
    ''' first moves focus off the active control before the click handler runs. Control, F2, Return
    ''' and every other key go to the base class.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.Control

            Case Keys.F2

            Case Keys.F7, Keys.Escape
                F7.Focus()
                F7.PerformClick()
                Return True

            Case Keys.Return

        End Select
        Return MyBase.ProcessDialogKey(keyData)
    End Function

#End Region

#Region "Translate"

#End Region


End Class
