' Event handlers of a partial form that takes a new OZ in three boxes (stage, position, index),
' plus routines that copy database rows from one OZ to another. Leaving the stage or position box
' refuses a '.', left-pads a short entry with zeros to G_OZST1 or G_OZPOS digits, and puts focus
' back with a dialog when the entry is too long. Arrow and Enter keys step focus from stage to
' position to index to F8. Every dialog here is built the same way: ASKText is reset, filled by
' PutItemID with text keys T0–T5, button keys B0–B5 and BI, and shown by ASK with DollarStatus set
' to 0 first. L_KABPOS, L_OKABPOS and L_KABPON read rows of firm PR_FIRMA and project PROJEKT_NR
' that have the source OZ, clone them with the target OZ, and write the clones back through their
' own data adapter, noting some failures in dtPROTO. The menu handlers reset the window layout,
' switch tooltips on or off, and open an info window whose folder comes from the global settings.
Option Strict Off
Option Explicit On
Imports iBSUFModule = GL.UFModule
Imports iBSGLModule = GL.GLModule
Partial Friend Class KABUP113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs when focus leaves the stage-number box: restores the display colors, clears the status
    ''' line and checks a non-empty entry. With G_OZST1 = 3, "7" becomes "007" and "12" becomes
    ''' "012". "1234" keeps its text and brings up the length dialog, and "1.2" brings up the dot
    ''' dialog.
    ''' </summary>
    Private Sub ST1_NEU_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST1_NEU.Leave

        ST1_NEU.Appearance.ForeColor = FARBE_ANZ_V
        ST1_NEU.Appearance.BackColor = FARBE_ANZ_H

        Me.iBS_SetStatusText("")
        Me.Refresh()

        ' An empty box is left without any check, so it stays empty rather than turning into all
        ' zeros.
        If ST1_NEU.Value = "" Then Exit Sub

        Dim stelle As Integer = 0

        stelle = ST1_NEU.Text.IndexOf(".")

        If stelle >= 0 Then
            ASKText = ""
            iBSUFModule.PutItemID(ASKText, "T0", "Die Stufennummer darf keinen '.' enthalten.")
            iBSUFModule.PutItemID(ASKText, "T1", "")
            iBSUFModule.PutItemID(ASKText, "T2", "")
            iBSUFModule.PutItemID(ASKText, "T3", "")
            iBSUFModule.PutItemID(ASKText, "T4", "")
            iBSUFModule.PutItemID(ASKText, "T5", "")

            iBSUFModule.PutItemID(ASKText, "B0", "OK")
            iBSUFModule.PutItemID(ASKText, "B1", "")
            iBSUFModule.PutItemID(ASKText, "B2", "")
            iBSUFModule.PutItemID(ASKText, "B3", "")
            iBSUFModule.PutItemID(ASKText, "B4", "")
            iBSUFModule.PutItemID(ASKText, "B5", "")
            iBSUFModule.PutItemID(ASKText, "BI", "F")

            ' DollarStatus is 0 only while the dialog is open and -1 after it. Focus then goes
            ' back to the box so the entry can be corrected, and leaving the box again repeats
            ' this check.
            DollarStatus = 0
            ASK()
            DollarStatus = -1
            ST1_NEU.Focus()
        Else
            ' The loop counts stelle up to G_OZST1 and adds one leading zero per pass, so
            ' afterwards stelle equals the new text length. When the entry was already longer, the
            ' loop is skipped and stelle keeps the excess length for the test below.
            stelle = ST1_NEU.Text.Length
            If stelle < G_OZST1 Then
                Do Until stelle = G_OZST1
                    ST1_NEU.Text = "0" & ST1_NEU.Text
                    stelle = stelle + 1
                Loop
            End If

            If stelle > G_OZST1 Then
                ASKText = ""
                iBSUFModule.PutItemID(ASKText, "T0", "Die Stufennummer muß genau '" & G_OZST1 & "' Stellen lang sein!")
                iBSUFModule.PutItemID(ASKText, "T1", "")
                iBSUFModule.PutItemID(ASKText, "T2", "")
                iBSUFModule.PutItemID(ASKText, "T3", "")
                iBSUFModule.PutItemID(ASKText, "T4", "")
                iBSUFModule.PutItemID(ASKText, "T5", "")
                iBSUFModule.PutItemID(ASKText, "B0", "OK")
                iBSUFModule.PutItemID(ASKText, "B1", "")
                iBSUFModule.PutItemID(ASKText, "B2", "")
                iBSUFModule.PutItemID(ASKText, "B3", "")
                iBSUFModule.PutItemID(ASKText, "B4", "")
                iBSUFModule.PutItemID(ASKText, "B5", "")
                iBSUFModule.PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                DollarStatus = -1
                ST1_NEU.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' DollarStatus is reset to 0 whenever the position box gains focus. The box then gets the
    ''' active colors and the status line shows the required digit count G_OZPOS.
    ''' </summary>
    Private Sub POS_NEU_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles POS_NEU.Enter

        DollarStatus = 0

        POS_NEU.Appearance.ForeColor = FARBE_AKT_V
        POS_NEU.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Positionsnummer: Stellenanzahl=" & G_OZPOS & " Stelle(n)")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up clears the position before moving focus to the stage box, so the Leave handler below sees
    ''' an empty value and skips its checks. Down and Enter move on to the index box, and the other
    ''' listed keys end the handler without doing anything.
    ''' </summary>
    Private Sub POS_NEU_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles POS_NEU.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                POS_NEU.Value = ""
                ST1_NEU.Focus()
                Exit Sub
            Case System.Windows.Forms.Keys.Down
                IND_NEU.Focus()
                Exit Sub
            Case System.Windows.Forms.Keys.Right
                Exit Sub
            Case System.Windows.Forms.Keys.Left
                Exit Sub
            Case System.Windows.Forms.Keys.PageDown
                Exit Sub
            Case System.Windows.Forms.Keys.Home
                Exit Sub
            Case System.Windows.Forms.Keys.Enter
                IND_NEU.Focus()
                Exit Sub
            Case System.Windows.Forms.Keys.End
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Does the same check as for the stage number, with G_OZPOS as the required length. With
    ''' G_OZPOS = 4, "25" becomes "0025", while "12345" keeps its text and puts focus back in the
    ''' box after the dialog.
    ''' </summary>
    Private Sub POS_NEU_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles POS_NEU.Leave

        POS_NEU.Appearance.ForeColor = FARBE_ANZ_V
        POS_NEU.Appearance.BackColor = FARBE_ANZ_H

        Me.iBS_SetStatusText("")
        Me.Refresh()

        If POS_NEU.Value = "" Then Exit Sub

        Dim stelle As Integer = 0

        stelle = POS_NEU.Text.IndexOf(".")

        If stelle >= 0 Then
            ASKText = ""
            iBSUFModule.PutItemID(ASKText, "T0", "Die Positionsnummer darf keinen '.' beinhalten.")
            iBSUFModule.PutItemID(ASKText, "T1", "")
            iBSUFModule.PutItemID(ASKText, "T2", "")
            iBSUFModule.PutItemID(ASKText, "T3", "")
            iBSUFModule.PutItemID(ASKText, "T4", "")
            iBSUFModule.PutItemID(ASKText, "T5", "")

            iBSUFModule.PutItemID(ASKText, "B0", "OK")
            iBSUFModule.PutItemID(ASKText, "B1", "")
            iBSUFModule.PutItemID(ASKText, "B2", "")
            iBSUFModule.PutItemID(ASKText, "B3", "")
            iBSUFModule.PutItemID(ASKText, "B4", "")
            iBSUFModule.PutItemID(ASKText, "B5", "")
            iBSUFModule.PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
            DollarStatus = -1
            POS_NEU.Focus()
        Else
            stelle = POS_NEU.Text.Length
            If stelle < G_OZPOS Then
                Do Until stelle = G_OZPOS
                    POS_NEU.Text = "0" & POS_NEU.Text
                    stelle = stelle + 1
                Loop
            End If

            If stelle > G_OZPOS Then
                ASKText = ""
                iBSUFModule.PutItemID(ASKText, "T0", "Die Positionsnummer muß genau '" & G_OZPOS & "' Stellen lang sein!")
                iBSUFModule.PutItemID(ASKText, "T1", "")
                iBSUFModule.PutItemID(ASKText, "T2", "")
                iBSUFModule.PutItemID(ASKText, "T3", "")
                iBSUFModule.PutItemID(ASKText, "T4", "")
                iBSUFModule.PutItemID(ASKText, "T5", "")
                iBSUFModule.PutItemID(ASKText, "B0", "OK")
                iBSUFModule.PutItemID(ASKText, "B1", "")
                iBSUFModule.PutItemID(ASKText, "B2", "")
                iBSUFModule.PutItemID(ASKText, "B3", "")
                iBSUFModule.PutItemID(ASKText, "B4", "")
                iBSUFModule.PutItemID(ASKText, "B5", "")
                iBSUFModule.PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                DollarStatus = -1
                POS_NEU.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the active colors and tells the user the index length G_OZIND in the status line.
    ''' </summary>
    Private Sub IND_NEU_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles IND_NEU.Enter

        IND_NEU.Appearance.ForeColor = FARBE_AKT_V
        IND_NEU.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Index der Position: Stellenanzahl=" & G_OZIND & " Stelle(n)")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to the position box and Enter moves focus to F8. Down does nothing here,
    ''' because the index is the last input box.
    ''' </summary>
    Private Sub IND_NEU_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles IND_NEU.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                POS_NEU.Focus()
                Exit Sub
            Case System.Windows.Forms.Keys.Down
                Exit Sub
            Case System.Windows.Forms.Keys.Right
                Exit Sub
            Case System.Windows.Forms.Keys.Left
                Exit Sub
            Case System.Windows.Forms.Keys.PageDown
                Exit Sub
            Case System.Windows.Forms.Keys.Home
                Exit Sub
            Case System.Windows.Forms.Keys.Enter
                F8.Focus()
                Exit Sub
            Case System.Windows.Forms.Keys.End
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Only the display colors and status line are restored. Unlike the stage and position boxes,
    ''' the index is neither checked for a dot nor padded to G_OZIND.
    ''' </summary>
    Private Sub IND_NEU_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles IND_NEU.Leave
        IND_NEU.Appearance.ForeColor = FARBE_ANZ_V
        IND_NEU.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The toolbar button calls the menu item through PerformClick, so both run the same reset
    ''' code.
    ''' </summary>
    Private Sub tsb_NORM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Nothing happens while StartMerker is set. Otherwise the stored position is zeroed and the
    ''' form is sized to 700 by 700. It is then set to the normal window state before being placed
    ''' at the desktop's top-left corner, and finally L_SETZE_VG runs.
    ''' </summary>
    Private Sub tsm_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click
        If StartMerker Then Exit Sub
        X_POS = 0
        Y_POS = 0
        Me.Width = 700
        Me.Height = 700
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.SetDesktopBounds(0, 0, Me.Width, Me.Height)
        L_SETZE_VG()
    End Sub

    ''' <summary>
    ''' The tooltip component follows the menu item's check state. The Optionen drop-down is opened
    ''' again afterwards so the menu stays visible after the click.
    ''' </summary>
    Private Sub tsm_TT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_TT.Click

        If tsm_TT.Checked Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If

        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Reads the global settings row (PROGRAMM "GLOBAL", BENUTZER "ALLE") from KAVOR and takes the
    ''' INFO entry from its DRVOR field. It stores that entry in PROGRAMM_INFO with the subfolder
    ''' "Umbenennen Positionen" appended, then opens an ANZINFO window. A missing settings row shows
    ''' a dialog, and a database error is reported through Fehlermeldung; in both cases no window is
    ''' opened.
    ''' </summary>
    Private Sub tsm_INFO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click
        Dim MyCMD As New System.Data.Odbc.OdbcCommand
        MyCMD.Parameters.Clear()
        Try
            MyCMD.Connection = cnnPGMKAIBS
            MyCMD.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            MyCMD.Parameters.Add("PROGRAMM", System.Data.Odbc.OdbcType.Char).Value = "GLOBAL"
            MyCMD.Parameters.Add("BENUTZER", System.Data.Odbc.OdbcType.Char).Value = "ALLE"
            MyCMD.CommandType = CommandType.Text
            daKAVOR.SelectCommand = MyCMD
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim DATEN As String = ""
            If dtKAVOR.Rows.Count = 0 Then
                ASKText = ""
                iBSUFModule.PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
                iBSUFModule.PutItemID(ASKText, "T1", "")
                iBSUFModule.PutItemID(ASKText, "T2", "")
                iBSUFModule.PutItemID(ASKText, "T3", "")
                iBSUFModule.PutItemID(ASKText, "T4", "")
                iBSUFModule.PutItemID(ASKText, "T5", "")
                iBSUFModule.PutItemID(ASKText, "B0", "OK")
                iBSUFModule.PutItemID(ASKText, "B1", "")
                iBSUFModule.PutItemID(ASKText, "B2", "")
                iBSUFModule.PutItemID(ASKText, "B3", "")
                iBSUFModule.PutItemID(ASKText, "B4", "")
                iBSUFModule.PutItemID(ASKText, "B5", "")
                iBSUFModule.PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                Exit Sub
            End If

            ' Only the first row is used if several match. Example: an INFO item of " C:\Info "
            ' gives "C:\Info\Umbenennen Positionen" after trimming and appending.
            DATEN = dtKAVOR.Rows(0).Item("DRVOR")

            PROGRAMM_INFO = iBSGLModule.iBSStr(iBSUFModule.GetItemID(DATEN, "INFO")).Trim & "\Umbenennen Positionen"

        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim FF As New GL.Fehlermeldung(MyStackTrace, ex, False, "")
            Exit Sub
        Finally
            ' The command is disposed on every path, including the early exits inside Try, because
            ' Finally runs before the method returns.
            If Not MyCMD Is Nothing Then MyCMD.Dispose()
        End Try

        Dim INFO As New ANZINFO
        ' Owning the window ties it to this form, so it stays in front of this form and closes
        ' with it. Its caption is copied from this form's text.
        Me.AddOwnedForm(INFO)

        INFO.ShowInTaskbar = True

        INFO.Text = Me.Text

        Try
            INFO.Show()
            INFO.Activate()
        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim FF As New GL.Fehlermeldung(MyStackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try

    End Sub

    Private Sub tsm_FAVI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub IND_ALT_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles IND_ALT.ValueChanged
    End Sub

    ''' <summary>
    ''' Only the label wording changes here, between copy wording when checked and rename wording
    ''' when unchecked.
    ''' </summary>
    Private Sub CB_COPY_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_COPY.Click
        If CB_COPY.Checked Then
            LB_OZ_ALT.Text = "Kopiere OZ"
            LB_OZ_NEU.Text = "In neue OZ"
        Else
            LB_OZ_ALT.Text = "Alte Ordnungszahl"
            LB_OZ_NEU.Text = "Neue Ordnungszahl"
        End If
    End Sub

    ''' <summary>
    ''' Copies the KABPOS row of firm PR_FIRMA and project PROJEKT_NR whose OZ is _qoz into a new
    ''' row with OZ _zoz. The protocol line is written first, so it appears even when no source row
    ''' exists and nothing is copied. If several rows match, only the first is cloned.
    ''' </summary>
    Private Sub L_KABPOS(ByVal _zoz As String, ByVal _qoz As String)

        drPROTO = dtPROTO.NewRow
        drPROTO("TEXT") = "Kopiere Position:" & _qoz & " nach " & _zoz
        dtPROTO.Rows.Add(drPROTO)

        Dim MyCMD As New System.Data.Odbc.OdbcCommand
        Try
            MyCMD.Parameters.Clear()
            MyCMD.Connection = cnnPGMKAIBS
            MyCMD.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            MyCMD.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
            MyCMD.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
            MyCMD.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = _qoz
            MyCMD.CommandType = CommandType.Text
            daKABPOS.SelectCommand = MyCMD
            dtKABPOS.Clear()
            ' The old table is cleared and then replaced by a fresh DataTable, so Fill builds the
            ' columns from this query and the table holds only the source rows. Fill marks these
            ' rows unchanged, so the later Update sends only the added copy.
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

            If dtKABPOS.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim FF As New GL.Fehlermeldung(MyStackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not MyCMD Is Nothing Then MyCMD.Dispose()
        End Try

        Dim drKP As DataRow
        Dim drNKP As DataRow

        drKP = dtKABPOS.Rows(0)
        drNKP = dtKABPOS.NewRow
        ' Every column is copied by name, so the copy matches the source in all fields until OZ is
        ' overwritten below.
        For Each DCn As DataColumn In dtKABPOS.Columns
            drNKP.Item(DCn.ColumnName) = drKP(DCn.ColumnName)
        Next
        Try
            drNKP.Item("OZ") = _zoz
            dtKABPOS.Rows.Add(drNKP)
            Try
                ' Update writes the new row through daKABPOS, which needs an insert command on
                ' that adapter. A failure here is reported through Fehlermeldung only, with no
                ' dialog or protocol line, and the method then ends normally.
                daKABPOS.Update(dtKABPOS)
            Catch ex As Exception
                Dim MyStackTrace As New StackTrace
                Dim FF As New GL.Fehlermeldung(MyStackTrace, ex, False, "")
            Finally
            End Try
        Catch ex As Exception
            ASKText = ""
            iBSUFModule.PutItemID(ASKText, "T0", "Fehler beim Speichern der Position!")
            iBSUFModule.PutItemID(ASKText, "T1", "")
            iBSUFModule.PutItemID(ASKText, "T2", "")
            iBSUFModule.PutItemID(ASKText, "T3", "")
            iBSUFModule.PutItemID(ASKText, "T4", "")
            iBSUFModule.PutItemID(ASKText, "T5", "")
            iBSUFModule.PutItemID(ASKText, "B0", "OK")
            iBSUFModule.PutItemID(ASKText, "B1", "")
            iBSUFModule.PutItemID(ASKText, "B2", "")
            iBSUFModule.PutItemID(ASKText, "B3", "")
            iBSUFModule.PutItemID(ASKText, "B4", "")
            iBSUFModule.PutItemID(ASKText, "B5", "")
            iBSUFModule.PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
            drPROTO = dtPROTO.NewRow
            drPROTO("TEXT") = "Fehler beim Speichern der Position!" & _zoz
            dtPROTO.Rows.Add(drPROTO)
        Finally

        End Try

    End Sub
    ''' <summary>
    ''' Copies the first OKABPOS row with OZ _qoz to OZ _zoz, using the same steps as L_KABPOS with
    ''' its own adapter and table. Unlike L_KABPOS, it writes no initial protocol line, and it sets
    ''' a status text that it does not clear afterwards.
    ''' </summary>
    Private Sub L_OKABPOS(ByVal _zoz As String, ByVal _qoz As String)

        iBS_SetStatusText("Kopieren Positionen [O] aktiv...")
        Me.Refresh()

        Dim MyCMD As New System.Data.Odbc.OdbcCommand
        Try
            MyCMD.Parameters.Clear()
            MyCMD.Connection = cnnPGMKAIBS
            MyCMD.CommandText = "SELECT * FROM OKABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            MyCMD.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
            MyCMD.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
            MyCMD.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = _qoz
            MyCMD.CommandType = CommandType.Text
            daOKABPOS.SelectCommand = MyCMD
            dtOKABPOS.Clear()
            ' A new table is created for each call, so rows from an earlier call are not sent
            ' again by the Update below.
            dtOKABPOS = New DataTable
            daOKABPOS.Fill(dtOKABPOS)

            If dtOKABPOS.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim FF As New GL.Fehlermeldung(MyStackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not MyCMD Is Nothing Then MyCMD.Dispose()
        End Try

        Dim drKP As DataRow
        Dim drNKP As DataRow

        drKP = dtOKABPOS.Rows(0)
        drNKP = dtOKABPOS.NewRow
        For Each DCn As DataColumn In dtOKABPOS.Columns
            drNKP.Item(DCn.ColumnName) = drKP(DCn.ColumnName)
        Next
        Try
            drNKP.Item("OZ") = _zoz
            dtOKABPOS.Rows.Add(drNKP)
            Try
                ' If the database write fails, the error is reported and a protocol line is
                ' written before the method returns.
                daOKABPOS.Update(dtOKABPOS)
            Catch ex As Exception
                Dim MyStackTrace As New StackTrace
                Dim FF As New GL.Fehlermeldung(MyStackTrace, ex, False, "")
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = "Fehler beim Speichern der Positionen [OKABPOS]!" & _zoz
                dtPROTO.Rows.Add(drPROTO)
                Exit Sub
            End Try
        Catch ex As Exception
            ASKText = ""
            iBSUFModule.PutItemID(ASKText, "T0", "Fehler beim Speichern der Positionen [OKABPOS]!")
            iBSUFModule.PutItemID(ASKText, "T1", "")
            iBSUFModule.PutItemID(ASKText, "T2", "")
            iBSUFModule.PutItemID(ASKText, "T3", "")
            iBSUFModule.PutItemID(ASKText, "T4", "")
            iBSUFModule.PutItemID(ASKText, "T5", "")
            iBSUFModule.PutItemID(ASKText, "B0", "OK")
            iBSUFModule.PutItemID(ASKText, "B1", "")
            iBSUFModule.PutItemID(ASKText, "B2", "")
            iBSUFModule.PutItemID(ASKText, "B3", "")
            iBSUFModule.PutItemID(ASKText, "B4", "")
            iBSUFModule.PutItemID(ASKText, "B5", "")
            iBSUFModule.PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
        Finally

        End Try

    End Sub
    ''' <summary>
    ''' Copies every KABPON row with OZ _qoz, not just the first, and gives each copy the OZ _zoz.
    ''' It writes no status text and no initial protocol line.
    ''' </summary>
    Private Sub L_KABPON(ByVal _zoz As String, ByVal _qoz As String)
        Dim MyCMD As New System.Data.Odbc.OdbcCommand
        Try
            MyCMD.Parameters.Clear()
            MyCMD.Connection = cnnPGMKAIBS
            MyCMD.CommandText = "SELECT * FROM KABPON WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            MyCMD.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
            MyCMD.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
            MyCMD.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = _qoz
            MyCMD.CommandType = CommandType.Text
            daKABPON.SelectCommand = MyCMD
            dtKABPON.Clear()
            dtKABPON = New DataTable
            daKABPON.Fill(dtKABPON)

            If dtKABPON.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim FF As New GL.Fehlermeldung(MyStackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not MyCMD Is Nothing Then MyCMD.Dispose()
        End Try

        ' The end bound is evaluated once when the loop starts, so rows added inside the loop are
        ' not visited. For example, with 2 source rows, n runs over 0 and 1 while the table grows
        ' to 4 rows.
        For n As Integer = 0 To dtKABPON.Rows.Count - 1

            Dim drKP As DataRow
            Dim drNKP As DataRow

            drKP = dtKABPON.Rows(n)
            drNKP = dtKABPON.NewRow
            ' Copies each column value by name from the source row, so the clone differs only in
            ' OZ once that is set below.
            For Each DCn As DataColumn In dtKABPON.Columns
                drNKP.Item(DCn.ColumnName) = drKP(DCn.ColumnName)
            Next
            Try
                drNKP.Item("OZ") = _zoz
                dtKABPON.Rows.Add(drNKP)
                Try
                    ' Update runs after each added row. Rows stored by earlier calls are already
                    ' accepted, so each call writes only the new copy. If one call fails, the
                    ' error is reported and logged, the copying stops, and the copies already
                    ' stored stay in the database.
                    daKABPON.Update(dtKABPON)
                Catch ex As Exception
                    Dim MyStackTrace As New StackTrace
                    Dim FF As New GL.Fehlermeldung(MyStackTrace, ex, False, "")
                    drPROTO = dtPROTO.NewRow
                    drPROTO("TEXT") = "Fehler beim Speichern der Position [KABPON]!" & _zoz
                    dtPROTO.Rows.Add(drPROTO)
                    Exit For
                End Try
            Catch ex As Exception
                ASKText = ""
                iBSUFModule.PutItemID(ASKText, "T0", "Fehler beim Speichern der Position [KABPON]!")
                iBSUFModule.PutItemID(ASKText, "T1", "")
                iBSUFModule.PutItemID(ASKText, "T2", "")
                iBSUFModule.PutItemID(ASKText, "T3", "")
                iBSUFModule.PutItemID(ASKText, "T4", "")
                iBSUFModule.PutItemID(ASKText, "T5", "")
                iBSUFModule.PutItemID(ASKText, "B0", "OK")
                iBSUFModule.PutItemID(ASKText, "B1", "")
                iBSUFModule.PutItemID(ASKText, "B2", "")
                iBSUFModule.PutItemID(ASKText, "B3", "")
                iBSUFModule.PutItemID(ASKText, "B4", "")
                iBSUFModule.PutItemID(ASKText, "B5", "")
                iBSUFModule.PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
            Finally

            End Try
        Next

    End Sub
End Class
