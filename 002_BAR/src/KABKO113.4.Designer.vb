Partial Class KABKO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_SETZE_VG()
        'Versorgungsspeicher satzweise aktualisieren
        Dim aCmd As New Odbc.OdbcCommand()
        aCmd.Parameters.Clear()
        Try
            aCmd.Connection = cnnPGMKAIBS
            aCmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            aCmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            aCmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            aCmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = aCmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim objOdbcCB As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = objOdbcCB.GetInsertCommand(True)
            daKAVOR.UpdateCommand = objOdbcCB.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = objOdbcCB.GetDeleteCommand(True)
            Dim iln As String = ""

            iln = dtKAVOR.Rows(0)("DRVOR")

            With dtKAVOR.Rows(0)
                If Me.WindowState = FormWindowState.Maximized Then
                    PutItemID(iln, "MERKER_MAX", "T")
                Else
                    PutItemID(iln, "MERKER_MAX", "F")
                End If
                PutItemID(iln, "X_POS", Me.Location.X)
                PutItemID(iln, "Y_POS", Me.Location.Y)
                PutItemID(iln, "ME_X", Me.Width)
                PutItemID(iln, "ME_Y", Me.Height)
                If tsm_TT.Checked Then
                    PutItemID(iln, "tsm_TT", "T")
                Else
                    PutItemID(iln, "tsm_TT", "F")
                End If
                If tsm_SOFORT.Checked Then
                    PutItemID(iln, "tsm_SOFORT", "T")
                Else
                    PutItemID(iln, "tsm_SOFORT", "F")
                End If
                If tsm_EXART_EXCEL.Checked Then
                    PutItemID(iln, "EXART_EXCEL", "T")
                Else
                    PutItemID(iln, "EXART_EXCEL", "F")
                End If
                If tsm_EXART_PDF.Checked Then
                    PutItemID(iln, "EXART_PDF", "T")
                Else
                    PutItemID(iln, "EXART_PDF", "F")
                End If

                Dim INTERN As Integer = 0

                INTERN = SPLITTER_VLI.SplitterDistance
                PutItemID(iln, "SPLITTER_VLI", INTERN)

                INTERN = SPLITTER_HLI.SplitterDistance
                PutItemID(iln, "SPLITTER_HLI", INTERN)

                INTERN = SPLITTER_HRE.SplitterDistance
                PutItemID(iln, "SPLITTER_HRE", INTERN)

                INTERN = SPLITTER_VR1.SplitterDistance
                PutItemID(iln, "SPLITTER_VR1", INTERN)

                INTERN = SPLITTER_VR2.SplitterDistance
                PutItemID(iln, "SPLITTER_VR2", INTERN)

                If tsm_KAL.Checked Then
                    PutItemID(iln, "MIT_KAL", "T")
                Else
                    PutItemID(iln, "MIT_KAL", "F")
                End If
                If tsm_MAS.Checked Then
                    PutItemID(iln, "MIT_MAS", "T")
                Else
                    PutItemID(iln, "MIT_MAS", "F")
                End If
                If tsm_AUS.Checked Then
                    PutItemID(iln, "MIT_AUS", "T")
                Else
                    PutItemID(iln, "MIT_AUS", "F")
                End If
                If tsm_AUST.Checked Then
                    PutItemID(iln, "MIT_AUST", "T")
                Else
                    PutItemID(iln, "MIT_AUST", "F")
                End If
                If tsm_EP.Checked Then
                    PutItemID(iln, "tsm_EP", "T")
                Else
                    PutItemID(iln, "tsm_EP", "F")
                End If
                If tsm_OZ.Checked Then
                    PutItemID(iln, "tsm_OZ", "T")
                Else
                    PutItemID(iln, "tsm_OZ", "F")
                End If
                If tsm_IND.Checked Then
                    PutItemID(iln, "MIT_IND", "T")
                Else
                    PutItemID(iln, "MIT_IND", "F")
                End If
                If tsm_QUER.Checked Then
                    PutItemID(iln, "PDF_QUER", "T")
                Else
                    PutItemID(iln, "PDF_QUER", "F")
                End If

                If tsm_SCHRIST.Checked Then
                    PutItemID(iln, "tsm_SCHRIST", "T")
                Else
                    PutItemID(iln, "tsm_SCHRIST", "F")
                End If

                If tsm_09.Checked Then
                    PutItemID(iln, "GRAD", "9")
                ElseIf tsm_10.Checked Then
                    PutItemID(iln, "GRAD", "10")
                ElseIf tsm_11.Checked Then
                    PutItemID(iln, "GRAD", "11")
                ElseIf tsm_12.Checked Then
                    PutItemID(iln, "GRAD", "12")
                Else
                    PutItemID(iln, "GRAD", "8")
                End If

                Try
                    PutItemID(iln, "ZIANZ_ZH", iBSInt(ZIANZ.ActiveRow.Height))
                Catch ex As Exception
                End Try

                .Item("DRVOR") = iln
                .Item("PROGRAMM") = Me.Name
                .Item("BENUTZER") = AppVar.BENUTZER
            End With
            'An dieser Stelle werden die geänderten Daten an den Versorgungsspeicher übergeben
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            'Fehler beim Schreiben eines bestimmten Eintrags
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der KABKO113n")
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
            aCmd.Dispose()
        End Try
    End Sub

    Private Sub KABKO113_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        F7.BackColor = F7Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        L_SETZE_VG()
        Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

    End Sub

    Private Sub KABKO113_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub

    Private Sub KABKO113_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout
    End Sub

    Private Sub KABKO113_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If StartMerker Then
        Else
            Exit Sub
        End If
        StartMerker = False
    End Sub


    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    End Sub

    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    Private Sub tsb_Umschalten_Click(sender As Object, e As EventArgs)
        L_ANZ_UM()
    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        If StartMerker Then Exit Sub
        X_POS = 0
        Y_POS = 0
        Me.Width = 1280
        Me.Height = 1024
        SPLITTER_VLI.SplitterDistance = 360
        SPLITTER_HLI.SplitterDistance = 500
        SPLITTER_HRE.SplitterDistance = 770
        SPLITTER_VR1.SplitterDistance = 448
        SPLITTER_VR2.SplitterDistance = 448
        Me.WindowState = FormWindowState.Maximized
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        zianz_zh = 25
        PRANZ.DisplayLayout.Override.DefaultRowHeight = zianz_zh
        QUANZ.DisplayLayout.Override.DefaultRowHeight = zianz_zh
        ZIANZ.DisplayLayout.Override.DefaultRowHeight = zianz_zh
        L_SETZE_VG()
    End Sub

    Private Sub tsm_IND_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_IND.CheckedChanged
        If StartMerker Then Exit Sub
        L_ANZ_ZOZ()
    End Sub

    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        Me.Close()
    End Sub

    Private Sub tsm_ZEBRA_Click(sender As Object, e As EventArgs)
        L_ANZ_UM()
    End Sub

    Private Sub F2_Click(sender As Object, e As EventArgs) Handles F2.Click
        PRANZ.Focus()
    End Sub

    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click
        Dim S_ANZ As Integer = 0
        ASKText = ""
        For Each Q_ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In QUANZ.Rows
            If Q_ROW.Selected = True Or Q_ROW.Cells("MARK").Value = True Then
                S_ANZ = S_ANZ + 1
                Q_ROW.Cells("MARK").Value = True
            End If
        Next
        If S_ANZ = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine markierten Positionen gefunden!")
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
            Exit Sub
        End If
        If QProjekt = ZProjekt And tsm_OZ.Checked Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Quellprojekt (" & QProjekt & ") und Zielprojekt (" & ZProjekt & ") sind identisch und die")
            PutItemID(ASKText, "T1", "Kopieroption: 'Original OZ beibehalten' ist aktiviert!")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Diese Kopieroption deaktivieren")
            PutItemID(ASKText, "B2", "Abbruch")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            If DollarStatus = 1 Then
            ElseIf DollarStatus = 2 Then
                tsm_OZ.Checked = False
            Else
                Exit Sub
            End If
        End If
        Dim InfosOZ As String = ""
        Dim InfosST As String = ""
        If tsm_OZ.Checked Then
            InfosOZ = "Original OZ beibehalten: Aktiviert"
        Else
            InfosOZ = "Original OZ beibehalten: Deaktiviert"
        End If
        If tsm_AUST.Checked Then
            InfosST = "Automatische Stufennummernübernahme: Aktiviert"
        Else
            InfosST = "Automatische Stufennummernübernahme: Deaktiviert"
        End If
        ASKText = ""
        PutItemID(ASKText, "T0", "Sollen die '" & S_ANZ & "' markierten Positionen jetzt dem Zielprojekt zugeordnet werden?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "Aktuelle Kopieroptionen:")
        PutItemID(ASKText, "T3", InfosOZ)
        PutItemID(ASKText, "T4", InfosST)
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch und markierte Positionen entfernen")
        PutItemID(ASKText, "B2", "Abbruch und markierte Positionen 'nicht' entfernen")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        If DollarStatus > 1 Then
            For Each Q_ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In QUANZ.Rows
                If Q_ROW.Selected = True Or Q_ROW.Cells("MARK").Value = True Then
                    Q_ROW.Selected = False
                    If DollarStatus = 2 Then Q_ROW.Cells("MARK").Value = False
                End If
            Next
        Else
            For Each Q_ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In QUANZ.Rows
                If Q_ROW.Selected = True Or Q_ROW.Cells("MARK").Value = True Then
                    Q_ROW.Selected = False
                    Q_ROW.Cells("MARK").Value = False
                    Dim rowKA As DataRow
                    rowKA = dtKABPOS_Z.NewRow
                    rowKA("KURZ") = iBSStr(Q_ROW.Cells("KURZ").Value).Trim
                    rowKA("LANG") = iBSStr(Q_ROW.Cells("LANG").Value).Trim
                    rowKA("LVME") = iBSStr(Q_ROW.Cells("LVME").Value).Trim
                    rowKA("ME__") = iBSStr(Q_ROW.Cells("ME__").Value).Trim
                    rowKA("QPR") = iBSStr(Q_ROW.Cells("PROJEKT").Value).Trim
                    rowKA("QOZ") = iBSStr(Q_ROW.Cells("OZ").Value)
                    If iBSStr(Q_ROW.Cells("ME__").Value).Trim = "" Then
                        rowKA("ST5") = iBSStr(Q_ROW.Cells("ST5").Value).Trim
                        rowKA("ST4") = iBSStr(Q_ROW.Cells("ST4").Value).Trim
                        rowKA("ST3") = iBSStr(Q_ROW.Cells("ST3").Value).Trim
                        rowKA("ST2") = iBSStr(Q_ROW.Cells("ST2").Value).Trim
                        rowKA("ST1") = iBSStr(Q_ROW.Cells("ST1").Value).Trim
                    End If
                    If tsm_OZ.Checked Then
                        rowKA("ST5") = iBSStr(Q_ROW.Cells("ST5").Value).Trim
                        rowKA("ST4") = iBSStr(Q_ROW.Cells("ST4").Value).Trim
                        rowKA("ST3") = iBSStr(Q_ROW.Cells("ST3").Value).Trim
                        rowKA("ST2") = iBSStr(Q_ROW.Cells("ST2").Value).Trim
                        rowKA("ST1") = iBSStr(Q_ROW.Cells("ST1").Value).Trim

                        rowKA("POS") = iBSStr(Q_ROW.Cells("POS").Value).Trim
                        rowKA("IND") = iBSStr(Q_ROW.Cells("IND").Value).Trim
                        If G_OZST5 > 0 And z_ozst5 = 0 Then rowKA("ST5") = ""
                        If G_OZST4 > 0 And z_ozst4 = 0 Then rowKA("ST4") = ""
                        If G_OZST3 > 0 And z_ozst3 = 0 Then rowKA("ST3") = ""
                        If G_OZST2 > 0 And z_ozst2 = 0 Then rowKA("ST2") = ""
                        If G_OZST1 > 0 And z_ozst1 = 0 Then rowKA("ST1") = ""
                    End If
                    If tsm_IND.Checked Then
                        rowKA("IND") = iBSStr(Q_ROW.Cells("IND").Value).Trim
                    End If
                    dtKABPOS_Z.Rows.Add(rowKA)
                    If anz_ziel = 0 Then
                        ZIANZ.Show()
                        ZIANZ.DataSource = dtKABPOS_Z.DefaultView
                    End If
                    anz_ziel = anz_ziel + 1
                    ZIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastRowInGrid, False, False)
                End If
            Next
        End If

    End Sub

    Private Sub F6_Click(sender As Object, e As EventArgs) Handles F6.Click
        QUANZ.Focus()
    End Sub

    Private Sub F11_Click(sender As Object, e As EventArgs) Handles F11.Click
        L_NR_AUS()
    End Sub

    Private Sub F12_Click(sender As Object, e As EventArgs) Handles F12.Click
        L_NR_EIN()
    End Sub

    Private Sub tsm_Q_Click(sender As Object, e As EventArgs) Handles tsm_Q.Click
        QUANZ.Focus()
    End Sub

    Private Sub tsm_PRO_Click(sender As Object, e As EventArgs) Handles tsm_PRO.Click
        PRANZ.Focus()
    End Sub

    Private Sub tsm_Z_Click(sender As Object, e As EventArgs) Handles tsm_Z.Click
        ZIANZ.Focus()
    End Sub

    Private Sub tsm_08_Click(sender As Object, e As EventArgs) Handles tsm_08.Click
        If Not tsm_08.Checked Then
            tsm_08.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_ANZ_ZOZ()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_09_Click(sender As Object, e As EventArgs) Handles tsm_09.Click
        If Not tsm_09.Checked Then
            tsm_09.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_ANZ_ZOZ()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

End Class
