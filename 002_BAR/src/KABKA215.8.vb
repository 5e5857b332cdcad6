' Holds the behaviour of a Windows Forms screen that saves each user's window layout and restores
' it on the next start. The layout lives in table KAVOR as one row per form name and user; the
' row's DRVOR column is a key/value string read with GetItemID and written with PutItemID.
' L_HOLE_VG reads that row, creating a default one if none exists. It applies size, position,
' splitter distances and menu check states, and sets up three grid controls. L_SETZE_VG writes the
' current state back; it runs on close and after a layout reset. StartMerker stays True until the
' first Paint, and while it is True the reset handler does nothing.
Imports System.Data.Odbc
Imports Microsoft.Win32
Imports CYLARIA.ENTW.iBS
Imports GL
Imports Infragistics.Win

Partial Friend Class KABKA215
    Inherits iBSForm

    Dim Me_Text As String = "Kostenabgleich [05.03.2021]"

    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben


    ''' <summary>
    ''' Two ODBC connections; only cnnPGMKAIBS is used in this file, for KAVOR. Both are closed at
    ''' the end of FormClosed.
    ''' </summary>
    Dim cnnPGMDBIBS As New OdbcConnection
    Dim cnnPGMKAIBS As New OdbcConnection

    ''' <summary>
    ''' Shared by L_HOLE_VG and L_SETZE_VG; each of them rebuilds the select command and the
    ''' generated insert, update and delete commands before use.
    ''' </summary>
    Dim daKAVOR As New OdbcDataAdapter
    Dim dtKAVOR As New DataTable

    Dim daKASFIT As New OdbcDataAdapter
    Dim dtKASFIT As New DataTable

    Dim daKABPRO As New OdbcDataAdapter
    Dim dtKABPRO As New DataTable

    Dim daKABPRO_ALLE As New OdbcDataAdapter
    Dim dtKABPRO_ALLE As New DataTable

    Dim daKABPOS As New OdbcDataAdapter
    Dim dtKABPOS As New DataTable

    Dim daKABPO1 As New OdbcDataAdapter
    Dim dtKABPO1 As New DataTable

    Dim daOKABPOS As New OdbcDataAdapter
    Dim dtOKABPOS As New DataTable

    Dim daKABTL As New OdbcDataAdapter
    Dim dtKABTL As New DataTable

    Dim daKABEKT As New OdbcDataAdapter
    Dim dtKABEKT As New DataTable

    Dim daKABPOS_Z As New OdbcDataAdapter
    Dim dtKABPOS_Z As New DataTable

    Dim dtKABKOA As New DataTable

    Dim daKABPOA1 As New OdbcDataAdapter
    Dim dtKABPOA1 As New DataTable

    Dim dtPROTO As New DataTable
    Dim drPROTO As DataRow = dtPROTO.NewRow

    Dim AKPR As String = ""
    Dim MEMA As String = ""
    Dim letztesFeld As Boolean = False
    Dim P_TRE As Boolean = True
    ''' <summary>
    ''' True from construction until the first Paint. It blocks tsm_SPLITTER_Click, so the layout
    ''' reset cannot run during start-up unless L_HOLE_VG clears this flag on purpose.
    ''' </summary>
    Dim StartMerker As Boolean = True

    Dim ebene As Integer = 1

    Dim nicht_da_oz As Boolean = True
    Dim nicht_da_no As Boolean = True

    Dim AKT_FELD As String = ""
    Dim P_SORT As String = ""
    Dim ka_gruppe As String = "A"

    Dim nichts_machen As Boolean = False
    Dim HITS As Integer = 0

    ''' <summary>
    ''' The defaults of 100 are replaced by stored values in L_HOLE_VG. A stored X_POS of 0 means
    ''' the form is centred instead of being placed.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100

    Dim ZProjekt As String = ""
    Dim ZProjektKubez1 As String = ""
    Dim QProjekt As String = ""
    Dim QProjektKubez1 As String = ""
    ''' <summary>
    ''' New String(9) creates ten elements, indexes 0 to 9.
    ''' </summary>
    Dim PROREF() As String = New String(9) {}


    ''' <summary>
    ''' Writes the editor's value into the field as an Integer. A value that is Nothing, empty or
    ''' zero counts as "no value": the field then gets DBNull if ue_DBNull is set, otherwise
    ''' ue_Wert. Example: an editor value of 0 with ue_DBNull False and ue_Wert 5 stores 5. The zero
    ''' test uses CDbl, so 0.4 passes it and is then stored as CInt(0.4), which is 0.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, _
                              ByRef ue_UNE As iBSuNumericEditor, _
                              ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If ue_UNE.Value IsNot Nothing AndAlso _
           Not (ue_UNE.Value.ToString = "") AndAlso _
           Not (CDbl(ue_UNE.Value) = 0) Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rule as UNE2DBInteger for Long fields, but the zero test uses CLng. Because of that, a
    ''' value such as 0.4 converts to 0 and counts as "no value".
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, _
                           ByRef ue_UNE As iBSuNumericEditor, _
                           ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        If ue_UNE.Value IsNot Nothing AndAlso _
           Not (ue_UNE.Value.ToString = "") AndAlso _
           Not (CLng(ue_UNE.Value) = 0) Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    Private Sub KABKA215_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        L_START()

        iBSTranslate.iBSTranslateControl(Me)

    End Sub
    ''' <summary>
    ''' "AUS" only hides the bar. Any other ART resets the bar to 0, shows it and scales V_MAX down
    ''' by size band, so one step of 1 stands for a chunk of items. Examples: 30 stays 30; 75 gives
    ''' 75/10-1 = 6.5, rounded away from zero to 7; 250 gives 250/50-1 = 4; 12000 gives 12000/1000-1
    ''' = 11.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
            Exit Sub
        End If

        UPB.Value = 0
        UPB.Width = 250
        UPB.Show()
        If V_MAX < 50 Then
        ElseIf V_MAX < 100 Then
            V_MAX = CInt(Math.Round(V_MAX / 10 - 1, 0, MidpointRounding.AwayFromZero))
        ElseIf V_MAX < 500 Then
            V_MAX = CInt(Math.Round(V_MAX / 50 - 1, 0, MidpointRounding.AwayFromZero))
        ElseIf V_MAX < 1000 Then
            V_MAX = CInt(Math.Round(V_MAX / 100 - 1, 0, MidpointRounding.AwayFromZero))
        ElseIf V_MAX < 2000 Then
            V_MAX = CInt(Math.Round(V_MAX / 200 - 1, 0, MidpointRounding.AwayFromZero))
        ElseIf V_MAX < 3000 Then
            V_MAX = CInt(Math.Round(V_MAX / 300 - 1, 0, MidpointRounding.AwayFromZero))
        ElseIf V_MAX < 4000 Then
            V_MAX = CInt(Math.Round(V_MAX / 400 - 1, 0, MidpointRounding.AwayFromZero))
        ElseIf V_MAX < 5000 Then
            V_MAX = CInt(Math.Round(V_MAX / 500 - 1, 0, MidpointRounding.AwayFromZero))
        Else
            V_MAX = CInt(Math.Round(V_MAX / 1000 - 1, 0, MidpointRounding.AwayFromZero))
        End If
        UPB.Maximum = V_MAX

        ' With UPB_WiN the bar keeps its themed drawing. Otherwise it is drawn opaque in the
        ' global fore and back colours.
        If BAR_Global.UPB_WiN Then
            UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
        Else
            UPB.FillAppearance.ThemedElementAlpha = Alpha.Opaque

            UPB.FillAppearance.ForeColor = BAR_Global.UPB_FARBE_V
            UPB.FillAppearance.BackColor = BAR_Global.UPB_FARBE_H
        End If
        UPB.Step = 1

    End Sub

    ''' <summary>
    ''' The three grids get the same firm, program name, user, layout name "STANDARD" and connection
    ''' string, so each grid's layout is stored per program and user.
    ''' </summary>
    Private Sub L_HOLE_VG()
        PRANZ.iBSFirma = AppVar.FIRMA
        PRANZ.iBSProgramm = Me.Name
        PRANZ.iBSBenutzer = AppVar.BENUTZER
        PRANZ.iBSLayoutName = "STANDARD"
        PRANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        PRANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        QPANZ.iBSFirma = AppVar.FIRMA
        QPANZ.iBSProgramm = Me.Name
        QPANZ.iBSBenutzer = AppVar.BENUTZER
        QPANZ.iBSLayoutName = "STANDARD"
        QPANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        QPANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        ZPANZ.iBSFirma = AppVar.FIRMA
        ZPANZ.iBSProgramm = Me.Name
        ZPANZ.iBSBenutzer = AppVar.BENUTZER
        ZPANZ.iBSLayoutName = "STANDARD"
        ZPANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        ZPANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten


        Dim cmd As OdbcCommand = New OdbcCommand

        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS

            ' Loads the one layout row for this form name and the current user.
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            cmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmd

            ' Clearing first keeps repeated calls from stacking old rows in dtKAVOR.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder derives insert, update and delete statements from the select, so the
            ' adapter can write dtKAVOR back later.
            Dim objCB1 As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = objCB1.GetInsertCommand(True)
            daKAVOR.UpdateCommand = objCB1.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = objCB1.GetDeleteCommand(True)

            Dim row As DataRow

            Dim DRVOR As String = ""
            ' The row count returned by this second Fill decides the path. Zero means this user
            ' has no row for this form yet, so a default DRVOR is built and inserted at once;
            ' otherwise the stored string is used.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                row = dtKAVOR.NewRow()

                ' Defaults: splitters 360, 770, 448 and 448; position 0,0, which means centred;
                ' size 1280x1024; maximized. The same numbers are used as fallbacks further down
                ' and in the reset handler.
                PutItemID(DRVOR, "SPLITTER_VLI", "360")
                PutItemID(DRVOR, "SPLITTER_HRE", "770")
                PutItemID(DRVOR, "SPLITTER_VR1", "448")
                PutItemID(DRVOR, "SPLITTER_VR2", "448")

                PutItemID(DRVOR, "X_POS", "0")
                PutItemID(DRVOR, "Y_POS", "0")
                PutItemID(DRVOR, "ME_X", "1280")
                PutItemID(DRVOR, "ME_Y", "1024")
                PutItemID(DRVOR, "MERKER_MAX", "T")

                row("DRVOR") = DRVOR
                row("PROGRAMM") = Me.Name
                row("BENUTZER") = AppVar.BENUTZER

                dtKAVOR.Rows.Add(row)

                daKAVOR.Update(dtKAVOR)
            Else
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' "T" maximizes the form. Otherwise the stored size is used, with 1280 or 1024
            ' replacing any width or height below 200 or any value that fails to convert.
            If iBSStr(GetItemID(DRVOR, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else

                Dim ME_X As Integer = 1280
                Dim ME_Y As Integer = 1024

                Try
                    ME_X = iBSInt(GetItemID(DRVOR, "ME_X"))
                    ME_Y = iBSInt(GetItemID(DRVOR, "ME_Y"))
                    If ME_X < 200 Then
                        ME_X = 1280
                    End If
                    If ME_Y < 200 Then
                        ME_Y = 1024
                    End If
                Catch ex As Exception
                    ME_X = 1280
                    ME_Y = 1024
                End Try

                X_POS = iBSInt(GetItemID(DRVOR, "X_POS"))
                Y_POS = iBSInt(GetItemID(DRVOR, "Y_POS"))

                If X_POS = 0 Then

                    Me.StartPosition = FormStartPosition.CenterScreen

                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, ME_X, ME_Y)
                End If
            End If

            ' For each screen, the saved X and Y are compared with that screen's width and height.
            ' The first screen that is narrower or shorter than the saved position marks the
            ' position as bad. Example: X_POS 2500 on a screen 1920 wide fails.
            Dim allScreens() As Screen = Screen.AllScreens

            Dim BildschirmOK As Boolean = True
            Dim allDevices As String = ""
            Dim iii, jjj As Integer
            For Each scr As Screen In allScreens
                allDevices += scr.DeviceName
                jjj = scr.Bounds.Width
                iii = scr.Bounds.Height
                If X_POS > jjj Then
                    BildschirmOK = False
                    Exit For
                End If
                If Y_POS > iii Then
                    BildschirmOK = False
                    Exit For
                End If
            Next

            ' StartMerker is cleared only for this call, so the reset handler really runs, applies
            ' the defaults and saves them. It is then set again, so the first Paint can clear it.
            If Not BildschirmOK Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' A missing tsm_SCHRIST entry means unchecked. "T" checks the item and also applies
            ' L_SCHRIST right away.
            If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            ' Unlike the other items, tsm_TT is checked when no value is stored.
            If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "tsm_REF")) = "" Then
                tsm_REF.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_REF")) = "T" Then
                    tsm_REF.Checked = True
                Else
                    tsm_REF.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "tsm_ZEP")) = "" Then
                tsm_ZEP.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_ZEP")) = "T" Then
                    tsm_ZEP.Checked = True
                Else
                    tsm_ZEP.Checked = False
                End If
            End If


            ' A stored 0 or a missing entry falls back to the default distance. Any exception sets
            ' all four defaults and leaves the method, so the border styles below are not set on
            ' that path.
            Dim SplitterDistance As Integer = 0

            Try
                SplitterDistance = iBSInt(GetItemID(DRVOR, "SPLITTER_VLI"))
                If SplitterDistance = 0 Then
                    SplitterDistance = 360
                End If
                SPLITTER_VLI.SplitterDistance = SplitterDistance

                SplitterDistance = iBSInt(GetItemID(DRVOR, "SPLITTER_HRE"))
                If SplitterDistance = 0 Then
                    SplitterDistance = 770
                End If
                SPLITTER_HRE.SplitterDistance = SplitterDistance

                SplitterDistance = iBSInt(GetItemID(DRVOR, "SPLITTER_VR1"))
                If SplitterDistance = 0 Then
                    SplitterDistance = 448
                End If
                SPLITTER_VR1.SplitterDistance = SplitterDistance

                SplitterDistance = iBSInt(GetItemID(DRVOR, "SPLITTER_VR2"))
                If SplitterDistance = 0 Then
                    SplitterDistance = 448
                End If
                SPLITTER_VR2.SplitterDistance = SplitterDistance

            Catch ex As Exception
                SPLITTER_VLI.SplitterDistance = 360
                SPLITTER_HRE.SplitterDistance = 770
                SPLITTER_VR1.SplitterDistance = 448
                SPLITTER_VR2.SplitterDistance = 448
                Exit Sub
            End Try


            SPLITTER_VLI.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_HRE.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_VR1.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_VR2.BorderStyle = BorderStyle.FixedSingle

        Catch ex As Exception
            Exit Sub

        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try


    End Sub
    ''' <summary>
    ''' Saves the current window state, position, size, the four menu checks and the splitter
    ''' distances into this user's KAVOR row.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmd As OdbcCommand = New OdbcCommand

        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS

            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            cmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmd

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim objCB1 As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = objCB1.GetInsertCommand(True)
            daKAVOR.UpdateCommand = objCB1.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = objCB1.GetDeleteCommand(True)


            Dim DRVOR As String = ""

            ' Rows(0) needs an existing row. If there is none, the exception goes to the catch
            ' below and the user sees the error dialog.
            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")

            Dim row As DataRow

            row = dtKAVOR.Rows(0)

            If Me.WindowState = FormWindowState.Maximized Then
                PutItemID(DRVOR, "MERKER_MAX", "T")
            Else
                PutItemID(DRVOR, "MERKER_MAX", "F")
            End If

            ' Location and size are saved as they are at the moment of the call.
            PutItemID(DRVOR, "X_POS", CStr(Me.Location.X))
            PutItemID(DRVOR, "Y_POS", CStr(Me.Location.Y))
            PutItemID(DRVOR, "ME_X", CStr(Me.Width))
            PutItemID(DRVOR, "ME_Y", CStr(Me.Height))

            If tsm_SCHRIST.Checked Then
                PutItemID(DRVOR, "tsm_SCHRIST", "T")
            Else
                PutItemID(DRVOR, "tsm_SCHRIST", "F")
            End If

            If tsm_TT.Checked Then
                PutItemID(DRVOR, "tsm_TT", "T")
            Else
                PutItemID(DRVOR, "tsm_TT", "F")
            End If

            If tsm_REF.Checked Then
                PutItemID(DRVOR, "tsm_REF", "T")
            Else
                PutItemID(DRVOR, "tsm_REF", "F")
            End If

            If tsm_ZEP.Checked Then
                PutItemID(DRVOR, "tsm_ZEP", "T")
            Else
                PutItemID(DRVOR, "tsm_ZEP", "F")
            End If

            Dim SplitterDistance As Integer = 0

            SplitterDistance = SPLITTER_VLI.SplitterDistance
            PutItemID(DRVOR, "SPLITTER_VLI", CStr(SplitterDistance))

            SplitterDistance = SPLITTER_HRE.SplitterDistance
            PutItemID(DRVOR, "SPLITTER_HRE", CStr(SplitterDistance))

            SplitterDistance = SPLITTER_VR1.SplitterDistance
            PutItemID(DRVOR, "SPLITTER_VR1", CStr(SplitterDistance))

            SplitterDistance = SPLITTER_VR2.SplitterDistance
            PutItemID(DRVOR, "SPLITTER_VR2", CStr(SplitterDistance))

            ' The fetched row is changed in place, so Update sends an UPDATE and does not insert a
            ' second row.
            row("DRVOR") = DRVOR
            row("PROGRAMM") = Me.Name
            row("BENUTZER") = AppVar.BENUTZER

            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception


            ' The dialog text is built as a key/value string, the same way as DRVOR: text lines T0
            ' to T5, buttons B0 to B5 and a BI entry. Only T0 and B0 are filled. DollarStatus is
            ' set to 0 before ASK is called.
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
            PutItemID(ASKText, "BI", "W")

            DollarStatus = 0

            ASK()

        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try


    End Sub

    Private Sub KABKA215_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        If AppVar.BENUTZER = "xy" Then
            Call KASOUT.SOUND("Blop", 500)
        End If

        ' Flashes F7 for 100 ms, the same way F7_Click does. Refresh makes the colour change
        ' visible before the sleep.
        F7.BackColor = F7Farbe

        Me.Refresh()
        System.Threading.Thread.Sleep(100)

        F7.BackColor = F7_FARBE_H

        ' The layout must be saved while cnnPGMKAIBS is still open, so this call comes before the
        ' connections are closed below.
        L_SETZE_VG()

        ' The connections are fields, so they can still be closed after Dispose. Shown modally
        ' (from KABPR111), the caller disposes it after ShowDialog.
        If Not Me.Modal Then Me.Dispose()

        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

    End Sub

    Private Sub KABKA215_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub KABKA215_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout

    End Sub

    ''' <summary>
    ''' The first Paint clears StartMerker. From then on the reset handler responds to tsm_NORM and
    ''' tsb_NORM.
    ''' </summary>
    Private Sub KABKA215_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        If Not StartMerker Then
            Exit Sub
        End If

        StartMerker = False

    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub cnm218_Rechner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cnm218_Rechner.Click
        Call System.Diagnostics.Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cnm218_Editor.Click
        Call System.Diagnostics.Process.Start("notepad.exe")
    End Sub

    Private Sub tsm_ENDE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    ''' <summary>
    ''' The toolbar button only forwards to the menu item, so both use tsm_SPLITTER_Click.
    ''' </summary>
    Private Sub tsb_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Handles tsm_NORM despite its name. It restores the default size, splitters and maximized
    ''' state, and saves them at once, so the next start also uses the defaults.
    ''' </summary>
    Private Sub tsm_SPLITTER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click
        If StartMerker Then
            Exit Sub
        End If
        X_POS = 0
        Y_POS = 0
        Me.Width = 1280
        Me.Height = 1024

        SPLITTER_VLI.SplitterDistance = 360
        SPLITTER_HRE.SplitterDistance = 770
        SPLITTER_VR1.SplitterDistance = 448
        SPLITTER_VR2.SplitterDistance = 448

        Me.WindowState = FormWindowState.Maximized


        ' Setting the bounds to 0,0 with 1280x1024 after maximizing leaves X_POS at 0. L_HOLE_VG
        ' treats that value as "centre the form".
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)

        L_SETZE_VG()

    End Sub

    ''' <summary>
    ''' SUEIN is emptied before L_HOLE_PR runs, so the reload sees an empty value in that field.
    ''' </summary>
    Private Sub F3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F3.Click
        SUEIN.Value = ""

        L_HOLE_PR()
    End Sub

    Private Sub F7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7.Click

        F7.BackColor = F7Farbe

        Me.Refresh()
        System.Threading.Thread.Sleep(100)

        F7.BackColor = F7_FARBE_H

        ' Close raises FormClosed, which flashes F7 again and saves the layout.
        Me.Close()

    End Sub

    Private Sub LANG_Z_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LANG_Z.Enter

        LANG_Z.Appearance.ForeColor = FARBE_AKT_V
        LANG_Z.Appearance.BackColor = FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' Leaving the field writes its trimmed text into the LANG cell of the grid's active row. The
    ''' exception thrown when no row is active is ignored, and focus always goes back to the grid.
    ''' </summary>
    Private Sub LANG_Z_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LANG_Z.Leave

        LANG_Z.Appearance.ForeColor = FARBE_ANZ_V
        LANG_Z.Appearance.BackColor = FARBE_ANZ_H

        Try
            ZPANZ.ActiveRow.Cells("LANG").Value = LANG_Z.Text.Trim
        Catch ex As Exception
        End Try

        ZPANZ.Focus()
    End Sub

End Class
