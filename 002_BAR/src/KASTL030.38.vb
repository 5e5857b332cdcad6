' Hosts the menu and key handlers of a parts-list form (the KASTL table), which opens other forms
' as modal dialogs and reloads this form's lists once they close. A BackgroundWorker reads every
' KASTL row of the chosen company and catalog into dtKASTL, turns each row into display strings in
' dtTL, and binds dtTL to the TLANZ grid once the worker finishes. B_NEU adds SCHRITT to the
' current number at the same width and either starts a new entry or shows the existing one. H_COPY
' is one input field shared by copy, rename and search, and the mode flags set by the menu items
' decide which action Enter runs. The forms share dtKASTL, daKASTL, DollarStatus and ASKText, and
' these hold whatever the last call left in them.
Option Strict Off
Option Explicit On

Imports Infragistics.Win.UltraWinGrid
Imports iBSGLModule
Imports GL
Imports CYLARIA.ENTW.iBS
Imports System.Data.Odbc
Imports combit.ListLabel27.Preview

Imports Ionic.Zip
Imports System.Drawing
Imports Infragistics.Win


Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinTabbedMdi

Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Excel


Partial Friend Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Every dialog handler follows the same pattern. The form is disabled while the dialog is
    ''' open, and Finally enables it again even when the Catch exits early. On an exception the
    ''' refresh calls after End Try are skipped.
    ''' </summary>
    Private Sub tsm_KASKA010_Click(sender As Object, e As EventArgs) Handles tsm_KASKA010.Click
        Dim KA_NORMAL As New KASKA010
        KA_NORMAL.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KA_NORMAL.ShowDialog()
            KA_NORMAL.Dispose()
        Catch ex As Exception
            Dim ST As New StackTrace(True)
            Dim Fehler As New Fehlermeldung(ST, ex)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        ' Runs only after the dialog has closed without error, so the list is reloaded from the
        ' state the dialog left behind.
        L_HOLE_KA()
        H_NUMMER.Focus()
    End Sub


    Private Sub tsm_KASGW006_Click(sender As Object, e As EventArgs) Handles tsm_KASGW006.Click
        Dim KA_GRUPPE As New KASGW006
        KA_GRUPPE.ShowInTaskbar = False
        ' GRUPPEN_TYP must be set before ShowDialog, because it is read while the dialog is open.
        KA_GRUPPE.GRUPPEN_TYP = "S"
        Try
            Me.Enabled = False
            KA_GRUPPE.ShowDialog()
            KA_GRUPPE.Dispose()
        Catch ex As Exception
            Dim ST As New StackTrace(True)
            Dim Fehler As New Fehlermeldung(ST, ex)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        L_HOLE_GR()
        H_NUMMER.Focus()
    End Sub
    Private Sub tsm_KASSA012_Click(sender As Object, e As EventArgs) Handles tsm_KASSA012.Click
        Dim KA_NL As New KASSA012
        KA_NL.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KA_NL.ShowDialog()
            KA_NL.Dispose()
        Catch ex As Exception
            Dim ST As New StackTrace(True)
            Dim Fehler As New Fehlermeldung(ST, ex)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        ' Unlike its siblings, this handler reloads nothing. A negative DollarStatus only skips
        ' returning focus to H_NUMMER.
        If DollarStatus < 0 Then Exit Sub
        H_NUMMER.Focus()
    End Sub
    Private Sub tsm_KASSM025_Click(sender As Object, e As EventArgs) Handles tsm_KASSM025.Click
        ' ShowInTaskbar is not set here, and focus is not returned to H_NUMMER afterwards.
        Dim KT_SM As New KASSM025
        Try
            Me.Enabled = False
            KT_SM.ShowDialog()
            KT_SM.Dispose()
        Catch ex As Exception
            Dim ST As New StackTrace(True)
            Dim Fehler As New Fehlermeldung(ST, ex)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        L_HOLE_SM()
    End Sub
    Private Sub tsm_KASMA020_Click(sender As Object, e As EventArgs) Handles tsm_KASMA020.Click
        Dim EKT_MA As New KASMA020
        EKT_MA.ShowInTaskbar = False
        Try
            Me.Enabled = False
            EKT_MA.ShowDialog()
            EKT_MA.Dispose()
        Catch ex As Exception
            Dim ST As New StackTrace(True)
            Dim Fehler As New Fehlermeldung(ST, ex)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        ' Rebuilds the tree first and then calls L_ANZ, so the display is refreshed after the tree
        ' data.
        L_MA_TREE()
        L_ANZ()
        H_NUMMER.Focus()
    End Sub
    Private Sub tsm_KASGE022_Click(sender As Object, e As EventArgs) Handles tsm_KASGE022.Click
        Dim EKT_GE As New KASGE022
        EKT_GE.ShowInTaskbar = False
        Try
            Me.Enabled = False
            EKT_GE.ShowDialog()
            EKT_GE.Dispose()
        Catch ex As Exception
            Dim ST As New StackTrace(True)
            Dim Fehler As New Fehlermeldung(ST, ex)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        L_GE_TREE()
        L_ANZ()
        H_NUMMER.Focus()

    End Sub
    Private Sub tsm_KASLO024_Click(sender As Object, e As EventArgs) Handles tsm_KASLO024.Click
        Dim EKT_LO As New KASLO024
        EKT_LO.ShowInTaskbar = False
        Try
            Me.Enabled = False
            EKT_LO.ShowDialog()
            EKT_LO.Dispose()
        Catch ex As Exception
            Dim ST As New StackTrace(True)
            Dim Fehler As New Fehlermeldung(ST, ex)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        L_LO_TREE()
        L_ANZ()
        H_NUMMER.Focus()
    End Sub
    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub tsm_EXART_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXART_EXCEL.Click
        ' Reopens the options menu and its submenu, so the dropdown stays open after an item in it
        ' is clicked.
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub
    Private Sub tsm_QUER_Click(sender As Object, e As EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub
#Region " BGW "
    Private Sub BGW_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGW.DoWork
        ' Runs on a worker thread, so every control access goes through Me.Invoke. StartBatch
        ' stays True until RunWorkerCompleted clears it.
        StartBatch = True

        ' Unbinds the grid before dtTL is replaced, so the grid never displays a table that is
        ' still being filled.
        Me.Invoke(New MethodInvoker(Sub() TLANZ.DataSource = Nothing))

        dtTL = New DataTable
        dtTL.Columns.Add("TNR", GetType(System.String))
        dtTL.Columns.Add("BEZ", GetType(System.String))
        dtTL.Columns.Add("ME_", GetType(System.String))
        dtTL.Columns.Add("STD", GetType(System.String))
        dtTL.Columns.Add("KOS", GetType(System.String))
        dtTL.Columns.Add("ALL", GetType(System.String))

        Dim cmdSELECT As New OdbcCommand
        cmdSELECT.Parameters.Clear()

        Try
            cmdSELECT.Connection = cnnPGMKAIBS
            ' NUMMER is compared as a character value, so "> '0'" keeps the rows whose number
            ' sorts after the string "0". ORDER BY makes the first row the lowest number.
            cmdSELECT.CommandText = System.Convert.ToString("SELECT * FROM KASTL WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER")
            cmdSELECT.Parameters.Add("FIRMA", odbcType:=OdbcType.Int).Value = TL_FIRMA
            ' The catalog value is read from DD_KAT on the UI thread through Invoke and boxed as
            ' Object.
            cmdSELECT.Parameters.Add("KATALOG", odbcType:=OdbcType.Char).Value = Me.Invoke(New Func(Of Object)(Function() DD_KAT.Value))
            cmdSELECT.Parameters.Add("NUMMER", odbcType:=OdbcType.Char).Value = "0"
            cmdSELECT.CommandType = CommandType.Text
            daKASTL.SelectCommand = cmdSELECT

            dtKASTL = New DataTable
            dtKASTL.Clear()
            daKASTL.Fill(dtKASTL)

            ' On an empty result dtTL stays empty, so RunWorkerCompleted binds an empty list.
            If dtKASTL.Rows.Count = 0 Then Exit Sub

            Dim Anz_TL As Integer = 0

            For i_TL = 0 To dtKASTL.Rows.Count - 1
                If i_TL = 0 Then
                    ' ma_1 receives the NUMMER of the first row, which is the lowest number in the
                    ' sorted result.
                    ma_1 = iBSStr(dtKASTL.Rows(i_TL).Item("NUMMER")).Trim
                End If
                Dim SatzSTAMM As DataRow = dtKASTL.Rows(i_TL)

                Dim Anzahl As Integer = dtKASTL.Rows.Count
                Dim strTNR As String = iBSStr(dtKASTL.Rows(i_TL).Item("NUMMER")).Trim
                Dim strBEZ As String = iBSStr(dtKASTL.Rows(i_TL).Item("BEZ")).Trim
                Dim str_ME As String = iBSStr(dtKASTL.Rows(i_TL).Item("ME")).Trim
                ' Formats with four decimals and culture-specific grouping. For example, 1234.5
                ' becomes "1,234.5000" under an English culture and "1.234,5000" under a German
                ' one. A zero value becomes an empty cell in the next line.
                Dim str_STD As String = iBSDec(dtKASTL.Rows(i_TL).Item("STD")).ToString("###,###,##0.0000")
                If iBSDec(dtKASTL.Rows(i_TL).Item("STD")) = 0 Then str_STD = ""
                ' Same rule as STD, but with two decimals: 0 gives "" and 12.5 gives "12.50".
                Dim str_KOS As String = iBSDec(dtKASTL.Rows(i_TL).Item("KOS")).ToString("###,###,##0.00")
                If iBSDec(dtKASTL.Rows(i_TL).Item("KOS")) = 0 Then str_KOS = ""

                ' Number and description are joined with no separator, so "0100" and "Pumpe" give
                ' "0100Pumpe".
                Dim str_ALL As String = strTNR & strBEZ

                dtTL.Rows.Add(strTNR, strBEZ, str_ME, str_STD, str_KOS, str_ALL)

            Next
        Catch ex As Exception
            ' After an error dtTL keeps whatever rows were added so far, and RunWorkerCompleted
            ' still binds them.
            Dim ST As New StackTrace
            Dim Fehler As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally
            If cmdSELECT IsNot Nothing Then
                cmdSELECT.Dispose()
            End If
        End Try
    End Sub
    Private Sub BGW_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW.RunWorkerCompleted
        ' Runs on the UI thread after DoWork, including after a DoWork error or an empty result. A
        ' new DataView with no filter shows every row of dtTL.
        dvKASTL = New DataView(dtTL)
        dvKASTL.RowFilter = ""
        TLANZ.DataSource = dvKASTL
        TLANZ.Show()
        XXANZ.Hide()
        StartBatch = False
        L_PB_ANZ("AUS", 0)
    End Sub
    Private Sub tsm_BATCH_Click(sender As Object, e As EventArgs) Handles tsm_BATCH.Click
        Call tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub tsm_PV_Click(sender As Object, e As EventArgs) Handles tsm_PV.Click
        Call tsm_OPTIONEN.ShowDropDown()
    End Sub
#End Region

    Private Sub F1_Click(sender As Object, e As EventArgs) Handles F1.Click
        ' F1 acts as a shortcut for the new-entry button.
        Call B_NEU.PerformClick()
    End Sub

    Private Sub B_NEU_Click(sender As Object, e As EventArgs) Handles B_NEU.Click
        ' The new number keeps the width of the old one. For example, "0042" with SCHRITT 10 gives
        ' 52, which is formatted as "0052". A longer result is not cut: "99" plus 1 gives "100".
        ' For lengths outside 1 to 15, H_NUMMER is left unchanged.
        Dim iLEN As Integer = H_NUMMER.Value.length
        Dim iINT As Integer = iBSInt(H_NUMMER.Value) + SCHRITT.Value


        If iLEN = 1 Then
            H_NUMMER.Value = iINT.ToString("0")
        ElseIf iLEN = 2 Then
            H_NUMMER.Value = iINT.ToString("00")
        ElseIf iLEN = 3 Then
            H_NUMMER.Value = iINT.ToString("000")
        ElseIf iLEN = 4 Then
            H_NUMMER.Value = iINT.ToString("0000")
        ElseIf iLEN = 5 Then
            H_NUMMER.Value = iINT.ToString("00000")
        ElseIf iLEN = 6 Then
            H_NUMMER.Value = iINT.ToString("000000")
        ElseIf iLEN = 7 Then
            H_NUMMER.Value = iINT.ToString("0000000")
        ElseIf iLEN = 8 Then
            H_NUMMER.Value = iINT.ToString("00000000")
        ElseIf iLEN = 9 Then
            H_NUMMER.Value = iINT.ToString("000000000")
        ElseIf iLEN = 10 Then
            H_NUMMER.Value = iINT.ToString("0000000000")
        ElseIf iLEN = 11 Then
            H_NUMMER.Value = iINT.ToString("00000000000")
        ElseIf iLEN = 12 Then
            H_NUMMER.Value = iINT.ToString("000000000000")
        ElseIf iLEN = 13 Then
            H_NUMMER.Value = iINT.ToString("0000000000000")
        ElseIf iLEN = 14 Then
            H_NUMMER.Value = iINT.ToString("00000000000000")
        ElseIf iLEN = 15 Then
            H_NUMMER.Value = iINT.ToString("000000000000000")
        End If

        ' This must be read before dtKASTL is refilled below. If dtKASTL holds no row it stays
        ' empty, and it runs outside the Try.
        Dim strKATALOG As String = ""
        If dtKASTL.Rows.Count > 0 Then strKATALOG = iBSStr(dtKASTL.Rows(0).Item("NUMMER")).Trim


        Dim cmdSELECT As New OdbcCommand
        cmdSELECT.Parameters.Clear()
        Try
            cmdSELECT.Connection = cnnPGMKAIBS
            ' Looks for exactly the new number in the current catalog. No hit starts a new entry
            ' through L_ANL_NEU, which receives the number saved above, while a hit is shown
            ' through L_ANZ.
            cmdSELECT.CommandText = System.Convert.ToString("SELECT * FROM KASTL WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?")
            cmdSELECT.Parameters.Add("FIRMA", odbcType:=OdbcType.Int).Value = TL_FIRMA
            ' This handler runs on the UI thread, so DD_KAT is read directly rather than through
            ' Invoke.
            cmdSELECT.Parameters.Add("KATALOG", odbcType:=OdbcType.Char).Value = DD_KAT.Value
            cmdSELECT.Parameters.Add("NUMMER", odbcType:=OdbcType.Char).Value = H_NUMMER.Value
            cmdSELECT.CommandType = CommandType.Text
            daKASTL.SelectCommand = cmdSELECT

            dtKASTL = New DataTable
            dtKASTL.Clear()
            daKASTL.Fill(dtKASTL)

            If dtKASTL.Rows.Count = 0 Then
                L_ANL_NEU(strKATALOG)
                ' A negative status from L_ANL_NEU is reset to 0 here, so it does not carry into
                ' later checks, and BEZ does not get focus.
                If DollarStatus < 0 Then
                    DollarStatus = 0
                    Exit Sub
                End If
            Else
                L_ANZ()
            End If
        Catch ex As Exception
            Dim ST As New StackTrace
            Dim Fehler As New Fehlermeldung(ST, ex, False, "")
        Finally
            If cmdSELECT IsNot Nothing Then
                cmdSELECT.Dispose()
            End If
        End Try
        ' Also reached after a caught exception, because the Catch does not exit.
        BEZ.Focus()
    End Sub

    Private Sub tsm_TON_Click(sender As Object, e As EventArgs) Handles tsm_TON.Click
        If SoundOnOff = False Then
            ' Builds the message in ASKText as keyed items: T0 to T5 are text lines, B0 to B5 are
            ' button captions, and BI is the icon. ASK then shows it with DollarStatus cleared
            ' first.
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben die Tonausgabe im Login deaktiviert!")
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
        End If

        ' Plays even when sound was reported as disabled, after the message has been shown.
        Call SOUND(TonProgrammEnde, 1000)
        Call tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub tsm_K_Click(sender As Object, e As EventArgs) Handles tsm_K.Click
        ' Copy mode: CB_LOE is unchecked. H_COPY_Enter reads this flag for its status text, and F7
        ' is relabelled as cancel.
        H_COPY.Visible = True
        CB_LOE.Visible = True
        CB_LOE.Checked = False
        H_COPY.Focus()
        F7.Text = "F7: Abbruch"
    End Sub
    Private Sub tsm_U_Click(sender As Object, e As EventArgs) Handles tsm_U.Click
        H_COPY.Visible = True
        CB_LOE.Visible = True
        ' Rename mode differs from copy mode only in CB_LOE being checked.
        CB_LOE.Checked = True
        H_COPY.Focus()
        F7.Text = "F7: Abbruch"
    End Sub
    Private Sub H_COPY_Enter(sender As Object, e As EventArgs) Handles H_COPY.Enter
        'INFOZEILE
        H_COPY.Appearance.ForeColor = FARBE_AKT_V
        H_COPY.Appearance.BackColor = FARBE_AKT_H
        ' CB_LOE is tested before CB_SUCH, so the rename text wins when both boxes are checked.
        If CB_LOE.Checked = True Then
            iBS_SetStatusText("Umbenennen der angezeigten TL in diese hier eingegebene Nummer. Dann mit 'Enter' auslösen.")
            Me.Refresh()
        ElseIf CB_SUCH.Checked = True Then
            iBS_SetStatusText("Eingabe einer Stammnummer zum Suchen in allen Stammnummern (Gerät | Material | Lohn) in den EKT's . Dann mit 'Enter' auslösen.")
            Me.Refresh()
        Else
            iBS_SetStatusText("Kopieren der angezeigten TL in diese hier eingegebene Nummer. Dann mit 'Enter' auslösen.")
            Me.Refresh()
        End If
    End Sub

    Private Sub H_COPY_KeyDown(sender As Object, e As KeyEventArgs) Handles H_COPY.KeyDown
        Dim keyAscii As Integer = e.KeyValue

        ' A KeyValue of 13 is the Enter key. No other key does anything here.
        If keyAscii = 13 Then 'ENTER
            ' Empty input shows a message, returns focus and runs neither search nor copy.
            If H_COPY.Value = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben nichts eingegeben!")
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
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                ASK()
                H_COPY.Focus()
                Exit Sub
            End If

            ' CB_SUCH alone decides between search and copy. Copy and rename both go to L_COPY.
            If CB_SUCH.Checked Then
                L_SUCH()
            Else
                L_COPY()
            End If
        End If
    End Sub
    Private Sub H_COPY_Leave(sender As Object, e As EventArgs) Handles H_COPY.Leave
        'INFOZEILE
        H_COPY.Appearance.ForeColor = FARBE_ANZ_V
        H_COPY.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

End Class
