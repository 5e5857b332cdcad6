' Handles the form's menu items, the background loading of the item list, and new-number and
' copy/rename entry. The INFO item reads the global settings row from KAVOR, sets PROGRAMM_INFO
' and opens an owned ANZINFO window. BGW loads the KASMAT rows for MA_FIRMA and the selected
' catalog into dtMAT as display strings, and its completion handler binds them to the MAANZ grid
' and selects the row matching H_NUMMER. StartBatch is set True at the start of DoWork and reset
' only in RunWorkerCompleted. tsm_K and tsm_U open H_COPY with CB_LOE cleared or checked, and
' Enter in H_COPY calls L_COPY.
Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KASMA020
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' If the settings row is missing or any step throws, the handler returns before ANZINFO is
    ''' created, so PROGRAMM_INFO is only set when the window will open.
    ''' </summary>
    Private Sub tsm_INFO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click

        Dim cmdDB As New Odbc.OdbcCommand
        cmdDB.Parameters.Clear()

        Try

            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            ' The global settings are the single KAVOR row keyed by PROGRAMM "GLOBAL" and user
            ' "ALLE".
            cmdDB.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            cmdDB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"

            cmdDB.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdDB

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim sDrVor As String = ""

            If dtKAVOR.Rows.Count = 0 Then

                ASKText = ""
                ' ASKText is rebuilt from empty as keyed items, T0 to T5 for text lines and B0 to
                ' B5 for buttons; only T0 and B0 are filled, so the dialog shows one line and an
                ' OK button.
                PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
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

                Exit Sub
            End If

            ' Only the first matching row is read; DRVOR holds a keyed item string from which
            ' GetItemID extracts the INFO entry.
            sDrVor = dtKAVOR.Rows(0).Item("DRVOR")

            ' Example: an INFO entry of "D:\INFO " becomes "D:\INFO\020 Material" after trimming
            ' and appending.
            PROGRAMM_INFO = iBSStr(GetItemID(sDrVor, "INFO")).Trim & "\020 Material"

        Catch ex As Exception
            Dim a As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Exit Sub
        Finally
            cmdDB.Dispose()
            cmdDB = Nothing
        End Try
        '*********************************************************************
        Dim X As New ANZINFO
        '*********************************************************************
        '*********************************************************************
        Me.AddOwnedForm(X)
        ' Because X was added as an owned form, it stays tied to this form while also appearing in
        ' the taskbar.
        X.ShowInTaskbar = True
        X.Text = "Material, Subunternehmerleistungen..."
        '*********************************************************************
        Try
            X.Show()
            X.Activate()
        Catch ex As Exception
            Dim aa As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Exit Sub
        Finally
        End Try

    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        ' Fastviewer Client starten 
        KAS111_FASTVIEWER_CLIENT()

    End Sub

    Private Sub tsm_EXART_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXART_EXCEL.Click
        ' Re-opening both drop-downs keeps the Options menu and its EXART submenu visible after
        ' the item is clicked, so another option can be picked at once.
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_QUER_Click(sender As Object, e As EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread, so every access to a control goes through Me.Invoke.
    ''' </summary>
    Private Sub BGW_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGW.DoWork
        StartBatch = True
        ' The grid is unbound before dtMAT is replaced, so it never shows a table being rebuilt on
        ' another thread.
        Me.Invoke(New System.Windows.Forms.MethodInvoker(Sub() MAANZ.DataSource = Nothing))

        Dim cmdDB As New Odbc.OdbcCommand
        cmdDB.Parameters.Clear()

        Try

            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER"

            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
            ' DD_KAT is read through Invoke because the combo belongs to the UI thread.
            cmdDB.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = Me.Invoke(New Func(Of Object)(Function() DD_KAT.Value))
            ' NUMMER is bound as character data, so both the "> '0'" filter and the ORDER BY
            ' compare numbers as text, not as values.
            cmdDB.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"

            cmdDB.CommandType = CommandType.Text

            daKASMAT.SelectCommand = cmdDB

            ' A fresh table on each run; every column is a string holding display text, not raw
            ' values.
            dtMAT = New DataTable
            dtMAT.Columns.Add("MNR", GetType(String))
            dtMAT.Columns.Add("BEZ", GetType(String))
            dtMAT.Columns.Add("EPN", GetType(String))
            dtMAT.Columns.Add("PRO", GetType(String))
            dtMAT.Columns.Add("EPB", GetType(String))
            dtMAT.Columns.Add("ME_", GetType(String))
            dtMAT.Columns.Add("VOM", GetType(String))
            dtMAT.Columns.Add("ALL", GetType(String))
            dtMAT.Columns.Add("WG_", GetType(String))
            dtMAT.Columns.Add("KA_", GetType(String))

            dtKASMAT = New DataTable
            dtKASMAT.Clear()
            daKASMAT.Fill(dtKASMAT)

            ' With no items, dtMAT stays empty, so RunWorkerCompleted binds an empty table.
            If dtKASMAT.Rows.Count = 0 Then
                Exit Sub
            End If

            Dim DRKASMAT As DataRow

            Dim zlr As Integer = 0
            Dim mMNR As String
            Dim mBEZ As String
            Dim mEPN As String
            Dim mPRO As String
            Dim mEPB As String
            Dim mME_ As String
            Dim mVOM As String
            Dim mALL As String
            Dim mWG_ As String
            Dim mKA_ As String

            For zlr = 0 To dtKASMAT.Rows.Count - 1

                DRKASMAT = dtKASMAT.Rows(zlr)

                Dim zmax As Integer = dtKASMAT.Rows.Count

                mMNR = iBSStr(dtKASMAT.Rows(zlr).Item("NUMMER")).Trim
                mBEZ = iBSStr(dtKASMAT.Rows(zlr).Item("KBEZ")).Trim
                mME_ = iBSStr(dtKASMAT.Rows(zlr).Item("ME")).Trim

                ' Prices use two decimals with group separators from the current culture, e.g.
                ' 1234.5 gives "1,234.50" or "1.234,50"; a zero price shows as blank.
                mEPN = iBSDec(dtKASMAT.Rows(zlr).Item("KPREIS")).ToString("###,###,##0.00")
                If iBSDec(dtKASMAT.Rows(zlr).Item("KPREIS")) = 0 Then mEPN = ""

                mPRO = iBSDec(dtKASMAT.Rows(zlr).Item("RAB_PRO")).ToString("###,###,##0.00")
                If iBSDec(dtKASMAT.Rows(zlr).Item("RAB_PRO")) = 0 Then mPRO = ""

                ' The date is converted to text in the current culture; text starting with "00" is
                ' shown blank.
                mVOM = iBSDate(dtKASMAT.Rows(zlr).Item("KPREIS_VOM")).Date
                If mVOM.Substring(0, 2) = "00" Then mVOM = Nothing

                Dim hEPN As Decimal
                Dim hPRO As Decimal
                hEPN = iBSDec(dtKASMAT.Rows(zlr).Item("KPREIS"))
                hPRO = iBSDec(dtKASMAT.Rows(zlr).Item("RAB_PRO"))

                mEPB = Math.Round(hEPN - (hEPN * hPRO / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

                If hEPN = 0 Then mEPB = ""

                Dim hEPB As Decimal
                hEPB = iBSDec(dtKASMAT.Rows(zlr).Item("RAB_DM"))

                ' The value stored in EPB is the price minus the absolute discount RAB_DM, e.g.
                ' KPREIS 100 and RAB_DM 12.5 give "87.50"; it is blank when the price is zero.
                mEPB = Math.Round(hEPN - (hEPB), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

                If hEPN = 0 Then mEPB = ""

                mWG_ = iBSStr(dtKASMAT.Rows(zlr).Item("WG")).Trim
                mKA_ = iBSStr(dtKASMAT.Rows(zlr).Item("KA")).Trim

                ' ALL concatenates number and description without a separator, e.g. "0100" and
                ' "Sand" give "0100Sand".
                mALL = mMNR & mBEZ

                dtMAT.Rows.Add(mMNR, mBEZ, mEPN, mPRO, mEPB, mME_, mVOM, mALL, mWG_, mKA_)

            Next

            ' matre is cleared only when every row was converted without error.
            matre = False

        Catch ex As Exception
            ' After an error, dtMAT keeps the rows added so far, and RunWorkerCompleted still
            ' binds that partial table.
            Dim X As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Exit Sub
        Finally
            cmdDB.Dispose()
            cmdDB = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' BackgroundWorker raises this after DoWork returns, whether it finished or left early, so the
    ''' grid is always rebound and StartBatch reset here.
    ''' </summary>
    Private Sub BGW_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW.RunWorkerCompleted

        MAANZ.Show()

        ' An empty RowFilter makes the view show every row of dtMAT.
        dvKASMAT = New DataView(dtMAT)

        dvKASMAT.RowFilter = ""

        MAANZ.DataSource = dvKASMAT

        MAANZ.Show()
        XXANZ.Hide()

        Dim xP0 As UltraGridRow

        Dim rc As Infragistics.Win.UltraWinGrid.RowEnumerator = MAANZ.Rows.GetEnumerator

        Do While rc.MoveNext
            xP0 = rc.Current

            ' Each row is checked: the one whose number equals H_NUMMER is activated, selected and
            ' scrolled into view, and all others are deselected; if several match, the last one
            ' stays active.
            If iBSStr(xP0.Cells("MNR").Value).Trim = H_NUMMER.Value Then
                xP0.Activated = True
                xP0.Selected = True
                MAANZ.ActiveRowScrollRegion.ScrollRowIntoView(MAANZ.ActiveRow)
            Else
                xP0.Activated = False
                xP0.Selected = False
            End If

        Loop

        StartBatch = False

        L_PB_ANZ("AUS", 0)

    End Sub

    Private Sub tsm_BATCH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_BATCH.Click
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private Sub tsm_TON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_TON.Click

        ' The warning only informs; SOUND is still called afterwards.
        If SoundOnOff = False Then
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

        SOUND(TonProgrammEnde, 1000)

        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Advances H_NUMMER by SCHRITT while keeping its zero-padded width, then shows the record
    ''' under that number or starts a new one.
    ''' </summary>
    Private Sub B_NEU_Click(sender As Object, e As EventArgs) Handles B_NEU.Click
        ' Neuer Satz

        Dim LE As Integer
        LE = H_NUMMER.Value.length()
        Dim ZNUM As Integer

        ' Example: "0095" with SCHRITT 5 gives 100, formatted "0100"; "99" with SCHRITT 1 gives
        ' "100", since the format only sets a minimum width.
        ZNUM = iBSInt(H_NUMMER.Value) + SCHRITT.Value

        ' Lengths of 0 or above 15 match no branch, leaving H_NUMMER unchanged, so the lookup then
        ' uses the old number.
        If LE = 1 Then
            H_NUMMER.Value = ZNUM.ToString("0")
        ElseIf LE = 2 Then
            H_NUMMER.Value = ZNUM.ToString("00")
        ElseIf LE = 3 Then
            H_NUMMER.Value = ZNUM.ToString("000")
        ElseIf LE = 4 Then
            H_NUMMER.Value = ZNUM.ToString("0000")
        ElseIf LE = 5 Then
            H_NUMMER.Value = ZNUM.ToString("00000")
        ElseIf LE = 6 Then
            H_NUMMER.Value = ZNUM.ToString("000000")
        ElseIf LE = 7 Then
            H_NUMMER.Value = ZNUM.ToString("0000000")
        ElseIf LE = 8 Then
            H_NUMMER.Value = ZNUM.ToString("00000000")
        ElseIf LE = 9 Then
            H_NUMMER.Value = ZNUM.ToString("000000000")
        ElseIf LE = 10 Then
            H_NUMMER.Value = ZNUM.ToString("0000000000")
        ElseIf LE = 11 Then
            H_NUMMER.Value = ZNUM.ToString("00000000000")
        ElseIf LE = 12 Then
            H_NUMMER.Value = ZNUM.ToString("000000000000")
        ElseIf LE = 13 Then
            H_NUMMER.Value = ZNUM.ToString("0000000000000")
        ElseIf LE = 14 Then
            H_NUMMER.Value = ZNUM.ToString("00000000000000")
        ElseIf LE = 15 Then
            H_NUMMER.Value = ZNUM.ToString("000000000000000")
        End If

        Dim cmdDB As New Odbc.OdbcCommand
        cmdDB.Parameters.Clear()

        Try

            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"

            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
            cmdDB.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KAT.Value
            cmdDB.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value

            cmdDB.CommandType = CommandType.Text

            daKASMAT.SelectCommand = cmdDB

            dtKASMAT = New DataTable

            dtKASMAT.Clear()
            daKASMAT.Fill(dtKASMAT)

            ' No record under the new number leads to L_ANL_NEU; otherwise L_ANZ is called for the
            ' existing record.
            If dtKASMAT.Rows.Count = 0 Then
                L_ANL_NEU(KA.Value)

                ' A negative DollarStatus after L_ANL_NEU makes the handler reset it and return
                ' without focusing KBEZ; Finally still disposes the command.
                If DollarStatus < 0 Then
                    DollarStatus = 0
                    Exit Sub
                End If

            Else
                L_ANZ()
            End If


        Catch ex As Exception
            Dim a As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
        Finally
            cmdDB.Dispose()
            cmdDB = Nothing
        End Try
        KBEZ.Focus()
    End Sub

    ''' <summary>
    ''' Copy mode: H_COPY opens with CB_LOE cleared, which selects the copy status text on entry.
    ''' </summary>
    Private Sub tsm_K_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_K.Click

        H_COPY.Visible = True
        CB_LOE.Visible = True

        CB_LOE.Checked = False
        H_COPY.Focus()
    End Sub

    Private Sub tsm_U_Click(sender As Object, e As EventArgs) Handles tsm_U.Click
        H_COPY.Visible = True
        CB_LOE.Visible = True

        ' Rename mode differs from tsm_K only in checking CB_LOE.
        CB_LOE.Checked = True
        H_COPY.Focus()

    End Sub

    Private Sub H_COPY_Enter(sender As Object, e As EventArgs) Handles H_COPY.Enter
        H_COPY.Appearance.ForeColor = FARBE_AKT_V
        H_COPY.Appearance.BackColor = FARBE_AKT_H
        ' The status hint follows CB_LOE: checked means renaming the shown record, unchecked means
        ' copying it.
        If CB_LOE.Checked = True Then
            iBS_SetStatusText("Umbennen des angezeigten Satzes in diese hier eingegebene Nummer. Dann mit 'Enter' auslösen.")
            Me.Refresh()
        Else
            iBS_SetStatusText("Kopieren des angezeigten Satzes in diese hier eingegebene Nummer. Dann mit 'Enter' auslösen.")
            Me.Refresh()
        End If
    End Sub

    Private Sub H_COPY_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles H_COPY.KeyDown
        Dim KeyValue As Integer = e.KeyValue

        Select Case KeyValue

            ' Key value 13 is Enter; every other key falls through unhandled.
            Case 13

                ' Empty input shows a message and puts focus back in H_COPY without calling
                ' L_COPY.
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


                L_COPY()

        End Select

    End Sub

    ''' <summary>
    ''' Restores the display colours and clears the hint set on Enter.
    ''' </summary>
    Private Sub H_COPY_Leave(sender As Object, e As EventArgs) Handles H_COPY.Leave
        H_COPY.Appearance.ForeColor = FARBE_ANZ_V
        H_COPY.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

End Class
