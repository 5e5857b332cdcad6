' Dialog form that lets the user pick a Belegkreis from KASBKR for the current firm, proposes the
' next number for it, and copies date, Leistung text, number and Belegkreis into the shared
' DAT_300, LEI_300, RNR_300 and BKR_300 values as each field is left. Load hands off to START.
' L_HOLE_BK fills the dropdown and then calls L_NR_HOCH, which reads the chosen range's last RNR
' and sets the next one. L_SETZE_VG writes window geometry, splitter positions, sound, font and
' colour choices into the DRVOR string of the KAVOR row for this form and user. Closing is
' cancelled unless beenden_ok has been set to True.
Imports GL

Partial Public Class ASKMESS
    Inherits System.Windows.Forms.Form

    Dim AppVar As New AppVariable
    Dim anz_but As Integer = 0
    Dim bx(6) As String
    Dim tx(6) As String
    Dim cnnPGMKAIBS As New Odbc.OdbcConnection
    Dim cnnPGMDBIBS As New Odbc.OdbcConnection

    ''' <summary>
    ''' daKAVOR and dtKAVOR are used only by L_SETZE_VG, which gives the adapter its select, insert,
    ''' update and delete commands before it writes the row back.
    ''' </summary>
    Dim daKAVOR As New Odbc.OdbcDataAdapter
    Dim dtKAVOR As New DataTable
    ''' <summary>
    ''' L_HOLE_BK and L_NR_HOCH share this adapter and table and each replaces the select command
    ''' and the table. After L_NR_HOCH runs, dtKASBKR holds only the one selected Belegkreis row,
    ''' not the full list.
    ''' </summary>
    Dim daKASBKR As New Odbc.OdbcDataAdapter
    Dim dtKASBKR As New DataTable
    Dim daKAASK As New Odbc.OdbcDataAdapter
    Dim dtKAASK As New DataTable
    ''' <summary>
    ''' Starts as True so that DD_BKR_ValueChanged ignores value changes. While it stays True, a new
    ''' number is computed only by the explicit L_NR_HOCH call at the end of L_HOLE_BK.
    ''' </summary>
    Dim StartMerker As Boolean = True

    ''' <summary>
    ''' Any close request is cancelled by ASKMESS_FormClosing while this is False, so the form can
    ''' only close after this is set to True.
    ''' </summary>
    Dim beenden_ok As Boolean = False
    Dim Ton_I As String = ""
    Dim Ton_F As String = ""
    Dim Ton_W As String = ""
    Dim Ton_E As String = ""
    Dim x_pos As Integer = 0
    Dim rx_pos As Integer = 0
    Dim y_pos As Integer = 0
    Dim ry_pos As Integer = 0

    Dim F1Merker As Boolean = False

    Dim FFarbe As Color = Color.SaddleBrown
    ''' <summary>
    ''' L_SETZE_VG writes TFARBE only for DarkBlue, Black, Red or DarkGreen. While TFarbe keeps this
    ''' initial Blue, the stored TFARBE entry is left as it was.
    ''' </summary>
    Dim TFarbe As Color = Color.Blue
    ''' <summary>
    ''' LightYellow is one of the six background colours L_SETZE_VG maps, and it is saved as "Gelb".
    ''' </summary>
    Dim HFarbe As Color = Color.LightYellow

    Dim daFISTAMM As New Odbc.OdbcDataAdapter
    Dim dtFISTAMM As New DataTable
    Dim daGLSL_UST As New Odbc.OdbcDataAdapter
    Dim dtGLSL_UST As New DataTable

    Dim ART_N As String = ""
    Dim ART_A As String = ""
    Dim ART_T As String = ""
    Dim ART_S As String = ""
    Dim ART_G As String = ""
    Dim ART_O As String = ""
    Dim ART_W As String = ""
    Dim ART_K As String = ""
    Dim ART_B As String = ""
    Dim ART_L As String = ""
    Dim ART_X As String = ""
    Dim ANG_T As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Von ASKMESS"

#Region "Prozeduren"

    ''' <summary>
    ''' Saves this form's settings for the current user. It loads the KAVOR row matching Me.Name and
    ''' AppVar.BENUTZER, passes its DRVOR string to PutItemID once per setting key, and writes the
    ''' string back to DRVOR before updating the database.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = Data.CommandType.Text
            daKAVOR.SelectCommand = cmd
            Call dtKAVOR.Clear()
            Call daKAVOR.Fill(dtKAVOR)
            ' The command builder derives the insert, update and delete commands from the select.
            ' daKAVOR.Update needs these commands to push the changed row back.
            Dim cb As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim neu_vg As String = ""
            ' Assumes a saved row already exists. If none exists, Rows(0) throws, the catch shows
            ' the error message, and nothing is written.
            neu_vg = dtKAVOR.Rows(0).Item("DRVOR")

            With dtKAVOR.Rows(0)
                Call PutItemID(neu_vg, "X_POS", Location.X)
                Call PutItemID(neu_vg, "Y_POS", Location.Y)
                Call PutItemID(neu_vg, "ME_X", Me.Width)
                Call PutItemID(neu_vg, "ME_Y", Me.Height)

                ' Snaps a horizontal splitter that is within 3 pixels of 150 back to 150. For
                ' example, 148 is stored as 150, while 146 and 154 are stored unchanged.
                If SPLITTER_HOR.SplitterDistance > 146 And SPLITTER_HOR.SplitterDistance < 154 Then SPLITTER_HOR.SplitterDistance = 150

                Call PutItemID(neu_vg, "SPLITTER_HOR", SPLITTER_HOR.SplitterDistance)
                Call PutItemID(neu_vg, "SPLITTER_VER", SPLITTER_VER.SplitterDistance)
                ' Each sound group (I, F, W, E) has ten menu items that map in order to a sound
                ' name. If several items are checked, each matching one calls PutItemID, and the
                ' last checked item's call comes last.
                If tsmi_I_01.Checked = True Then Call PutItemID(neu_vg, "TON_I", "pfft")
                If tsmi_I_02.Checked = True Then Call PutItemID(neu_vg, "TON_I", "door")
                If tsmi_I_03.Checked = True Then Call PutItemID(neu_vg, "TON_I", "plop")
                If tsmi_I_04.Checked = True Then Call PutItemID(neu_vg, "TON_I", "Blop")
                If tsmi_I_05.Checked = True Then Call PutItemID(neu_vg, "TON_I", "Throw_Knife")
                If tsmi_I_06.Checked = True Then Call PutItemID(neu_vg, "TON_I", "Reload")
                If tsmi_I_07.Checked = True Then Call PutItemID(neu_vg, "TON_I", "Tick")
                If tsmi_I_08.Checked = True Then Call PutItemID(neu_vg, "TON_I", "Flyby")
                If tsmi_I_09.Checked = True Then Call PutItemID(neu_vg, "TON_I", "Woosh")
                If tsmi_I_10.Checked = True Then Call PutItemID(neu_vg, "TON_I", "Button_Click_Off")
                ' When no item of the group is checked, "Kein Ton" is stored for that group
                ' instead of a sound name.
                If tsmi_I_01.Checked = False And tsmi_I_02.Checked = False And tsmi_I_03.Checked = False And tsmi_I_04.Checked = False And tsmi_I_05.Checked = False And tsmi_I_06.Checked = False And tsmi_I_07.Checked = False And tsmi_I_08.Checked = False And tsmi_I_09.Checked = False And tsmi_I_10.Checked = False Then Call PutItemID(neu_vg, "TON_I", "Kein Ton")
                If tsmi_F_01.Checked = True Then Call PutItemID(neu_vg, "TON_F", "pfft")
                If tsmi_F_02.Checked = True Then Call PutItemID(neu_vg, "TON_F", "door")
                If tsmi_F_03.Checked = True Then Call PutItemID(neu_vg, "TON_F", "plop")
                If tsmi_F_04.Checked = True Then Call PutItemID(neu_vg, "TON_F", "Blop")
                If tsmi_F_05.Checked = True Then Call PutItemID(neu_vg, "TON_F", "Throw_Knife")
                If tsmi_F_06.Checked = True Then Call PutItemID(neu_vg, "TON_F", "Reload")
                If tsmi_F_07.Checked = True Then Call PutItemID(neu_vg, "TON_F", "Tick")
                If tsmi_F_08.Checked = True Then Call PutItemID(neu_vg, "TON_F", "Flyby")
                If tsmi_F_09.Checked = True Then Call PutItemID(neu_vg, "TON_F", "Woosh")
                If tsmi_F_10.Checked = True Then Call PutItemID(neu_vg, "TON_F", "Button_Click_Off")
                If tsmi_F_01.Checked = False And tsmi_F_02.Checked = False And tsmi_F_03.Checked = False And tsmi_F_04.Checked = False And tsmi_F_05.Checked = False And tsmi_F_06.Checked = False And tsmi_F_07.Checked = False And tsmi_F_08.Checked = False And tsmi_F_09.Checked = False And tsmi_F_10.Checked = False Then Call PutItemID(neu_vg, "TON_F", "Kein Ton")
                If tsmi_W_01.Checked = True Then Call PutItemID(neu_vg, "TON_W", "pfft")
                If tsmi_W_02.Checked = True Then Call PutItemID(neu_vg, "TON_W", "door")
                If tsmi_W_03.Checked = True Then Call PutItemID(neu_vg, "TON_W", "plop")
                If tsmi_W_04.Checked = True Then Call PutItemID(neu_vg, "TON_W", "Blop")
                If tsmi_W_05.Checked = True Then Call PutItemID(neu_vg, "TON_W", "Throw_Knife")
                If tsmi_W_06.Checked = True Then Call PutItemID(neu_vg, "TON_W", "Reload")
                If tsmi_W_07.Checked = True Then Call PutItemID(neu_vg, "TON_W", "Tick")
                If tsmi_W_08.Checked = True Then Call PutItemID(neu_vg, "TON_W", "Flyby")
                If tsmi_W_09.Checked = True Then Call PutItemID(neu_vg, "TON_W", "Woosh")
                If tsmi_W_10.Checked = True Then Call PutItemID(neu_vg, "TON_W", "Button_Click_Off")
                If tsmi_W_01.Checked = False And tsmi_W_02.Checked = False And tsmi_W_03.Checked = False And tsmi_W_04.Checked = False And tsmi_W_05.Checked = False And tsmi_W_06.Checked = False And tsmi_W_07.Checked = False And tsmi_W_08.Checked = False And tsmi_W_09.Checked = False And tsmi_W_10.Checked = False Then Call PutItemID(neu_vg, "TON_W", "Kein Ton")
                If tsmi_E_01.Checked = True Then Call PutItemID(neu_vg, "TON_E", "pfft")
                If tsmi_E_02.Checked = True Then Call PutItemID(neu_vg, "TON_E", "door")
                If tsmi_E_03.Checked = True Then Call PutItemID(neu_vg, "TON_E", "plop")
                If tsmi_E_04.Checked = True Then Call PutItemID(neu_vg, "TON_E", "Blop")
                If tsmi_E_05.Checked = True Then Call PutItemID(neu_vg, "TON_E", "Throw_Knife")
                If tsmi_E_06.Checked = True Then Call PutItemID(neu_vg, "TON_E", "Reload")
                If tsmi_E_07.Checked = True Then Call PutItemID(neu_vg, "TON_E", "Tick")
                If tsmi_E_08.Checked = True Then Call PutItemID(neu_vg, "TON_E", "Flyby")
                If tsmi_E_09.Checked = True Then Call PutItemID(neu_vg, "TON_E", "Woosh")
                If tsmi_E_10.Checked = True Then Call PutItemID(neu_vg, "TON_E", "Button_Click_Off")
                If tsmi_E_01.Checked = False And tsmi_E_02.Checked = False And tsmi_E_03.Checked = False And tsmi_E_04.Checked = False And tsmi_E_05.Checked = False And tsmi_E_06.Checked = False And tsmi_E_07.Checked = False And tsmi_E_08.Checked = False And tsmi_E_09.Checked = False And tsmi_E_10.Checked = False Then Call PutItemID(neu_vg, "TON_E", "Kein Ton")
                ' Only the sizes 08 to 12 are written. If none of these items is checked, the FONT
                ' entry is not touched.
                If tsmi_08.Checked = True Then Call PutItemID(neu_vg, "FONT", "08")
                If tsmi_09.Checked = True Then Call PutItemID(neu_vg, "FONT", "09")
                If tsmi_10.Checked = True Then Call PutItemID(neu_vg, "FONT", "10")
                If tsmi_11.Checked = True Then Call PutItemID(neu_vg, "FONT", "11")
                If tsmi_12.Checked = True Then Call PutItemID(neu_vg, "FONT", "12")
                ' Each toggle is stored as "T" when checked and "F" otherwise, so these five keys
                ' are written on every save.
                If tsm_FETT.Checked = True Then Call PutItemID(neu_vg, "FETT", "T") Else Call PutItemID(neu_vg, "FETT", "F")
                If tsm_ANIMIERT.Checked = True Then Call PutItemID(neu_vg, "ANIMIERT", "T") Else Call PutItemID(neu_vg, "ANIMIERT", "F")
                If tsm_CENTER.Checked = True Then Call PutItemID(neu_vg, "ZENTRIERT", "T") Else Call PutItemID(neu_vg, "ZENTRIERT", "F")
                If tsm_MAUTO.Checked = True Then Call PutItemID(neu_vg, "MAUTO", "T") Else Call PutItemID(neu_vg, "MAUTO", "F")
                If tsm_LINKS.Checked = True Then Call PutItemID(neu_vg, "LINKS", "T") Else Call PutItemID(neu_vg, "LINKS", "F")
                If TFarbe = Color.DarkBlue Then Call PutItemID(neu_vg, "TFARBE", "Blau") Else If TFarbe = Color.Black Then Call PutItemID(neu_vg, "TFARBE", "Schwarz") Else If TFarbe = Color.Red Then Call PutItemID(neu_vg, "TFARBE", "Rot") Else If TFarbe = Color.DarkGreen Then Call PutItemID(neu_vg, "TFARBE", "Grün")
                ' Only White, LightGray, LightBlue, LightGreen, LightYellow and LightPink map to a
                ' stored name. Any other background colour writes no HFARBE entry.
                If HFarbe = Color.White Then Call PutItemID(neu_vg, "HFARBE", "Weiß") Else If HFarbe = Color.LightGray Then Call PutItemID(neu_vg, "HFARBE", "Grau") Else If HFarbe = Color.LightBlue Then Call PutItemID(neu_vg, "HFARBE", "Blau") Else If HFarbe = Color.LightGreen Then Call PutItemID(neu_vg, "HFARBE", "Grün") Else If HFarbe = Color.LightYellow Then Call PutItemID(neu_vg, "HFARBE", "Gelb") Else If HFarbe = Color.LightPink Then Call PutItemID(neu_vg, "HFARBE", "Rot")
                ' PROGRAMM and BENUTZER are set again together with the updated DRVOR string, so
                ' the row stays keyed to this form and user.
                .Item("DRVOR") = neu_vg
                .Item("PROGRAMM") = Me.Name
                .Item("BENUTZER") = AppVar.BENUTZER
            End With
            ' The builder-generated update command compares the row's original values. If the row
            ' was changed in the database after the Fill, ADO.NET raises a concurrency exception,
            ' and the catch reports it as a write error.
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            MessageBox.Show("Fehler beim Schreiben der Vorgaben", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Sub

#End Region

#Region "Form-Ereignisse"

    Private Sub ASKMESS_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Blocks every close, including the title-bar close button, until beenden_ok is True.
        If beenden_ok = False Then e.Cancel = True
    End Sub

    Private Sub ASKMESS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' All form setup is delegated to START. This handler adds nothing else.
        Call START()
    End Sub

#End Region

#End Region

#Region "Allgemein"

#Region "Prozeduren"


    ''' <summary>
    ''' Rebuilds the Belegkreis dropdown from KASBKR for AppVar.FIRMA, newest JAHR first and BKR
    ''' ascending within a year, then preselects BKR_300 and computes the next number.
    ''' </summary>
    Private Sub L_HOLE_BK()
        ' Belegkreise füllen
        DD_BKR.DataSource = Nothing
        Dim dtBAR As New DataTable
        Dim cmd As New Odbc.OdbcCommand
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KASBKR WHERE FIRMA = ? ORDER BY JAHR DESC, BKR ASC"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
            cmd.CommandType = Data.CommandType.Text
            daKASBKR.SelectCommand = cmd
            dtKASBKR = New DataTable
            daKASBKR.Fill(dtKASBKR)

            ' With no rows, the method returns here. Finally still disposes the command, but
            ' DD_BKR stays unbound and L_NR_HOCH is not called.
            If dtKASBKR.Rows.Count = 0 Then Return

            Call dtBAR.Columns.Add("KEY", GetType(String))
            Call dtBAR.Columns.Add("BEZ", GetType(String))
            Call dtBAR.Columns.Add("P01", GetType(String))

            For Each dr As DataRow In dtKASBKR.Rows
                ' KEY joins JAHR and BKR with a dot, so JAHR 1 and BKR 3 give "1.3". L_NR_HOCH
                ' later splits this same format apart again. BEZ is the visible text.
                Call dtBAR.Rows.Add(iBSInt(dr.Item("JAHR")) & "." & iBSInt(dr.Item("BKR")), iBSStr(dr.Item("BEZ")).Trim, iBSStr(dr.Item("P01")).Trim)
            Next

        Catch ex As Exception
            ' After an error is reported, execution continues and binds whatever dtBAR holds at
            ' that point, which may be an empty table without columns.
            Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            If Not cmd Is Nothing Then
                Call cmd.Dispose()
            End If
        End Try

        DD_BKR.DataSource = dtBAR
        DD_BKR.DisplayMember = "BEZ"
        DD_BKR.ValueMember = "KEY"

        DD_BKR.Appearance.ForeColor = FARBE_ANZ_V
        DD_BKR.Appearance.BackColor = FARBE_ANZ_H

        ' Preselects the range stored in BKR_300. Because ValueChanged is ignored while
        ' StartMerker is True, the next number is computed by the explicit call below.
        DD_BKR.Value = BKR_300

        Call L_NR_HOCH()

    End Sub


    Private Sub DD_BKR_ValueChanged(sender As Object, e As EventArgs) Handles DD_BKR.ValueChanged
        ' Skips the lookup while StartMerker is True. After that, each new selection refreshes RNR
        ' through L_NR_HOCH.
        If StartMerker = True Then Exit Sub
        Call L_NR_HOCH()
    End Sub

    ''' <summary>
    ''' Shows only the BEZ column, 400 wide and without headers. KEY and P01 stay bound but hidden.
    ''' </summary>
    Private Sub DD_BKR_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_BKR.InitializeLayout
        Try
            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            DD_BKR.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_BKR.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            band.ColHeadersVisible = False
            For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In band.Columns
                column.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                column.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                Select Case column.Key.ToLower
                    Case "bez"
                        column.Header.Caption = "Bezeichnung"
                        column.Width = 400
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        column.CellAppearance.ForeColor = FARBE_ANZ_V
                        column.CellAppearance.BackColor = FARBE_ANZ_H

                    Case Else
                        column.Hidden = True
                End Select
            Next

            Dim col As Integer = -1

            ' col goes from -1 to 0, so BEZ becomes the first visible column.
            col = col + 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = col

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Proposes the next number for the selected Belegkreis and reports the outcome in
    ''' DollarStatus: 0 when it is found (or when the selection cannot be parsed), and -1 when the
    ''' range does not exist.
    ''' </summary>
    Sub L_NR_HOCH()

        DollarStatus = 0

        Dim int_JAHR As Integer = 0
        Dim int_BKR As Integer = 0

        Try
            ' A KEY such as "1.3" gives JAHR 1 and BKR 3. If Value is empty or has no dot,
            ' indexing the split result throws, and the method exits silently with DollarStatus
            ' still 0.
            Dim arrBKR() As String = DD_BKR.Value.Split(".")
            int_JAHR = iBSInt(arrBKR(0))
            int_BKR = iBSInt(arrBKR(1))
        Catch ex As Exception
            Exit Sub
        End Try

        Dim cmd As New Odbc.OdbcCommand
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KASBKR WHERE FIRMA = ? AND JAHR = ? AND BKR = ?"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
            cmd.Parameters.Add("JAHR", Odbc.OdbcType.Int).Value = int_JAHR
            cmd.Parameters.Add("BKR", Odbc.OdbcType.Int).Value = int_BKR
            cmd.CommandType = Data.CommandType.Text
            daKASBKR.SelectCommand = cmd
            dtKASBKR = New DataTable
            daKASBKR.Fill(dtKASBKR)

            ' A range that no longer exists is reported to the user, DollarStatus is set to -1,
            ' and RNR is left unchanged.
            If dtKASBKR.Rows.Count = 0 Then
                MessageBox.Show("Der Belegkreis '" & int_JAHR & "." & int_BKR & "' ist nicht vorhanden!", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                DollarStatus = -1
                Exit Sub
            End If

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not cmd Is Nothing Then
                Call cmd.Dispose()
            End If
        End Try

        ' The proposal is the stored last number plus one: a stored RNR of 41 puts 42 into both
        ' the field and RNR_300.
        RNR.Value = iBSInt(dtKASBKR.Rows(0).Item("RNR")) + 1
        RNR_300 = iBSInt(dtKASBKR.Rows(0).Item("RNR")) + 1


    End Sub

#End Region

#Region "Steuerelemente"

#Region "DATUM"

    ' Rechnungsdatum
    Private Sub DATUM_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DATUM.Enter
        DATUM.Appearance.ForeColor = FARBE_AKT_V
        DATUM.Appearance.BackColor = FARBE_AKT_H
    End Sub

    Private Sub DATUM_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DATUM.KeyDown
        ' KeyValue holds the Windows key codes: 38 Up, 40 Down, 39 Right, 37 Left, 34 PageDown, 36
        ' Home, 13 Enter and 35 End. In this handler only Down and Enter act, both moving to LEI.
        Select Case e.KeyValue
            Case 38
                ' rauf
            Case 40
                ' runter
                LEI.Focus()
            Case 39
                ' rechts
            Case 37
                ' links
            Case 34
            Case 36
            Case 13
                ' Eingabe
                LEI.Focus()
            Case 35
        End Select
    End Sub


    Private Sub DATUM_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DATUM.Leave
        DATUM.Appearance.ForeColor = FARBE_ANZ_V
        DATUM.Appearance.BackColor = FARBE_ANZ_H
        ' Copies the date into DAT_300 on every leave, so the shared value follows the last edit.
        DAT_300 = DATUM.Value
    End Sub

#End Region

#Region "LEI"

    ' Rechnungsleistung 
    Private Sub LEI_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LEI.Enter
        LEI.Appearance.ForeColor = FARBE_AKT_V
        LEI.Appearance.BackColor = FARBE_AKT_H
        ' The field is tripled in height while it has focus. LEI_Leave divides by 3 to restore it,
        ' so Enter and Leave must stay paired or the height drifts.
        LEI.Height = LEI.Height * 3
    End Sub

    Private Sub LEI_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LEI.KeyDown
        ' Down and Tab (code 9) move focus to RNR. Enter is not handled here, so it does not move
        ' focus.
        Select Case e.KeyValue
            Case 38
                ' rauf
            Case 40
                ' runter
                RNR.Focus()
            Case 39
                ' rechts
            Case 37
                ' links
            Case 34
            Case 36
            Case 9
                RNR.Focus()
            Case 35
        End Select
    End Sub

    Private Sub LEI_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LEI.Leave
        LEI.Appearance.ForeColor = FARBE_ANZ_V
        LEI.Appearance.BackColor = FARBE_ANZ_H
        LEI_300 = LEI.Value
        ' Reverses the tripling done in LEI_Enter. For example, a height of 20 becomes 60 on enter
        ' and returns to 20 here.
        LEI.Height = LEI.Height / 3
    End Sub

#End Region

#Region "RNR"

    ' Rechnungsnummer
    Private Sub RNR_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RNR.Enter
        RNR.Appearance.ForeColor = FARBE_AKT_V
        RNR.Appearance.BackColor = FARBE_AKT_H
    End Sub

    Private Sub RNR_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RNR.KeyDown
        ' Up returns to DATUM, Down goes to DD_BKR, and Enter or Tab jump to F1.
        Select Case e.KeyValue
            Case 38
                ' rauf
                DATUM.Focus()
            Case 40
                ' runter
                DD_BKR.Focus()
            Case 39
                ' rechts
            Case 37
                ' links
            Case 34
            Case 36
            Case 13
                ' Eingabe
                F1.Focus()
            Case 9
                F1.Focus()
            Case 35
        End Select
    End Sub

    Private Sub RNR_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RNR.Leave
        RNR.Appearance.ForeColor = FARBE_ANZ_V
        RNR.Appearance.BackColor = FARBE_ANZ_H
        ' A number typed by the user replaces the proposal that L_NR_HOCH placed in RNR_300.
        RNR_300 = RNR.Value
    End Sub

#End Region

#Region "BKR"

    ' Belegkreis
    Private Sub DD_BKR_Enter(sender As Object, e As EventArgs) Handles DD_BKR.Enter
        DD_BKR.Appearance.ForeColor = FARBE_AKT_V
        DD_BKR.Appearance.BackColor = FARBE_AKT_H
    End Sub

    Private Sub DD_BKR_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_BKR.KeyDown
        ' Up goes back to RNR. Down and Enter move to the first entry of buttons.
        Select Case e.KeyValue
            Case 38
                ' rauf
                RNR.Focus()
            Case 40
                ' runter
                buttons(0).Focus()
            Case 39
                ' rechts
            Case 37
                ' links
            Case 34
            Case 36
            Case 13
                ' Eingabe
                buttons(0).Focus()
            Case 35
        End Select
    End Sub

    Private Sub DD_BKR_Leave(sender As Object, e As EventArgs) Handles DD_BKR.Leave
        DD_BKR.Appearance.ForeColor = FARBE_ANZ_V
        DD_BKR.Appearance.BackColor = FARBE_ANZ_H
        ' Keeps BKR_300 in step with the selection, so the next L_HOLE_BK preselects the same
        ' Belegkreis.
        BKR_300 = DD_BKR.Value
    End Sub

#End Region

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        Call RECHNER()
    End Sub


    Private Sub tsb_EDITOR_Click(sender As Object, e As EventArgs) Handles tsb_EDITOR.Click
        Call EDITOR()
    End Sub

    Private Sub tsb_HardCopy_Click(sender As Object, e As EventArgs) Handles tsb_HardCopy.Click
        ' Passes this form itself to HardCopy.
        Call HardCopy(Me)
    End Sub

#Region "Schriftart nach Häkchensetzung"

    ''' <summary>
    ''' If the item reads unchecked when the handler runs, it is re-checked and the dropdown
    ''' reopened with nothing else changed, so clicking the current size cannot leave no size
    ''' selected. Otherwise the other sizes are unchecked, L_FONT applies the choice, and the
    ''' dropdown is reopened. The handlers for 09, 10 and 11 follow the same pattern.
    ''' </summary>
    Private Sub tsmi_08_Click(sender As Object, e As EventArgs) Handles tsmi_08.Click
        If tsmi_08.Checked = False Then
            tsmi_08.Checked = True
            tssb_FONT.ShowDropDown()
            Exit Sub
        End If
        ' Unchecking the other sizes keeps one size checked, which is the single FONT value that
        ' L_SETZE_VG saves.
        tsmi_09.Checked = False
        tsmi_10.Checked = False
        tsmi_11.Checked = False
        tsmi_12.Checked = False
        Call L_FONT()
        tssb_FONT.ShowDropDown()
    End Sub
    Private Sub tsmi_09_Click(sender As Object, e As EventArgs) Handles tsmi_09.Click
        If tsmi_09.Checked = False Then
            tsmi_09.Checked = True
            tssb_FONT.ShowDropDown()
            Exit Sub
        End If
        tsmi_08.Checked = False
        tsmi_10.Checked = False
        tsmi_11.Checked = False
        tsmi_12.Checked = False
        Call L_FONT()
        tssb_FONT.ShowDropDown()
    End Sub
    Private Sub tsmi_10_Click(sender As Object, e As EventArgs) Handles tsmi_10.Click
        If tsmi_10.Checked = False Then
            tsmi_10.Checked = True
            tssb_FONT.ShowDropDown()
            Exit Sub
        End If
        tsmi_08.Checked = False
        tsmi_09.Checked = False
        tsmi_11.Checked = False
        tsmi_12.Checked = False
        Call L_FONT()
        tssb_FONT.ShowDropDown()
    End Sub
    Private Sub tsmi_11_Click(sender As Object, e As EventArgs) Handles tsmi_11.Click
        If tsmi_11.Checked = False Then
            tsmi_11.Checked = True
            tssb_FONT.ShowDropDown()
            Exit Sub
        End If
        tsmi_08.Checked = False
        tsmi_09.Checked = False
        tsmi_10.Checked = False
        tsmi_12.Checked = False
        Call L_FONT()
        tssb_FONT.ShowDropDown()
    End Sub

#End Region

#End Region

#End Region

End Class
