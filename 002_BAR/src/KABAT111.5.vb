' Saves and restores this form's window layout and option settings for each program and user.
' L_HOLE_VG reads the KAVOR row keyed by form name and user, and inserts a row with defaults when
' none exists. It applies the size, position, splitter distance and menu check states stored in
' that row's DRVOR text, then loads the user's KAUSER row and colours F7, F8 and F12. L_SETZE_VG
' writes the same DRVOR keys back from the live form; it runs on close and after tsm_NORM resets
' the layout. StartMerker blocks tsm_NORM until the first Paint clears it, and the UCBO2DB/UNE2DB
' helpers copy editor values into DataRow columns.
Imports System.Data.Odbc
Imports BAR.DataBaseAccess
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinGrid
Imports System.Math
Imports System.Diagnostics.Process
Imports Infragistics.Documents
Imports Infragistics.Win.Printing
Imports Infragistics.Documents.Report
Imports Infragistics.Documents.Report.Document
Imports System.Threading
Imports Infragistics.Win

Partial Class KABAT111
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ''' <summary>
    ''' Copies the combo value into the column as Integer whenever Value is not Nothing, so a value
    ''' of 0 is stored as 0. Only a missing value falls back to DBNull (ue_DBNull True) or to
    ''' ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ue_dr As DataRow, ue_FeldName As String,
                                    ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo,
                                    ue_DBNull As Boolean, ue_Wert As Integer)
        If Not ue_UCBO.Value Is Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub
    ''' <summary>
    ''' Treats Nothing, an empty string and 0 alike as "no value". For example, Value 0 with
    ''' ue_DBNull False and ue_Wert 5 stores 5, and with ue_DBNull True stores DBNull, so a real 0
    ''' can never reach the column.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String,
                                    ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor,
                                    ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub
    ''' <summary>
    ''' The zero test uses CDbl but the stored value uses CInt, so a fraction can pass the test and
    ''' still be stored as 0. Value 0.4 is non-zero as Double, yet CInt(0.4) writes 0; CInt also
    ''' rounds halves to even, so 2.5 becomes 2.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String,
                                    ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor,
                                    ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String,
                                  ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor,
                                  ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        ' Here the zero test itself uses CLng, so a value such as 0.4 rounds to 0, counts as empty
        ' and falls back to DBNull or ue_Wert.
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso
            CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub
    Dim Me_Text As String = "Angebotstexte [17.03.2021]"
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben
    ''' <summary>
    ''' The focus set here is not final: the first Paint moves focus again, to RTF_TEXT when
    ''' RTF_AKTIV is True.
    ''' </summary>
    Private Sub KABAT111_Load(sender As Object, e As EventArgs) Handles Me.Load
        L_START()
        GL.iBSTranslate.iBSTranslateControl(Me)
        TEXT_ALT.Focus()
    End Sub
    Dim cnnPGMDBIBS As New OdbcConnection
    ''' <summary>
    ''' Connection used by the KAVOR and KAUSER queries below; it must still be open when L_SETZE_VG
    ''' runs, which is why FormClosed saves before closing it.
    ''' </summary>
    Dim cnnPGMKAIBS As New OdbcConnection
    Dim daGLSL_UST As New OdbcDataAdapter
    Dim dtGLSL_UST As New DataTable

    ''' <summary>
    ''' Holds the single KAVOR settings row; both L_HOLE_VG and L_SETZE_VG rebuild its select and
    ''' its generated commands before use.
    ''' </summary>
    Dim daKAVOR As New OdbcDataAdapter
    Dim dtKAVOR As New DataTable

    Dim daKASFIT As New OdbcDataAdapter
    Dim dtKASFIT As New DataTable

    Dim daKASTEX As New OdbcDataAdapter
    Dim dtKASTEX As New DataTable
    Dim dtTEX As New DataTable
    Dim daGLRTFTEXT As New OdbcDataAdapter
    Dim dtGLRTFTEXT As New DataTable
    Dim cbGLRTFTEXT As New OdbcCommandBuilder

    Dim daKABPRO As New OdbcDataAdapter
    Dim dtKABPRO As New DataTable
    Dim cbKABPRO As New OdbcCommandBuilder
    Dim daKABPRN As New OdbcDataAdapter
    Dim dtKABPRN As New DataTable
    Dim cbKABPRN As New OdbcCommandBuilder


    Dim daKABPRZ As New OdbcDataAdapter
    Dim dtKABPRZ As New DataTable
    Dim cbKABPRZ As New OdbcCommandBuilder
    Dim letztesFeld As Boolean = False

    Dim P_TRE As Boolean = True
    ''' <summary>
    ''' True until the first Paint; while True, tsm_NORM_Click does nothing. L_HOLE_VG clears it
    ''' briefly to force a layout reset.
    ''' </summary>
    Dim StartMerker As Boolean = True
    Dim ebene As Integer = 1
    Dim nicht_da_pr As Boolean = True
    ''' <summary>
    ''' Set to "A250" when TEXT_ALT gets focus.
    ''' </summary>
    Dim AKT_FELD As String = ""
    Dim P_SORT As String = ""
    Dim loe_projekt As String = ""
    Dim nichts_machen As Boolean = False
    Dim HITS As Integer = 0
    Dim hits_ba As Integer = 0
    Dim ADNR As Integer = 0

    ''' <summary>
    ''' Stored window position; an X_POS of 0 means the form starts centred instead of at
    ''' X_POS/Y_POS.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100
    Dim rsplitter As Integer = 0
    Dim AdresseBauherr As String = ""

    ''' <summary>
    ''' Restores the saved layout, then loads the user's KAUSER row. Every setting lives as a keyed
    ''' item inside the one DRVOR text, written with PutItemID and read back with GetItemID under
    ''' the same key names that L_SETZE_VG writes.
    ''' </summary>
    Private Sub L_HOLE_VG()

        'Lese d Infos aus der Datenbank
        TXANZ.iBSFirma = AppVar.FIRMA
        TXANZ.iBSProgramm = Name
        TXANZ.iBSBenutzer = AppVar.BENUTZER
        TXANZ.iBSLayoutName = "STANDARD"
        TXANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        TXANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Using XBefehl As New OdbcCommand
            Dim mydrvor As String = ""
            XBefehl.Parameters.Clear()
            Try

                XBefehl.Connection = cnnPGMKAIBS
                ' ODBC uses positional "?" markers, so the parameters must be added in the order
                ' PROGRAMM, then BENUTZER.
                XBefehl.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                XBefehl.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
                XBefehl.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                XBefehl.CommandType = CommandType.Text
                daKAVOR.SelectCommand = XBefehl
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                ' The command builder derives the INSERT, UPDATE and DELETE statements from the
                ' select; passing True names their parameters after the columns. UPDATE and DELETE
                ' can only be generated if the select returns a key column.
                Dim Cb_KAVOR As New OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = Cb_KAVOR.GetInsertCommand(True)
                daKAVOR.UpdateCommand = Cb_KAVOR.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = Cb_KAVOR.GetDeleteCommand(True)

                mydrvor = ""
                'Wenn kein Satz da ist neu anlegen
                If daKAVOR.Fill(dtKAVOR) = 0 Then
                    Dim ZUSATZDR_newrow As DataRow
                    ZUSATZDR_newrow = dtKAVOR.NewRow

                    GL.UFModule.PutItemID(mydrvor, "tsm_TT", "T")
                    GL.UFModule.PutItemID(mydrvor, "ANFANG_ENDE", "A")
                    GL.UFModule.PutItemID(mydrvor, "SPLITTER_VER", "250")
                    GL.UFModule.PutItemID(mydrvor, "X_POS", "0")
                    GL.UFModule.PutItemID(mydrvor, "Y_POS", "0")
                    GL.UFModule.PutItemID(mydrvor, "ME_X", "900")
                    GL.UFModule.PutItemID(mydrvor, "ME_Y", "400")
                    GL.UFModule.PutItemID(mydrvor, "MERKER_MAX", "F")
                    ZUSATZDR_newrow("DRVOR") = mydrvor
                    ZUSATZDR_newrow("PROGRAMM") = Name
                    ZUSATZDR_newrow("BENUTZER") = AppVar.BENUTZER

                    dtKAVOR.Rows.Add(ZUSATZDR_newrow)
                    daKAVOR.Update(dtKAVOR)
                Else
                    mydrvor = dtKAVOR.Rows(0).Item("DRVOR")
                End If

                Dim neueBreite As Integer
                Dim neueHoehe As Integer
                ' A maximized form ignores the stored size and position entirely.
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(mydrvor, "MERKER_MAX")) = "T" Then
                    WindowState = FormWindowState.Maximized
                Else

                    neueBreite = 900
                    neueHoehe = 400
                    Try
                        neueBreite = CInt(GL.GLModule.iBSInt(GL.UFModule.GetItemID(mydrvor, "ME_X")))
                        neueHoehe = CInt(GL.GLModule.iBSInt(GL.UFModule.GetItemID(mydrvor, "ME_Y")))
                        ' A stored width or height below 200 falls back to 900 or 400; for
                        ' example, a saved 900 × 150 opens as 900 × 400. If reading the values
                        ' throws, the size becomes 880 × 400.
                        If neueBreite < 200 Then
                            neueBreite = 900
                        End If
                        If neueHoehe < 200 Then
                            neueHoehe = 400
                        End If
                    Catch ex As Exception
                        neueBreite = 880
                        neueHoehe = 400
                    End Try
                    X_POS = GL.GLModule.iBSInt(GL.UFModule.GetItemID(mydrvor, "X_POS"))
                    Y_POS = GL.GLModule.iBSInt(GL.UFModule.GetItemID(mydrvor, "Y_POS"))
                    ' An X_POS of 0 centres the form even when Y_POS is non-zero.
                    If X_POS = 0 Then
                        StartPosition = FormStartPosition.CenterScreen
                    Else
                        SetDesktopBounds(X_POS, Y_POS, neueBreite, neueHoehe)
                    End If

                End If


                'Test ob an gleicher Stelle
                Dim Screens = Screen.AllScreens
                Dim berech As Boolean = True
                Dim mydevice As String = ""
                Dim MyScreenbreite As Integer
                Dim MyScreenhoehe As Integer
                ' The stored position is checked against the right and bottom edges of all
                ' screens together. A position beyond every screen triggers a reset.
                For Each Screen In Screens
                    mydevice = mydevice & Screen.DeviceName
                    MyScreenbreite = Math.Max(MyScreenbreite, Screen.Bounds.Right)
                    MyScreenhoehe = Math.Max(MyScreenhoehe, Screen.Bounds.Bottom)
                Next
                If X_POS > MyScreenbreite OrElse Y_POS > MyScreenhoehe Then
                    berech = False
                End If
                ' tsm_NORM_Click exits while StartMerker is True, so the flag is dropped around
                ' PerformClick. The reset also saves the new layout through L_SETZE_VG.
                If berech = False Then
                    StartMerker = False
                    tsm_NORM.PerformClick()
                    StartMerker = True
                End If

                ' A stored splitter distance of 0, or one the splitter rejects with an exception,
                ' becomes 360. The default row stores 250.
                Dim neu_split_v As Integer = 0
                Try
                    neu_split_v = GL.GLModule.iBSInt(GL.UFModule.GetItemID(mydrvor, "SPLITTER_VER"))
                    If neu_split_v = 0 Then
                        neu_split_v = 360
                    End If
                    SPLITTER_VER.SplitterDistance = neu_split_v
                Catch ex As Exception
                    SPLITTER_VER.SplitterDistance = 360
                End Try

                ' tsm_SCHRIST stays unchecked when the key is missing; only "T" checks it and also
                ' applies L_SCHRIST.
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(mydrvor, "tsm_SCHRIST")) = "" Then
                    tsm_SCHRIST.Checked = False
                Else
                    If GL.GLModule.iBSStr(GL.UFModule.GetItemID(mydrvor, "tsm_SCHRIST")) = "T" Then
                        tsm_SCHRIST.Checked = True
                        L_SCHRIST()
                    Else
                        tsm_SCHRIST.Checked = False
                    End If
                End If

                ' A missing tsm_TT or tsm_HINWEIS key leaves the item checked. The default row
                ' writes no tsm_HINWEIS, so on first start that item is on.
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(mydrvor, "tsm_TT")) = "" Then
                    tsm_TT.Checked = True
                Else
                    If GL.GLModule.iBSStr(GL.UFModule.GetItemID(mydrvor, "tsm_TT")) = "T" Then
                        tsm_TT.Checked = True
                    Else
                        tsm_TT.Checked = False
                    End If
                End If

                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(mydrvor, "tsm_HINWEIS")) = "" Then
                    tsm_HINWEIS.Checked = True
                Else
                    If GL.GLModule.iBSStr(GL.UFModule.GetItemID(mydrvor, "tsm_HINWEIS")) = "T" Then
                        tsm_HINWEIS.Checked = True
                    Else
                        tsm_HINWEIS.Checked = False
                    End If
                End If
                ' CB_A250 and CB_E250 are always set as a pair. A missing key or "A" selects
                ' CB_A250; any other value, such as the "E" written by L_SETZE_VG, selects
                ' CB_E250.
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(mydrvor, "ANFANG_ENDE")) = "" Then
                    CB_A250.Checked = True
                    CB_E250.Checked = False
                Else
                    If GL.GLModule.iBSStr(GL.UFModule.GetItemID(mydrvor, "ANFANG_ENDE")) = "A" Then
                        CB_A250.Checked = True
                        CB_E250.Checked = False
                    Else
                        CB_A250.Checked = False
                        CB_E250.Checked = True
                    End If
                End If

                ' A missing key checks tsm_RTF_XX. The "XXX" that L_SETZE_VG writes for that item
                ' matches no branch, so no font item is checked by code in that case.
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(mydrvor, "tsm_RTF")) = "" Then
                    tsm_RTF_XX.Checked = True
                Else
                    If GL.GLModule.iBSStr(GL.UFModule.GetItemID(mydrvor, "tsm_RTF")) = "A09" Then
                        tsm_RTF_ARIAL_09.Checked = True
                    ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(mydrvor, "tsm_RTF")) = "A10" Then
                        tsm_RTF_ARIAL_10.Checked = True
                    ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(mydrvor, "tsm_RTF")) = "A11" Then
                        tsm_RTF_ARIAL_11.Checked = True
                    ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(mydrvor, "tsm_RTF")) = "A12" Then
                        tsm_RTF_ARIAL_12.Checked = True

                    ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(mydrvor, "tsm_RTF")) = "C09" Then
                        tsm_RTF_COURIER_09.Checked = True
                    ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(mydrvor, "tsm_RTF")) = "C10" Then
                        tsm_RTF_COURIER_10.Checked = True
                    ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(mydrvor, "tsm_RTF")) = "C11" Then
                        tsm_RTF_COURIER_11.Checked = True
                    ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(mydrvor, "tsm_RTF")) = "C12" Then
                        tsm_RTF_COURIER_12.Checked = True
                    End If
                End If
                SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle
            Catch ex As Exception
                ' Any failure while reading the settings is reported and ends the load. KAUSER
                ' and the key colours are then not set.
                Dim trace As New StackTrace(ex, True)
                Dim Fehlermeldung As New GL.Fehlermeldung(trace, ex, False)
                Exit Sub
            End Try
        End Using

        ' If the user has no KAUSER row, Rows(0) throws; the error is reported and the method ends
        ' before the colours below are set.
        Using XBefehl As New OdbcCommand
            Try
                XBefehl.Connection = cnnPGMKAIBS
                XBefehl.CommandText = "SELECT * FROM KAUSER WHERE BENUTZER = ?"
                XBefehl.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                XBefehl.CommandType = CommandType.Text
                daKAUSER.SelectCommand = XBefehl
                daKAUSER.Fill(dtKAUSER)
                PROJEKT_NR = GL.GLModule.iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")).Trim

                Dim Cb_KAUSER As New OdbcCommandBuilder(daKAUSER)
                daKAUSER.InsertCommand = Cb_KAUSER.GetInsertCommand(True)
                daKAUSER.UpdateCommand = Cb_KAUSER.GetUpdateCommand(True)
                daKAUSER.DeleteCommand = Cb_KAUSER.GetDeleteCommand(True)

            Catch ex As Exception
                Dim trace As New StackTrace(ex, True)
                Dim Fehlermeldung As New GL.Fehlermeldung(trace, ex, False)
                Exit Sub
            End Try
        End Using

        ' These colours are the resting state that the click handlers restore after their short
        ' colour flash.
        F7.ForeColor = BAR_Global.F7_FARBE_V
        F7.BackColor = BAR_Global.F7_FARBE_H
        F8.ForeColor = BAR_Global.F8_FARBE_V
        F8.BackColor = BAR_Global.F8_FARBE_H
        F12.ForeColor = BAR_Global.F12_FARBE_V
        F12.BackColor = BAR_Global.F12_FARBE_H

    End Sub

    ''' <summary>
    ''' Writes the live form state back into the existing KAVOR row. It assumes L_HOLE_VG has
    ''' already created that row; the row is changed in place, so Update sends an UPDATE rather than
    ''' an INSERT.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Using XBefehl As New OdbcCommand
            XBefehl.Parameters.Clear()
            Try

                XBefehl.Connection = cnnPGMKAIBS
                XBefehl.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                XBefehl.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
                XBefehl.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                XBefehl.CommandType = CommandType.Text
                daKAVOR.SelectCommand = XBefehl
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                Dim Cb_KAVOR As New OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = Cb_KAVOR.GetInsertCommand(True)
                daKAVOR.UpdateCommand = Cb_KAVOR.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = Cb_KAVOR.GetDeleteCommand(True)
                Dim mydrvor As String = ""
                mydrvor = dtKAVOR.Rows(0).Item("DRVOR")
                Dim zusatzDr_newrow As DataRow
                zusatzDr_newrow = dtKAVOR.Rows(0)


                If WindowState = FormWindowState.Maximized Then
                    GL.UFModule.PutItemID(mydrvor, "MERKER_MAX", "T")
                Else
                    GL.UFModule.PutItemID(mydrvor, "MERKER_MAX", "F")
                End If

                ' Position and size are saved only when the form is not minimized, so minimizing
                ' before closing keeps the values saved last time.
                If WindowState <> FormWindowState.Minimized Then
                    GL.UFModule.PutItemID(mydrvor, "X_POS", Location.X)
                    GL.UFModule.PutItemID(mydrvor, "Y_POS", Location.Y)

                    'Sichern Position
                    GL.UFModule.PutItemID(mydrvor, "ME_X", Width)
                    GL.UFModule.PutItemID(mydrvor, "ME_Y", Height)
                End If

                If CB_A250.Checked = True Then
                    GL.UFModule.PutItemID(mydrvor, "ANFANG_ENDE", "A")
                Else
                    GL.UFModule.PutItemID(mydrvor, "ANFANG_ENDE", "E")
                End If

                If tsm_SCHRIST.Checked = True Then
                    GL.UFModule.PutItemID(mydrvor, "tsm_SCHRIST", "T")
                Else
                    GL.UFModule.PutItemID(mydrvor, "tsm_SCHRIST", "F")
                End If

                If tsm_TT.Checked = True Then
                    GL.UFModule.PutItemID(mydrvor, "tsm_TT", "T")
                Else
                    GL.UFModule.PutItemID(mydrvor, "tsm_TT", "F")
                End If

                If tsm_HINWEIS.Checked = True Then
                    GL.UFModule.PutItemID(mydrvor, "tsm_HINWEIS", "T")
                Else
                    GL.UFModule.PutItemID(mydrvor, "tsm_HINWEIS", "F")
                End If
                Dim neu_split_v As Integer = 0
                'Splitter positionen
                neu_split_v = SPLITTER_VER.SplitterDistance
                GL.UFModule.PutItemID(mydrvor, "SPLITTER_VER", neu_split_v)

                ' These codes must stay in step with the ones L_HOLE_VG compares against.
                If tsm_RTF_XX.Checked = True Then
                    GL.UFModule.PutItemID(mydrvor, "tsm_RTF", "XXX")
                ElseIf tsm_RTF_ARIAL_09.Checked = True Then
                    GL.UFModule.PutItemID(mydrvor, "tsm_RTF", "A09")
                ElseIf tsm_RTF_ARIAL_10.Checked = True Then
                    GL.UFModule.PutItemID(mydrvor, "tsm_RTF", "A10")
                ElseIf tsm_RTF_ARIAL_11.Checked = True Then
                    GL.UFModule.PutItemID(mydrvor, "tsm_RTF", "A11")
                ElseIf tsm_RTF_ARIAL_12.Checked = True Then
                    GL.UFModule.PutItemID(mydrvor, "tsm_RTF", "A12")

                ElseIf tsm_RTF_COURIER_09.Checked = True Then
                    GL.UFModule.PutItemID(mydrvor, "tsm_RTF", "C09")
                ElseIf tsm_RTF_COURIER_10.Checked = True Then
                    GL.UFModule.PutItemID(mydrvor, "tsm_RTF", "C10")
                ElseIf tsm_RTF_COURIER_11.Checked = True Then
                    GL.UFModule.PutItemID(mydrvor, "tsm_RTF", "C11")
                ElseIf tsm_RTF_COURIER_12.Checked = True Then
                    GL.UFModule.PutItemID(mydrvor, "tsm_RTF", "C12")
                End If


                zusatzDr_newrow("DRVOR") = mydrvor
                zusatzDr_newrow("PROGRAMM") = Name
                zusatzDr_newrow("BENUTZER") = AppVar.BENUTZER
                daKAVOR.Update(dtKAVOR)

            Catch ex As Exception

                ' On failure the message text and a single OK label go into BAR_Global.ASKText
                ' under the T0–T5 and B0–B5 keys, with all unused slots blank. DollarStatus is
                ' reset to 0 before BAR_Subs.ASK is called.
                BAR_Global.ASKText = ""
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Schreiben der Vorgaben")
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
                BAR_Subs.ASK()
                Exit Sub
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' F7 shows its flash colour for 100 ms, then the settings are saved. The save must come before
    ''' the connections are closed, because L_SETZE_VG queries through cnnPGMKAIBS.
    ''' </summary>
    Private Sub KABAT111_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        F7.BackColor = BAR_Global.F7Farbe
        Refresh()
        Thread.Sleep(100)
        F7.BackColor = BAR_Global.F7_FARBE_H

        L_SETZE_VG()
        Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub

    Private Sub KABAT111_Activated(sender As Object, e As EventArgs) Handles Me.Activated
    End Sub

    Private Sub KABAT111_Layout(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles MyBase.Layout

    End Sub

    ''' <summary>
    ''' Runs its body only on the first Paint: it clears StartMerker, which unlocks tsm_NORM, and
    ''' puts focus on the editor in use.
    ''' </summary>
    Private Sub KABAT111_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If StartMerker = True Then
            StartMerker = False

            If RTF_AKTIV = True Then
                RTF_TEXT.Focus()
            Else
                TEXT_ALT.Focus()
            End If
        End If
    End Sub

    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    ''' <summary>
    ''' Process.Start resolves the bare program name through the system search path.
    ''' </summary>
    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")
    End Sub

    ''' <summary>
    ''' Flashes F7 for 100 ms, then closes the form. Closing runs FormClosed, which flashes F7 again
    ''' and saves the settings.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = BAR_Global.F7Farbe
        Refresh()
        Thread.Sleep(100)
        F7.BackColor = BAR_Global.F7_FARBE_H
        Close()
    End Sub

    ''' <summary>
    ''' F8 keeps its flash colour for the whole of L_SPEICHERN and returns to its resting colour
    ''' only when that call finishes.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        F8.BackColor = BAR_Global.F8Farbe
        Refresh()
        Thread.Sleep(100)
        L_SPEICHERN()
        F8.BackColor = BAR_Global.F8_FARBE_H
    End Sub

    ''' <summary>
    ''' Takes the same closing path as F7, without the first flash.
    ''' </summary>
    Private Sub tsm_ENDE1(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        BAR_Subs.RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        GL.GLModule.HardCopy(Me)
    End Sub

    ''' <summary>
    ''' Forwards to tsm_NORM, so the StartMerker guard applies here too.
    ''' </summary>
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Resets the window to 0/0, 1070 × 884, not maximized, with splitter 250, and saves at once.
    ''' WindowState is set back to Normal before SetDesktopBounds so that the bounds take effect.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        If StartMerker = True Then
            Exit Sub
        End If
        X_POS = 0
        Y_POS = 0
        Width = 1070
        Height = 884
        SPLITTER_VER.SplitterDistance = 250
        WindowState = FormWindowState.Normal
        SetDesktopBounds(X_POS, Y_POS, Width, Height)
        L_SETZE_VG()
    End Sub

    Private Sub B_Excel_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Only returns focus to TEXT_ALT.
    ''' </summary>
    Private Sub B_FONT_Click(sender As Object, e As EventArgs) Handles B_FONT.Click
        TEXT_ALT.Focus()
    End Sub

    ''' <summary>
    ''' Marks TEXT_ALT as the active field and gives it the active colours; TEXT_ALT_Leave restores
    ''' the display colours.
    ''' </summary>
    Private Sub TEXT_ALT_Enter(sender As Object, e As EventArgs) Handles TEXT_ALT.Enter
        AKT_FELD = "A250"
        TEXT_ALT.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        TEXT_ALT.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Only F16 acts, by running F7's click and so closing the form; the other listed keys are
    ''' caught but do nothing.
    ''' </summary>
    Private Sub TEXT_ALT_KeyDown(sender As Object, e As KeyEventArgs) Handles TEXT_ALT.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
            Case Keys.Down
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    Private Sub TEXT_ALT_Leave(sender As Object, e As EventArgs) Handles TEXT_ALT.Leave
        TEXT_ALT.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        TEXT_ALT.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub
End Class
