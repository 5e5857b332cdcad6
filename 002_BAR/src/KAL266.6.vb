' Starts the KAL266 form and keeps its per-user settings in the KAVOR table, stored as one
' key/value text in the DRVOR column. The row is keyed by form name and user. Load calls L_START,
' which checks access, opens the two ODBC connections, prepares the KABKOA adapter and then calls
' the L_HOLE_* loaders. L_HOLE_VG reads the settings into the output, option, printer, template
' and position controls. L_SETZE_VG writes the controls back into the same row. StartMerker links
' the start-up code to the Paint handler, so that the first paint puts the focus on CB_2008.
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Public Class KAL266
    Inherits iBSForm

    ''' <summary>
    ''' Fetches this user's KAVOR row, creating it with default values the first time, and copies
    ''' each setting into its control. Any error is reported through GL.Fehlermeldung, and the keys
    ''' that follow the failing step are left unapplied.
    ''' </summary>
    Private Sub L_HOLE_VG()

        Dim clsKommentar As GL.LLKommentar
        Dim strFelder As String()
        Dim strText As String
        Dim dr As DataRow

        Using cmdD As New OdbcCommand

            cmdD.Parameters.Clear()

            Try
                cmdD.Connection = cnnPGMKAIBS
                cmdD.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                cmdD.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Name
                cmdD.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                cmdD.CommandType = CommandType.Text
                ' The command builder below derives its INSERT, UPDATE and DELETE commands from
                ' this SELECT, so the SELECT must be assigned and filled first. Those commands are
                ' what let daKAVOR.Update write the row here and in L_SETZE_VG.
                daKAVOR.SelectCommand = cmdD
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                Dim tcbWBK As New OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = tcbWBK.GetInsertCommand(True)
                daKAVOR.UpdateCommand = tcbWBK.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = tcbWBK.GetDeleteCommand(True)
                strText = ""
                ' On first use, the defaults are built into strText and inserted immediately. That
                ' guarantees the row that L_SETZE_VG later reads at index 0. The same strText is
                ' then parsed below, so defaults and saved values go through one path.
                If dtKAVOR.Rows.Count = 0 Then
                    dr = dtKAVOR.NewRow
                    GL.PutItemID(strText, "Vorlage", "KAL266")
                    GL.PutItemID(strText, "AUSGABE", "P")
                    GL.PutItemID(strText, "DIFF", "L")
                    GL.PutItemID(strText, "Mit_2008", "T")
                    GL.PutItemID(strText, "Mit_NUA", "F")
                    GL.PutItemID(strText, "Mit_NU4", "T")
                    GL.PutItemID(strText, "X_POS", "0")
                    GL.PutItemID(strText, "Y_POS", "0")
                    dr.Item("DRVOR") = strText
                    dr.Item("PROGRAMM") = Name
                    dr.Item("BENUTZER") = AppVar.BENUTZER
                    dtKAVOR.Rows.Add(dr)
                    daKAVOR.Update(dtKAVOR)
                Else
                    strText = dtKAVOR.Rows.Item(0).Item("DRVOR")
                End If
                ' CB_2008 is always checked on load whatever Mit_2008 holds.
                CB_2008.Checked = True
                ' A missing key reads as empty and leaves the menu unchecked. Only "T" turns it on
                ' and also applies the bold fonts right away through L_SCHRIST.
                If iBSStr(GL.GetItemID(strText, "tsm_SCHRIST")) = "" Then
                    tsm_SCHRIST.Checked = False
                Else
                    If iBSStr(GL.GetItemID(strText, "tsm_SCHRIST")) = "T" Then
                        tsm_SCHRIST.Checked = True
                        L_SCHRIST()
                    Else
                        tsm_SCHRIST.Checked = False
                    End If
                End If
                If iBSStr(GL.GetItemID(strText, "Mit_NUA")).Trim = "" Then
                    CB_NUA.Checked = False
                Else
                    If iBSStr(GL.GetItemID(strText, "Mit_NUA")).Trim = "T" Then
                        CB_NUA.Checked = True
                    Else
                        CB_NUA.Checked = False
                    End If
                End If
                ' Unlike the other flags, an empty Mit_NU4 defaults to checked, which matches the
                ' "T" written into a new row.
                If iBSStr(GL.GetItemID(strText, "Mit_NU4")).Trim = "" Then
                    CB_NU4.Checked = True
                Else
                    If iBSStr(GL.GetItemID(strText, "Mit_NU4")).Trim = "T" Then
                        CB_NU4.Checked = True
                    Else
                        CB_NU4.Checked = False
                    End If
                End If
                If iBSStr(GL.GetItemID(strText, "KAX266")).Trim = "" Then
                    CB_KAX266.Checked = False
                Else
                    If iBSStr(GL.GetItemID(strText, "KAX266")).Trim = "T" Then
                        CB_KAX266.Checked = True
                    Else
                        CB_KAX266.Checked = False
                    End If
                End If
                ' The width falls back to 60 when it is empty or below 40. For example, a saved
                ' "35" becomes "60", while "45" is kept.
                If iBSStr(GL.GetItemID(strText, "tstb_BR")).Trim = "" Then
                    tstb_BR.Text = "60"
                Else
                    tstb_BR.Text = iBSStr(GL.GetItemID(strText, "tstb_BR"))
                End If
                If iBSInt(tstb_BR.Text) < 40 Then
                    tstb_BR.Text = "60"
                End If
                x_pos = iBSInt(GL.GetItemID(strText, "X_POS"))
                y_pos = iBSInt(GL.GetItemID(strText, "Y_POS"))
                ' A centered form discards the stored coordinates. The x_pos = 0 test below then
                ' selects CenterScreen. An X of 0 alone also centers, even if Y is not 0.
                If iBSStr(GL.GetItemID(strText, "ZENTRIERT")) = "T" Then
                    tsm_CENTER.Checked = True
                    x_pos = 0
                    y_pos = 0
                End If
                If x_pos = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    SetDesktopBounds(x_pos, y_pos, Width, Height)
                End If
                ' The saved position is kept when it lies within the right and bottom edge of any
                ' screen. For example, X_POS 2000 passes with a second screen to the right of a
                ' 1920-wide primary one.
                Dim screens As Screen() = Screen.AllScreens
                Dim ok As Boolean = False
                Dim info As String = ""
                Dim scr As Screen
                Dim bounds As System.Drawing.Rectangle
                Dim scrWidth As Integer
                Dim scrHeight As Integer
                For Each scr In screens
                    info &= scr.DeviceName
                    bounds = scr.Bounds
                    scrWidth = bounds.Right
                    scrHeight = bounds.Bottom
                    If x_pos <= scrWidth AndAlso y_pos <= scrHeight Then
                        ok = True
                        Exit For
                    End If
                Next
                ' StartMerker is cleared around the click so that this reset to normal position
                ' does not count as the start-up paint. It is set to true again so that the next
                ' Paint still moves the focus to CB_2008.
                If Not ok Then
                    StartMerker = False
                    tsm_NORM.PerformClick()
                    StartMerker = True
                End If
                ' An empty value or "P" selects PDF, "V", "D" and "W" select their boxes, and any
                ' other value, including the "E" written for CB_EXL, selects Excel.
                If iBSStr(GL.GetItemID(strText, "AUSGABE")).Trim = "" Then
                    CB_PDF.Checked = True
                Else
                    If iBSStr(GL.GetItemID(strText, "AUSGABE")).Trim = "P" Then
                        CB_PDF.Checked = True
                    Else
                        If iBSStr(GL.GetItemID(strText, "AUSGABE")).Trim = "V" Then
                            CB_VOR.Checked = True
                        Else
                            If iBSStr(GL.GetItemID(strText, "AUSGABE")).Trim = "D" Then
                                CB_DRD.Checked = True
                            Else
                                If iBSStr(GL.GetItemID(strText, "AUSGABE")).Trim = "W" Then
                                    CB_DRW.Checked = True
                                Else
                                    CB_EXL.Checked = True
                                End If
                            End If
                        End If
                    End If
                End If
                DD_DRU.Text = iBSStr(GL.GetItemID(strText, "DD_DRU"))
                ' The comment text is read only for a stored template. When the key is empty,
                ' DD_DV is set to KAL266 and DRUVOR_KOM is left unchanged.
                If iBSStr(GL.GetItemID(strText, "Vorlage")).Trim = "" Then
                    DD_DV.Value = "KAL266"
                Else
                    DD_DV.Value = iBSStr(GL.GetItemID(strText, "Vorlage")).Trim
                    clsKommentar = New GL.LLKommentar
                    Try
                        ' Only the part before "-->" is the template file name. For example,
                        ' "KAL266-->Kopie" reads DRUCKVORLAGEN\KAL266.LST. A failure while reading
                        ' the comment is ignored so the remaining settings still load.
                        strFelder = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
                        clsKommentar.LeseKommentar(DRUCKVORLAGEN & "\" & strFelder(0) & ".LST", GL.iBSVariable.GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text)
                    Catch ex As Exception

                    End Try
                End If
            Catch ex As Exception
                Dim strS As New StackTrace
                Dim Fenster As New GL.Fehlermeldung(strS, ex)
            End Try


        End Using

    End Sub

    ''' <summary>
    ''' Saves the current control states into this user's KAVOR row, using the same keys that
    ''' L_HOLE_VG reads.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim dr As DataRow
        Dim strText As String

        Using cmdD As New OdbcCommand

            cmdD.Parameters.Clear()

            Try
                cmdD.Connection = cnnPGMKAIBS
                cmdD.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                cmdD.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Name
                cmdD.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                cmdD.CommandType = CommandType.Text
                daKAVOR.SelectCommand = cmdD
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                Dim tcbWBK As New OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = tcbWBK.GetInsertCommand(True)
                daKAVOR.UpdateCommand = tcbWBK.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = tcbWBK.GetDeleteCommand(True)
                strText = ""
                ' Expects the row that L_HOLE_VG creates. With no row, this index throws and the
                ' error is reported by the catch below without saving anything.
                strText = dtKAVOR.Rows.Item(0).Item("DRVOR")
                dr = dtKAVOR.Rows.Item(0)
                ' Mit_2008 is only ever set to "T" here. An unchecked box leaves the stored value
                ' as it was.
                If CB_2008.Checked Then
                    GL.PutItemID(strText, "Mit_2008", "T")
                End If
                ' The current window location is saved. L_HOLE_VG later restores it unless
                ' ZENTRIERT is "T".
                GL.PutItemID(strText, "X_POS", Me.Location.X)
                GL.PutItemID(strText, "Y_POS", Me.Location.Y)
                GL.PutItemID(strText, "Vorlage", DD_DV.Value)
                GL.PutItemID(strText, "DD_DRU", DD_DRU.Text)
                ' If no output box is checked, AUSGABE keeps its previous value.
                If CB_PDF.Checked Then
                    GL.PutItemID(strText, "AUSGABE", "P")
                Else
                    If CB_VOR.Checked Then
                        GL.PutItemID(strText, "AUSGABE", "V")
                    Else
                        If CB_DRD.Checked Then
                            GL.PutItemID(strText, "AUSGABE", "D")
                        Else
                            If CB_DRW.Checked Then
                                GL.PutItemID(strText, "AUSGABE", "W")
                            Else
                                If CB_EXL.Checked Then
                                    GL.PutItemID(strText, "AUSGABE", "E")
                                End If
                            End If
                        End If
                    End If
                End If
                If tsm_CENTER.Checked Then
                    GL.PutItemID(strText, "ZENTRIERT", "T")
                Else
                    GL.PutItemID(strText, "ZENTRIERT", "F")
                End If
                If tsm_SCHRIST.Checked Then
                    GL.PutItemID(strText, "tsm_SCHRIST", "T")
                Else
                    GL.PutItemID(strText, "tsm_SCHRIST", "F")
                End If
                If CB_NUA.Checked Then
                    GL.PutItemID(strText, "Mit_NUA", "T")
                Else
                    GL.PutItemID(strText, "Mit_NUA", "F")
                End If
                If CB_NU4.Checked Then
                    GL.PutItemID(strText, "Mit_NU4", "T")
                Else
                    GL.PutItemID(strText, "Mit_NU4", "F")
                End If
                If CB_KAX266.Checked Then
                    GL.PutItemID(strText, "KAX266", "T")
                Else
                    GL.PutItemID(strText, "KAX266", "F")
                End If
                GL.PutItemID(strText, "tstb_BR", tstb_BR.Text)


                dr.Item("DRVOR") = strText
                dr.Item("PROGRAMM") = Name
                dr.Item("BENUTZER") = AppVar.BENUTZER
                ' The row already exists, so Update issues the generated UPDATE command for it.
                daKAVOR.Update(dtKAVOR)

            Catch ex As Exception
                Dim strS As New StackTrace
                Dim Fenster As New GL.Fehlermeldung(strS, ex)
                Exit Sub
            End Try

        End Using

    End Sub
    ''' <summary>
    ''' Runs the form's start-up in an order that matters. The access check comes first. The
    ''' connections are opened before any loader queries them. L_HOLE_VG runs before the CB_BA and
    ''' printer logic, because both depend on the values it restores.
    ''' </summary>
    Public Sub L_START()

        Dim strU, strD As String
        Dim prndoc As Printing.PrintDocument

        ' When the variant list contains "266", the user sees the no-access message with a single
        ' OK button and the form closes before any connection is opened.
        If VerboteneVarianten.IndexOf("266") >= 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Auf dieses Programm haben Sie leider keinen Zugriff!")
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
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0

            ASK()
            Me.Close()
            Exit Sub
        End If

        iBS_SetStatusText("")
        Refresh()
        KASOUT.START_INI()
        L_SCHRIST()
        PALAB(Me)
        UPB.Width = 250
        UPB.Hide()
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        ' A failed open only sets DollarStatus to -999 and start-up continues. Later queries on
        ' the closed connection then fail in their own catch blocks.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
        End Try

        Text = Me_Text
        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H
        ' On a screen lower than 555 pixels, the form is shortened to fit, and the panel is
        ' unanchored from the bottom so it does not stretch. For example, a height of 500 gives a
        ' form 450 high.
        If SCREEN_VER < 555 Then
            Panel1.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
            Me.Height = SCREEN_VER - 50
        End If

        Dim cmdD As New OdbcCommand

        cmdD.Parameters.Clear()

        ' The fill gives dtKABKOA its columns along with any rows for FIRMA -1. The command
        ' builder below needs this SELECT to generate the commands used by later updates through
        ' daKABKOA. An error in either step ends L_START early, so the settings and printer list
        ' are not loaded.
        Try
            cmdD.Connection = cnnPGMKAIBS
            cmdD.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = -1"
            cmdD.CommandType = CommandType.Text
            daKABKOA.SelectCommand = cmdD
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)
        Catch ex As Exception
            Dim strS As New StackTrace
            Dim Fenster As New GL.Fehlermeldung(strS, ex)
            Exit Sub
        Finally

        End Try

        Try
            cbKABKOA = New OdbcCommandBuilder(daKABKOA)
            daKABKOA.InsertCommand = cbKABKOA.GetInsertCommand(True)
            daKABKOA.UpdateCommand = cbKABKOA.GetUpdateCommand(True)
            daKABKOA.DeleteCommand = cbKABKOA.GetDeleteCommand(True)
        Catch ex As Exception
            Dim strS As New StackTrace
            Dim Fenster As New GL.Fehlermeldung(strS, ex)
            Exit Sub
        Finally

        End Try

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
        DRUVOR_KOM.Appearance.ForeColor = FARBE_ANZ_V
        DRUVOR_KOM.Appearance.BackColor = FARBE_ANZ_H
        L_HOLE_DV()
        L_HOLE_VG()
        L_HOLE_PR()
        L_HOLE_EF()

        L_HOLE_BA()
        L_HOLE_PO()

        ' The project-file option is offered only when a project is set and PDF output was
        ' restored by L_HOLE_VG. Otherwise it is unchecked and locked.
        If BAUAKTE_PROJEKT = "" Then
            CB_BA.Checked = False
            CB_BA.Enabled = False
        Else
            If CB_PDF.Checked Then
                CB_BA.Checked = True
                CB_BA.Enabled = True
            Else
                CB_BA.Checked = False
                CB_BA.Enabled = False
            End If
        End If

        ' F5 stays enabled only for administrators or users with the designer right.
        If AppVar.ADMINISTRATOR Or AppVar.LL_MitDesigner Then
        Else
            F5.Enabled = False
        End If

        prndoc = New Printing.PrintDocument

        ' strU starts as the default printer. If that name is empty, it becomes the first
        ' installed printer in the loop.
        strU = prndoc.PrinterSettings.PrinterName

        For Each strD In Printing.PrinterSettings.InstalledPrinters
            DD_DRU.Items.Add(strD)
            If strU = "" Then
                strU = strD
            End If
        Next
        DD_DRU.ForeColor = FARBE_ANZ_V
        DD_DRU.BackColor = FARBE_ANZ_H

        ' A printer restored from DD_DRU by L_HOLE_VG wins. The default is filled in only when
        ' nothing was stored.
        If DD_DRU.Text = "" Then
            DD_DRU.Text = strU
        End If

        H_LO.Appearance.ForeColor = FARBE_ANZ_V
        H_LO.Appearance.BackColor = FARBE_ANZ_H
        H_MA.Appearance.ForeColor = FARBE_ANZ_V
        H_MA.Appearance.BackColor = FARBE_ANZ_H
        H_GE.Appearance.ForeColor = FARBE_ANZ_V
        H_GE.Appearance.BackColor = FARBE_ANZ_H
        H_NU.Appearance.ForeColor = FARBE_ANZ_V
        H_NU.Appearance.BackColor = FARBE_ANZ_H
        H_VNR.Appearance.ForeColor = FARBE_ANZ_V
        H_VNR.Appearance.BackColor = FARBE_ANZ_H
        H_DATUM.Appearance.ForeColor = FARBE_ANZ_V
        H_DATUM.Appearance.BackColor = FARBE_ANZ_H

        ' The tsm_KA entries are shown only for the user "demo" or for a company name containing
        ' either listed word, matched case-insensitively.
        If AppVar.BENUTZER = "demo" Or (AppVar.BEZ_FIRMA.ToLower.IndexOf("musterbau") >= 0) Or AppVar.BEZ_FIRMA.ToLower.IndexOf("beispielfirma") >= 0 Then
            tsm_KA.Visible = True
            tss_KA.Visible = True
        End If


    End Sub
    ''' <summary>
    ''' Sets the form's fonts from the global SCHRIST setting and the tsm_SCHRIST menu. A global
    ''' "Bold" always wins. Otherwise a checked menu gives bold, and regular type is applied only
    ''' when SCHRIST is "Regular". In any other case the fonts are left unchanged. The loops reach
    ''' only the form's direct child controls, so the header controls are also set by name.
    ''' </summary>
    Private Sub L_SCHRIST()
        Dim ctlR As Control

        If SCHRIST = "Bold" Then
            For Each ctlR In Me.Controls
                ctlR.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
            H_LO.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_MA.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_GE.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_NU.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_SUM.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Exit Sub
        End If
        If tsm_SCHRIST.Checked Then
            For Each ctlR In Me.Controls
                ctlR.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
            H_LO.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_MA.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_GE.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_NU.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_SUM.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Else
            If SCHRIST = "Regular" Then
                For Each ctl As Control In Me.Controls
                    ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                Next
                H_LO.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                H_MA.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                H_GE.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                H_NU.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                H_SUM.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Acts once after start-up, while StartMerker is true. The flag is cleared first so that later
    ''' repaints do not take the focus again.
    ''' </summary>
    Private Sub KAL266_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If Not StartMerker Then Exit Sub
        StartMerker = False
        CB_2008.Focus()
    End Sub
    ''' <summary>
    ''' Translation runs after L_START, so it works on the title and controls as L_START left them.
    ''' </summary>
    Private Sub KAL266_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        L_START()
        iBSTranslate.iBSTranslateControl(Me)
    End Sub

End Class
