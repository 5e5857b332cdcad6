' Shows a list of addresses and keeps each user's window and option settings in one KAVOR row,
' keyed by the form's Name and AppVar.BENUTZER, as a key/value string in DRVOR. L_HOLE_VG reads
' that string and applies the window bounds and menu checks. If the row is missing it first
' inserts a default one. L_SETZE_VG writes the current state back into the same row, both on close
' and after the normal-size reset. Shown loads the addresses in the sort order chosen by the
' CB_ADR, CB_BLA and CB_POS checkboxes. On close, when nrPROTO counts changes, the user may open a
' text protocol built from dtPROTO. StartMerker blocks tsm_NORM until the first Paint.
Imports System.Windows.Forms
Imports CYLARIA.ENTW
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports System.IO

Partial Friend Class KABAD310

    Inherits CYLARIA.ENTW.iBS.iBSForm

    Public ReadOnly Me_Text As String = "Liste der Adressen [25.05.2022]"

    Public AppVar As New AppVariable
    Private AppFarbe As New AppFarben

    Dim cnnPGMDBIBS As New Odbc.OdbcConnection
    Dim cnnPGMKAIBS As New Odbc.OdbcConnection

    ''' <summary>
    ''' daKAVOR and dtKAVOR hold the settings row for this program and user. Both L_HOLE_VG and
    ''' L_SETZE_VG rebind the select command and rebuild the insert, update and delete commands
    ''' before they write.
    ''' </summary>
    Public daKAVOR As New Odbc.OdbcDataAdapter
    Public dtKAVOR As New DataTable
    Dim daKASFIT As New Odbc.OdbcDataAdapter
    Dim dtKASFIT As New DataTable
    Dim daKABMEK As New Odbc.OdbcDataAdapter
    Dim dtKABMEK As New DataTable
    Dim daKABMED As New Odbc.OdbcDataAdapter
    Dim dtKABMED As New DataTable
    Dim daKABKTR As New Odbc.OdbcDataAdapter
    Dim dtKABKTR As New DataTable
    Dim daKABPOS As New Odbc.OdbcDataAdapter
    Dim dtKABPOS As New DataTable

    Public dtADR As New DataTable
    Public daADR As New Odbc.OdbcDataAdapter
    Public dtAUS As New DataTable

    ''' <summary>
    ''' FormClosed reports nrPROTO, writes the TEXT column of every dtPROTO row to the protocol
    ''' file, and then resets nrPROTO to zero.
    ''' </summary>
    Dim dtPROTO As New DataTable
    Dim drPROTO As DataRow = dtPROTO.NewRow
    Dim nrPROTO As Integer = 0
    ''' <summary>
    ''' True until the first Paint. While it is True, tsm_NORM_Click returns at once, so the reset
    ''' to normal size cannot run during startup unless L_HOLE_VG clears this flag on purpose.
    ''' </summary>
    Dim StartMerker As Boolean = True
    ''' <summary>
    ''' Overwritten from the stored settings unless MERKER_MAX is T. An X_POS of 0 means the window
    ''' is centred on the screen instead of placed.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100

    ''' <summary>
    ''' A non-empty, non-zero editor value is stored as Long. Otherwise the column gets DBNull when
    ''' ue_DBNull is set, or else ue_Wert. Example: an editor showing 0 with ue_DBNull False and
    ''' ue_Wert 5 stores 5. CLng raises an exception on text that does not convert.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    Private Sub KABAD310_LostFocus(sender As Object, e As EventArgs) Handles MyBase.LostFocus
    End Sub

    Private Sub KABAD310_MouseLeave(sender As Object, e As EventArgs) Handles MyBase.MouseLeave
    End Sub


    Private Sub KABAD310_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        L_START()

        iBSTranslateControl(Me)

    End Sub

    ''' <summary>
    ''' ART "AUS" hides the progress bar and shows B_MARK again. Any other value resets the bar to
    ''' 0, shows it at width 250 with maximum V_MAX and step 1, and hides B_MARK. UPB_WiN chooses
    ''' themed fill drawing or opaque fill in the UPB_FARBE_V and UPB_FARBE_H colours.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)

        If ART = "AUS" Then
            UPB.Hide()
            B_MARK.Visible = True

        Else
            UPB.Value = 0
            UPB.Show()
            UPB.Width = 250
            B_MARK.Visible = False

            UPB.Maximum = V_MAX

            If UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Opaque
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If

            UPB.Step = 1

        End If
    End Sub



    ''' <summary>
    ''' Loads the KABKTR rows for PR_FIRMA and PROJEKT_NR, sorted by NUMMER, and appends them to
    ''' CB_KTR as "NUMMER | BEZ". An empty result returns before the list or the width changes. On
    ''' error a message is shown and the method returns, while Finally still disposes the command.
    ''' </summary>
    Private Sub L_HOLE_KT()

        Dim cmd As New Odbc.OdbcCommand
        Dim ErrMld As Exception

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABKTR WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER ASC"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd.CommandType = CommandType.Text

            daKABKTR.SelectCommand = cmd
            dtKABKTR = New System.Data.DataTable
            daKABKTR.Fill(dtKABKTR)

            If dtKABKTR.Rows.Count = 0 Then
                Exit Sub
            End If

        Catch ErrMld
            ' The dialog text is built as keys T0–T5 for lines, B0–B5 for button captions and BI.
            ' DollarStatus is cleared before ASK; FormClosed compares it after ASK to choose what
            ' follows.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Lesen der KABKTR")
            PutItemID(ASKText, "T1", ErrMld.Message)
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
            Exit Sub

        Finally
            cmd.Dispose()
        End Try

        For i As Integer = 0 To dtKABKTR.Rows.Count - 1
            CB_KTR.Items.Add(iBSStr(dtKABKTR.Rows(i).Item("NUMMER")).Trim & " | " & iBSStr(dtKABKTR.Rows(i).Item("BEZ")).Trim)
        Next

        ' Widens CB_KTR in steps by form width. Example: a form 1150 wide gives 400. At 1000 or
        ' less the designer width stays.
        If Me.Width > 1200 Then
            CB_KTR.Width = 600
        ElseIf Me.Width > 1100 Then
            CB_KTR.Width = 400
        ElseIf Me.Width > 1000 Then
            CB_KTR.Width = 250
        End If

    End Sub

    ''' <summary>
    ''' Reads the settings string, or creates a default one, then applies window state, size and
    ''' position. It checks the position against the screens and sets every option menu and checkbox
    ''' from its key. Any exception shows one error dialog and skips the remaining settings.
    ''' </summary>
    Private Sub L_HOLE_VG()
        Dim cmd As New Odbc.OdbcCommand

        Dim MONITORE() As Screen
        Dim ME_X As Integer
        Dim ME_Y As Integer

        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Name
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The command builder needs the select command set just above. True makes it use
            ' column names as parameter names.
            Dim cb As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim aeterm As String = ""
            ' With no stored row, a default is inserted and saved right away: position 0,0, size
            ' 950×768, not maximized. L_SETZE_VG relies on that row existing later.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim drNEW As DataRow = dtKAVOR.NewRow
                PutItemID(aeterm, "X_POS", "0")
                PutItemID(aeterm, "Y_POS", "0")
                PutItemID(aeterm, "ME_X", "950")
                PutItemID(aeterm, "ME_Y", "768")
                PutItemID(aeterm, "MERKER_MAX", "F")
                drNEW("DRVOR") = aeterm
                drNEW("PROGRAMM") = Name
                drNEW("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(drNEW)
                daKAVOR.Update(dtKAVOR)

            Else
                aeterm = dtKAVOR.Rows(0)("DRVOR")

            End If

            ' When maximized, X_POS and Y_POS keep their field values, 100,100 on a first open,
            ' and the screen check below tests those.
            If iBSStr(GetItemID(aeterm, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else

                ME_X = 950
                ME_Y = 768

                ' Each dimension below 200 falls back on its own. Example: a stored ME_X of 150
                ' with ME_Y 600 gives 950×600. A conversion failure resets both.
                Try
                    ME_X = iBSInt(GetItemID(aeterm, "ME_X"))
                    ME_Y = iBSInt(GetItemID(aeterm, "ME_Y"))
                    If ME_X < 200 Then
                        ME_X = 950
                    End If
                    If ME_Y < 200 Then
                        ME_Y = 768
                    End If
                Catch ex As Exception
                    ME_X = 950
                    ME_Y = 768
                End Try

                X_POS = iBSInt(GetItemID(aeterm, "X_POS"))
                Y_POS = iBSInt(GetItemID(aeterm, "Y_POS"))

                ' An X_POS of 0 only sets CenterScreen, whatever Y_POS is, and the stored size is
                ' not applied in that case.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, ME_X, ME_Y)
                End If

            End If

            MONITORE = Screen.AllScreens
            Dim bOK As Boolean
            bOK = False

            Dim MON_X As Integer
            Dim MON_Y As Integer
            Dim MONITOR As String = ""

            ' The saved position is checked against each screen's bounds, origin included. A reset
            ' is forced only when no screen contains the position.
            For Each s As Screen In MONITORE
                MONITOR = MONITOR & s.DeviceName

                MON_X = s.Bounds.Width
                MON_Y = s.Bounds.Height

                If s.Bounds.Contains(X_POS, Y_POS) Then
                    bOK = True
                    Exit For
                End If

            Next

            ' StartMerker is cleared just for this call so that tsm_NORM_Click runs, moves the
            ' window to 0,0 at 950×768 and saves. The flag is then set again, so the first Paint
            ' still finds it True.
            If bOK = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            '19.10.2021
            If iBSStr(GetItemID(aeterm, "SORT")) = "" Or iBSStr(GetItemID(aeterm, "SORT")) = "A" Then
                ' A missing, "A" or unknown SORT value selects the address order. The checkbox is
                ' set along with the menu item because Shown picks the load order from CB_ADR,
                ' CB_BLA and CB_POS.
                tsm_SORT_ADR.Checked = True
                CB_ADR.Checked = True

            ElseIf iBSStr(GetItemID(aeterm, "SORT")) = "B" Then
                tsm_SORT_BLA.Checked = True
                CB_BLA.Checked = True

            ElseIf iBSStr(GetItemID(aeterm, "SORT")) = "P" Then
                tsm_SORT_POS.Checked = True
                CB_POS.Checked = True

            Else
                tsm_SORT_ADR.Checked = True
                CB_ADR.Checked = True

            End If

            ' 15.04.2022
            If iBSStr(GetItemID(aeterm, "CB_GP")) = "" Then
                ' Only an explicit T checks CB_GP; a missing key leaves it unchecked.
                CB_GP.Checked = False

            ElseIf iBSStr(GetItemID(aeterm, "CB_GP")) = "T" Then
                CB_GP.Checked = True

            Else
                CB_GP.Checked = False

            End If
            ' 16.10.12

            If iBSStr(GetItemID(aeterm, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False

            ElseIf iBSStr(GetItemID(aeterm, "tsm_SCHRIST")) = "T" Then
                ' L_SCHRIST runs at once when the stored flag is T; an unchecked flag calls
                ' nothing here.
                tsm_SCHRIST.Checked = True
                L_SCHRIST()

            Else
                tsm_SCHRIST.Checked = False

            End If

            If iBSStr(GetItemID(aeterm, "tsm_TT")) = "" Then
                ' Unlike most flags, tooltips default to on when the key is missing. Setting
                ' Checked raises no Click, so tsm_TT_Click's UTOOLTIP update does not run from
                ' this line.
                tsm_TT.Checked = True

            ElseIf iBSStr(GetItemID(aeterm, "tsm_TT")) = "T" Then
                tsm_TT.Checked = True

            Else
                tsm_TT.Checked = False

            End If
            ' 07.11.12
            If iBSStr(GetItemID(aeterm, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False

            ElseIf iBSStr(GetItemID(aeterm, "PDF_QUER")) = "T" Then
                tsm_QUER.Checked = True

            Else
                tsm_QUER.Checked = False

            End If
            '17.04.2013
            If iBSStr(GetItemID(aeterm, "GRAD")) = "9" Then
                ' GRAD values 9 to 12 check the matching item; anything else, including a missing
                ' key, checks tsm_08. No other item is unchecked here.
                tsm_09.Checked = True

            ElseIf iBSStr(GetItemID(aeterm, "GRAD")) = "10" Then
                tsm_10.Checked = True

            ElseIf iBSStr(GetItemID(aeterm, "GRAD")) = "11" Then
                tsm_11.Checked = True

            ElseIf iBSStr(GetItemID(aeterm, "GRAD")) = "12" Then
                tsm_12.Checked = True

            Else
                tsm_08.Checked = True

            End If

            ' 06.09.2013
            If iBSStr(GetItemID(aeterm, "SCHWARZ_WEISS")) = "" Then
                tsm_SW.Checked = False

            ElseIf iBSStr(GetItemID(aeterm, "SCHWARZ_WEISS")) = "T" Then
                tsm_SW.Checked = True

            Else
                tsm_SW.Checked = False

            End If
            ' 01.08.2016
            If iBSStr(GetItemID(aeterm, "EXART_EXCEL")) = "" Then
                ' Excel export defaults to on when the key is missing; PDF export below defaults
                ' to off.
                tsm_EXART_EXCEL.Checked = True

            ElseIf iBSStr(GetItemID(aeterm, "EXART_EXCEL")) = "T" Then
                tsm_EXART_EXCEL.Checked = True

            Else
                tsm_EXART_EXCEL.Checked = False

            End If
            ' 18.09.2016
            If iBSStr(GetItemID(aeterm, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False

            ElseIf iBSStr(GetItemID(aeterm, "EXART_PDF")) = "T" Then
                tsm_EXART_PDF.Checked = True

            Else
                tsm_EXART_PDF.Checked = False

            End If

            L_CHECK_F8()

        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Lesen der KABADX")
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
            Exit Sub
        Finally
            cmd.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Writes the current window and option state into the stored settings row. It expects that row
    ''' to exist: with none, Rows(0) throws and the error dialog appears.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Name
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cb As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim aeterm As String = ""

            aeterm = dtKAVOR.Rows(0)("DRVOR")

            Dim drNEW As DataRow
            drNEW = dtKAVOR.Rows(0)

            If Me.WindowState = FormWindowState.Maximized Then
                PutItemID(aeterm, "MERKER_MAX", "T")
            Else
                PutItemID(aeterm, "MERKER_MAX", "F")
            End If

            ' The position and size are saved even when maximized. On loading, MERKER_MAX T
            ' maximizes the window and skips them. When minimized, the restore bounds are saved.
            Dim bnd As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Minimized, Me.RestoreBounds, Me.Bounds)
            PutItemID(aeterm, "X_POS", CStr(bnd.X))
            PutItemID(aeterm, "Y_POS", CStr(bnd.Y))
            PutItemID(aeterm, "ME_X", CStr(bnd.Width))
            PutItemID(aeterm, "ME_Y", CStr(bnd.Height))

            ' 19.10.2021
            If CB_BLA.Checked = True Then
                PutItemID(aeterm, "SORT", "B")

            ElseIf CB_POS.Checked = True Then
                PutItemID(aeterm, "SORT", "P")

            Else
                PutItemID(aeterm, "SORT", "A")

            End If
            ' 15.04.2022
            If CB_GP.Checked = True Then
                PutItemID(aeterm, "CB_GP", "T")

            Else
                PutItemID(aeterm, "CB_GP", "F")

            End If
            ' 16.10.2012
            If tsm_SCHRIST.Checked = True Then
                PutItemID(aeterm, "tsm_SCHRIST", "T")

            Else
                PutItemID(aeterm, "tsm_SCHRIST", "F")

            End If

            If tsm_TT.Checked = True Then
                PutItemID(aeterm, "tsm_TT", "T")

            Else
                PutItemID(aeterm, "tsm_TT", "F")

            End If

            ' 07.11.2011
            If tsm_QUER.Checked = True Then
                PutItemID(aeterm, "PDF_QUER", "T")

            Else
                PutItemID(aeterm, "PDF_QUER", "F")

            End If

            ' 17.04.2013
            If tsm_09.Checked = True Then
                PutItemID(aeterm, "GRAD", "9")

            ElseIf tsm_10.Checked = True Then
                PutItemID(aeterm, "GRAD", "10")

            ElseIf tsm_11.Checked = True Then
                PutItemID(aeterm, "GRAD", "11")

            ElseIf tsm_12.Checked = True Then
                PutItemID(aeterm, "GRAD", "12")

            Else
                PutItemID(aeterm, "GRAD", "8")

            End If

            ' 06.09.2013
            If tsm_SW.Checked = True Then
                PutItemID(aeterm, "SCHWARZ_WEISS", "T")

            Else
                PutItemID(aeterm, "SCHWARZ_WEISS", "F")

            End If
            ' 01.08.2016
            If tsm_EXART_EXCEL.Checked = True Then
                PutItemID(aeterm, "EXART_EXCEL", "T")

            Else
                PutItemID(aeterm, "EXART_EXCEL", "F")

            End If
            ' 18.09.2016
            If tsm_EXART_PDF.Checked = True Then
                PutItemID(aeterm, "EXART_PDF", "T")

            Else
                PutItemID(aeterm, "EXART_PDF", "F")

            End If

            ' PROGRAMM and BENUTZER are written with the same values used in the WHERE clause, so
            ' the row is still found on the next read.
            drNEW("DRVOR") = aeterm
            drNEW("PROGRAMM") = Name
            drNEW("BENUTZER") = AppVar.BENUTZER

            daKAVOR.Update(dtKAVOR)


        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der KABAD310")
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
            Exit Sub
        Finally
            cmd.Dispose()
        End Try


    End Sub

    Private Sub KABAD310_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed


        ' F7's background is set, repainted, held for 100 ms and then set to F7_FARBE_H, giving a
        ' short visible flash.
        F7.BackColor = F7Farbe
        Refresh()
        Threading.Thread.Sleep(100) ' 100 milliseconds
        F7.BackColor = F7_FARBE_H

        ' Saving runs before the connections close at the end, since it needs cnnPGMKAIBS.
        L_SETZE_VG()

        If nrPROTO > 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben '" & CStr(nrPROTO) & "' Datensätze geändert!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "OK + Protokoll anzeigen")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()

            ' A DollarStatus above 1 after ASK writes the protocol and opens it in Notepad; a
            ' value of 0 or 1 skips that.
            If DollarStatus > 1 Then

                Dim dateiname As String
                Dim schreiber As StreamWriter

                ' The file path is TMPDIR plus Adressliste_ and the user name. File.CreateText
                ' overwrites an existing file, so only the latest protocol remains.
                dateiname = TMPDIR & "\Adressliste_" & AppVar.BENUTZER & ".txt"
                schreiber = File.CreateText(dateiname)

                schreiber.Write("Protokoll der geänderten Adressen:  am " & CStr(Date.Now) & " von: " & AppVar.BENUTZERNAME & vbNewLine & vbNewLine)

                For Each drPROTO As DataRow In dtPROTO.Rows
                    schreiber.Write(drPROTO("TEXT") & vbNewLine)
                Next

                schreiber.Close()

                System.Diagnostics.Process.Start("notepad.exe", dateiname)

            End If

            ' The counter is reset whether or not the protocol was shown.
            nrPROTO = 0

        End If


        ' Shown as a dialog, the caller disposes the form after ShowDialog returns.
        If Not Me.Modal Then Me.Dispose()

        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

    End Sub

    Private Sub KABAD310_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated

    End Sub

    Private Sub KABAD310_Layout(sender As Object, e As LayoutEventArgs) Handles MyBase.Layout

    End Sub
    ''' <summary>
    ''' Loads the addresses in the order of the first checked of CB_ADR, CB_BLA and CB_POS; with
    ''' none checked nothing loads. Next it focuses the first row's TEX cell in edit mode. Failures,
    ''' such as an empty grid without Rows(0), are ignored.
    ''' </summary>
    Private Sub KABAD310_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If CB_ADR.Checked Then
            L_HOLE_AD("A")

        ElseIf CB_BLA.Checked Then
            L_HOLE_AD("B")

        ElseIf CB_POS.Checked Then
            L_HOLE_AD("P")

        End If

        Try
            ADANZ.Focus()
            ADANZ.Rows(0).Cells("TEX").Activated = True
            ADANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
        Catch ex As Exception

        End Try

    End Sub

    Private TermOrg As String = ""
    Private LoeschenAktiv As Boolean = False
    Private AdresseVor As String = ""
    Private AdresseNae As String = ""

    Private Sub KABAD310_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint

        ' The first Paint clears StartMerker, which enables tsm_NORM_Click from then on; later
        ' paints return at once.
        If StartMerker = False Then
            Exit Sub
        End If

        StartMerker = False

    End Sub

    Public Sub New()

        InitializeComponent()

    End Sub

    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        System.Diagnostics.Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        System.Diagnostics.Process.Start("notepad.exe")
    End Sub

    Private Sub tsmFernwartung_Click(sender As Object, e As EventArgs) Handles tsmFernwartung.Click
        tsm_FAVI.PerformClick()
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    ''' <summary>
    ''' Routes through the menu item, so the same StartMerker guard applies.
    ''' </summary>
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Puts the window back in normal state at 0,0 with 950×768 and saves the settings right away.
    ''' The next start therefore centres the window, because X_POS is 0.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click

        If StartMerker = True Then
            Exit Sub
        End If

        X_POS = 0
        Y_POS = 0
        Me.Width = 950
        Me.Height = 768
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)

        L_SETZE_VG()

    End Sub

    ''' <summary>
    ''' Enables tooltips to match the menu check, then reopens tsm_OPTIONEN so the options menu
    ''' stays visible after the click.
    ''' </summary>
    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click

        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If

        tsm_OPTIONEN.ShowDropDown()

    End Sub
End Class
