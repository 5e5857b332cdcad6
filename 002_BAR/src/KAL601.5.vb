' Backs the KAL601 form: on startup it opens two ODBC connections, restores per-user form
' settings, fills the printer list, prepares a shared KABKOA table and adapter, and then checks
' whether the current user or company may run the program. Per-user settings live in one KAVOR row
' per form name and user, as a single key-value string in DRVOR read and written with GL.GetItemID
' and GL.PutItemID. L_HOLE_VG reads that row, creating it when missing, and L_SETZE_VG rewrites it
' from the current controls. L_HOLE_MW looks up a tax rate by key and stores it in the field
' mwst_satz, choosing between firm-specific and group-wide rate tables from a global parameter
' row. All four methods share the form's connections, adapters and tables, so the connections
' opened in L_START must be open first.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System.Drawing.Printing
Imports Aloaha_ZUGFeRD
Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders


Imports AppVar = VB_Libs.ApplicationVariables
Imports BAR_Global = VB_Libs.Global_variables
Imports BAR_Subs = VB_Libs.Sub_and_functions


Partial Public Class KAL601
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Sets mwst_satz for the tax key _ustnr. By default it looks in GLSL_UST under the user's firm
    ''' and group "GLOBAL". If the FISTAMM parameter row has GLOBAL = "T" and SL_UST = "G", it uses
    ''' firm 0 and the group from SL_UST_GRP instead. Example: GLOBAL "T", SL_UST "G", SL_UST_GRP
    ''' "A" gives the query FIRMA 0, GRP "A", SL_UST _ustnr.
    ''' </summary>
    Private Sub L_HOLE_MW(_ustnr As Int32)

        Dim mwst_ber As Boolean = False
        Dim mwst_schl As String = ""

        Dim m_US_FIRMA As Int32 = BAR_Global.US_FIRMA
        Dim _grp As String = "GLOBAL"

        ' Any failure of this parameter query is swallowed, so the lookup below falls back to the
        ' user's firm and group "GLOBAL".
        Using fAC1 As New OdbcCommand
            Try

                fAC1.Parameters.Clear()
                fAC1.Connection = cnnPGMDBIBS
                fAC1.CommandText = "SELECT * FROM FISTAMM WHERE FIRMA = ? AND IDENT = ? AND SO_NR = ? AND BENUTZER = ?"
                fAC1.Parameters.Add("FIRMA", OdbcType.Int).Value = m_US_FIRMA
                fAC1.Parameters.Add("IDENT", OdbcType.Char).Value = "PARA"
                fAC1.Parameters.Add("SO_NR", OdbcType.Char).Value = "FIGLOBAL"
                fAC1.Parameters.Add("BENUTZER", OdbcType.Char).Value = "*"
                fAC1.CommandType = CommandType.Text

                daFISTAMM.SelectCommand = fAC1

                dtFISTAMM = New DataTable
                daFISTAMM.Fill(dtFISTAMM)

                If dtFISTAMM.Rows.Count > 0 Then

                    ' DATEN is a key-value string; each setting is pulled out by its key with
                    ' GL.GetItemID.
                    Dim daten As String = dtFISTAMM.Rows(0)("DATEN")
                    If (GL.iBSStr(GL.GetItemID(daten, "GLOBAL"))).Trim = "T" Then
                        mwst_ber = True
                    Else
                        mwst_ber = False
                    End If
                    mwst_schl = GL.iBSStr(GL.GetItemID(daten, "SL_UST")).Trim

                    ' Both conditions are needed; a "G" key without the GLOBAL flag keeps the
                    ' firm-specific lookup.
                    If mwst_ber And mwst_schl = "G" Then
                        _grp = GL.iBSStr(GL.GetItemID(daten, "SL_UST_GRP")).Trim
                        m_US_FIRMA = 0
                    End If

                End If

            Catch ex As Exception

            End Try
        End Using


        Using fAC2 As New OdbcCommand


            Try

                fAC2.Parameters.Clear()
                fAC2.Connection = cnnPGMDBIBS
                fAC2.CommandText = "SELECT * FROM GLSL_UST WHERE FIRMA = ? AND GRP = ? AND SL_UST = ?"
                fAC2.Parameters.Add("FIRMA", OdbcType.Int).Value = m_US_FIRMA
                fAC2.Parameters.Add("GRP", OdbcType.Char).Value = _grp
                fAC2.Parameters.Add("SL_UST", OdbcType.Int).Value = _ustnr
                fAC2.CommandType = CommandType.Text

                daGLSL_UST.SelectCommand = fAC2

                dtGLSL_UST = New DataTable
                daGLSL_UST.Fill(dtGLSL_UST)

                ' No rate found for this firm, group and key. The user is told through the shared
                ' ASK dialog, and execution continues to the fallback rate below.
                If dtGLSL_UST.Rows.Count = 0 Then

                    ' ASKText is rebuilt from empty: T0 to T5 carry the text lines, B0 to B5 the
                    ' button captions, and BI a code that is passed on to ASK.
                    BAR_Global.ASKText = ""
                    GL.PutItemID(BAR_Global.ASKText, "T0", "Keine Umsatzsteuerdaten mit dem Schlüssel: '" & _ustnr & "' gefunden!")
                    GL.PutItemID(BAR_Global.ASKText, "T1", "")
                    GL.PutItemID(BAR_Global.ASKText, "T2", "")
                    GL.PutItemID(BAR_Global.ASKText, "T3", "")
                    GL.PutItemID(BAR_Global.ASKText, "T4", "")
                    GL.PutItemID(BAR_Global.ASKText, "T5", "")

                    GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
                    GL.PutItemID(BAR_Global.ASKText, "B1", "")
                    GL.PutItemID(BAR_Global.ASKText, "B2", "")
                    GL.PutItemID(BAR_Global.ASKText, "B3", "")
                    GL.PutItemID(BAR_Global.ASKText, "B4", "")
                    GL.PutItemID(BAR_Global.ASKText, "B5", "")

                    GL.PutItemID(BAR_Global.ASKText, "BI", "W")

                    BAR_Global.DollarStatus = 0
                    Call BAR_Subs.ASK()

                End If

            Catch ex As Exception

                ' When the rate query itself fails, the error is reported and the method leaves
                ' without touching mwst_satz, so the previous value stays.
                Dim myST As New StackTrace
                Dim f As New GL.Fehlermeldung(myST, ex, False, "")

                Exit Sub
            End Try

        End Using
        ' Row 0 is read even when the table is empty; the resulting exception sets the fallback
        ' rate of 19.
        Try
            mwst_satz = GL.iBSDec(dtGLSL_UST.Rows(0)("SATZ"))
        Catch ex As Exception
            mwst_satz = 19
        End Try

    End Sub

    ''' <summary>
    ''' Loads the saved settings for this form and user and applies them to the window position,
    ''' output mode, printer, template, option checkboxes and the five percentage fields.
    ''' </summary>
    Private Sub L_HOLE_VG()

        Using cmdAC1 As New OdbcCommand
            cmdAC1.Parameters.Clear()

            Try


                cmdAC1.Connection = cnnPGMKAIBS
                cmdAC1.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                cmdAC1.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
                cmdAC1.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                cmdAC1.CommandType = CommandType.Text

                ' The same adapter and table are reused by L_SETZE_VG, so the table is cleared
                ' before it is filled.
                daKAVOR.SelectCommand = cmdAC1

                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)

                ' The builder commands let daKAVOR.Update insert the new row here and let
                ' L_SETZE_VG later update it.
                Dim cbK As New OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = cbK.GetInsertCommand(True)
                daKAVOR.UpdateCommand = cbK.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = cbK.GetDeleteCommand(True)

                Dim Value0 As String = ""

                ' This is the first run for this form and user. A row with position 0,0 is created
                ' and saved at once, so L_SETZE_VG always finds row 0.
                If dtKAVOR.Rows.Count = 0 Then

                    Dim drKAVOR As DataRow = dtKAVOR.NewRow

                    GL.PutItemID(Value0, "X_POS", "0")
                    GL.PutItemID(Value0, "Y_POS", "0")

                    drKAVOR("DRVOR") = Value0
                    drKAVOR("PROGRAMM") = Me.Name
                    drKAVOR("BENUTZER") = AppVar.BENUTZER

                    dtKAVOR.Rows.Add(drKAVOR)
                    daKAVOR.Update(dtKAVOR)

                Else

                    Value0 = dtKAVOR.Rows(0)("DRVOR")

                End If

                x_pos = GL.iBSInt(GL.GetItemID(Value0, "X_POS"))
                y_pos = GL.iBSInt(GL.GetItemID(Value0, "Y_POS"))

                ' Saved coordinates above 500 are discarded. Example: X_POS 620, Y_POS 100 becomes
                ' x_pos 0, which then centres the form.
                If x_pos > 500 Then
                    x_pos = 0
                End If

                If y_pos > 500 Then
                    y_pos = 0
                End If

                ' A zero in either coordinate means no usable position, so the form is centred
                ' instead of placed.
                If x_pos = 0 Or y_pos = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
                End If

                Dim screens() As Screen = Screen.AllScreens

                Dim blo As Boolean = True
                Dim x As Int32
                Dim y As Int32

                Dim MyScreen As String = ""

                ' blo turns False as soon as any screen's width is smaller than x_pos or its
                ' height smaller than y_pos. The loop compares only sizes, not screen origins.
                For Each scr As Screen In screens

                    MyScreen = MyScreen & scr.DeviceName
                    x = scr.Bounds.Width
                    y = scr.Bounds.Height

                    If x_pos > x Then
                        blo = False
                        Exit For
                    End If
                    If y_pos > y Then
                        blo = False
                        Exit For
                    End If
                Next

                ' L_START set StartMerker to True before calling this method. It is False only
                ' while the tsm_NORM click runs and is then restored to True.
                If blo = False Then

                    StartMerker = False
                    tsm_NORM.PerformClick()
                    StartMerker = True

                End If

                ' The saved printer name is set before L_START fills the list. L_START keeps it
                ' and only uses its default printer when this text is empty.
                DD_DRU.Text = GL.iBSStr(GL.GetItemID(Value0, "DD_DRU"))

                ' Output codes: empty or "P" checks CB_PDF, "V" CB_VOR, "D" CB_DRD, "W" CB_DRW,
                ' and any other value CB_EXL, for which L_SETZE_VG writes "E".
                If GL.iBSStr(GL.GetItemID(Value0, "AUSGABE")).Trim = "" Then
                    CB_PDF.Checked = True
                Else
                    If GL.iBSStr(GL.GetItemID(Value0, "AUSGABE")).Trim = "P" Then
                        CB_PDF.Checked = True

                    ElseIf GL.iBSStr(GL.GetItemID(Value0, "AUSGABE")).Trim = "V" Then
                        CB_VOR.Checked = True

                    ElseIf GL.iBSStr(GL.GetItemID(Value0, "AUSGABE")).Trim = "D" Then
                        CB_DRD.Checked = True

                    ElseIf GL.iBSStr(GL.GetItemID(Value0, "AUSGABE")).Trim = "W" Then
                        CB_DRW.Checked = True

                    Else
                        CB_EXL.Checked = True
                    End If
                End If

                ' Only "T" turns the option on and runs L_SCHRIST; an empty or any other value
                ' leaves it off.
                If GL.iBSStr(GL.GetItemID(Value0, "tsm_SCHRIST")) = "" Then
                    tsm_SCHRIST.Checked = False
                Else
                    If GL.iBSStr(GL.GetItemID(Value0, "tsm_SCHRIST")) = "T" Then
                        tsm_SCHRIST.Checked = True
                        L_SCHRIST()
                    Else
                        tsm_SCHRIST.Checked = False
                    End If
                End If

                ' Percentages are stored as whole hundredths and shown with two decimals. Example:
                ' stored 1250 displays as 12.50, with the decimal sign of the current culture.
                ' L_SETZE_VG multiplies by 100 again when saving.
                BGK_EIN.Value = (GL.iBSDec(GL.GetItemID(Value0, "EIN")) / 100).ToString("##0.00")
                BGK_EIN.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
                BGK_EIN.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

                BGK_MEN.Value = (GL.iBSDec(GL.GetItemID(Value0, "MEN")) / 100).ToString("##0.00")
                BGK_MEN.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
                BGK_MEN.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

                BGK_ZEIT.Value = (GL.iBSDec(GL.GetItemID(Value0, "ZEIT")) / 100).ToString("##0.00")
                BGK_ZEIT.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
                BGK_ZEIT.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

                BGK_UM.Value = (GL.iBSDec(GL.GetItemID(Value0, "UM")) / 100).ToString("##0.00")
                BGK_UM.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
                BGK_UM.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

                ARGE.Value = (GL.iBSDec(GL.GetItemID(Value0, "ARGE")) / 100).ToString("##0.00")
                ARGE.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
                ARGE.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

                ' As with tsm_SCHRIST, only "T" checks CB_WUG and CB_EZS.
                If GL.iBSStr(GL.GetItemID(Value0, "WUG")) = "" Then
                    CB_WUG.Checked = False
                Else
                    If GL.iBSStr(GL.GetItemID(Value0, "WUG")) = "T" Then
                        CB_WUG.Checked = True
                    Else
                        CB_WUG.Checked = False
                    End If
                End If

                If GL.iBSStr(GL.GetItemID(Value0, "EZS")) = "" Then
                    CB_EZS.Checked = False
                Else
                    If GL.iBSStr(GL.GetItemID(Value0, "EZS")) = "T" Then
                        CB_EZS.Checked = True
                    Else
                        CB_EZS.Checked = False
                    End If
                End If

                ' Without a saved template name, the template dropdown falls back to "KAL601".
                If GL.iBSStr(GL.GetItemID(Value0, "Vorlage")).Trim = "" Then
                    DD_DV.Value = "KAL601"
                Else
                    DD_DV.Value = GL.iBSStr(GL.GetItemID(Value0, "Vorlage")).Trim
                End If


            Catch ex As Exception

                ' On any error the rest of the settings are not applied; the error is reported
                ' through GL.Fehlermeldung.
                Dim myST As New StackTrace
                Dim f As New GL.Fehlermeldung(myST, ex, False, "")

                Exit Sub

            End Try

        End Using

    End Sub

    ''' <summary>
    ''' Writes the current form state back into this user's KAVOR row. Only the keys set here are
    ''' replaced in the existing DRVOR string, so any other keys stored there are kept.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Using cmdAC1 As New OdbcCommand
            cmdAC1.Parameters.Clear()

            Try

                cmdAC1.Connection = cnnPGMKAIBS
                cmdAC1.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                cmdAC1.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
                cmdAC1.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                cmdAC1.CommandType = CommandType.Text

                daKAVOR.SelectCommand = cmdAC1

                ' The row is re-read rather than taken from L_HOLE_VG's earlier fill, so the
                ' update is built from the current database contents.
                dtKAVOR.Clear()

                daKAVOR.Fill(dtKAVOR)

                Dim cbK As New OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = cbK.GetInsertCommand(True)
                daKAVOR.UpdateCommand = cbK.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = cbK.GetDeleteCommand(True)

                Dim Value0 As String = ""

                ' Requires the row that L_HOLE_VG creates. If it is missing, Rows(0) throws, which
                ' is reported and nothing is saved.
                Value0 = dtKAVOR.Rows(0)("DRVOR")

                Dim mydr As DataRow
                mydr = dtKAVOR.Rows(0)

                GL.PutItemID(Value0, "X_POS", Me.Location.X.ToString)
                GL.PutItemID(Value0, "Y_POS", Me.Location.Y.ToString)
                GL.PutItemID(Value0, "Vorlage", DD_DV.Value)

                GL.PutItemID(Value0, "DD_DRU", DD_DRU.Text)

                ' The first checked output box wins. If none is checked, AUSGABE keeps its
                ' previously saved value.
                If CB_PDF.Checked Then
                    GL.PutItemID(Value0, "AUSGABE", "P")
                ElseIf CB_VOR.Checked Then
                    GL.PutItemID(Value0, "AUSGABE", "V")
                ElseIf CB_DRD.Checked Then
                    GL.PutItemID(Value0, "AUSGABE", "D")
                ElseIf CB_DRW.Checked Then
                    GL.PutItemID(Value0, "AUSGABE", "W")
                ElseIf CB_EXL.Checked Then
                    GL.PutItemID(Value0, "AUSGABE", "E")
                End If

                If tsm_SCHRIST.Checked Then
                    GL.PutItemID(Value0, "tsm_SCHRIST", "T")
                Else
                    GL.PutItemID(Value0, "tsm_SCHRIST", "F")
                End If

                ' Example: 12.5 is saved as 1250, the hundredths format L_HOLE_VG divides back.
                GL.PutItemID(Value0, "EIN", GL.iBSInt(BGK_EIN.Value * 100))
                GL.PutItemID(Value0, "MEN", GL.iBSInt(BGK_MEN.Value * 100))
                GL.PutItemID(Value0, "ZEIT", GL.iBSInt(BGK_ZEIT.Value * 100))
                GL.PutItemID(Value0, "UM", GL.iBSInt(BGK_UM.Value * 100))
                GL.PutItemID(Value0, "ARGE", GL.iBSInt(ARGE.Value * 100))

                If CB_WUG.Checked Then
                    GL.PutItemID(Value0, "WUG", "T")
                Else
                    GL.PutItemID(Value0, "WUG", "F")
                End If

                If CB_EZS.Checked Then
                    GL.PutItemID(Value0, "EZS", "T")
                Else
                    GL.PutItemID(Value0, "EZS", "F")
                End If

                ' PROGRAMM and BENUTZER get the values the row was selected by, so the row keeps
                ' matching the same query.
                mydr("DRVOR") = Value0
                mydr("PROGRAMM") = Me.Name
                mydr("BENUTZER") = AppVar.BENUTZER

                ' Sends the change through the builder-generated UPDATE command.
                daKAVOR.Update(dtKAVOR)


            Catch ex As Exception

                Dim myST As New StackTrace
                Dim f As New GL.Fehlermeldung(myST, ex, False, "")

                Exit Sub

            End Try

        End Using

    End Sub

    ''' <summary>
    ''' Startup sequence for the form. The order matters: connections open before any query,
    ''' settings load before the printer list is filled, and the permission check runs last and may
    ''' close the form.
    ''' </summary>
    Sub L_START()

        Call L_SCHRIST()

        Call BAR_Subs.PALAB(Me)

        Call L_PB_ANZ("AUS", 0)

        Me.iBS_SetStatusText("")

        Me.Refresh()

        StartMerker = True

        UPB.Width = 495

        UTOOLTIP.Enabled = BAR_Global.TOOLTIP_EIN
        UTOOLTIP.InitialDelay = BAR_Global.TT_DELAY

        ' A connection failure only sets DollarStatus to -999. Startup continues, and the queries
        ' that follow fail inside their own handlers.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            BAR_Global.DollarStatus = -999
        End Try

        Me.Text = Me_Text

        Me.iBS_SetStatusTextWidth(9999)

        Me.iBS_StatusStrip.ForeColor = BAR_Global.STATUS_FARBE_V
        Me.iBS_StatusStrip.BackColor = BAR_Global.STATUS_FARBE_H

        ' On screens shorter than 555 pixels, the form is shortened to fit and the panel stays
        ' anchored left, top and right.
        If BAR_Global.SCREEN_VER < 555 Then
            Panel1.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
            Me.Height = BAR_Global.SCREEN_VER - 50
        End If

        F7.ForeColor = BAR_Global.F7_FARBE_V
        F7.BackColor = BAR_Global.F7_FARBE_H
        F8.ForeColor = BAR_Global.F8_FARBE_V
        F8.BackColor = BAR_Global.F8_FARBE_H
        ' Runs after StartMerker was set to True, so the restored settings see the flag as True.
        Call L_HOLE_VG()

        Call L_HOLE_PR()

        Call L_HOLE_DV()

        Call L_HOLE_BA()

        ' sDefault starts as the printer PrintDocument reports by default and is replaced by the
        ' first installed printer only when that name is empty.
        Dim objPD As New PrintDocument
        Dim sDefault As String = objPD.PrinterSettings.PrinterName
        Dim sPrint As String

        ' sDefault holds the system default printer, else the first one enumerated. It is used only
        ' when no printer was saved.
        For Each sPrint In PrinterSettings.InstalledPrinters

            DD_DRU.Items.Add(sPrint)
            If sDefault = "" Then
                sDefault = sPrint
            End If
        Next

        DD_DRU.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_DRU.BackColor = BAR_Global.FARBE_ANZ_H

        ' Keeps a printer name restored by L_HOLE_VG, even one that is no longer installed.
        If DD_DRU.Text = "" Then
            DD_DRU.Text = sDefault
        End If

        Dim fAC1 As New OdbcCommand

        fAC1.Parameters.Clear()
        Try
            fAC1.Connection = cnnPGMKAIBS
            ' Fills the shared BAR_Global.dtKABKOA with the rows where FIRMA is -1. The builder
            ' then attaches insert, update and delete commands, so changes to that table can be
            ' saved through BAR_Global.daKABKOA.
            fAC1.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = -1"
            fAC1.CommandType = CommandType.Text
            BAR_Global.daKABKOA.SelectCommand = fAC1

            BAR_Global.dtKABKOA = New DataTable
            BAR_Global.daKABKOA.Fill(BAR_Global.dtKABKOA)

        Catch ex As Exception

            Dim myST As New StackTrace
            Dim f As New GL.Fehlermeldung(myST, ex, False, "")

            Exit Sub
        Finally

        End Try

        ' The command builder works from the select command set above, so this step needs the fill
        ' before it to have succeeded; a failed fill exits earlier.
        Try

            BAR_Global.cbKABKOA = New OdbcCommandBuilder(BAR_Global.daKABKOA)

            BAR_Global.daKABKOA.InsertCommand = BAR_Global.cbKABKOA.GetInsertCommand(True)
            BAR_Global.daKABKOA.UpdateCommand = BAR_Global.cbKABKOA.GetUpdateCommand(True)
            BAR_Global.daKABKOA.DeleteCommand = BAR_Global.cbKABKOA.GetDeleteCommand(True)

        Catch ex As Exception

            Dim myST As New StackTrace
            Dim f As New GL.Fehlermeldung(myST, ex, False, "")

            Exit Sub
        Finally

        End Try

        ' The CB_BA checkbox is usable only when BAUAKTE_PROJEKT is set and PDF output is
        ' selected; otherwise it is cleared and disabled.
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


        ' OPTIONEN vom Administrator
        If AppVar.ADMINISTRATOR Or AppVar.LL_MitDesigner Then
        Else
            F5.Enabled = False
        End If

        ' From here on StartMerker is False.
        StartMerker = False

        BGK_EIN.Focus()

        ' Builds a yyyyMMdd string from the culture's date text. This works only when that text
        ' starts with a two-digit day, a separator, a two-digit month, a separator and a
        ' four-digit year.
        Dim AKT_DATUM As String = DateTime.Today.ToString.Substring(6, 4) & DateTime.Today.ToString.Substring(3, 2) & DateTime.Today.ToString.Substring(0, 2)

        ' A fixed user name or certain company-name matches end startup normally. One of those
        ' matches also requires the date string to be before a cutoff, compared as text, which
        ' follows date order because of the yyyyMMdd layout.
        If AppVar.BENUTZER = "xy" Then

            Exit Sub

        ElseIf AppVar.BEZ_FIRMA.ToLower.IndexOf("kestrelbau") >= 0 Then

            Exit Sub

        ElseIf AppVar.BEZ_FIRMA.ToLower.IndexOf("xxxx") >= 0 And AKT_DATUM < "20150228" Then

            Exit Sub

        ElseIf AppVar.BEZ_FIRMA.ToLower.IndexOf("musterbau") >= 0 Then

            Exit Sub

        Else

            ' Any other user or company gets a no-permission message, and the form closes after
            ' the dialog returns.
            BAR_Global.ASKText = ""
            GL.PutItemID(BAR_Global.ASKText, "T0", "Sie haben für dieses Programm keine Berechtigung oder die Berechtigung ist abgelaufen!")
            GL.PutItemID(BAR_Global.ASKText, "T1", "Wenden Sie sich bitte an Ihren Softwareberater!")
            GL.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.PutItemID(BAR_Global.ASKText, "T5", "")

            GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.PutItemID(BAR_Global.ASKText, "B5", "")

            GL.PutItemID(BAR_Global.ASKText, "BI", "I")

            BAR_Global.DollarStatus = 0
            Call BAR_Subs.ASK()
            Me.Close()

        End If

    End Sub


End Class
