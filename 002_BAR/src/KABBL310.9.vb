' Loads and shows the project data behind this form: a cost-unit dropdown filled from KABKTR, the
' project header from KABPRO, and two user-editable captions stored in KAVOR. All queries run on
' cnnPGMKAIBS with positional ODBC parameters. The project tables are filtered by PR_FIRMA and
' PROJEKT_NR, and KAVOR by the form name plus the fixed user value "MATEX". L_HOLE_MT creates the
' KAVOR row when it is missing, and L_SETZE_MT, called from the two LostFocus handlers, reads that
' row unconditionally. Exceptions are caught locally and handed to Fehlermeldung with a stack
' trace.
Option Strict Off
Option Explicit On

Imports CYLARIA.ENTW.iBS
Imports GL.UFModule
Imports GL.GLModule
Imports Infragistics.Win.UltraWinGrid
Imports GL
Imports System.Diagnostics
Imports BAR.BAR_Global
Imports Infragistics.Win
Partial Class KABBL310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Rebuilds the DD_KTR cost-unit dropdown for the current company and project. The control is
    ''' unbound first so it does not show stale rows during the query. If the query returns nothing
    ''' or throws, the dropdown stays unbound and disabled; otherwise it is rebound to a fresh
    ''' KEY/TEX table and enabled.
    ''' </summary>
    Private Sub L_HOLE_KT()

        ' -> Alle Updates aus Combo/ListGrid entfernen
        DD_KTR.DataSource = Nothing
        ' -> SQL-Statement definieren
        Dim cmd As New Odbc.OdbcCommand
        Try
            ' -> Neuen Cursor instanzieren
            cmd.Connection = cnnPGMKAIBS
            ' -> SQL-Anweisung formulieren
            cmd.CommandText = "SELECT * FROM KABKTR WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER ASC"
            ' ODBC binds ? placeholders by position, so the parameters must be added in the same
            ' order as they appear in the SQL.
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd.CommandType = CommandType.Text
            ' -> SELECT-Statement zuweisen
            daKABKTR.SelectCommand = cmd
            ' A new DataTable on each call, so rows from a previous project do not accumulate in
            ' dtKABKTR.
            dtKABKTR = New DataTable
            ' -> Datenbankabfrage durchführen
            daKABKTR.Fill(dtKABKTR)
            If dtKABKTR.Rows.Count = 0 Then
                ' -> Control-Sperren
                DD_KTR.Enabled = False
                Exit Sub
            End If
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex)
            DD_KTR.Enabled = False
            Exit Sub
        Finally
            ' Runs on every path, including the early Exit Sub statements in the Try and Catch
            ' blocks.
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try
        ' -> Combo-DataTable instanzieren
        Dim dt_DD_KTR As New DataTable
        dt_DD_KTR.Clear()
        dt_DD_KTR.Columns.Clear()
        dt_DD_KTR.Columns.Add("KEY", GetType(String))
        dt_DD_KTR.Columns.Add("TEX", GetType(String))
        ' A blank first entry gives the dropdown an empty choice with key "", ahead of the cost
        ' units in NUMMER order.
        dt_DD_KTR.Rows.Add("", "")
        ' Example: a row with NUMMER " 12 " and BEZ "Rohbau" becomes KEY "12" and TEX "12 ·
        ' Rohbau". The user sees number and description, but the value is only the trimmed number.
        For I_ZEIX As Integer = 0 To dtKABKTR.Rows.Count - 1
            dt_DD_KTR.Rows.Add(iBSStr(dtKABKTR.Rows(I_ZEIX)("NUMMER")).Trim, _
                               iBSStr(dtKABKTR.Rows(I_ZEIX)("NUMMER")).Trim & " · " & iBSStr(dtKABKTR.Rows(I_ZEIX)("BEZ")).Trim)
        Next

        ' -> DataSoure DD_KTR zuweisen
        DD_KTR.DataSource = dt_DD_KTR
        ' These column names must match the ones added above and the "tex" case in
        ' DD_KTR_InitializeLayout.
        DD_KTR.DisplayMember = "TEX"
        DD_KTR.ValueMember = "KEY"
        ' -> Combo aktivieren
        DD_KTR.Enabled = True

    End Sub

    Private Sub DD_KTR_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_KTR.ValueChanged
    End Sub

    ''' <summary>
    ''' Styles the dropdown when its layout is built from the KEY/TEX table. Every column is made
    ''' read-only and put in group T1. Only the column whose key is "tex" in any casing stays
    ''' visible, so KEY is hidden but still serves as the value.
    ''' </summary>
    Private Sub DD_KTR_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KTR.InitializeLayout
        Try
            ' -> Band instanzieren
            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            ' -> Group-Detail
            band.LevelCount = 1
            band.GroupHeadersVisible = False
            band.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True
            ' -> Kopfzeilen ausblenden
            band.ColHeadersVisible = False
            ' -> Column-Detail
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            DD_KTR.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
            DD_KTR.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue
            ' -> Wird nach oben geschoben
            Dim I_POSI As Integer = 0
            ' -> Schleife um alle Spalten im Grid einzustellen
            Dim enuColumns As ColumnEnumerator = band.Columns.GetEnumerator()
            While enuColumns.MoveNext()
                ' -> Nächste Spalte aus der Enuminator-Schleife
                Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn = enuColumns.Current
                ' -> Spalte nicht veränderbar
                col.CellActivation = Activation.NoEdit
                col.Group = band.Groups("T1")
                ' ToLower makes the match case-insensitive, and any column not named tex,
                ' including KEY, falls to Case Else.
                Select Case col.Key.ToLower
                    Case "tex"
                        col.Header.Caption = "Wählen Sie den Kostenträger."
                        col.Header.ToolTipText = ""
                        col.Width = 250
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = OZANZ_FARBE_V
                        col.CellAppearance.BackColor = OZANZ_FARBE_H
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0


                    Case Else
                        ' -> Spalte ausblenden
                        col.Hidden = True
                End Select
            End While
            ' Puts TEX at the first visible position. This lookup uses the exact key "TEX" and
            ' would throw into the Catch if no such column existed.
            e.Layout.Bands(0).Columns.Item("TEX").Header.VisiblePosition = I_POSI
            I_POSI = I_POSI + 1
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New GL.Fehlermeldung(st, ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the KABPRO header for PR_FIRMA/PROJEKT_NR and copies it into the form title and into
    ''' globals. When no project is found, a prompt is raised and L_ENDE is called. L_ENDE also
    ''' follows any exception, so the method does not return normally without project data.
    ''' </summary>
    Private Sub L_HOLE_PR()

        Dim cmd As New Odbc.OdbcCommand
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmd.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmd
            daKABPRO.Fill(dtKABPRO)

            If dtKABPRO.Rows.Count = 0 Then

                ' ASKText is reset and then filled with the entries T0–T5, B0–B5 and BI. Of these,
                ' only T0, B0 and BI get non-empty values.
                BAR_Global.ASKText = ""
                ' The message takes the project number from the first row of dtKAUSER, not from
                ' PROJEKT_NR. If dtKAUSER has no rows, this line throws into the Catch, which also
                ' calls L_ENDE.
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Projekt " & GL.GLModule.iBSStr(BAR_Global.dtKAUSER.Rows(0)("PROJEKT")) & " nicht gefunden!")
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

                ' DollarStatus is zeroed before BAR_Subs.ASK is called, and L_ENDE runs after the
                ' prompt before the method leaves.
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()

                L_ENDE()
                Exit Sub
            End If

            Dim str_nummer As String = GL.GLModule.iBSStr(dtKABPRO.Rows(0)("NUMMER")).Trim
            Dim str_KUBEZ1 As String = GL.GLModule.iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
            Dim str_KUBEZ2 As String = GL.GLModule.iBSStr(dtKABPRO.Rows(0)("KUBEZ2")).Trim
            Dim str_KUBEZ3 As String = GL.GLModule.iBSStr(dtKABPRO.Rows(0)("KUBEZ3")).Trim

            ' Example: Me_Text "Aufmass" with NUMMER "4711" and KUBEZ1 "Neubau" gives the title
            ' "Aufmass [4711 / Neubau]". PROJEKT_ANZ stores the same "4711 / Neubau" part.
            Me.Text = Me_Text & " [" & str_nummer & " / " & str_KUBEZ1 & "]"
            PROJEKT_AKT = PROJEKT_NR
            PROJEKT_ANZ = str_nummer & " / " & str_KUBEZ1

            ' The project's *_STELLEN columns are converted with iBSInt and copied into the G_OZ*
            ' globals.
            G_OZST5 = GL.GLModule.iBSInt(dtKABPRO.Rows(0)("OZ_S5_STELLEN"))
            G_OZST4 = GL.GLModule.iBSInt(dtKABPRO.Rows(0)("OZ_S4_STELLEN"))
            G_OZST3 = GL.GLModule.iBSInt(dtKABPRO.Rows(0)("OZ_S3_STELLEN"))
            G_OZST2 = GL.GLModule.iBSInt(dtKABPRO.Rows(0)("OZ_S2_STELLEN"))
            G_OZST1 = GL.GLModule.iBSInt(dtKABPRO.Rows(0)("OZ_S1_STELLEN"))
            G_OZPOS = GL.GLModule.iBSInt(dtKABPRO.Rows(0)("OZ_PO_STELLEN"))
            G_OZIND = GL.GLModule.iBSInt(dtKABPRO.Rows(0)("OZ_IX_STELLEN"))

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex)
            L_ENDE()
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Loads the two caption texts for this form from KAVOR, keyed by Me.Name and "MATEX". When no
    ''' row exists, it inserts one holding the default captions, so L_SETZE_MT later finds row 0.
    ''' The captions are then read into LB_Aufmassblatt, LB_Blatt and their edit boxes, falling back
    ''' to the defaults when a stored value is empty.
    ''' </summary>
    Private Sub L_HOLE_MT()

        Dim cmd As New Odbc.OdbcCommand
        Dim cmdbuilder As Odbc.OdbcCommandBuilder
        Dim rowVOR As DataRow
        Dim DRVOR As String
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "MATEX"

            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            ' Cleared before filling so the table holds only the row for this form and user.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' -> Dynamischen Command-Builder instanzieren
            cmdbuilder = New Odbc.OdbcCommandBuilder(daKAVOR)
            ' The command builder derives INSERT, UPDATE and DELETE from the SELECT; passing True
            ' names the parameters after the columns. daKAVOR.Update needs these commands.
            daKAVOR.InsertCommand = cmdbuilder.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmdbuilder.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmdbuilder.GetDeleteCommand(True)
            DRVOR = ""
            If dtKAVOR.Rows.Count = 0 Then
                rowVOR = dtKAVOR.NewRow
                ' -> Spaltenbeschriftungen
                GL.UFModule.PutItemID(DRVOR, "LB_Aufmassblatt", "Aufmassblatt")
                GL.UFModule.PutItemID(DRVOR, "LB_Blatt", "Blatt")

                ' Both captions travel in the single DRVOR column, written with PutItemID under
                ' the same IDs that GetItemID reads below.
                rowVOR("DRVOR") = DRVOR
                rowVOR("PROGRAMM") = Me.Name
                rowVOR("BENUTZER") = "MATEX"

                dtKAVOR.Rows.Add(rowVOR)
                ' Writes the new row immediately, so the row exists in the database before any
                ' LostFocus save reads it back.
                daKAVOR.Update(dtKAVOR)
            Else
                DRVOR = CStr(dtKAVOR.Rows(0)("DRVOR"))
            End If

            LB_Aufmassblatt.Text = GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "LB_Aufmassblatt")).Trim
            tst_Aufmassblatt.Text = LB_Aufmassblatt.Text
            ' An empty stored caption is replaced on screen by the default, but the default is not
            ' written back here.
            If LB_Aufmassblatt.Text = "" Then
                LB_Aufmassblatt.Text = "Aufmassblatt"
                tst_Aufmassblatt.Text = "Aufmassblatt"
            End If
            tst_Aufmassblatt.BackColor = BAR_Global.HeaderFarbe

            ' LB_Blatt is assigned directly rather than through .Text, and its string is copied
            ' into tst_Blatt.
            LB_Blatt = GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "LB_Blatt")).Trim
            tst_Blatt.Text = LB_Blatt
            If LB_Blatt = "" Then
                LB_Blatt = "Blatt"
                tst_Blatt.Text = "Blatt"
            End If
            tst_Blatt.BackColor = BAR_Global.HeaderFarbe

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try


    End Sub

    ''' <summary>
    ''' Leaving the edit box copies its text to the label and saves both captions together via
    ''' L_SETZE_MT.
    ''' </summary>
    Private Sub tst_Aufmassblatt_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tst_Aufmassblatt.LostFocus
        LB_Aufmassblatt.Text = tst_Aufmassblatt.Text
        L_SETZE_MT()
    End Sub

    Private Sub tst_Blatt_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tst_Blatt.LostFocus
        LB_Blatt = tst_Blatt.Text
        L_SETZE_MT()
    End Sub

    ''' <summary>
    ''' Writes the current texts of tst_Aufmassblatt and tst_Blatt into the KAVOR row for this form
    ''' and user. It reloads the row first and applies PutItemID to the stored DRVOR string, so both
    ''' caption entries are saved in one update.
    ''' </summary>
    Private Sub L_SETZE_MT()

        Dim cmd As New Odbc.OdbcCommand
        Dim cmdbuilder As Odbc.OdbcCommandBuilder
        Dim rowVOR As DataRow
        Dim DRVOR As String

        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "MATEX"

            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' -> Dynamischen Command-Builder instanzieren
            cmdbuilder = New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cmdbuilder.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmdbuilder.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmdbuilder.GetDeleteCommand(True)
            DRVOR = ""
            ' Rows(0) relies on the row created or found by L_HOLE_MT. With an empty result this
            ' throws, the Catch runs and nothing is saved.
            DRVOR = CStr(dtKAVOR.Rows(0)("DRVOR"))

            rowVOR = dtKAVOR.Rows(0)
            GL.UFModule.PutItemID(DRVOR, "LB_Aufmassblatt", tst_Aufmassblatt.Text)
            LB_Aufmassblatt.Text = tst_Aufmassblatt.Text
            GL.UFModule.PutItemID(DRVOR, "LB_Blatt", tst_Blatt.Text)
            LB_Blatt = tst_Blatt.Text
            rowVOR("DRVOR") = DRVOR
            rowVOR("PROGRAMM") = Me.Name
            rowVOR("BENUTZER") = "MATEX"
            ' The row came from Fill and is now modified, so Update sends it through the
            ' builder-generated UPDATE.
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

    End Sub
End Class
