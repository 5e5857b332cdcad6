' Handles the menu, checkbox and button events of this form. The info command reads the global
' KAVOR row, builds the PROGRAMM_INFO path from it and opens an ANZINFO window owned by this form.
' Three sort checkboxes and three sort menu items are kept in step, and each choice reloads
' through L_HOLE_AD with "A", "B" or "P". The menu items tsm_08 to tsm_12 act as one exclusive
' group that reloads with the code of the checked sort box. The export-format items drive the F8
' caption, and ASKText plus DollarStatus are filled before each ASK dialog.
Imports System.Data.Odbc
Imports Infragistics.Win

Partial Friend Class KABAD310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Looks up the KAVOR row for PROGRAMM "GLOBAL" and BENUTZER "ALLE". If there is none, it shows
    ''' a warning and returns. Otherwise it takes the INFO entry of DRVOR, trims it and appends
    ''' "\Adressliste" into PROGRAMM_INFO. An exception in this lookup is caught without action, so
    ''' the window below still opens and PROGRAMM_INFO keeps whatever value it had before this call.
    ''' </summary>
    Private Sub tsm_INFO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click

        Dim DaCommand As OdbcCommand = New OdbcCommand
        DaCommand.Parameters.Clear()
        Try
            DaCommand.Connection = cnnPGMKAIBS
            ' ODBC binds "?" placeholders by position and not by name, so the parameters must be
            ' added in this order: PROGRAMM first, then BENUTZER.
            DaCommand.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            DaCommand.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            DaCommand.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            DaCommand.CommandType = System.Data.CommandType.Text
            daKAVOR.SelectCommand = DaCommand
            ' Clearing first keeps rows from an earlier click from staying next to the fresh
            ' result in dtKAVOR.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim Dr_Ort As String = ""
            If dtKAVOR.Rows.Count = 0 Then
                ' ASKText is rebuilt from empty as a keyed item string. Only the text line T0 and
                ' the button B0 carry content, and the other text and button keys are written
                ' empty.
                ASKText = ""
                GL.UFModule.PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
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
                GL.UFModule.PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                BAR_Subs.ASK()
                Exit Sub
            Else
                ' Only the first matching row is used, and any further rows are ignored. A DBNull
                ' in DRVOR cannot be assigned to a String, and the Catch below absorbs that.
                ' Example: an INFO entry of " D:\INFO " becomes "D:\INFO\Adressliste".
                Dr_Ort = dtKAVOR.Rows(0).Item("DRVOR")
                PROGRAMM_INFO = GL.GLModule.iBSStr(GL.UFModule.GetItemID(Dr_Ort, "INFO")).Trim & "\Adressliste"
            End If
        Catch ex As Exception

        Finally
            ' Runs on every path, including the early Exit Sub after the warning dialog, so the
            ' command is always disposed.
            If DaCommand IsNot Nothing Then DaCommand.Dispose()
        End Try

        ' A new ANZINFO is created on each click. As an owned form it is minimized and closed
        ' together with this form, yet it still gets its own taskbar button and this form's title.
        Dim iZalleLin As New ANZINFO
        AddOwnedForm(iZalleLin)
        iZalleLin.ShowInTaskbar = True
        iZalleLin.Text = Me.Text

        Try
            ' Show is non-modal, so the handler returns while the info window stays open.
            iZalleLin.Show()
            iZalleLin.Activate()
        Catch ex As Exception
            ' A failure to show the window is passed to GL.Fehlermeldung together with the current
            ' stack trace.
            Dim st As New System.Diagnostics.StackTrace()
            Dim e1 As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try
    End Sub

    Private Sub tsm_FAVI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' While StartMerker is True, changes to the checked state are ignored, so setting the item
        ' from code does not run L_SCHRIST.
        If StartMerker = True Then Exit Sub
        L_SCHRIST()
        ' Reopening the drop-down keeps the options menu visible after the click closes it.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub CB_ADR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_ADR.Click

        ' The handler reads the state after the click has toggled it. False means the user cleared
        ' the active sort box, which is undone so one of the three stays checked. True clears the
        ' other two boxes, mirrors the choice on the sort menu and reloads with "A".
        If CB_ADR.Checked = False Then
            CB_ADR.Checked = True
        Else
            CB_BLA.Checked = False
            CB_POS.Checked = False
            tsm_SORT_ADR.Checked = True
            tsm_SORT_BLA.Checked = False
            tsm_SORT_POS.Checked = False
            L_HOLE_AD("A")
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as CB_ADR_Click, with the "B" sort code.
    ''' </summary>
    Private Sub CB_BLA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_BLA.Click

        If CB_BLA.Checked = False Then
            CB_BLA.Checked = True
        Else
            CB_ADR.Checked = False
            CB_POS.Checked = False
            tsm_SORT_ADR.Checked = False
            tsm_SORT_BLA.Checked = True
            tsm_SORT_POS.Checked = False
            L_HOLE_AD("B")
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as CB_ADR_Click, with the "P" sort code.
    ''' </summary>
    Private Sub CB_POS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_POS.Click

        If CB_POS.Checked = False Then
            CB_POS.Checked = True
        Else
            CB_BLA.Checked = False
            CB_ADR.Checked = False
            tsm_SORT_ADR.Checked = False
            tsm_SORT_BLA.Checked = False
            tsm_SORT_POS.Checked = True
            L_HOLE_AD("P")
        End If
    End Sub

    ''' <summary>
    ''' This is the menu counterpart of CB_ADR_Click. An item found unchecked after the click is
    ''' rechecked. Otherwise the sort checkboxes are synced and the data reloads with "A".
    ''' </summary>
    Private Sub tsm_SORT_ADR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SORT_ADR.Click

        If tsm_SORT_ADR.Checked = False Then
            tsm_SORT_ADR.Checked = True
        Else
            tsm_SORT_BLA.Checked = False
            tsm_SORT_POS.Checked = False
            CB_ADR.Checked = True
            CB_BLA.Checked = False
            CB_POS.Checked = False
            L_HOLE_AD("A")
        End If
    End Sub

    Private Sub tsm_SORT_BLA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SORT_BLA.Click

        If tsm_SORT_BLA.Checked = False Then
            tsm_SORT_BLA.Checked = True
        Else
            tsm_SORT_ADR.Checked = False
            tsm_SORT_POS.Checked = False
            CB_ADR.Checked = False
            CB_BLA.Checked = True
            CB_POS.Checked = False
            L_HOLE_AD("B")
        End If
    End Sub

    Private Sub tsm_SORT_POS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SORT_POS.Click

        If tsm_SORT_POS.Checked = False Then
            tsm_SORT_POS.Checked = True
        Else
            tsm_SORT_BLA.Checked = False
            tsm_SORT_ADR.Checked = False
            CB_ADR.Checked = False
            CB_BLA.Checked = False
            CB_POS.Checked = True
            L_HOLE_AD("P")
        End If
    End Sub

    Private Sub B_MARK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_MARK.Click

        ' The caption is toggled first, and the new caption decides the value written to every MAR
        ' cell. Example: clicking while it reads "Alle Markieren" changes it to "Alle Demarkieren"
        ' and sets all cells to True. Any caption other than "Alle Demarkieren" counts as the
        ' unmarked state.
        If B_MARK.Text = "Alle Demarkieren" Then
            B_MARK.Text = "Alle Markieren"
        Else
            B_MARK.Text = "Alle Demarkieren"
        End If
        Dim Row As UltraWinGrid.UltraGridRow
        Dim objEnum3 As UltraWinGrid.RowEnumerator = ADANZ.Rows.GetEnumerator
        While objEnum3.MoveNext
            Row = objEnum3.Current
            If B_MARK.Text = "Alle Markieren" Then
                Row.Cells("MAR").Value = False
            Else
                Row.Cells("MAR").Value = True
            End If
        End While
    End Sub

    Private Sub tsm_SW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SW.Click

        ' The info dialog appears only when the item is now checked. The menu is reopened in both
        ' cases.
        If tsm_SW.Checked = True Then
            ASKText = ""
            GL.UFModule.PutItemID(ASKText, "T0", "Beim Export erfolgt die Ausgabe in Schwarz/Weiß")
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
            GL.UFModule.PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_EXART_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXART_EXCEL.Click

        ' Reopening both menu levels keeps the export submenu visible, and L_CHECK_F8 then brings
        ' the F8 caption up to date.
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
        L_CHECK_F8()
    End Sub

    Private Sub tsm_EXART_PDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXART_PDF.Click

        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
        L_CHECK_F8()
    End Sub

    Private Sub tsm_QUER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_QUER.Click

        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The five items tsm_08 to tsm_12 behave as one exclusive group. Clicking the item that is
    ''' already active leaves it unchecked, so it is rechecked and the method returns without a
    ''' reload. Otherwise the other four are cleared and the data reloads with the code of the first
    ''' checked sort box, in the order ADR, BLA, POS. If no box is checked, nothing reloads.
    ''' </summary>
    Private Sub tsm_08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_08.Click

        If tsm_08.Checked = True Then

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

        If CB_ADR.Checked = True Then
            L_HOLE_AD("A")
        ElseIf CB_BLA.Checked = True Then
            L_HOLE_AD("B")
        ElseIf CB_POS.Checked = True Then
            L_HOLE_AD("P")
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same exclusive-group logic as tsm_08_Click, for tsm_09.
    ''' </summary>
    Private Sub tsm_09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_09.Click
        If tsm_09.Checked = True Then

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

        If CB_ADR.Checked = True Then
            L_HOLE_AD("A")
        ElseIf CB_BLA.Checked = True Then
            L_HOLE_AD("B")
        ElseIf CB_POS.Checked = True Then
            L_HOLE_AD("P")
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same exclusive-group logic as tsm_08_Click, for tsm_10.
    ''' </summary>
    Private Sub tsm_10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_10.Click
        If tsm_10.Checked = True Then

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

        If CB_ADR.Checked = True Then
            L_HOLE_AD("A")
        ElseIf CB_BLA.Checked = True Then
            L_HOLE_AD("B")
        ElseIf CB_POS.Checked = True Then
            L_HOLE_AD("P")
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same exclusive-group logic as tsm_08_Click, for tsm_11.
    ''' </summary>
    Private Sub tsm_11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_11.Click
        If tsm_11.Checked = True Then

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

        If CB_ADR.Checked = True Then
            L_HOLE_AD("A")
        ElseIf CB_BLA.Checked = True Then
            L_HOLE_AD("B")
        ElseIf CB_POS.Checked = True Then
            L_HOLE_AD("P")
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same exclusive-group logic as tsm_08_Click, for tsm_12.
    ''' </summary>
    Private Sub tsm_12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_12.Click
        If tsm_12.Checked = True Then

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

        If CB_ADR.Checked = True Then
            L_HOLE_AD("A")
        ElseIf CB_BLA.Checked = True Then
            L_HOLE_AD("B")
        ElseIf CB_POS.Checked = True Then
            L_HOLE_AD("P")
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Sets the F8 caption from the two export flags and keeps at least one format selected.
    ''' Example: if the user clears Excel while PDF is off, Excel is checked again and the caption
    ''' becomes "F8:Excel".
    ''' </summary>
    Private Sub L_CHECK_F8()

        If tsm_EXART_EXCEL.Checked = True And tsm_EXART_PDF.Checked = True Then
            F8.Text = "F8:Excel/PDF"
        ElseIf tsm_EXART_EXCEL.Checked = True Then
            F8.Text = "F8:Excel"
        ElseIf tsm_EXART_PDF.Checked = True Then
            F8.Text = "F8:PDF"
        Else
            tsm_EXART_EXCEL.Checked = True
            F8.Text = "F8:Excel"
        End If
    End Sub

    ''' <summary>
    ''' Refresh repaints the form at once, so the status hint shows as soon as the field gets focus.
    ''' </summary>
    Private Sub tstb_BNR_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tstb_BNR.GotFocus

        iBS_SetStatusText("In dieses Aufmaßblatt werden die markierten Ansätze verschoben.")
        Refresh()
    End Sub

    Private Sub tsm_BLATT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_BLATT.Click

        L_BNR_UEB()
    End Sub
End Class
