' Sets up a settings-driven form that tracks digit counts for four number kinds: Teilleistung,
' Material, Gerät and Lohn. L_HOLE_VG reads one shared settings record for program STAUF and user
' ALLE from the KAVOR table through ODBC, and creates it with defaults when it is missing. It then
' places the window and fills the five digit fields of each number kind. Last, it calls L_RECHNEN,
' which adds up each group's five fields into its total field and warns when a total is too large.
' The per-group flags and the window position all live in the single DRVOR string of that record.
Imports System.Data
Imports System.Data.Odbc
Imports System.Deployment.Application
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Win.UltraWinGrid.WordWriter
Imports Infragistics.Win.UltraWinToolbars
Imports System.Drawing.Printing
Imports System.ArgumentException
Imports System.Resources
Imports System.Data.SqlClient
Imports Ionic.Zip
Imports System.Net.Mail
Imports GL

Partial Public Class KASSM025
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' For each group in turn, adds the five field values, stores the total in that group's _ist
    ''' field and shows a warning dialog if the total is over the limit. The limit is 15 for the TL,
    ''' MA and GE groups and 10 for the LO group. Example: TL fields 5, 4, 3, 2, 2 give 16, so the
    ''' TL warning appears. LO fields 3, 3, 2, 1, 1 give 10, which is not over 10, so no LO warning
    ''' appears.
    ''' </summary>
    Private Sub L_RECHNEN()
        Dim SUMME, ST1, ST2, ST3, ST4, ST5 As Integer

        ST5 = iBSInt(tl_st5.Value)
        ST4 = iBSInt(tl_st4.Value)
        ST3 = iBSInt(tl_st3.Value)
        ST2 = iBSInt(tl_st2.Value)
        ST1 = iBSInt(tl_st1.Value)

        ' The five values are already integers, so the total is their plain sum, and empty fields
        ' count as whatever iBSInt returns for them.
        SUMME = Math.Round(ST5 + ST4 + ST3 + ST2 + ST1, 0, MidpointRounding.AwayFromZero)

        tl_ist.Value = SUMME
        If SUMME > 15 Then
            ' ASKText is emptied first so that only this message's keys reach ASK. Only T0 carries
            ' text and only B0 carries a label, so the dialog has one line and a single OK button.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stellenanzahl der Teilleistungsnummer ist zu lang!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ' A warning does not stop the method, so the later groups are still totalled. Several
            ' dialogs can therefore appear one after another.
            ASK()
        End If

        ST5 = iBSInt(ma_st5.Value)
        ST4 = iBSInt(ma_st4.Value)
        ST3 = iBSInt(ma_st3.Value)
        ST2 = iBSInt(ma_st2.Value)
        ST1 = iBSInt(ma_st1.Value)

        SUMME = Math.Round(ST5 + ST4 + ST3 + ST2 + ST1, 0, MidpointRounding.AwayFromZero)

        ma_ist.Value = SUMME
        If SUMME > 15 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stellenanzahl der Materialnummer ist zu lang!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
        End If

        ST5 = iBSInt(ge_st5.Value)
        ST4 = iBSInt(ge_st4.Value)
        ST3 = iBSInt(ge_st3.Value)
        ST2 = iBSInt(ge_st2.Value)
        ST1 = iBSInt(ge_st1.Value)

        SUMME = Math.Round(ST5 + ST4 + ST3 + ST2 + ST1, 0, MidpointRounding.AwayFromZero)

        ' Same total and limit check as the TL and MA groups, applied to the GE fields.
        ge_ist.Value = SUMME
        If SUMME > 15 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stellenanzahl der Gerätenummer ist zu lang!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
        End If

        ST5 = iBSInt(lo_st5.Value)
        ST4 = iBSInt(lo_st4.Value)
        ST3 = iBSInt(lo_st3.Value)
        ST2 = iBSInt(lo_st2.Value)
        ST1 = iBSInt(lo_st1.Value)

        SUMME = Math.Round(ST5 + ST4 + ST3 + ST2 + ST1, 0, MidpointRounding.AwayFromZero)

        lo_ist.Value = SUMME
        ' The LO group uses the lower limit of 10 where the other three groups use 15.
        If SUMME > 10 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stellenanzahl der Lohnnummer ist zu lang!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
        End If

    End Sub

#Region "Lade Vorgaben"
    ''' <summary>
    ''' Loads the STAUF settings, places the window, fills the four groups' digit fields and flags,
    ''' and colours the controls. The totals are computed through L_RECHNEN, so an out-of-range
    ''' saved setting raises its warning while the form loads.
    ''' </summary>
    Private Sub L_HOLE_VG() 'Vorgaben,Settings,Benutzereinstellungen
        Text = Me_Text
        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H
        ' Any exception up to the end of the Try block is reported through Fehlermeldung and ends
        ' the method early. In that case the F7 and F8 colours set after the block are never
        ' applied.
        Dim COMMANDKAVOR As New OdbcCommand
        COMMANDKAVOR.Parameters.Clear()
        Try
            With COMMANDKAVOR
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "STAUF"
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
                .CommandType = CommandType.Text
            End With

            daKAVOR.SelectCommand = COMMANDKAVOR

            ' The table is cleared before Fill so that calling this method again does not leave
            ' rows from an earlier load next to the new ones.
            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)

            ' The command builder derives its insert, update and delete statements from the select
            ' command set just above. It must therefore come after that assignment and before the
            ' Update call that saves a new default row.
            Dim cb As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim DRVOR As String = ""

            ' With no stored record, a default one is built and saved at once. All group flags are
            ' F, every digit count is 0 and the position is 0, 0. On a first run this gives a
            ' centred window, totals of 0 with no warnings and unchecked boxes.
            If dtKAVOR.Rows.Count = 0 Then
                Dim objrow As DataRow = dtKAVOR.NewRow
                PutItemID(DRVOR, "TL_GRU", "F")
                PutItemID(DRVOR, "MA_GRU", "F")
                PutItemID(DRVOR, "GE_GRU", "F")
                PutItemID(DRVOR, "LO_GRU", "F")
                PutItemID(DRVOR, "TL_ST5", "0")
                PutItemID(DRVOR, "TL_ST4", "0")
                PutItemID(DRVOR, "TL_ST3", "0")
                PutItemID(DRVOR, "TL_ST2", "0")
                PutItemID(DRVOR, "TL_ST1", "0")
                PutItemID(DRVOR, "MA_ST5", "0")
                PutItemID(DRVOR, "MA_ST4", "0")
                PutItemID(DRVOR, "MA_ST3", "0")
                PutItemID(DRVOR, "MA_ST2", "0")
                PutItemID(DRVOR, "MA_ST1", "0")
                PutItemID(DRVOR, "GE_ST5", "0")
                PutItemID(DRVOR, "GE_ST4", "0")
                PutItemID(DRVOR, "GE_ST3", "0")
                PutItemID(DRVOR, "GE_ST2", "0")
                PutItemID(DRVOR, "GE_ST1", "0")
                PutItemID(DRVOR, "LO_ST5", "0")
                PutItemID(DRVOR, "LO_ST4", "0")
                PutItemID(DRVOR, "LO_ST3", "0")
                PutItemID(DRVOR, "LO_ST2", "0")
                PutItemID(DRVOR, "LO_ST1", "0")
                PutItemID(DRVOR, "X_POS", "0")
                PutItemID(DRVOR, "Y_POS", "0")
                objrow.Item("DRVOR") = DRVOR
                objrow.Item("PROGRAMM") = "STAUF"
                objrow.Item("BENUTZER") = "ALLE"
                dtKAVOR.Rows.Add(objrow)
                daKAVOR.Update(dtKAVOR)
            Else
                ' When a record exists, only the first row is used, even if the query returned
                ' more.
                DRVOR = CType(dtKAVOR.Rows(0).Item("DRVOR"), System.String)
            End If

            x_pos = iBSInt(GetItemID(DRVOR, "X_POS"))
            y_pos = iBSInt(GetItemID(DRVOR, "Y_POS"))

            ' A stored X position of 0 means no saved position, so the form is centred. The Y
            ' value is then ignored, even if it is not 0.
            If x_pos = 0 Then
                StartPosition = FormStartPosition.CenterScreen
            Else
                SetDesktopBounds(x_pos, y_pos, Width, Height)
            End If

            Dim screens = Screen.AllScreens
            Dim screenOk As Boolean = False
            Dim screenbeschreibung As String = ""

            ' The saved position is accepted if it is not past the right or bottom edge of one of the
            ' screens. The loop stops at the first such screen.
            For Each scr As Screen In screens
                screenbeschreibung = screenbeschreibung & scr.DeviceName
                Dim w As Integer = scr.Bounds.Width
                Dim h As Integer = scr.Bounds.Height
                If x_pos <= scr.Bounds.Right AndAlso y_pos <= scr.Bounds.Bottom Then
                    screenOk = True
                    Exit For
                End If
            Next

            ' If no screen accepted the saved position, the tsm_NORM menu item is clicked in code.
            ' StartMerker is held False only for the length of that click and is set back to True
            ' right after.
            If screenOk = False Then

                StartMerker = False

                tsm_NORM.PerformClick()

                StartMerker = True

            End If

            ' Each group's five digit counts are read from DRVOR by key and written into their
            ' fields, and the fields are given the display colours. The same pattern repeats for
            ' the MA, GE and LO groups below.
            tl_st5.Value = iBSInt(GetItemID(DRVOR, "TL_ST5"))
            tl_st4.Value = iBSInt(GetItemID(DRVOR, "TL_ST4"))
            tl_st3.Value = iBSInt(GetItemID(DRVOR, "TL_ST3"))
            tl_st2.Value = iBSInt(GetItemID(DRVOR, "TL_ST2"))
            tl_st1.Value = iBSInt(GetItemID(DRVOR, "TL_ST1"))
            tl_st5.Appearance.ForeColor = FARBE_ANZ_V
            tl_st5.Appearance.BackColor = FARBE_ANZ_H
            tl_st4.Appearance.ForeColor = FARBE_ANZ_V
            tl_st4.Appearance.BackColor = FARBE_ANZ_H
            tl_st3.Appearance.ForeColor = FARBE_ANZ_V
            tl_st3.Appearance.BackColor = FARBE_ANZ_H
            tl_st2.Appearance.ForeColor = FARBE_ANZ_V
            tl_st2.Appearance.BackColor = FARBE_ANZ_H
            tl_st1.Appearance.ForeColor = FARBE_ANZ_V
            tl_st1.Appearance.BackColor = FARBE_ANZ_H

            ma_st5.Value = iBSInt(GetItemID(DRVOR, "MA_ST5"))
            ma_st4.Value = iBSInt(GetItemID(DRVOR, "MA_ST4"))
            ma_st3.Value = iBSInt(GetItemID(DRVOR, "MA_ST3"))
            ma_st2.Value = iBSInt(GetItemID(DRVOR, "MA_ST2"))
            ma_st1.Value = iBSInt(GetItemID(DRVOR, "MA_ST1"))
            ma_st5.Appearance.ForeColor = FARBE_ANZ_V
            ma_st5.Appearance.BackColor = FARBE_ANZ_H
            ma_st4.Appearance.ForeColor = FARBE_ANZ_V
            ma_st4.Appearance.BackColor = FARBE_ANZ_H
            ma_st3.Appearance.ForeColor = FARBE_ANZ_V
            ma_st3.Appearance.BackColor = FARBE_ANZ_H
            ma_st2.Appearance.ForeColor = FARBE_ANZ_V
            ma_st2.Appearance.BackColor = FARBE_ANZ_H
            ma_st1.Appearance.ForeColor = FARBE_ANZ_V
            ma_st1.Appearance.BackColor = FARBE_ANZ_H

            ge_st5.Value = iBSInt(GetItemID(DRVOR, "GE_ST5"))
            ge_st4.Value = iBSInt(GetItemID(DRVOR, "GE_ST4"))
            ge_st3.Value = iBSInt(GetItemID(DRVOR, "GE_ST3"))
            ge_st2.Value = iBSInt(GetItemID(DRVOR, "GE_ST2"))
            ge_st1.Value = iBSInt(GetItemID(DRVOR, "GE_ST1"))
            ge_st5.Appearance.ForeColor = FARBE_ANZ_V
            ge_st5.Appearance.BackColor = FARBE_ANZ_H
            ge_st4.Appearance.ForeColor = FARBE_ANZ_V
            ge_st4.Appearance.BackColor = FARBE_ANZ_H
            ge_st3.Appearance.ForeColor = FARBE_ANZ_V
            ge_st3.Appearance.BackColor = FARBE_ANZ_H
            ge_st2.Appearance.ForeColor = FARBE_ANZ_V
            ge_st2.Appearance.BackColor = FARBE_ANZ_H
            ge_st1.Appearance.ForeColor = FARBE_ANZ_V
            ge_st1.Appearance.BackColor = FARBE_ANZ_H

            lo_st5.Value = iBSInt(GetItemID(DRVOR, "LO_ST5"))
            lo_st4.Value = iBSInt(GetItemID(DRVOR, "LO_ST4"))
            lo_st3.Value = iBSInt(GetItemID(DRVOR, "LO_ST3"))
            lo_st2.Value = iBSInt(GetItemID(DRVOR, "LO_ST2"))
            lo_st1.Value = iBSInt(GetItemID(DRVOR, "LO_ST1"))
            lo_st5.Appearance.ForeColor = FARBE_ANZ_V
            lo_st5.Appearance.BackColor = FARBE_ANZ_H
            lo_st4.Appearance.ForeColor = FARBE_ANZ_V
            lo_st4.Appearance.BackColor = FARBE_ANZ_H
            lo_st3.Appearance.ForeColor = FARBE_ANZ_V
            lo_st3.Appearance.BackColor = FARBE_ANZ_H
            lo_st2.Appearance.ForeColor = FARBE_ANZ_V
            lo_st2.Appearance.BackColor = FARBE_ANZ_H
            lo_st1.Appearance.ForeColor = FARBE_ANZ_V
            lo_st1.Appearance.BackColor = FARBE_ANZ_H

            ' Totals are computed only after all 20 digit fields have been filled, so each group's
            ' sum uses the loaded values rather than values left over in the fields.
            L_RECHNEN()

            ' A group box is checked only when its stored flag is exactly T, and any other value,
            ' including the default F, leaves it unchecked. For MA, GE and LO the value is trimmed
            ' before the comparison.
            If iBSStr(GetItemID(DRVOR, "TL_GRU")) = "T" Then CB_TL.Checked = True Else CB_TL.Checked = False
            If iBSStr(GetItemID(DRVOR, "MA_GRU")).Trim = "T" Then CB_MA.Checked = True Else CB_MA.Checked = False
            If iBSStr(GetItemID(DRVOR, "GE_GRU")).Trim = "T" Then CB_GE.Checked = True Else CB_GE.Checked = False
            If iBSStr(GetItemID(DRVOR, "LO_GRU")).Trim = "T" Then CB_LO.Checked = True Else CB_LO.Checked = False

        Catch ex As System.Exception
            Dim FM = New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            ' The command is disposed on every path, including the early exit from the Catch
            ' block.
            If Not COMMANDKAVOR Is Nothing Then COMMANDKAVOR.Dispose()
        End Try


        ' The F7 and F8 controls get their colours only after a load with no exception.
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

    End Sub

#End Region

End Class
