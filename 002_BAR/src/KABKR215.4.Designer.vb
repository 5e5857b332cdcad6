Imports GL

Partial Class KABKR215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_HOLE_REF()

        Dim nCMD As New System.Data.Odbc.OdbcCommand
        nCMD.Parameters.Clear()
        Try
            nCMD.Connection = cnnPGMKAIBS
            nCMD.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            nCMD.Parameters.Add("PROGRAMM", System.Data.Odbc.OdbcType.Char).Value = "KABEK218"
            nCMD.Parameters.Add("BENUTZER", System.Data.Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            nCMD.CommandType = CommandType.Text

            daKAVOR.SelectCommand = nCMD
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cb As New System.Data.Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim sAPRO As String = ""
            If dtKAVOR.Rows.Count = 0 Then
                Dim n_Row As DataRow = dtKAVOR.NewRow
                PutItemID(sAPRO, "Projekt_0", "")
                PutItemID(sAPRO, "Projekt_1", "")
                PutItemID(sAPRO, "Projekt_2", "")
                PutItemID(sAPRO, "Projekt_3", "")
                PutItemID(sAPRO, "Projekt_4", "")
                PutItemID(sAPRO, "Projekt_5", "")
                PutItemID(sAPRO, "Projekt_6", "")
                PutItemID(sAPRO, "Projekt_7", "")
                PutItemID(sAPRO, "Projekt_8", "")
                PutItemID(sAPRO, "Projekt_9", "")
                n_Row.Item("DRVOR") = sAPRO
                n_Row.Item("PROGRAMM") = "KABEK218"
                n_Row.Item("BENUTZER") = AppVar.BENUTZER

                dtKAVOR.Rows.Add(n_Row)
                daKAVOR.Update(dtKAVOR)
            Else
                sAPRO = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            Try
                ReDim PROREF(9)
                PROREF(0) = iBSStr(GetItemID(sAPRO, "Projekt_0")).Trim
                PROREF(1) = iBSStr(GetItemID(sAPRO, "Projekt_1")).Trim
                PROREF(2) = iBSStr(GetItemID(sAPRO, "Projekt_2")).Trim
                PROREF(3) = iBSStr(GetItemID(sAPRO, "Projekt_3")).Trim
                PROREF(4) = iBSStr(GetItemID(sAPRO, "Projekt_4")).Trim
                PROREF(5) = iBSStr(GetItemID(sAPRO, "Projekt_5")).Trim
                PROREF(6) = iBSStr(GetItemID(sAPRO, "Projekt_6")).Trim
                PROREF(7) = iBSStr(GetItemID(sAPRO, "Projekt_7")).Trim
                PROREF(8) = iBSStr(GetItemID(sAPRO, "Projekt_8")).Trim
                PROREF(9) = iBSStr(GetItemID(sAPRO, "Projekt_9")).Trim

            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim Fehler As New Fehlermeldung(st, ex, False)
                Exit Sub
            End Try
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Fehler As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            If Not nCMD Is Nothing Then
                nCMD.Dispose()
            End If
        End Try
        L_ZEIGE_RLV()
        L_OZ_TREE()

    End Sub

    Private Sub L_SETZE_VG()
        Dim nCMD As New System.Data.Odbc.OdbcCommand
        nCMD.Parameters.Clear()
        Try
            nCMD.Connection = cnnPGMKAIBS
            nCMD.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            nCMD.Parameters.Add("PROGRAMM", System.Data.Odbc.OdbcType.Char).Value = Me.Name
            nCMD.Parameters.Add("BENUTZER", System.Data.Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            nCMD.CommandType = CommandType.Text

            daKAVOR.SelectCommand = nCMD
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cb As New System.Data.Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim cVOR As String = ""
            cVOR = dtKAVOR.Rows(0).Item("DRVOR")
            Dim n_Row As DataRow = dtKAVOR.Rows(0)

            PutItemID(cVOR, "X_POS", Me.Location.X)
            PutItemID(cVOR, "Y_POS", Me.Location.Y)

            PutItemID(cVOR, "ME_X", Me.Width)
            PutItemID(cVOR, "ME_Y", Me.Height)
            If tsm_SCHRIST.Checked Then
                PutItemID(cVOR, "tsm_SCHRIST", "T")
            Else
                PutItemID(cVOR, "tsm_SCHRIST", "F")
            End If


            If tsm_POLI.Checked Then
                PutItemID(cVOR, "tsm_POLI", "T")
            Else
                PutItemID(cVOR, "tsm_POLI", "F")
            End If
            If tsm_TT.Checked Then
                PutItemID(cVOR, "tsm_TT", "T")
            Else
                PutItemID(cVOR, "tsm_TT", "F")
            End If


            n_Row.Item("DRVOR") = cVOR
            n_Row.Item("PROGRAMM") = Me.Name
            n_Row.Item("BENUTZER") = AppVar.BENUTZER

            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Fehler As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            If Not nCMD Is Nothing Then
                nCMD.Dispose()
            End If
        End Try
    End Sub

    Private Sub L_ENDE()

        L_SETZE_VG()

        ' Shown as a dialog, the caller disposes the form after ShowDialog returns.
        If Not Me.Modal Then Me.Dispose()

        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        Me.Close()

    End Sub
    Private Sub KABKR215_Activated(sender As Object, e As EventArgs) Handles Me.Activated


    End Sub

    Private Sub KABKR215_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout

    End Sub

    Private Sub KABKR215_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        NEU_POS.Focus()

    End Sub

    Private Sub KABKR215_Load(sender As Object, e As EventArgs) Handles Me.Load
        L_START()
        iBSTranslate.iBSTranslateControl(Me)
    End Sub

    Public Sub New()
        Me_Text = "Übernahme in Referenzprojekt [03.03.2023]"
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        If keyData = Keys.Control Then
            Return MyBase.ProcessDialogKey(keyData)
        End If

        If keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        End If

        If keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        End If

        If keyData = Keys.Enter Then
            Return MyBase.ProcessDialogKey(keyData)
        End If
        If keyData = Keys.End Then
        End If
        Return MyBase.ProcessDialogKey(keyData)

    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Enter Then
            Dim lParam As Integer = msg.LParam

            If lParam = 20080415 Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
                Return True
            End If
        End If


        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    Private Sub F7_MouseDown(sender As Object, e As MouseEventArgs) Handles F7.MouseDown
        F7.PerformClick()
    End Sub
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click

        DollarStatus = -1
        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        L_ENDE()
        F7.BackColor = F7_FARBE_H


    End Sub
    Private Sub KABKR215_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)

        F7.BackColor = F7_FARBE_H
        L_ENDE()

    End Sub
    Private Sub F8_MouseDown(sender As Object, e As MouseEventArgs) Handles F8.MouseDown
        F8.PerformClick()

    End Sub
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click

        F8.BackColor = F8Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        L_SPEICHERN()
        F8.BackColor = F8_FARBE_H


    End Sub

    Private Sub cnm_KABKR215_Click(sender As Object, e As EventArgs) Handles cnm_KABKR215.Click
        Dim processPath As String
        processPath = "calc.exe"
        System.Diagnostics.Process.Start(processPath)

    End Sub

    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        If StartMerker Then Exit Sub
        Me.Width = 774
        Me.Height = 596
        L_SETZE_VG()
    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub
    Private Sub tsm_NORMx_Click(sender As Object, e As EventArgs) Handles tsm_NORMx.Click
        If StartMerker Then Exit Sub
        x_pos = 0
        y_pos = 0
        Me.Width = 774
        Me.Height = 596
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)

        L_SETZE_VG()

    End Sub


    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private Sub ST5_NR_Enter(sender As Object, e As EventArgs) Handles ST5_NR.Enter
        akt_feld = "ST5_NR"
        iBS_SetStatusText("Nummer der neuanzulegenden Stufe")
        ST5_NR.Appearance.ForeColor = FARBE_AKT_V
        ST5_NR.Appearance.BackColor = FARBE_AKT_H
        ST5_NR.MaxLength = REF_OZST5


    End Sub

    Private Sub ST5_NR_KeyDown(sender As Object, e As KeyEventArgs) Handles ST5_NR.KeyDown
        Select Case e.KeyValue
            Case 38 'Pfeil auf
                ST5_NR.Focus()
            Case 40 'Pfeil ab
                ST5_TX.Focus()

            Case 39 'Pfeil rechts
            Case 37 'Pfeil links
            Case 34 'Bild ab
            Case 36 'Pos1
            Case 35 'Ende
            Case 13 'Return
                ST5_TX.Focus()

            Case 127
                F7.PerformClick()

        End Select
    End Sub

    Private Sub ST5_NR_Leave(sender As Object, e As EventArgs) Handles ST5_NR.Leave
        akt_feld = ""
        iBS_SetStatusText("")
        ST5_NR.Appearance.ForeColor = FARBE_ANZ_V
        ST5_NR.Appearance.BackColor = FARBE_ANZ_H

        If ST5_NR.Value <> "" Then
            While ST5_NR.TextLength < REF_OZST5
                ST5_NR.Value = 0 & ST5_NR.Value
            End While
        End If
        NEU_ST5.Value = ST5_NR.Value
    End Sub

    Private Sub ST5_TX_Enter(sender As Object, e As EventArgs) Handles ST5_TX.Enter
        If ST5_NR.Value = Nothing Then
            ST4_NR.Focus()
            Exit Sub
        End If

        akt_feld = "ST5_TX"
        iBS_SetStatusText("Bezeichnung der neuanzulegenden Stufe")
        ST5_TX.Appearance.ForeColor = FARBE_AKT_V
        ST5_TX.Appearance.BackColor = FARBE_AKT_H

    End Sub

    Private Sub ST5_TX_KeyDown(sender As Object, e As KeyEventArgs) Handles ST5_TX.KeyDown
        Select Case e.KeyValue
            Case 38 'Pfeil auf
                ST5_NR.Focus()
            Case 40 'Pfeil ab
                ST4_NR.Focus()

            Case 39 'Pfeil rechts
            Case 37 'Pfeil links
            Case 34 'Bild ab
            Case 36 'Pos1
            Case 35 'Ende
            Case 13 'Return
                ST4_NR.Focus()

            Case 127
                F7.PerformClick()

        End Select
    End Sub

    Private Sub ST5_TX_Leave(sender As Object, e As EventArgs) Handles ST5_TX.Leave
        akt_feld = ""
        iBS_SetStatusText("")
        ST5_TX.Appearance.ForeColor = FARBE_ANZ_V
        ST5_TX.Appearance.BackColor = FARBE_ANZ_H

    End Sub

    Private Sub ST4_NR_Enter(sender As Object, e As EventArgs) Handles ST4_NR.Enter
        akt_feld = "ST4_NR"
        iBS_SetStatusText("Nummer der neuanzulegenden Stufe")
        ST4_NR.Appearance.ForeColor = FARBE_AKT_V
        ST4_NR.Appearance.BackColor = FARBE_AKT_H
        ST4_NR.MaxLength = REF_OZST4

    End Sub

    Private Sub ST4_NR_KeyDown(sender As Object, e As KeyEventArgs) Handles ST4_NR.KeyDown
        Select Case e.KeyValue
            Case 38 'Pfeil auf
                ST5_NR.Focus()
            Case 40 'Pfeil ab
                ST4_TX.Focus()

            Case 39 'Pfeil rechts
            Case 37 'Pfeil links
            Case 34 'Bild ab
            Case 36 'Pos1
            Case 35 'Ende
            Case 13 'Return
                ST4_TX.Focus()

            Case 127
                F7.PerformClick()

        End Select
    End Sub

    Private Sub ST4_NR_Leave(sender As Object, e As EventArgs) Handles ST4_NR.Leave
        akt_feld = ""
        iBS_SetStatusText("")
        ST4_NR.Appearance.ForeColor = FARBE_ANZ_V
        ST4_NR.Appearance.BackColor = FARBE_ANZ_H
        If ST4_NR.Value <> "" Then
            While ST4_NR.TextLength < REF_OZST4
                ST4_NR.Value = 0 & ST4_NR.Value
            End While
        End If
        NEU_ST4.Value = ST4_NR.Value
    End Sub

    Private Sub ST4_TX_Enter(sender As Object, e As EventArgs) Handles ST4_TX.Enter
        If ST4_NR.Value = Nothing Then
            ST3_NR.Focus()
            Exit Sub
        End If

        akt_feld = "ST4_TX"
        iBS_SetStatusText("Bezeichnung der neuanzulegenden Stufe")
        ST4_TX.Appearance.ForeColor = FARBE_AKT_V
        ST4_TX.Appearance.BackColor = FARBE_AKT_H


    End Sub

    Private Sub ST4_TX_KeyDown(sender As Object, e As KeyEventArgs) Handles ST4_TX.KeyDown
        Select Case e.KeyValue
            Case 38 'Pfeil auf
                ST4_NR.Focus()
            Case 40 'Pfeil ab
                ST3_NR.Focus()

            Case 39 'Pfeil rechts
            Case 37 'Pfeil links
            Case 34 'Bild ab
            Case 36 'Pos1
            Case 35 'Ende
            Case 13 'Return
                ST3_NR.Focus()

            Case 127
                F7.PerformClick()

        End Select
    End Sub

    Private Sub ST4_TX_Leave(sender As Object, e As EventArgs) Handles ST4_TX.Leave
        akt_feld = ""
        iBS_SetStatusText("")
        ST4_TX.Appearance.ForeColor = FARBE_ANZ_V
        ST4_TX.Appearance.BackColor = FARBE_ANZ_H
    End Sub
    Private Sub ST3_NR_Enter(sender As Object, e As EventArgs) Handles ST3_NR.Enter
        akt_feld = "ST3_NR"
        iBS_SetStatusText("Nummer der neuanzulegenden Stufe")
        ST3_NR.Appearance.ForeColor = FARBE_AKT_V
        ST3_NR.Appearance.BackColor = FARBE_AKT_H
        ST3_NR.MaxLength = REF_OZST3
    End Sub

    Private Sub ST3_NR_KeyDown(sender As Object, e As KeyEventArgs) Handles ST3_NR.KeyDown
        Select Case e.KeyValue
            Case 38 'Pfeil auf
                ST4_NR.Focus()
            Case 40 'Pfeil ab
                ST3_TX.Focus()

            Case 39 'Pfeil rechts
            Case 37 'Pfeil links
            Case 34 'Bild ab
            Case 36 'Pos1
            Case 35 'Ende
            Case 13 'Return
                ST3_TX.Focus()

            Case 127
                F7.PerformClick()

        End Select
    End Sub

    Private Sub ST3_NR_Leave(sender As Object, e As EventArgs) Handles ST3_NR.Leave
        akt_feld = ""
        iBS_SetStatusText("")
        ST3_NR.Appearance.ForeColor = FARBE_ANZ_V
        ST3_NR.Appearance.BackColor = FARBE_ANZ_H
        If ST3_NR.Value <> "" Then
            While ST3_NR.TextLength < REF_OZST3
                ST3_NR.Value = 0 & ST3_NR.Value
            End While
        End If
        NEU_ST3.Value = ST3_NR.Value

    End Sub

    Private Sub ST3_TX_Enter(sender As Object, e As EventArgs) Handles ST3_TX.Enter
        If ST3_NR.Value = Nothing Then
            ST2_NR.Focus()
            Exit Sub
        End If

        akt_feld = "ST3_TX"
        iBS_SetStatusText("Bezeichnung der neuanzulegenden Stufe")
        ST3_TX.Appearance.ForeColor = FARBE_AKT_V
        ST3_TX.Appearance.BackColor = FARBE_AKT_H

    End Sub

    Private Sub ST3_TX_KeyDown(sender As Object, e As KeyEventArgs) Handles ST3_TX.KeyDown
        Select Case e.KeyValue
            Case 38 'Pfeil auf
                ST3_NR.Focus()
            Case 40 'Pfeil ab
                ST2_NR.Focus()

            Case 39 'Pfeil rechts
            Case 37 'Pfeil links
            Case 34 'Bild ab
            Case 36 'Pos1
            Case 35 'Ende
            Case 13 'Return
                ST2_NR.Focus()

            Case 127
                F7.PerformClick()

        End Select
    End Sub

    Private Sub ST3_TX_Leave(sender As Object, e As EventArgs) Handles ST3_TX.Leave
        akt_feld = ""
        iBS_SetStatusText("")
        ST3_TX.Appearance.ForeColor = FARBE_ANZ_V
        ST3_TX.Appearance.BackColor = FARBE_ANZ_H

    End Sub


    Private Sub ST2_NR_Enter(sender As Object, e As EventArgs) Handles ST2_NR.Enter
        akt_feld = "ST2_NR"
        iBS_SetStatusText("Nummer der neuanzulegenden Stufe")
        ST2_NR.Appearance.ForeColor = FARBE_AKT_V
        ST2_NR.Appearance.BackColor = FARBE_AKT_H
        ST2_NR.MaxLength = REF_OZST2

    End Sub

    Private Sub ST2_NR_KeyDown(sender As Object, e As KeyEventArgs) Handles ST2_NR.KeyDown
        Select Case e.KeyValue
            Case 38 'Pfeil auf
                ST3_NR.Focus()
            Case 40 'Pfeil ab
                ST2_TX.Focus()

            Case 39 'Pfeil rechts
            Case 37 'Pfeil links
            Case 34 'Bild ab
            Case 36 'Pos1
            Case 35 'Ende
            Case 13 'Return
                ST2_TX.Focus()

            Case 127
                F7.PerformClick()

        End Select
    End Sub
End Class
