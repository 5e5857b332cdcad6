Imports GL
Imports Infragistics.Win

Partial Class KASMA020
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_SETZE_VG()
        Dim cmd As New Odbc.OdbcCommand()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Name
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR) 'Füllen
            Dim custCB As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = custCB.GetInsertCommand(True)
            daKAVOR.UpdateCommand = custCB.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = custCB.GetDeleteCommand(True)
            Dim S As String = ""
            S = dtKAVOR.Rows.Item(0).Item("DRVOR")
            '*** Hier kann programmspezifisch was ergänzt werden ***

            '*** Auskommentieren wenn VG nicht gefüllt werden soll ***
            With dtKAVOR.Rows.Item(0)
                If WindowState = FormWindowState.Maximized Then
                    PutItemID(S, "MERKER_MAX", "T")
                Else
                    PutItemID(S, "MERKER_MAX", "F")
                End If
                PutItemID(S, "X_POS", Me.Location.X)
                PutItemID(S, "Y_POS", Me.Location.Y)
                PutItemID(S, "ME_X", Me.Width)
                PutItemID(S, "ME_Y", Me.Height)
                'Alle Splitter abfragen
                Dim autoID As Integer = 0
                autoID = SPLITTER_VER.SplitterDistance
                PutItemID(S, "SPLITTER_VER", autoID)
                If tsm_SCHRIST.Checked Then
                    PutItemID(S, "tsm_SCHRIST", "T")
                Else
                    PutItemID(S, "tsm_SCHRIST", "F")
                End If
                If tsm_TON.Checked Then
                    PutItemID(S, "tsm_TON", "T")
                Else
                    PutItemID(S, "tsm_TON", "F")
                End If
                If tsm_BATCH.Checked Then
                    PutItemID(S, "tsm_BATCH", "T")
                Else
                    PutItemID(S, "tsm_BATCH", "F")
                End If
                If tsm_TT.Checked Then
                    PutItemID(S, "tsm_TT", "T")
                Else
                    PutItemID(S, "tsm_TT", "F")
                End If
                If tsm_EXART_EXCEL.Checked Then
                    PutItemID(S, "EXART_EXCEL", "T")
                Else
                    PutItemID(S, "EXART_EXCEL", "F")
                End If
                If tsm_SW.Checked Then
                    PutItemID(S, "SCHWARZ_WEISS", "T")
                Else
                    PutItemID(S, "SCHWARZ_WEISS", "F")
                End If
                If tsm_EXART_PDF.Checked Then
                    PutItemID(S, "EXART_PDF", "T")
                Else
                    PutItemID(S, "EXART_PDF", "F")
                End If
                If tsm_QUER.Checked Then
                    PutItemID(S, "PDF_QUER", "T")
                Else
                    PutItemID(S, "PDF_QUER", "F")
                End If
                'Grad beim abspeichern
                If tsm_09.Checked Then
                    PutItemID(S, "GRAD", "9")
                ElseIf tsm_10.Checked Then
                    PutItemID(S, "GRAD", "10")
                ElseIf tsm_11.Checked Then
                    PutItemID(S, "GRAD", "11")
                ElseIf tsm_12.Checked Then
                    PutItemID(S, "GRAD", "12")
                Else
                    PutItemID(S, "GRAD", "8")
                End If
                If CB_PDF.Checked Then
                    PutItemID(S, "AUSGABE", "P")
                ElseIf CB_VOR.Checked Then
                    PutItemID(S, "AUSGABE", "V")
                ElseIf CB_DRD.Checked Then
                    PutItemID(S, "AUSGABE", "D")
                End If
                Try
                    'Grid
                    PutItemID(S, "MAANZ_ZH", iBSInt(MAANZ.ActiveRow.Height))
                Catch ex As Exception
                End Try
                '*** Hier kann programmspezifisch was ergänzt werden ***
                PutItemID(S, "LNR", H_NUMMER.Value) 'Nummer
                .Item("DRVOR") = S
                .Item("PROGRAMM") = Name
                .Item("BENUTZER") = AppVar.BENUTZER
                daKAVOR.Update(dtKAVOR)
            End With
        Catch ex As Exception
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
            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
        Finally
            If (Not cmd Is Nothing) Then
                cmd.Dispose() 'Free resources
            End If
        End Try
    End Sub
    Private Sub KASMA020_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If VerboteneVarianten.IndexOf("020") < 0 Then
            If tsm_TON.Checked Then
                Call KASOUT.SOUND(TonProgrammEnde, 1000)
            End If
            F7.BackColor = F7Farbe
            Refresh()
            System.Threading.Thread.Sleep(100)
            F7.BackColor = F7_FARBE_H
            L_SETZE_VG()
            Me.Dispose()
            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()
        End If
        If Not Me.Modal Then If Not AppVar.MENU Is Nothing Then AppVar.MENU.PGMEnde(Me.Name)
    End Sub
    Private Sub KASMA020_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub
    Private Sub KASMA020_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout

    End Sub
    Private Sub L_ENDE()
        L_SETZE_VG()
        Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        Me.Close()
    End Sub
    Private Sub KASMA020_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        H_NUMMER.Focus()
    End Sub

    Private Sub KASMA020_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

    End Sub
    Public Sub New()
        MyBase.New()
        Me_Text = "020 Material [03.03.2024]"
        AppVar = New AppVariable()
        AppFarbe = New AppFarben()
        cnnPGMDBIBS = New Odbc.OdbcConnection()
        cnnPGMKAIBS = New Odbc.OdbcConnection()
        daKAVOR = New Odbc.OdbcDataAdapter()
        dtKAVOR = New DataTable()
        daFISTAMM = New Odbc.OdbcDataAdapter()
        dtFISTAMM = New DataTable()
        daGLSL_UST = New Odbc.OdbcDataAdapter()
        dtGLSL_UST = New DataTable()
        daKASFIT = New Odbc.OdbcDataAdapter()
        dtKASFIT = New DataTable()
        daKASKAT = New Odbc.OdbcDataAdapter()
        dtKASKAT = New DataTable()
        daKASKOA = New Odbc.OdbcDataAdapter()
        dtKASKOA = New DataTable()
        daKASGEW = New Odbc.OdbcDataAdapter()
        dtKASGEW = New DataTable()
        daKASMAT = New Odbc.OdbcDataAdapter()
        dtKASMAT = New DataTable()
        cbKASMAT = New Odbc.OdbcCommandBuilder()
        daKASEKT = New Odbc.OdbcDataAdapter()
        dtKASEKT = New DataTable()
        cbKASEKT = New Odbc.OdbcCommandBuilder()
        daKASGER = New Odbc.OdbcDataAdapter()
        dtKASGER = New DataTable()
        daKASMAT_ALL = New Odbc.OdbcDataAdapter()
        dtKASMAT_ALL = New DataTable()
        magru = False
        matre = True
        mast1 = 0
        mast2 = 0
        mast3 = 0
        mast4 = 0
        mast5 = 0
        mazae = 0
        ozmas = ""
        dtMAT = New DataTable()
        dtORG = New DataTable()
        letztesFeld = False
        P_TRE = True
        StartMerker = True
        StartBatch = False
        ebene = 1
        nicht_da_pr = True
        AKT_FELD = ""
        P_SORT = ""
        loe_projekt = ""
        nichts_machen = False
        HITS = 0
        hits_ba = 0
        ADNR = 0
        uk_tl = ""
        uk_ma = ""
        uk_ge = ""
        uk_lo = ""
        X_POS = 100
        Y_POS = 100
        rsplitter = 0
        maanz_zh = 25
        KPREIS_ORG = 0D
        NummerAlt = ""
        LLDRUCK = New DataSet()
        LLDesignerAufrufen = False
        dtPROTO = New DataTable()
        drPROTO = dtPROTO.NewRow()
        DruckVorlage = ""
        daDRUCK = New Odbc.OdbcDataAdapter()
        dtDRUCK = New DataTable()
        DruckenAktiv = False
        AnzahlHinweise = 0
        lka_tl = ""
        lka_ma = ""
        lka_ge = ""
        lka_lo = ""
        InitializeComponent()
    End Sub
    Private Sub cnm218_Rechner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cnm218_Rechner.Click
        System.Diagnostics.Process.Start("calc.exe")
    End Sub
    Private Sub cnm218_Editor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cnm218_Editor.Click
        System.Diagnostics.Process.Start("notepad.exe")
    End Sub
    Private Sub F7_Click(ByVal sender As Object, ByVal e As EventArgs) Handles F7.Click
        If SUEIN.Value <> "" Or SUEIN.Visible Then
            SUEIN.Value = ""
            SUEIN.Visible = False
            H_NUMMER.Focus()
            Exit Sub
        End If
        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(200)
        F7.BackColor = F7_FARBE_H
        Me.Refresh()
        If PANEL_VOR.Visible Then
            Dim b_c As Color = B_AB.BackColor
            B_AB.BackColor = Color.LightPink
            Me.Refresh()
            System.Threading.Thread.Sleep(200)
            B_AB.BackColor = b_c
            Me.Refresh()
            PANEL_VOR.Dock = DockStyle.None
            Try
                For i As Integer = PANEL_VOR.Width To 0 Step -20
                    If i >= 700 And i <= 710 Then
                        LB_VON.Visible = False
                        LB_BIS.Visible = False
                        DD_DRU.Visible = False
                    End If
                    If i >= 300 And i <= 320 Then
                        MA_VON.Visible = False
                        MA_BIS.Visible = False
                        DD_DV.Visible = False
                        B_OK.Visible = False
                    End If
                    PANEL_VOR.Width = i
                    Me.Refresh()
                Next i
            Catch ex As Exception

            End Try
            PANEL_VOR.Visible = False
            LB_VON.Visible = True
            LB_BIS.Visible = True
            DD_DRU.Visible = True
            MA_VON.Visible = True
            MA_BIS.Visible = True
            DD_DV.Visible = True
            B_OK.Visible = True
            LB_FRM.Visible = True
            KPREIS_FRM.Visible = True
            F7.Text = "F7: Ende"
            F1.Enabled = True
            F2.Enabled = True
            F5.Enabled = True
            F6.Enabled = True
            F7.Enabled = True
            F8.Enabled = True
            F11.Enabled = True
            F12.Enabled = True
            LLDesignerAufrufen = False
            H_NUMMER.Focus()
        Else
            If ebene = 2 Then
                ebene = 1
                L_SCHALTEN()
                L_ANZ()
                DollarStatus = 0
                H_NUMMER.Focus()
            Else
                Me.Close()
            End If
        End If
    End Sub

    Private Sub F8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles F8.Click
        F8.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        If PANEL_VOR.Visible Then
            F8.BackColor = F8_FARBE_H
            Me.Refresh()
            L_AUSGABE()
            F7.PerformClick()
            H_NUMMER.Focus()
        Else
            L_SPEICHERN()
            F8.BackColor = F8_FARBE_H
            ebene = 1
            L_SCHALTEN()
            H_NUMMER.Focus()
        End If
    End Sub

    Private Sub tsm_ENDE_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsb_EDITOR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_EDITOR.Click
        EDITOR()
    End Sub

    Private Sub tsbHardCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    Private Sub tsb_LOESCHEN_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_LOESCHEN.Click
        F12.PerformClick()
    End Sub

    Private Sub tsb_QUICKY_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_QUICKY.Click
        tsm_QUICKY.PerformClick()
    End Sub

    Private Sub tsm_QUICKY_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_QUICKY.Click
        Dim QUICKY As New QUICKY()
        QUICKY.QUICKY_NAM = Me.Name
        QUICKY.QUICKY_BEZ = "020" & vbNewLine & "M a t e r i a l"
        QUICKY.ShowInTaskbar = False
        Try
            Me.Enabled = False
            QUICKY.AutoScroll = True
            QUICKY.ShowInTaskbar = False
            QUICKY.ShowDialog()
            QUICKY.Dispose()
        Catch ex As Exception
            Dim fehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        If FolgeProgramm = "" Then
        Else
            F7.PerformClick()
        End If
    End Sub

    Private Sub tsb_NORM_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    Private Sub tsm_NORM_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_NORM.Click
        If StartMerker Then Exit Sub
        X_POS = 0
        Y_POS = 0
        Me.Width = 1190
        Me.Height = 750
        SPLITTER_VER.SplitterDistance = 550
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        L_SETZE_VG()
    End Sub

    Private Sub KASMA020_LocationChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LocationChanged
        Dim xx As Integer = Me.Location.X
        Dim yy As Integer = Me.Location.Y
        Me.iBS_SetStatusText("X=" & xx & " Y=" & yy)
        Refresh()
    End Sub

    Private Sub F1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles F1.Click
        B_NEU.PerformClick()
    End Sub

    Private Sub F2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles F2.Click
        If F2.Text = "F2: Struktur Ein" Then
            F2.Text = "F2: Struktur Aus"
            matre = True
            L_MA_TREE()
            matre = False
        Else
            F2.Text = "F2: Struktur Ein"
            L_HOLE_MA()
        End If
    End Sub

    Private Sub F5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles F5.Click
        MAANZ.PerformAction(UltraWinGrid.UltraGridAction.PrevRow, False, False)
        Try
            H_NUMMER.Value = iBSStr(MAANZ.ActiveRow.Cells.Item("MNR").Value).Trim()
            L_ANZ()
        Catch ex As Exception
            L_ANZ()
        End Try
    End Sub

    Private Sub F6_Click(ByVal sender As Object, ByVal e As EventArgs) Handles F6.Click
        MAANZ.PerformAction(UltraWinGrid.UltraGridAction.NextRow, False, False)
        Try
            H_NUMMER.Value = iBSStr(MAANZ.ActiveRow.Cells.Item("MNR").Value).Trim()
            L_ANZ()
        Catch ex As Exception
            L_ANZ()
        End Try
    End Sub

    Private Sub F12_Click(ByVal sender As Object, ByVal e As EventArgs) Handles F12.Click
        L_LOESCHEN()
    End Sub

    Private Sub tsm_08_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_08.Click
        If tsm_08.Checked Then
        Else
            tsm_08.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_HOLE_MA()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_09_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_09.Click
        If tsm_09.Checked Then
        Else
            tsm_09.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_HOLE_MA()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_10_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_10.Click
        If tsm_10.Checked Then
        Else
            tsm_10.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_HOLE_MA()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_11_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_11.Click
        If tsm_11.Checked Then
        Else
            tsm_11.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False
        L_HOLE_MA()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_12_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_12.Click
        If tsm_12.Checked Then
        Else
            tsm_12.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        L_HOLE_MA()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_FUNKTIONEN_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        If tsm_EXART_PDF.Checked And tsm_EXART_EXCEL.Checked Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked Then
            tsm_EXCEL.Text = "Export --> Excel"
        End If
    End Sub

    Private Sub tsb_380_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_380.Click
        B_EXCEL.PerformClick()
    End Sub

    Private Sub tsm_EXCEL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_EXCEL.Click
        L_EXCEL()
    End Sub

    Private Sub B_EXCEL_Click(sender As Object, e As EventArgs) Handles B_EXCEL.Click
        L_EXCEL()
    End Sub
End Class
