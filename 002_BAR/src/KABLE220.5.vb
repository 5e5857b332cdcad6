' Keeps one row per form name and user in table KAVOR, whose DRVOR column holds all window and
' menu settings as a single key/value string read and written through GL.UFModule.GetItemID and
' PutItemID. L_HOLE_VG loads that string, creating and storing a default row when none exists,
' then restores window state, size, position and the check states of the menu items. L_SETZE_VG
' reads the same row again and writes every setting back as "T"/"F" flags or codes. L_SETZE_VG
' takes Rows(0) without checking the count, so it depends on the row that L_HOLE_VG inserts.
' L_HOLE_KA builds one KEY/BEZ table from KABKOA group "A" and binds it to both dropdowns DD_KAA
' and DD_KAN, and L_PB_ANZ switches between the progress bar UPB and the B_MARK control.
Imports System.Data.Odbc
Imports GL
Partial Friend Class KABLE220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Form"
    ''' <summary>
    ''' L_START runs first and translation runs only afterwards, so iBSTranslateControl works on the
    ''' controls in the state L_START leaves them.
    ''' </summary>
    Private Sub KABLE220_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        L_START()
        GL.iBSTranslate.iBSTranslateControl(Me)
    End Sub
    ''' <summary>
    ''' ART "AUS" hides the bar and shows B_MARK again. Any other value, including the default
    ''' "EIN", resets the bar to 0, sizes it, hides B_MARK and sets Maximum to V_MAX. With the
    ''' default V_MAX of 0 the bar has no range.
    ''' </summary>
    Private Sub L_PB_ANZ(Optional ART As String = "EIN", Optional V_MAX As Integer = 0)

        If ART = "AUS" Then
            Me.UPB.Hide()
            Me.B_MARK.Visible = True
        Else
            Me.UPB.Value = 0
            Me.UPB.Show()
            ' The bar fills the width the four buttons leave free, less a 50 pixel margin. With a
            ' 950 wide form and F2, F7, F8 and F12 each 100 wide, it becomes 950 - 400 - 50 = 500.
            Me.UPB.Width = Me.Width - Me.F2.Width - Me.F7.Width - Me.F8.Width - Me.F12.Width - 50
            Me.B_MARK.Visible = False
            Me.UPB.Maximum = V_MAX

            ' When UPB_WiN is set the themed drawing is kept. Otherwise the theme is made
            ' transparent so that the colours UPB_FARBE_V and UPB_FARBE_H can show.
            If UPB_WiN Then
                Me.UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                Me.UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
                Me.UPB.FillAppearance.ForeColor = UPB_FARBE_V
                Me.UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If
            ' With a step of 1, V_MAX is the number of single steps needed to fill the bar.
            Me.UPB.Step = 1
        End If
    End Sub
    ''' <summary>
    ''' Restores this form's saved settings for the current user. The row key is the form's Name
    ''' together with AppVar.BENUTZER.
    ''' </summary>
    Private Sub L_HOLE_VG()
        Dim ODBC_Command As New OdbcCommand
        '' Parameter löschen
        ODBC_Command.Parameters.Clear()
        Try
            '' Command-Objekt zuweisen
            ODBC_Command.Connection = cnnPGMKAIBS
            '' Command-Text
            '' In CommandText wird die gewünschte SQL-Anweisung übergeben.
            ODBC_Command.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            ' ODBC binds "?" placeholders by position, so these parameters must stay in the same
            ' order as PROGRAMM and BENUTZER in the SQL text.
            ODBC_Command.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            ODBC_Command.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            '' Command-Type
            '' Die Eigenschaft CommandType bestimmt, welche Art von Befehl ausgeführt werden soll, CommandText enthält
            ODBC_Command.CommandType = Data.CommandType.Text
            '' Holen der Daten
            Me.daKAVOR.SelectCommand = ODBC_Command
            '' Dataset leeren und Daten holen
            Me.dtKAVOR.Clear()
            '' Befüllen des Datasets durch den Data Adapter
            Me.daKAVOR.Fill(Me.dtKAVOR)
            '' Die Eigenschaft InsertCommand wird einem OdbcCommand-Objekt zugewiesen, um beim Aufrufen 
            '' der Update-Methode einen neuen Datensatz in die Datenbank einzufügen.
            '' Die Eigenschaft DeleteCommand wird einem OdbcCommand-Objekt zugewiesen, um beim Aufrufen 
            '' der Update-Methode einen Datensatz aus der Datenbank zu löschen.
            '' Die Eigenschaft UpdateCommand wird einem OdbcCommand-Objekt zugewiesen, um beim Aufrufen 
            '' der Update-Methode einen Datensatz in die Datenbank einzutragen.
            Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(Me.daKAVOR)
            ' The command builder derives the insert, update and delete commands from the SELECT
            ' on KAVOR. True makes it name the parameters after the columns. These commands are
            ' what the later Update calls use.
            Me.daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            Me.daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            Me.daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim DRVOR As String = ""
            ' This second Fill returns the number of rows fetched for this form and user. Zero
            ' means no settings are stored yet, so a default row is built and saved.
            If Me.daKAVOR.Fill(Me.dtKAVOR) = 0 Then
                Dim R As DataRow = Me.dtKAVOR.NewRow()
                ' The default settings are position 0/0, size 950 x 768 and not maximized. An
                ' X_POS of 0 later makes the form start centred.
                GL.UFModule.PutItemID(DRVOR, "X_POS", "0")
                GL.UFModule.PutItemID(DRVOR, "Y_POS", "0")
                GL.UFModule.PutItemID(DRVOR, "ME_X", "950")
                GL.UFModule.PutItemID(DRVOR, "ME_Y", "768")
                GL.UFModule.PutItemID(DRVOR, "MERKER_MAX", "F")
                R("DRVOR") = DRVOR
                R("PROGRAMM") = Me.Name
                R("BENUTZER") = AppVar.BENUTZER
                Me.dtKAVOR.Rows.Add(R)
                ' Update inserts the new row through the builder's InsertCommand, so that
                ' L_SETZE_VG later finds Rows(0).
                Me.daKAVOR.Update(Me.dtKAVOR)
            Else
                ' Only the first fetched row is used, and any further rows are ignored.
                DRVOR = CStr(Me.dtKAVOR.Rows(0)("DRVOR"))
            End If
            '====================
            ' WINDOW MAXIMIEREN ?
            '====================
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "MERKER_MAX")) = "T" Then
                ' A maximized window skips the whole size and position block below.
                Me.WindowState = FormWindowState.Maximized
            Else
                '================
                ' MASSE ERMITTELN
                '================
                Dim WX As Integer = 950
                Dim WY As Integer = 768
                ' Stored sizes below 200 fall back to the default. For example, ME_X "150" becomes
                ' 950 while a valid ME_Y is kept. Any exception while reading resets both sizes to
                ' 950 x 768.
                Try
                    WX = GL.GLModule.iBSInt(GL.UFModule.GetItemID(DRVOR, "ME_X"))
                    WY = GL.GLModule.iBSInt(GL.UFModule.GetItemID(DRVOR, "ME_Y"))
                    '15.12.2022  Startmeldung  MASSE stimmen nicht 
                    If WX < 200 Then WX = 950
                    If WY < 200 Then WY = 768
                Catch ex As Exception
                    WX = 950
                    WY = 768
                End Try
                ' X_POS and Y_POS are form-level fields shared with other code of the class. An
                ' X_POS of 0 centres the form whatever Y_POS holds, and in that case the stored
                ' WX/WY are not applied.
                X_POS = GL.GLModule.iBSInt(GL.UFModule.GetItemID(DRVOR, "X_POS"))
                Y_POS = GL.GLModule.iBSInt(GL.UFModule.GetItemID(DRVOR, "Y_POS"))
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    ' SetDesktopBounds applies the saved position and size together. For example,
                    ' 120/80 with 1000 x 700 puts the window there at exactly that size.
                    Me.SetDesktopBounds(X_POS, Y_POS, WX, WY)
                End If
            End If
            '================
            ' SORTIERUNG 
            '================
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "SORT")) = "" Then
                ' A SORT value of "P" selects the OZ sort. An empty value or any other value,
                ' including the "K" that L_SETZE_VG writes, selects the KA sort.
                Me.tsm_SORT_KA.Checked = True
                Me.CB_KA.Checked = True
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "SORT")) = "P" Then
                    Me.tsm_SORT_OZ.Checked = True
                    Me.CB_OZ.Checked = True
                Else
                    Me.tsm_SORT_KA.Checked = True
                    Me.CB_KA.Checked = True
                End If

            End If
            '================
            ' OZLV RAUS ?
            '================
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "tsm_OZ_LV")) = "" Then
                ' For this flag and for OZ_ME, OZ_TX, SCHRIST, PDF_QUER, SCHWARZ_WEISS and
                ' EXART_PDF, only a stored "T" checks the item, while an empty or any other value
                ' unchecks it.
                Me.tsm_OZ_LV.Checked = False
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "tsm_OZ_LV")) = "T" Then
                    Me.tsm_OZ_LV.Checked = True
                Else
                    Me.tsm_OZ_LV.Checked = False
                End If

            End If
            '================
            ' OZME RAUS ?
            '================
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "tsm_OZ_ME")) = "" Then
                Me.tsm_OZ_ME.Checked = False
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "tsm_OZ_ME")) = "T" Then
                    Me.tsm_OZ_ME.Checked = True
                Else
                    Me.tsm_OZ_ME.Checked = False
                End If
            End If
            '================
            ' OZ Text RAUS ?
            '================
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "tsm_OZ_TX")) = "" Then
                Me.tsm_OZ_TX.Checked = False
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "tsm_OZ_TX")) = "T" Then
                    Me.tsm_OZ_TX.Checked = True
                Else
                    Me.tsm_OZ_TX.Checked = False
                End If
            End If
            '================
            ' SCHRIST ?
            '================
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                Me.tsm_SCHRIST.Checked = False
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
                    Me.tsm_SCHRIST.Checked = True
                    ' L_SCHRIST is called only when the flag loads as "T". Nothing is called for
                    ' the unchecked case.
                    L_SCHRIST()
                Else
                    Me.tsm_SCHRIST.Checked = False
                End If
            End If
            '================
            ' OZ Text ?
            '================
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "tsm_TT")) = "" Then
                ' Unlike the flags above, tsm_TT defaults to checked when nothing is stored, and
                ' only a non-"T" value such as "F" unchecks it.
                Me.tsm_TT.Checked = True
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "tsm_TT")) = "T" Then
                    Me.tsm_TT.Checked = True
                Else
                    Me.tsm_TT.Checked = False
                End If
            End If
            '================
            ' QUERFORMAT
            '================
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "PDF_QUER")) = "" Then
                Me.tsm_QUER.Checked = False
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "PDF_QUER")) = "T" Then
                    Me.tsm_QUER.Checked = True
                Else
                    Me.tsm_QUER.Checked = False
                End If
            End If
            '================
            '  GRADIENT
            '================
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "GRAD")) = "9" Then
                ' GRAD "9" to "12" checks the matching item. Any other value, including empty or
                ' "8", checks tsm_08. Only one item is set here and the others are not explicitly
                ' unchecked.
                Me.tsm_09.Checked = True
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "GRAD")) = "10" Then
                Me.tsm_10.Checked = True
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "GRAD")) = "11" Then
                Me.tsm_11.Checked = True
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "GRAD")) = "12" Then
                Me.tsm_12.Checked = True
            Else
                Me.tsm_08.Checked = True
            End If
            '================
            ' SW 
            '================
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "SCHWARZ_WEISS")) = "" Then
                Me.tsm_SW.Checked = False
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "SCHWARZ_WEISS")) = "T" Then
                    Me.tsm_SW.Checked = True
                Else
                    Me.tsm_SW.Checked = False
                End If
            End If

            '================
            ' EXART EXCEL 
            '================
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "EXART_EXCEL")) = "" Then
                ' EXART_EXCEL is checked when the key is missing, so a new user starts with the
                ' Excel export type selected.
                Me.tsm_EXART_EXCEL.Checked = True
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "EXART_EXCEL")) = "T" Then
                    Me.tsm_EXART_EXCEL.Checked = True
                Else
                    Me.tsm_EXART_EXCEL.Checked = False
                End If
            End If

            '================
            ' EXART PDF 
            '================
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "EXART_PDF")) = "" Then
                ' EXART_PDF defaults to unchecked, the opposite of EXART_EXCEL.
                Me.tsm_EXART_PDF.Checked = False
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "EXART_PDF")) = "T" Then
                    Me.tsm_EXART_PDF.Checked = True
                Else
                    Me.tsm_EXART_PDF.Checked = False
                End If
            End If

            ' L_CHECK_F8 runs only after all check states are restored, so it sees the loaded
            ' values. An exception earlier in the block skips it.
            L_CHECK_F8()

        Catch ex As Exception
            ' Any failure is reported through Fehlermeldung with the current stack trace. The
            ' settings after the failing step are then left as they were.
            Dim neV As New Fehlermeldung(New StackTrace, ex, False)
        Finally
            '' Befehl freigeben
            If ODBC_Command IsNot Nothing Then
                ' The command is disposed in Finally so that it is released on both the success
                ' path and the error path.
                ODBC_Command.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads the group "A" entries of KABKOA for the current firm and project, ordered by NUMMER.
    ''' It turns them into a KEY/BEZ table that both dropdowns share.
    ''' </summary>
    Private Sub L_HOLE_KA()
        Dim dt2 As New System.Data.DataTable
        dt2.TableName = "ka"
        dt2.Columns.Add("KEY", GetType(System.String))
        dt2.Columns.Add("BEZ", GetType(System.String))
        '------------------------
        ' KA  ermitteln
        '-------------------------
        Dim ODBC_Command As New OdbcCommand
        '' Parameter löschen
        ODBC_Command.Parameters.Clear()
        Try
            '' Command-Objekt zuweisen
            ODBC_Command.Connection = cnnPGMKAIBS
            '' Command-Text
            '' In CommandText wird die gewünschte SQL-Anweisung übergeben.
            ODBC_Command.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER ASC"

            ' FIRMA is bound as an integer, and PROJEKT and GRUPPE as characters. The positional
            ' order must match the placeholders.
            ODBC_Command.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            ODBC_Command.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            ODBC_Command.Parameters.Add("GRUPPE", OdbcType.Char).Value = "A"


            '' Command-Type
            '' Die Eigenschaft CommandType bestimmt, welche Art von Befehl ausgeführt werden soll
            ODBC_Command.CommandType = Data.CommandType.Text

            '' Holen der Daten
            daKABKOA_ALLE.SelectCommand = ODBC_Command
            ' A fresh table replaces the previous one on each call, so entries from an earlier
            ' firm or project do not remain.
            dtKABKOA_ALLE = New DataTable
            '' Befüllen des Datasets durch den Data Adapter
            daKABKOA_ALLE.Fill(dtKABKOA_ALLE)

        Catch ex As Exception
            Dim neV As New Fehlermeldung(New StackTrace, ex, False)
        Finally
            '' Befehl freigeben
            If ODBC_Command IsNot Nothing Then
                ODBC_Command.Dispose()
            End If
        End Try

        ' KABKOA_I holds the index of the last row, which is -1 when the query returned nothing.
        KABKOA_I = dtKABKOA_ALLE.Rows.Count - 1

        Dim K As String = ""
        Dim Z As String = ""

        ' Each entry keeps the trimmed NUMMER as its key and shows "NUMMER · KBEZ". For example,
        ' NUMMER " 100 " with KBEZ "Material" gives KEY "100" and BEZ "100 · Material".
        For i = 0 To dtKABKOA_ALLE.Rows.Count - 1
            K = iBSStr(dtKABKOA_ALLE.Rows(i).Item("NUMMER")).Trim
            Z = iBSStr(dtKABKOA_ALLE.Rows(i).Item("KBEZ")).Trim

            '----------------------------------------------------------- 20.11.2020
            dt2.Rows.Add(K, K & " " & ChrW(183) & " " & Z)
        Next
        ' ValueMember KEY makes the selected value the trimmed number, while the list shows the
        ' combined BEZ text.
        Me.DD_KAA.DataSource = dt2
        Me.DD_KAA.DisplayMember = "BEZ"
        Me.DD_KAA.ValueMember = "KEY"

        Me.DD_KAA.Appearance.ForeColor = FARBE_ANZ_V
        Me.DD_KAA.Appearance.BackColor = FARBE_ANZ_H

        ' DD_KAN is bound to the same dt2 object as DD_KAA, so both lists always offer identical
        ' entries.
        Me.DD_KAN.DataSource = dt2
        Me.DD_KAN.DisplayMember = "BEZ"
        Me.DD_KAN.ValueMember = "KEY"

        Me.DD_KAN.Appearance.ForeColor = FARBE_ANZ_V
        Me.DD_KAN.Appearance.BackColor = FARBE_ANZ_H

    End Sub
    ''' <summary>
    ''' Shows only the BEZ column, 100 wide and centred, with headers hidden and a light blue
    ''' hot-track. KEY and any other column are hidden, and layout errors are reported rather than
    ''' thrown.
    ''' </summary>
    Private Sub DD_KAA_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KAA.InitializeLayout
        Try
            Dim _Band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            Me.DD_KAA.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            Me.DD_KAA.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            _Band.ColHeadersVisible = False

            For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In _Band.Columns
                column.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                column.Header.Appearance.BackColor = HeaderFarbe
                column.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                Select Case column.Key.ToLower
                    Case "bez"
                        column.Header.Caption = ""
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.Width = 100
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        column.CellAppearance.ForeColor = FARBE_ANZ_V
                        column.CellAppearance.BackColor = FARBE_ANZ_H
                    Case Else
                        column.Hidden = True

                End Select
            Next column
            ' iSortSpalte ends up as 0, which makes BEZ the first visible column.
            Dim iSortSpalte As Integer = -1
            iSortSpalte += 1
            e.Layout.Bands(0).Columns.Item("BEZ").Header.VisiblePosition = iSortSpalte
        Catch ex As Exception
            Dim newFehler As New Fehlermeldung(New StackTrace, ex, False)
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors the DD_KAA layout exactly, so any change to one dropdown's layout must be made in
    ''' both.
    ''' </summary>
    Private Sub DD_KAN_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KAN.InitializeLayout
        Try
            Dim _Band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            Me.DD_KAN.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            Me.DD_KAN.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            _Band.ColHeadersVisible = False

            For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In _Band.Columns
                column.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                column.Header.Appearance.BackColor = HeaderFarbe
                column.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                Select Case column.Key.ToLower
                    Case "bez"
                        column.Header.Caption = ""
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.Width = 100
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        column.CellAppearance.ForeColor = FARBE_ANZ_V
                        column.CellAppearance.BackColor = FARBE_ANZ_H
                    Case Else
                        column.Hidden = True

                End Select
            Next column
            Dim iSortSpalte As Integer = -1
            iSortSpalte += 1
            e.Layout.Bands(0).Columns.Item("BEZ").Header.VisiblePosition = iSortSpalte
        Catch ex As Exception
            Dim newFehler As New Fehlermeldung(New StackTrace, ex, False)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the form's current settings back into the KAVOR row for this form and user, using the
    ''' same SELECT and command builder as L_HOLE_VG.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim ODBC_Command As New OdbcCommand

        '' Parameter löschen
        ODBC_Command.Parameters.Clear()
        Try
            '' Command-Objekt zuweisen
            ODBC_Command.Connection = cnnPGMKAIBS
            '' Command-Text
            '' In CommandText wird die gewünschte SQL-Anweisung übergeben.
            ODBC_Command.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            ODBC_Command.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            ODBC_Command.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            '' Command-Type
            '' Die Eigenschaft CommandType bestimmt, welche Art von Befehl ausgeführt werden soll, CommandText enthält
            ODBC_Command.CommandType = Data.CommandType.Text
            '' Holen der Daten
            Me.daKAVOR.SelectCommand = ODBC_Command
            '' Dataset leeren und Daten holen
            Me.dtKAVOR.Clear()
            '' Befüllen des Datasets durch den Data Adapter
            Me.daKAVOR.Fill(Me.dtKAVOR)
            '' Die Eigenschaft InsertCommand wird einem OdbcCommand-Objekt zugewiesen, um beim Aufrufen 
            '' der Update-Methode einen neuen Datensatz in die Datenbank einzufügen.
            '' Die Eigenschaft DeleteCommand wird einem OdbcCommand-Objekt zugewiesen, um beim Aufrufen 
            '' der Update-Methode einen Datensatz aus der Datenbank zu löschen.
            '' Die Eigenschaft UpdateCommand wird einem OdbcCommand-Objekt zugewiesen, um beim Aufrufen 
            '' der Update-Methode einen Datensatz in die Datenbank einzutragen.
            Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(Me.daKAVOR)
            Me.daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            Me.daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            Me.daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim DRVOR As String = ""
            ' Rows(0) requires an existing row. If none exists, the exception is caught below and
            ' the error dialog is shown.
            DRVOR = CStr(Me.dtKAVOR.Rows(0)("DRVOR"))

            ' R refers to the same row as the table, so the changes assigned to it are what Update
            ' sends.
            Dim R As DataRow = Me.dtKAVOR.Rows(0)
            ' ------------------- Beginn Abspeichern Werte ---------------------

            '================
            ' WINDOW MAXIMIEREN ?
            '================
            If Me.WindowState = FormWindowState.Maximized Then
                ' Maximized is stored as "T" and anything else as "F". On reload, "T" skips the
                ' position and size.
                GL.UFModule.PutItemID(DRVOR, "MERKER_MAX", "T")
            Else
                GL.UFModule.PutItemID(DRVOR, "MERKER_MAX", "F")
            End If
            '================
            '  LAGE
            '================
            ' When minimized, the restore bounds are stored instead of the minimized position.
            Dim Lage As Rectangle = If(Me.WindowState = FormWindowState.Minimized, Me.RestoreBounds, Me.Bounds)
            ' For example, a window at 120/80 sized 1000 x 700 stores X_POS 120, Y_POS 80, ME_X
            ' 1000 and ME_Y 700. A stored X of 0 is centred on the next load.
            GL.UFModule.PutItemID(DRVOR, "X_POS", CStr(Lage.X))
            GL.UFModule.PutItemID(DRVOR, "Y_POS", CStr(Lage.Y))
            '================
            '  MASSE
            '================
            GL.UFModule.PutItemID(DRVOR, "ME_X", CStr(Lage.Width))
            GL.UFModule.PutItemID(DRVOR, "ME_Y", CStr(Lage.Height))
            '================
            '  Sortierung
            '================
            If Me.CB_OZ.Checked Then
                ' SORT is "P" when CB_OZ is checked and "K" otherwise. On load, "K" behaves like
                ' the empty default.
                GL.UFModule.PutItemID(DRVOR, "SORT", "P")
            Else
                GL.UFModule.PutItemID(DRVOR, "SORT", "K")
            End If
            '================
            ' OZLV RAUS ?
            '================
            If Me.tsm_OZ_LV.Checked Then
                ' The flags are written as "T" or "F". The loader treats only "T" as checked, so
                ' "F" and a missing key differ only for tsm_TT and EXART_EXCEL.
                GL.UFModule.PutItemID(DRVOR, "tsm_OZ_LV", "T")
            Else
                GL.UFModule.PutItemID(DRVOR, "tsm_OZ_LV", "F")
            End If

            '================
            ' OZME RAUS ?
            '================
            If Me.tsm_OZ_ME.Checked Then
                GL.UFModule.PutItemID(DRVOR, "tsm_OZ_ME", "T")
            Else
                GL.UFModule.PutItemID(DRVOR, "tsm_OZ_ME", "F")
            End If
            '================
            ' OZTX RAUS ?
            '================
            If Me.tsm_OZ_TX.Checked Then
                GL.UFModule.PutItemID(DRVOR, "tsm_OZ_TX", "T")
            Else
                GL.UFModule.PutItemID(DRVOR, "tsm_OZ_TX", "F")
            End If
            '================
            ' SCHRIST ?
            '================
            If Me.tsm_SCHRIST.Checked Then
                GL.UFModule.PutItemID(DRVOR, "tsm_SCHRIST", "T")
            Else
                GL.UFModule.PutItemID(DRVOR, "tsm_SCHRIST", "F")
            End If
            '================
            ' OZ Text ?
            '================
            If Me.tsm_TT.Checked Then
                GL.UFModule.PutItemID(DRVOR, "tsm_TT", "T")
            Else
                GL.UFModule.PutItemID(DRVOR, "tsm_TT", "F")
            End If
            '================
            '  QUERFORMAT
            '================
            If Me.tsm_QUER.Checked Then
                GL.UFModule.PutItemID(DRVOR, "PDF_QUER", "T")
            Else
                GL.UFModule.PutItemID(DRVOR, "PDF_QUER", "F")
            End If
            '================
            '  Gradient
            '================
            If Me.tsm_09.Checked Then
                ' The first checked item from 9 to 12 decides the value. If none of them is
                ' checked, "8" is stored, which the loader maps to tsm_08.
                GL.UFModule.PutItemID(DRVOR, "GRAD", "9")
            ElseIf Me.tsm_10.Checked Then
                GL.UFModule.PutItemID(DRVOR, "GRAD", "10")
            ElseIf Me.tsm_11.Checked Then
                GL.UFModule.PutItemID(DRVOR, "GRAD", "11")
            ElseIf Me.tsm_12.Checked Then
                GL.UFModule.PutItemID(DRVOR, "GRAD", "12")
            Else
                GL.UFModule.PutItemID(DRVOR, "GRAD", "8")
            End If
            '================
            '  SW
            '================
            If Me.tsm_SW.Checked Then
                GL.UFModule.PutItemID(DRVOR, "SCHWARZ_WEISS", "T")
            Else
                GL.UFModule.PutItemID(DRVOR, "SCHWARZ_WEISS", "F")
            End If
            '================
            '  EXART - EXCEL
            '================
            If Me.tsm_EXART_EXCEL.Checked Then
                ' Writing "F" explicitly stops the loader's default of checked from applying next
                ' time.
                GL.UFModule.PutItemID(DRVOR, "EXART_EXCEL", "T")
            Else
                GL.UFModule.PutItemID(DRVOR, "EXART_EXCEL", "F")
            End If
            '================
            '  EXART - PDF
            '================
            If Me.tsm_EXART_PDF.Checked Then
                GL.UFModule.PutItemID(DRVOR, "EXART_PDF", "T")
            Else
                GL.UFModule.PutItemID(DRVOR, "EXART_PDF", "F")
            End If
            '------------------- Ende Abspeichern Werte ---------------------
            R("DRVOR") = DRVOR
            ' PROGRAMM and BENUTZER are set to the same values the SELECT filtered on, so the row
            ' keeps its key.
            R("PROGRAMM") = Me.Name
            R("BENUTZER") = AppVar.BENUTZER

            ' Update sends the modified row through the builder-generated UpdateCommand.
            Me.daKAVOR.Update(Me.dtKAVOR)
        Catch ex As Exception
            ' On failure an ASK message is built with a single "OK" button on B0 and blank texts
            ' and buttons otherwise. DollarStatus is reset to 0 before ASK is shown.
            ASKText = ""
            GL.UFModule.PutItemID(ASKText, "T0", "Fehler beim Schreiben der KABLE220")
            GL.UFModule.PutItemID(ASKText, "T1", "")
            GL.UFModule.PutItemID(ASKText, "T2", "")
            GL.UFModule.PutItemID(ASKText, "T3", "")
            GL.UFModule.PutItemID(ASKText, "T4", "")
            GL.UFModule.PutItemID(ASKText, "T5", "")
            GL.UFModule.PutItemID(ASKText, "B0", "OK")
            GL.UFModule.PutItemID(ASKText, "B1", "")
            GL.UFModule.PutItemID(ASKText, "B2", "")
            GL.UFModule.PutItemID(ASKText, "B3", "")
            GL.UFModule.PutItemID(ASKText, "B4", "")
            GL.UFModule.PutItemID(ASKText, "B5", "")
            GL.UFModule.PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
        Finally
            '' Befehl freigeben
            If ODBC_Command IsNot Nothing Then
                ' The command is released in every case, including after the error dialog.
                ODBC_Command.Dispose()
            End If
        End Try
    End Sub
#End Region
End Class
