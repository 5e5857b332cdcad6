' Loads, applies and saves one form's window and view preferences for each program name and user.
' L_HOLE_VG reads the single KAVOR row matched on PROGRAMM and BENUTZER, creating it with defaults
' when none exists. It then applies the key-value string in its DRVOR column to the window bounds,
' menu check states, splitter distance and the choice between the plain and RTF text views.
' L_SETZE_VG does the reverse: it rebuilds DRVOR from the current control states and writes the
' row back through command-builder commands. The form's FormClosed handler and tsm_NORM both call
' L_SETZE_VG. The StartMerker flag links loading, the first paint and tsm_NORM, so that a layout
' reset cannot run while the form is still starting up.
Option Explicit On
Imports iBS
Imports GL
Imports VB = Microsoft.VisualBasic
Imports System.IO.StringReader
Imports System.Drawing
Imports System.Drawing.Printing

Partial Class KASTX009
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Dim Me_Text As String = "009 Textbausteine [11.11.2020]"

    ''' <summary>
    ''' Supplies the firm, user, layout flag and connection string handed to the grids, the user
    ''' part of the KAVOR key, and the MENU object that is notified when a non-modal form closes.
    ''' </summary>
    Private AppVar As New AppVariable
    Private AppFarbe As New AppFarben

    ''' <summary>
    ''' cnnPGMKAIBS carries every KAVOR command in this file; both connections are closed when the
    ''' form ends through FormClosed or L_ENDE.
    ''' </summary>
    Friend WithEvents cnnPGMDBIBS As New Odbc.OdbcConnection
    Friend WithEvents cnnPGMKAIBS As New Odbc.OdbcConnection

    ''' <summary>
    ''' Holds the one preferences row; its select and generated insert, update and delete commands
    ''' are rebuilt on every load and save.
    ''' </summary>
    Friend WithEvents daKAVOR As New Odbc.OdbcDataAdapter
    Friend WithEvents dtKAVOR As New DataTable
    Friend WithEvents daKASFIT As New Odbc.OdbcDataAdapter
    Friend WithEvents dtKASFIT As New DataTable
    Friend WithEvents daKASTEX As New Odbc.OdbcDataAdapter
    Friend WithEvents dtKASTEX As New DataTable
    Friend WithEvents cbKASTEX As New Odbc.OdbcCommandBuilder
    Friend WithEvents daGLRTFTEXT As New Odbc.OdbcDataAdapter
    Friend WithEvents dtGLRTFTEXT As New DataTable
    Friend WithEvents cbGLRTFTEXT As New Odbc.OdbcCommandBuilder

    Private dtTEX As New DataTable

    Private letztesFeld As Boolean = False
    Private P_TRE As Boolean = True

    Dim tx_1 As String = ""

    ''' <summary>
    ''' Stays True until the first Paint, and while it is True tsm_NORM_Click returns at once;
    ''' L_HOLE_VG lowers it only for the length of one forced reset.
    ''' </summary>
    Dim StartMerker As Boolean = True

    ''' <summary>
    ''' Screen level: F7 at level 2 returns to level 1 and redraws through L_SCHALTEN and L_ANZ, F7
    ''' at any other level closes the form, and F8 always ends at level 1.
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

    'Infos aus Telefonbuch
    Dim uk_tl As String = ""
    Dim uk_ma As String = ""
    Dim uk_ge As String = ""
    Dim uk_lo As String = ""

    'Enddaten
    Dim X_POS As Integer = 100
    ''' <summary>
    ''' Together with X_POS, holds the stored window origin; an X of 0 makes L_HOLE_VG centre the
    ''' form, and tsm_NORM sets both values to 0.
    ''' </summary>
    Dim Y_POS As Integer = 100
    Dim rsplitter As Integer = 0
    ''' <summary>
    ''' Grid row height taken from TXANZ_ZH; a stored 0 or a missing key falls back to 25, and
    ''' L_SETZE_VG saves it again from TXANZ.ActiveRow.Height.
    ''' </summary>
    Dim txanz_zh As Integer = 25

#Region "L_HOLE_VG"
    ''' <summary>
    ''' Must run before the preferences are saved, because it is the only shown code that creates
    ''' the KAVOR row that L_SETZE_VG reads as Rows(0).
    ''' </summary>
    Private Sub L_HOLE_VG()

        ' Both grids get the same firm, user, STANDARD layout and connection, with the form name
        ' as program, so their layouts are kept per form.
        TXANZ.iBSFirma = AppVar.FIRMA
        TXANZ.iBSProgramm = Name
        TXANZ.iBSBenutzer = AppVar.BENUTZER
        TXANZ.iBSLayoutName = "STANDARD"
        TXANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        TXANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        DRANZ.iBSFirma = AppVar.FIRMA
        DRANZ.iBSProgramm = Name
        DRANZ.iBSBenutzer = AppVar.BENUTZER
        DRANZ.iBSLayoutName = "STANDARD"
        DRANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        DRANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim OdbcCmd As New Odbc.OdbcCommand
        OdbcCmd.Parameters.Clear()

        Try

            OdbcCmd.Connection = cnnPGMKAIBS
            ' ODBC markers are positional, so the parameters must be added in this order: PROGRAMM
            ' first, then BENUTZER.
            OdbcCmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            OdbcCmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Name
            OdbcCmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            OdbcCmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = OdbcCmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cb_KAVOR As Odbc.OdbcCommandBuilder
            ' The builder derives its commands from the select command set above, so that command
            ' must be in place first; passing True names the parameters after the columns.
            cb_KAVOR = New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb_KAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb_KAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb_KAVOR.GetDeleteCommand(True)

            Dim STX As String = ""

            'Regisrtrierdaten holen

            If daKAVOR.Fill(dtKAVOR) = 0 Then
                'Neu anlegen
                Dim dRow As DataRow : dRow = dtKAVOR.NewRow

                ' On a first run, default preferences are packed into STX and saved at once, so
                ' every later step and every later save can rely on an existing row.
                UFModule.PutItemID(STX, "tsm_TT", "T")
                UFModule.PutItemID(STX, "GRAD", "8")
                UFModule.PutItemID(STX, "TXANZ_ZH", "25")
                UFModule.PutItemID(STX, "PDF_QUER", "F")
                UFModule.PutItemID(STX, "SCHWARZ_WEISS", "F")
                UFModule.PutItemID(STX, "EXART_EXCEL", "T")
                UFModule.PutItemID(STX, "EXART_PDF", "F")
                UFModule.PutItemID(STX, "SPLITTER_VER", "400")

                UFModule.PutItemID(STX, "X_POS", "0")
                UFModule.PutItemID(STX, "Y_POS", "0")

                UFModule.PutItemID(STX, "ME_X", "1100")
                UFModule.PutItemID(STX, "ME_Y", "750")

                UFModule.PutItemID(STX, "MERKER_MAX", "F")

                dRow.Item("DRVOR") = STX


                dRow.Item("PROGRAMM") = Name
                dRow.Item("BENUTZER") = AppVar.BENUTZER

                dtKAVOR.Rows.Add(dRow)
                daKAVOR.Update(dtKAVOR)

            Else

                ' If several rows match, only the first row's DRVOR is used.
                STX = dtKAVOR.Rows(0).Item("DRVOR")

            End If
            'Mernker Ende

            If GLModule.iBSStr(UFModule.GetItemID(STX, "MERKER_MAX")) = "T" Then
                WindowState = FormWindowState.Maximized
            Else

                Dim v_h As Integer = 1100
                Dim n_h As Integer = 750

                ' Sizes under 200 fall back to the defaults; for example, ME_X 150 gives a width
                ' of 1100, and a read error gives 1000 by 750.
                Try
                    v_h = GL.GLModule.iBSInt(UFModule.GetItemID(STX, "ME_X"))
                    n_h = GL.GLModule.iBSInt(UFModule.GetItemID(STX, "ME_Y"))
                    If v_h < 200 Then v_h = 1100
                    If n_h < 200 Then n_h = 750
                Catch ex As Exception
                    v_h = 1000
                    n_h = 750
                End Try

                X_POS = GLModule.iBSInt(UFModule.GetItemID(STX, "X_POS"))
                Y_POS = GLModule.iBSInt(UFModule.GetItemID(STX, "Y_POS"))

                ' Y_POS is ignored when X_POS is 0, because the form is then centred.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, v_h, n_h)
                End If

            End If

            'Test ob Fenster außerhalb des Screen -----------------
            Dim allScreens As Screen() = Screen.AllScreens
            Dim bl_screen As Boolean = False

            Dim dv_name As String = ""

            ' The layout is reset if the stored position is beyond the right or bottom edge of every
            ' screen. For example, X_POS 2000 with a single screen 1920 wide triggers a reset.
            For Each aktScreen As Screen In allScreens

                dv_name = dv_name & aktScreen.DeviceName

                Dim breite As Integer = aktScreen.Bounds.Right
                Dim hoehe As Integer = aktScreen.Bounds.Bottom

                If X_POS <= breite And Y_POS <= hoehe Then
                    bl_screen = True
                End If

            Next

            ' StartMerker is lowered so that tsm_NORM_Click does not return early; that handler
            ' moves the form to 0,0 at 1100 by 750 and saves the preferences at once.
            If bl_screen = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' iBSInt turns a missing key into 0 here, which is why 0 is treated as "not set".
            txanz_zh = GLModule.iBSInt(UFModule.GetItemID(STX, "TXANZ_ZH"))
            If txanz_zh = 0 Then txanz_zh = 25


            'Schriftgröße
            If GLModule.iBSStr(UFModule.GetItemID(STX, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If GLModule.iBSStr(UFModule.GetItemID(STX, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()

                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            'TON ist gesetzt 
            If GLModule.iBSStr(UFModule.GetItemID(STX, "tsm_TON")) = "" Then
                tsm_TON.Checked = False
            Else
                If GLModule.iBSStr(UFModule.GetItemID(STX, "tsm_TON")) = "T" Then
                    tsm_TON.Checked = True
                Else
                    tsm_TON.Checked = False
                End If
            End If
            'TT ist gesetzt 
            If GLModule.iBSStr(UFModule.GetItemID(STX, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If GLModule.iBSStr(UFModule.GetItemID(STX, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            'Seitenausrichtung
            'Quermodus
            If GLModule.iBSStr(UFModule.GetItemID(STX, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else
                If GLModule.iBSStr(UFModule.GetItemID(STX, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If

            'Schrift
            If GLModule.iBSStr(UFModule.GetItemID(STX, "GRAD")) = "9" Then
                tsm_09.Checked = True
            ElseIf GLModule.iBSStr(UFModule.GetItemID(STX, "GRAD")) = "10" Then
                tsm_10.Checked = True
            ElseIf GLModule.iBSStr(UFModule.GetItemID(STX, "GRAD")) = "11" Then
                tsm_11.Checked = True
            ElseIf GLModule.iBSStr(UFModule.GetItemID(STX, "GRAD")) = "12" Then
                tsm_12.Checked = True
            Else
                tsm_08.Checked = True
            End If

            'Schwarz-weiß

            If GLModule.iBSStr(UFModule.GetItemID(STX, "SCHWARZ_WEISS")) = "" Then
                tsm_SW.Checked = False
            Else
                If GLModule.iBSStr(UFModule.GetItemID(STX, "SCHWARZ_WEISS")) = "T" Then
                    tsm_SW.Checked = True
                Else
                    tsm_SW.Checked = False
                End If
            End If

            'Excel
            If GLModule.iBSStr(UFModule.GetItemID(STX, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True
            Else
                If GLModule.iBSStr(UFModule.GetItemID(STX, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False

                End If
            End If

            'PDF
            If GLModule.iBSStr(UFModule.GetItemID(STX, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If GLModule.iBSStr(UFModule.GetItemID(STX, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If

            If GLModule.iBSStr(UFModule.GetItemID(STX, "tsm_RTF")) = "" Then
                tsm_RTF.Checked = False
            Else
                If GLModule.iBSStr(UFModule.GetItemID(STX, "tsm_RTF")) = "T" Then
                    tsm_RTF.Checked = True
                Else
                    tsm_RTF.Checked = False
                End If
            End If

            ' The RTF_AKTIV guard makes the swap run once: RTF_TEXT takes TEBAU's size and then
            ' fills the area, and B_FONT is hidden because it only changes TEBAU and STICH.
            If tsm_RTF.Checked = True And RTF_AKTIV = False Then

                RTF_AKTIV = True
                TEBAU.Hide()
                RTF_TEXT.Show()
                RTF_TEXT.Height = TEBAU.Height
                RTF_TEXT.Width = TEBAU.Width
                B_FONT.Hide()
                RTF_TEXT.Dock = DockStyle.Fill

            End If

            Dim v_splitter As Integer = 0

            ' A stored 0 gives 400, and so does a distance the splitter rejects, because the
            ' exception lands in the catch.
            Try
                v_splitter = GLModule.iBSInt(UFModule.GetItemID(STX, "SPLITTER_VER"))
                If v_splitter = 0 Then v_splitter = 400
                SPLITTER_VER.SplitterDistance = v_splitter
            Catch ex As Exception
                SPLITTER_VER.SplitterDistance = 400
            End Try

            ' A distance of exactly 550 is also replaced by 400.
            If SPLITTER_VER.SplitterDistance = 550 Then SPLITTER_VER.SplitterDistance = 400

            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle

        Catch ex As Exception

        Finally
            If OdbcCmd IsNot Nothing Then OdbcCmd.Dispose()
        End Try

        'Farben der Buttons setzen
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
        F12.ForeColor = F12_FARBE_V
        F12.BackColor = F12_FARBE_H

        H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
        H_NUMMER.Appearance.BackColor = FARBE_WIF_H

    End Sub
#End Region
#Region "L_SETZE_VG"
    ''' <summary>
    ''' Re-reads the KAVOR row instead of using the loaded table; if no row exists, Rows(0) throws
    ''' and the user gets the error message below.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim OdbcCmd As New Odbc.OdbcCommand
        OdbcCmd.Parameters.Clear()

        Try

            OdbcCmd.Connection = cnnPGMKAIBS
            OdbcCmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            OdbcCmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Name
            OdbcCmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            OdbcCmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = OdbcCmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cb_KAVOR As Odbc.OdbcCommandBuilder
            cb_KAVOR = New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb_KAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb_KAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb_KAVOR.GetDeleteCommand(True)

            Dim STX As String = ""

            STX = dtKAVOR.Rows(0).Item("DRVOR")
            Dim dRow As DataRow : dRow = dtKAVOR.Rows(0)

            'Mernker Ende
            If WindowState = FormWindowState.Maximized Then
                UFModule.PutItemID(STX, "MERKER_MAX", "T")
            Else
                UFModule.PutItemID(STX, "MERKER_MAX", "F")
                ' A minimized window reports RestoreBounds so that its normal position is kept;
                ' when maximized, only MERKER_MAX changes, so the earlier size and position remain
                ' for the next non-maximized start.
                UFModule.PutItemID(STX, "X_POS", If(WindowState = FormWindowState.Minimized, RestoreBounds.X, Location.X))
                UFModule.PutItemID(STX, "Y_POS", If(WindowState = FormWindowState.Minimized, RestoreBounds.Y, Location.Y))

                UFModule.PutItemID(STX, "ME_X", Width)
                UFModule.PutItemID(STX, "ME_Y", Height)
            End If

            Dim v_splitter As Integer = 0

            ' The distance is saved as it is; L_HOLE_VG turns 0 or 550 back into 400 on the next
            ' load.
            v_splitter = SPLITTER_VER.SplitterDistance

            UFModule.PutItemID(STX, "SPLITTER_VER", v_splitter)

            'Excel
            If tsm_EXART_EXCEL.Checked Then
                UFModule.PutItemID(STX, "EXART_EXCEL", "T")
            Else
                UFModule.PutItemID(STX, "EXART_EXCEL", "F")
            End If

            'Schriftgröße
            If tsm_SCHRIST.Checked Then
                UFModule.PutItemID(STX, "tsm_SCHRIST", "T")
            Else
                UFModule.PutItemID(STX, "tsm_SCHRIST", "F")

            End If

            'TON ist gesetzt 
            If tsm_TON.Checked Then
                UFModule.PutItemID(STX, "tsm_TON", "T")
            Else
                UFModule.PutItemID(STX, "tsm_TON", "F")

            End If
            'TT ist gesetzt 
            If tsm_TT.Checked Then
                UFModule.PutItemID(STX, "tsm_TT", "T")
            Else
                UFModule.PutItemID(STX, "tsm_TT", "F")

            End If
            'Schwarz-weiß
            If tsm_SW.Checked Then
                UFModule.PutItemID(STX, "SCHWARZ_WEISS", "T")
            Else
                UFModule.PutItemID(STX, "SCHWARZ_WEISS", "F")

            End If

            'PDF
            If tsm_EXART_PDF.Checked Then
                UFModule.PutItemID(STX, "EXART_PDF", "T")
            Else
                UFModule.PutItemID(STX, "EXART_PDF", "F")

            End If

            'Seitenausrichtung
            'Quermodus
            If tsm_QUER.Checked Then
                UFModule.PutItemID(STX, "PDF_QUER", "T")
            Else
                UFModule.PutItemID(STX, "PDF_QUER", "F")
            End If

            'Schrift
            If tsm_09.Checked Then
                UFModule.PutItemID(STX, "GRAD", "9")
            ElseIf tsm_10.Checked Then
                UFModule.PutItemID(STX, "GRAD", "10")
            ElseIf tsm_11.Checked Then
                UFModule.PutItemID(STX, "GRAD", "11")
            ElseIf tsm_12.Checked Then
                UFModule.PutItemID(STX, "GRAD", "12")
            Else
                UFModule.PutItemID(STX, "GRAD", "8")

            End If

            If tsm_RTF.Checked Then
                UFModule.PutItemID(STX, "tsm_RTF", "T")
            Else
                UFModule.PutItemID(STX, "tsm_RTF", "F")

            End If

            Try
                ' With no active row the exception is ignored, and the earlier TXANZ_ZH value
                ' stays in STX.
                UFModule.PutItemID(STX, "TXANZ_ZH", GLModule.iBSInt(TXANZ.ActiveRow.Height))
            Catch ex As Exception

            End Try

            ' PROGRAMM and BENUTZER are assigned their matching values again, so the row keeps the
            ' same key when the generated update runs.
            dRow.Item("DRVOR") = STX
            dRow.Item("PROGRAMM") = Name
            dRow.Item("BENUTZER") = AppVar.BENUTZER

            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ' Only T0 and B0 are filled; the other text and button keys are set to empty, and
            ' DollarStatus is reset to 0 before ASK runs.
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben!")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")

            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")

            UFModule.PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()

        Finally
            If OdbcCmd IsNot Nothing Then OdbcCmd.Dispose()
        End Try


    End Sub
#End Region


    ''' <summary>
    ''' Cycles STICH and TEBAU through sizes 8, 10 and 12, and the button text names the next size;
    ''' for example, "Font 10" applies size 10 and relabels the button "Font 12", and any other text
    ''' applies size 8.
    ''' </summary>
    Private Sub B_FONT_Click(sender As Object, e As EventArgs) Handles B_FONT.Click


        If B_FONT.Text = "Font 10" Then
            STICH.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            TEBAU.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            B_FONT.Text = "Font 12"
        ElseIf B_FONT.Text = "Font 12" Then
            STICH.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            TEBAU.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            B_FONT.Text = "Font 8"
        Else
            STICH.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            TEBAU.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            B_FONT.Text = "Font 10"
        End If

    End Sub


    ''' <summary>
    ''' When VerboteneVarianten contains "009", the sound, the button flash, the preference save and
    ''' the closing of both connections are all skipped, but a non-modal form still reports its end
    ''' to MENU.
    ''' </summary>
    Private Sub KASTX009_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        If VerboteneVarianten.IndexOf("009") < 0 Then

            If tsm_TON.Checked = True Then
                KASOUT.SOUND(TonProgrammEnde, 1000)
            End If

            F7.BackColor = F7Farbe
            ' Refresh repaints before Sleep blocks the UI thread, so the brief colour change of F7
            ' is visible.
            Me.Refresh()

            Threading.Thread.Sleep(100)

            F7.BackColor = F7_FARBE_H

            L_SETZE_VG()

            Me.Dispose()
            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()

        End If

        If Not Me.Modal Then
            If AppVar.MENU Is Nothing = False Then
                AppVar.MENU.PGMEnde(Name)
            End If
        End If

    End Sub

    Private Sub KASTX009_Activated(sender As Object, e As EventArgs) Handles Me.Activated
    End Sub

    Private Sub KASTX009_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout
    End Sub

    ''' <summary>
    ''' Saves the preferences, then disposes the form and closes the connections in the same order
    ''' as FormClosed, and finally calls Close.
    ''' </summary>
    Private Sub L_ENDE()

        L_SETZE_VG()

        Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

        Me.Close()


    End Sub

    ''' <summary>
    ''' Handles this form's Shown event and moves focus to H_NUMMER; KASTX009_Paint repeats this
    ''' once on the first paint.
    ''' </summary>
    Private Sub KAL603_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        H_NUMMER.Focus()

    End Sub

    ''' <summary>
    ''' Acts only on the first Paint: it sets focus and clears StartMerker, which from then on lets
    ''' tsm_NORM_Click run.
    ''' </summary>
    Private Sub KASTX009_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If StartMerker = False Then Exit Sub
        H_NUMMER.Focus()
        StartMerker = False

    End Sub

    Public Sub New()

        MyBase.New()

        'Dieser Aufruf wird vom Windows Form-Designer benötigt.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The button flashes for 200 ms before the level check, so the flash also appears when this
    ''' click closes the form.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click

        F7.BackColor = F7Farbe
        Me.Refresh()

        Threading.Thread.Sleep(200)

        F7.BackColor = F7_FARBE_H
        Me.Refresh()

        If ebene = 2 Then
            ebene = 1
            L_SCHALTEN()
            L_ANZ()

            DollarStatus = 0
            H_NUMMER.Focus()

        Else
            Me.Close()
        End If




    End Sub

    ''' <summary>
    ''' L_SPEICHERN runs before the switch to level 1, so L_SCHALTEN sees the saved state.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click

        F8.BackColor = F8Farbe
        Me.Refresh()

        Threading.Thread.Sleep(100)

        L_SPEICHERN()

        ebene = 1
        L_SCHALTEN()

        F8.BackColor = F8_FARBE_H
        Me.Refresh()

        H_NUMMER.Focus()

    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        'Programmende
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)    'Nach drücken dieser sub
        'wird der Rumpf in
        'GLModule angesprungen!!
    End Sub

    ''' <summary>
    ''' Deleting is handed to F12's click handler, so the toolbar button and F12 behave the same.
    ''' </summary>
    Private Sub tsb_LOESCHEN_Click(sender As Object, e As EventArgs) Handles tsb_LOESCHEN.Click

        ' daetext loeschen

        F12.PerformClick()

    End Sub

    ''' <summary>
    ''' The toolbar button and the menu item share one reset path, which the StartMerker guard
    ''' blocks before the first paint.
    ''' </summary>
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' After the reset, L_SETZE_VG normally stores X_POS 0, so the next L_HOLE_VG centres the form
    ''' at 1100 by 750 with the splitter at 400.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click

        If StartMerker = True Then Exit Sub

        X_POS = 0
        Y_POS = 0

        Width = 1100
        Height = 750
        SPLITTER_VER.SplitterDistance = 400

        WindowState = FormWindowState.Normal
        SetDesktopBounds(X_POS, Y_POS, Width, Height)

        L_SETZE_VG()

    End Sub


    ''' <summary>
    ''' Every move writes the current top-left corner to the status text, for example "X=120 Y=80",
    ''' and repaints.
    ''' </summary>
    Private Sub KASTX009_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged

        Dim akt_x As Integer = Location.X
        Dim akt_y As Integer = Location.Y

        iBS_SetStatusText("X=" & akt_x & " Y=" & akt_y)
        Refresh()

    End Sub


End Class
