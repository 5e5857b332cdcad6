' Form code that loads and saves this form's per-user settings and two project percentage values
' through ODBC tables. L_HOLE_VG reads the settings string DRVOR from KAVOR, keyed by form name
' and user, and creates a default row on first use. It then restores window size and position and
' the menu check states, and shows PRO_LN and PRO_SK from the project's KABPRZ row as percentages.
' On close, FormClosed calls L_SPEICHERN and then L_SETZE_VG, which writes the current state back
' to KAVOR and then calls L_UPDATE_KABPRZ to write the two percentages back. The first Paint after
' start puts the grid into edit mode.
Imports System.Runtime.InteropServices
Imports VB = Microsoft.VisualBasic
Imports System.Diagnostics
Imports BAR.BAR_Global
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System.Drawing.Printing
Partial Friend Class KABZG111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Dim Me_Text As String = "Zuschlagsfaktoren [17.05.2023]"

    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben

    Dim cnnPGMDBIBS As New Odbc.OdbcConnection    'Connection zur DBIBS
    Dim cnnPGMKAIBS As New Odbc.OdbcConnection    'Connection zur KAIBS

    ''' <summary>
    ''' Shared by L_HOLE_VG and L_SETZE_VG: each one re-queries KAVOR through this adapter and
    ''' regenerates its insert, update and delete commands before writing.
    ''' </summary>
    Dim daKAVOR As New Odbc.OdbcDataAdapter
    Dim dtKAVOR As New DataTable

    Dim daGLSL_UST As New Odbc.OdbcDataAdapter
    Dim dtGLSL_UST As New DataTable


    Dim daKASFIT As New Odbc.OdbcDataAdapter
    Dim dtKASFIT As New DataTable

    Dim daKABPRO As New Odbc.OdbcDataAdapter
    Dim dtKABPRO As New DataTable
    Dim cbKABPRO As New Odbc.OdbcCommandBuilder

    ''' <summary>
    ''' Refilled by L_HOLE_VG for display and replaced by a fresh table in L_UPDATE_KABPRZ before
    ''' the write-back, so the update works on the row as currently stored.
    ''' </summary>
    Dim daKABPRZ As New Odbc.OdbcDataAdapter
    Dim dtKABPRZ As New DataTable

    Dim daKABKOE As New Odbc.OdbcDataAdapter
    Dim dtKABKOE As New DataTable
    Dim cbKABKOE As New Odbc.OdbcCommandBuilder


    Dim letztesFeld As Boolean = False
    Dim P_TRE As Boolean = True 'erster Durchlauf bei Row-Enter

    ''' <summary>
    ''' While True, the next Paint focuses the grid and enters edit mode; Paint then clears it so
    ''' this happens only once, and L_HOLE_VG clears it briefly around tsm_NORM.PerformClick.
    ''' </summary>
    Dim StartMerker As Boolean = True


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
    ''' Restored window position from the stored settings; X_POS = 0 means the form is centred
    ''' instead of placed.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100
    Dim ae_merker As Boolean = False
    ''' <summary>
    ''' Grid row height kept in the settings under ZFANZ_ZH; 25 is used when nothing or 0 is stored.
    ''' </summary>
    Dim zfanz_zh As Integer = 25
    Dim bgk_faktor As Decimal = 0.0
    Dim agk_faktor As Decimal = 0.0
    Dim wug_faktor As Decimal = 0.0
    Dim ZFAKOriginal As Decimal = 0.0

    ''' <summary>
    ''' Reads the stored settings and project values into the form; every setting is read from the
    ''' single key/value string VOR with GetItemID, and the defaults written here for a new user
    ''' decide the first-run state.
    ''' </summary>
    Private Sub L_HOLE_VG()

        ' Gives the grid the company, form name, user, layout name and connection string it is
        ' configured with.
        ZFANZ.iBSFirma = AppVar.FIRMA
        ZFANZ.iBSProgramm = Me.Name
        ZFANZ.iBSBenutzer = AppVar.BENUTZER
        ZFANZ.iBSLayoutName = "STANDARD"
        ZFANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        ZFANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim kcmVOR As New Odbc.OdbcCommand
        kcmVOR.Parameters.Clear()

        Try
            With kcmVOR
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
            End With
            daKAVOR.SelectCommand = kcmVOR

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' With True, the generated insert, update and delete commands name their parameters
            ' after the table's columns; L_SETZE_VG relies on the update command when it changes
            ' the row.
            Dim cbKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

            Dim VOR As String = ""
            Dim drKAVOR As DataRow

            ' When no row exists for this form and user, a default settings string is built and
            ' inserted, so later reads and L_SETZE_VG find exactly this row.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                drKAVOR = dtKAVOR.NewRow
                'Druckvorgaben
                PutItemID(VOR, "tsm_TT", "T")
                PutItemID(VOR, "BGK_Gleich", "F")
                PutItemID(VOR, "AGK_Gleich", "F")
                PutItemID(VOR, "WUG_Gleich", "F")
                PutItemID(VOR, "GRAD", "8")
                PutItemID(VOR, "ZFANZ_ZH", "25")

                PutItemID(VOR, "PDF_QUER", "F")
                PutItemID(VOR, "SCHWARZ_WEISS", "F")

                PutItemID(VOR, "EXART_EXCEL", "T")
                PutItemID(VOR, "EXART_PDF", "F")
                'alle erfassen nicht in Vorgaben, da hier die Druckeinstellungen enthalten sind
                PutItemID(VOR, "X_POS", "0")
                PutItemID(VOR, "Y_POS", "0")
                PutItemID(VOR, "ME_X", "1000")
                PutItemID(VOR, "ME_Y", "600")
                PutItemID(VOR, "MERKER_MAX", "F")
                ' The whole settings string goes into the single DRVOR column; PROGRAMM and
                ' BENUTZER hold the key used by both select queries.
                drKAVOR.Item("DRVOR") = VOR
                drKAVOR.Item("PROGRAMM") = Me.Name
                drKAVOR.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(drKAVOR)
                daKAVOR.Update(dtKAVOR)

            Else
                ' Only the first returned row is used if several match.
                VOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If


            ' A maximized form ignores the stored size and position; they are applied only for a
            ' normal window.
            If iBSStr(GetItemID(VOR, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Dim ME_X As Integer = 1000
                Dim ME_Y As Integer = 600

                Try
                    ME_X = iBSInt(GetItemID(VOR, "ME_X"))
                    ME_Y = iBSInt(GetItemID(VOR, "ME_Y"))
                    ' Sizes below 200 are treated as invalid and replaced by the defaults, e.g. a
                    ' stored ME_X of 150 gives a width of 1000.
                    If ME_X < 200 Then ME_X = 1000
                    If ME_Y < 200 Then ME_Y = 600

                Catch ex As Exception
                    ME_X = 1000
                    ME_Y = 600

                End Try
                X_POS = iBSInt(GetItemID(VOR, "X_POS"))
                Y_POS = iBSInt(GetItemID(VOR, "Y_POS"))
                ' Only X_POS decides centring, so a stored X of 0 centres the form even if Y is
                ' not 0.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, ME_X, ME_Y)

                End If

            End If

            'Screen-Check
            Dim ux As Integer
            Dim uy As Integer


            ' ScreenName collects the device names but does not affect the check; only the
            ' position test below sets screencheck.
            Dim Screens() As Screen = Screen.AllScreens
            Dim screencheck As Boolean = False
            Dim ScreenName As String = ""

            For Each scr As Screen In Screens
                ScreenName &= scr.DeviceName
                ux = scr.Bounds.Width
                uy = scr.Bounds.Height

                ' A stored position left of and above the right and bottom edge of any screen
                ' counts as on-screen, and the loop stops at the first such screen.
                If X_POS <= scr.Bounds.X + ux AndAlso Y_POS <= scr.Bounds.Y + uy Then
                    screencheck = True
                    Exit For

                End If

            Next

            ' If no screen holds the stored position, tsm_NORM is clicked. StartMerker is cleared
            ' while the click runs, so any Paint raised meanwhile skips the grid focus step, and
            ' it is set True again so the first later Paint still does it.
            If screencheck = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True

            End If

            ' tsm_SCHRIST is not among the defaults written above, so a new user gets an empty
            ' value here and the item stays unchecked; only "T" checks it and runs L_SCHRIST.
            If iBSStr(GetItemID(VOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(VOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False

                End If
            End If

            ' Unlike the other flags, an empty tsm_TT value means checked; only a stored value
            ' other than "T" unchecks it.
            If iBSStr(GetItemID(VOR, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(VOR, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If
            ' A missing or non-numeric ZFANZ_ZH that yields 0 falls back to the row height 25.
            zfanz_zh = iBSInt(GetItemID(VOR, "ZFANZ_ZH"))
            If zfanz_zh = 0 Then zfanz_zh = 25

            ' For BGK, AGK and WUG, an empty value and any value other than "T" both leave the
            ' item unchecked.
            If iBSStr(GetItemID(VOR, "BGK_Gleich")) = "" Then
                tsm_BGK.Checked = False
            Else
                If iBSStr(GetItemID(VOR, "BGK_Gleich")) = "T" Then
                    tsm_BGK.Checked = True
                Else
                    tsm_BGK.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VOR, "AGK_Gleich")) = "" Then
                tsm_AGK.Checked = False
            Else
                If iBSStr(GetItemID(VOR, "AGK_Gleich")) = "T" Then
                    tsm_AGK.Checked = True
                Else
                    tsm_AGK.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VOR, "WUG_Gleich")) = "" Then
                tsm_WUG.Checked = False
            Else
                If iBSStr(GetItemID(VOR, "WUG_Gleich")) = "T" Then
                    tsm_WUG.Checked = True
                Else
                    tsm_WUG.Checked = False
                End If
            End If

            'Druckoption
            If iBSStr(GetItemID(VOR, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else
                If iBSStr(GetItemID(VOR, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If

            'Grad der Datenkomprimierung bei PDF
            If iBSStr(GetItemID(VOR, "GRAD")) = "9" Then
                tsm_09.Checked = True
            ElseIf iBSStr(GetItemID(VOR, "GRAD")) = "10" Then
                tsm_10.Checked = True
            ElseIf iBSStr(GetItemID(VOR, "GRAD")) = "11" Then
                tsm_11.Checked = True
            ElseIf iBSStr(GetItemID(VOR, "GRAD")) = "12" Then
                tsm_12.Checked = True
            Else
                ' Any stored GRAD other than 9, 10, 11 or 12, including the default 8 or a missing
                ' key, checks tsm_08.
                tsm_08.Checked = True
            End If

            'Schwarz-Weiß-Druck
            If iBSStr(GetItemID(VOR, "SCHWARZ_WEISS")) = "" Then
                tsm_SW.Checked = False
            Else
                If iBSStr(GetItemID(VOR, "SCHWARZ_WEISS")) = "T" Then
                    tsm_SW.Checked = True
                Else
                    tsm_SW.Checked = False
                End If
            End If

            ' As with tsm_TT, an empty EXART_EXCEL value counts as checked, while an empty
            ' EXART_PDF value below counts as unchecked.
            If iBSStr(GetItemID(VOR, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True
            Else
                If iBSStr(GetItemID(VOR, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If
            End If

            If iBSStr(GetItemID(VOR, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If iBSStr(GetItemID(VOR, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If

        Catch ex As Exception

        Finally
            If Not kcmVOR Is Nothing Then
                kcmVOR.Dispose()
            End If
        End Try
        ' This block runs even when the settings block above failed, because that block's Catch
        ' swallows the error and stops only the remaining settings.
        Dim kcmKABPRZ As New Odbc.OdbcCommand
        Try
            Dim FAKTOR As String = ""
            kcmKABPRZ.Connection = cnnPGMKAIBS
            kcmKABPRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"


            kcmKABPRZ.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            kcmKABPRZ.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            kcmKABPRZ.CommandType = CommandType.Text

            daKABPRZ.SelectCommand = kcmKABPRZ

            ' No matching project row leaves LN_PRO and SK_PRO untouched.
            daKABPRZ.Fill(dtKABPRZ)
            If dtKABPRZ.Rows.Count > 0 Then
                Dim PRO As String = dtKABPRZ.Rows(0).Item("DATEN")
                Dim PROD As Integer = 0

                Try
                    ' Only the part before the first comma is used, read as an integer count of
                    ' hundredths.
                    Dim ValueArr1() As String = GetItemID(PRO, "PRO_LN").Split(",")
                    PROD = iBSInt(ValueArr1(0))
                    ' Example: a stored PRO_LN of "1250" gives 1250 / 100 = 12.5, shown as
                    ' "12.50"; L_UPDATE_KABPRZ multiplies by 100 again when saving.
                    LN_PRO.Value = iBSDec(PROD / 100).ToString("##0.00")

                    ValueArr1 = GetItemID(PRO, "PRO_SK").Split(",")
                    PROD = iBSInt(ValueArr1(0))
                    SK_PRO.Value = iBSDec(PROD / 100).ToString("##0.00")
                Catch ex As Exception

                End Try

            End If


        Catch ex As Exception
            ' An error while reading the project row is reported and the form is closed.
            Dim trace As New StackTrace(ex, True)
            Dim mM As New Fehlermeldung(trace, ex)
            Me.Close()
        Finally
            If Not kcmKABPRZ Is Nothing Then
                kcmKABPRZ.Dispose()
            End If
        End Try

        ' Applies the shared colours to the F7 and F8 buttons.
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

    End Sub
    ''' <summary>
    ''' Writes the current window state, menu checks and grid row height into the existing KAVOR row
    ''' and then saves the project values; it expects the row created by L_HOLE_VG, since a missing
    ''' row makes Rows(0) fail and the error dialog is shown.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim kcmVOR As New Odbc.OdbcCommand
        kcmVOR.Parameters.Clear()

        Try
            With kcmVOR
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
            End With
            daKAVOR.SelectCommand = kcmVOR

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cbKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

            Dim VOR As String = ""
            ' The existing string is updated key by key, so keys not set below keep their stored
            ' values.
            VOR = dtKAVOR.Rows(0).Item("DRVOR")
            Dim drKAVOR As DataRow = dtKAVOR.Rows(0)

            If Me.WindowState = FormWindowState.Maximized Then
                PutItemID(VOR, "MERKER_MAX", "T")
            Else
                PutItemID(VOR, "MERKER_MAX", "F")
            End If

            ' For a minimized form the restore bounds are stored, because Location then does not
            ' give the position where the window reappears.
            PutItemID(VOR, "X_POS", If(Me.WindowState = FormWindowState.Minimized, Me.RestoreBounds.X, Me.Location.X))
            PutItemID(VOR, "Y_POS", If(Me.WindowState = FormWindowState.Minimized, Me.RestoreBounds.Y, Me.Location.Y))
            ' Width and height are stored even when maximized; L_HOLE_VG uses them only when
            ' MERKER_MAX is not "T".
            PutItemID(VOR, "ME_X", Me.Width)
            PutItemID(VOR, "ME_Y", Me.Height)

            If tsm_SCHRIST.Checked = True Then
                PutItemID(VOR, "tsm_SCHRIST", "T")
            Else
                PutItemID(VOR, "tsm_SCHRIST", "F")
            End If

            If tsm_TT.Checked = True Then
                PutItemID(VOR, "tsm_TT", "T")
            Else
                PutItemID(VOR, "tsm_TT", "F")
            End If

            'Druckvorgaben
            If tsm_BGK.Checked = True Then
                PutItemID(VOR, "BGK_Gleich", "T")
            Else
                PutItemID(VOR, "BGK_Gleich", "F")
            End If

            If tsm_AGK.Checked = True Then
                PutItemID(VOR, "AGK_Gleich", "T")
            Else
                PutItemID(VOR, "AGK_Gleich", "F")
            End If

            If tsm_WUG.Checked = True Then
                PutItemID(VOR, "WUG_Gleich", "T")
            Else
                PutItemID(VOR, "WUG_Gleich", "F")
            End If

            'Druckoptionen
            If tsm_QUER.Checked = True Then
                PutItemID(VOR, "PDF_QUER", "T")
            Else
                PutItemID(VOR, "PDF_QUER", "F")
            End If

            ' The first checked item among 9 to 12 wins; if none is checked, 8 is stored, matching
            ' the fallback in L_HOLE_VG.
            If tsm_09.Checked = True Then
                PutItemID(VOR, "GRAD", "9")
            ElseIf tsm_10.Checked = True Then
                PutItemID(VOR, "GRAD", "10")
            ElseIf tsm_11.Checked = True Then
                PutItemID(VOR, "GRAD", "11")
            ElseIf tsm_12.Checked = True Then
                PutItemID(VOR, "GRAD", "12")
            Else
                PutItemID(VOR, "GRAD", "8")
            End If
            ' Without an active grid row the exception is ignored and the previously stored
            ' ZFANZ_ZH is kept.
            Try
                PutItemID(VOR, "ZFANZ_ZH", iBSInt(ZFANZ.ActiveRow.Height))
            Catch ex As Exception

            End Try

            If tsm_SW.Checked = True Then
                PutItemID(VOR, "SCHWARZ_WEISS", "T")
            Else
                PutItemID(VOR, "SCHWARZ_WEISS", "F")
            End If

            If tsm_EXART_EXCEL.Checked = True Then
                PutItemID(VOR, "EXART_EXCEL", "T")
            Else
                PutItemID(VOR, "EXART_EXCEL", "F")
            End If

            If tsm_EXART_PDF.Checked = True Then
                PutItemID(VOR, "EXART_PDF", "T")
            Else
                PutItemID(VOR, "EXART_PDF", "F")
            End If

            ' Key columns are written back with the same values before the adapter sends the
            ' changed row.
            drKAVOR.Item("DRVOR") = VOR
            drKAVOR.Item("PROGRAMM") = Me.Name
            drKAVOR.Item("BENUTZER") = AppVar.BENUTZER
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ' The message dialog is built from keyed entries T0 to T5 and B0 to B5 read by ASK,
            ' here one text and a single OK button, with DollarStatus reset first.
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

            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0

            ASK()

        Finally
            If Not kcmVOR Is Nothing Then
                kcmVOR.Dispose()
            End If
        End Try

        ' Runs whether or not the settings were saved, so the project values are written even
        ' after a settings error.
        L_UPDATE_KABPRZ()

    End Sub
    ''' <summary>
    ''' Writes the current SK_PRO and LN_PRO values back into the first KABPRZ row of this project;
    ''' a read error is reported and nothing is written, and with no row nothing is created.
    ''' </summary>
    Private Sub L_UPDATE_KABPRZ()
        Dim kcmKABPRZ1 As New Odbc.OdbcCommand
        kcmKABPRZ1.Parameters.Clear()

        Try
            kcmKABPRZ1.Connection = cnnPGMKAIBS

            kcmKABPRZ1.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"

            kcmKABPRZ1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            kcmKABPRZ1.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            kcmKABPRZ1.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = kcmKABPRZ1

            ' A new table discards rows loaded earlier, so the update below changes only the
            ' freshly read row.
            dtKABPRZ = New DataTable

            daKABPRZ.Fill(dtKABPRZ)


        Catch ex As Exception
            Dim trace As New StackTrace(ex, True)
            Dim mM As New Fehlermeldung(trace, ex)
            kcmKABPRZ1.Dispose()
            Exit Sub

        Finally


        End Try

        ' No project row means there is nothing to update; the command is disposed here because
        ' the Finally block above does not do it.
        If dtKABPRZ.Rows.Count = 0 Then
            kcmKABPRZ1.Dispose()
            Exit Sub
        End If

        Dim SplitData As String = dtKABPRZ.Rows(0).Item("DATEN")
        Dim Drow As DataRow = dtKABPRZ.Rows(0)

        ' Values are stored as hundredths, e.g. 12.50 in SK_PRO becomes 1250, the inverse of the
        ' division in L_HOLE_VG; other keys in DATEN are kept.
        PutItemID(SplitData, "PRO_SK", SK_PRO.Value * 100)
        PutItemID(SplitData, "PRO_LN", LN_PRO.Value * 100)
        Drow.Item("DATEN") = SplitData
        Drow("FIRMA") = PR_FIRMA
        Drow("PROJEKT") = PROJEKT_NR

        Try
            daKABPRZ.Update(dtKABPRZ)
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben von KABPRZ")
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
            If Not kcmKABPRZ1 Is Nothing Then
                kcmKABPRZ1.Dispose()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Order matters: both save routines read controls and the grid's active row, so they run
    ''' before Dispose, and the connections they use are closed last.
    ''' </summary>
    Private Sub KABZG111_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

        ' Briefly shows F7 in its highlight colour for 100 ms as visual feedback before saving.
        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        L_SPEICHERN()

        L_SETZE_VG()

        Me.Dispose()

        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

    End Sub

    Private Sub KABZG111_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub KABZG111_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout

    End Sub

    ''' <summary>
    ''' Skips everything unless StartMerker is True.
    ''' </summary>
    Private Sub KABZG111_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

        If StartMerker = False Then

        Else
            Try
                ZFANZ.Focus()
                ' Activates the KFA cell of the first row and enters edit mode; if the grid has no
                ' rows, the error is ignored.
                ZFANZ.Rows(0).Cells("KFA").Activated = True
                ZFANZ.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            Catch ex As Exception

            End Try

            ' Cleared even after a failure, so later repaints never move the focus again.
            StartMerker = False

        End If

    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")
    End Sub

    ''' <summary>
    ''' Same colour flash as in FormClosed; closing then triggers FormClosed, which saves the
    ''' settings and project values.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click

        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H


        Me.Close()
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        BAR_Subs.RECHNER()

    End Sub

    Private Sub tsb_EDITOR_Click(sender As Object, e As EventArgs) Handles tsb_EDITOR.Click
        BAR_Subs.EDITOR()

    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)

    End Sub

    ''' <summary>
    ''' The toolbar button reuses the menu item's handler so both share one behaviour.
    ''' </summary>
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

End Class
