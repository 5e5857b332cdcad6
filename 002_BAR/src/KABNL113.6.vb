' Handles the menu, toolbar and button events of the form, and holds a cleanup routine with its
' protocol helper. The window commands reset size and position, expand or collapse the OZANZ rows,
' close the form, call KAS111_FASTVIEWER_CLIENT, or open an info window whose folder comes from
' the global settings row in KAVOR. The F7, F8 and F11 buttons share one bold font that is created
' on mouse enter and freed on mouse leave. L_LOE_999 deletes the FIRMA 999 rows from ten tables
' and writes its progress into dtPROTO, using the drPROTO field that L_PROTO_FEHLER also uses.
Imports System.Data.Odbc
Imports GL

Partial Friend Class KABNL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub tsm_NORM_Click(sender As System.Object, e As System.EventArgs) Handles tsm_NORM.Click
        ' Returns at once while StartMerker is set, so the layout is not reset while that flag is
        ' on.
        If StartMerker Then Exit Sub

        ' The form moves to the top-left corner of the desktop with a fixed size of 1000 by 700.
        ' X_POS and Y_POS are overwritten, so any position stored there earlier is lost.
        X_POS = 0
        Y_POS = 0
        Me.Width = 1000
        Me.Height = 700

        ' The splitter distance of 700 is measured from the left or top edge, depending on the
        ' splitter's orientation.
        Me.SPLITTER_VER.SplitterDistance = 700

        ' The form is set to Normal first because, on a maximized or minimized form,
        ' SetDesktopBounds changes the restore bounds rather than the visible window.
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)

        L_SETZE_VG()

    End Sub


    Private Sub F7_Click(sender As System.Object, e As System.EventArgs) Handles F7.Click
        ' The button shows F7Farbe and the form is repainted. The 100 ms pause keeps that color
        ' visible before F7_FARBE_H is restored and the form closes.
        F7.BackColor = F7Farbe

        Me.Refresh()
        System.Threading.Thread.Sleep(100)

        F7.BackColor = F7_FARBE_H
        Me.Close()
    End Sub


    Private Sub tsm_INFO_Click(sender As System.Object, e As System.EventArgs) Handles tsm_INFO.Click
        Dim objCommand As New Odbc.OdbcCommand

        objCommand.Parameters.Clear()

        Try
            objCommand.Connection = cnnPGMKAIBS
            ' Reads the settings row for program GLOBAL and user ALLE. The two ? markers are bound
            ' by position, in the order the parameters are added.
            objCommand.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            objCommand.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            objCommand.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            objCommand.CommandType = CommandType.Text
            daKAVOR.SelectCommand = objCommand
            ' dtKAVOR is cleared before Fill so rows from an earlier click do not pile up, and
            ' Rows(0) always comes from this query.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim Protokoll_ausgeben As String = ""
            If dtKAVOR.Rows.Count = 0 Then
                ' With no settings row, ASKText is built from keyed items. T0 carries the message,
                ' B0 the single OK caption, and the other text and button slots are set empty. ASK
                ' then shows the message and the click ends without opening the info window.
                ASKText = ""
                UFModule.PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
                UFModule.PutItemID(ASKText, "T1", "")
                UFModule.PutItemID(ASKText, "T2", "")
                UFModule.PutItemID(ASKText, "T3", "")
                UFModule.PutItemID(ASKText, "T4", "")
                UFModule.PutItemID(ASKText, "T5", "")
                UFModule.PutItemID(ASKText, "B0", "OK")
                UFModule.PutItemID(ASKText, "B1", "")
                UFModule.PutItemID(ASKText, "B2", "")
                UFModule.PutItemID(ASKText, "B3", "")
                UFModule.PutItemID(ASKText, "B4", "")
                UFModule.PutItemID(ASKText, "B5", "")
                UFModule.PutItemID(ASKText, "BI", "F")
                DollarStatus = -00000
                ASK()
                Exit Sub

            Else
                ' Only the first matching row is used. The INFO entry is taken from the keyed
                ' string in its DRVOR column, trimmed, and extended by the subfolder
                ' Neustrukturierung LV.
                Protokoll_ausgeben = dtKAVOR.Rows(0)("DRVOR")
                PROGRAMM_INFO = iBSStr(UFModule.GetItemID(Protokoll_ausgeben, "INFO")).Trim + "\Neustrukturierung LV"
            End If

        Catch ex As Exception
            ' Errors from the query or from reading the row are passed, with the current stack
            ' trace, to Fehlermeldung. The handler then returns without opening the info window.
            Dim FehlerTrace = New StackTrace
            Dim v As New Fehlermeldung(FehlerTrace, ex)
            Exit Sub
        Finally
            ' Finally runs before every exit from the Try, including both Exit Sub branches, so
            ' the command is disposed on each path.
            If Not objCommand Is Nothing Then
                objCommand.Dispose()
            End If
        End Try

        ' An exception while reading the settings is reported and ends the click, so this point is
        ' reached only after PROGRAMM_INFO has been read.
        Dim iDialog As ANZINFO = New ANZINFO
        ' Because this form owns the info window, the window stays in front of it and closes with
        ' it. Show opens it modeless, so this handler returns while the window stays open.
        AddOwnedForm(iDialog)
        iDialog.ShowInTaskbar = True
        ' The info window takes this form's title as its caption.
        iDialog.Text = Me.Text
        Try
            iDialog.Show()
            iDialog.Activate()
        Catch ex As Exception
            Dim FehlerTrace = New StackTrace
            Dim v As New Fehlermeldung(FehlerTrace, ex)
        Finally
        End Try
    End Sub

    Private Sub tsm_FAVI_Click(sender As System.Object, e As System.EventArgs) Handles tsm_FAVI.Click
        Call KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As System.Object, e As System.EventArgs)
        If StartMerker Then Exit Sub
        ' After L_SCHRIST runs, the Options menu is reopened so it stays visible once the item
        ' click has closed it.
        Call L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' One bold font shared by the F7, F8 and F11 buttons. It is Nothing when no button has it.
    ''' </summary>
    Private fntFett As Font

    Private Function L_FettFont() As Font
        ' The font is created on first use from FTAfx, 8 point and bold. Later calls return the
        ' same instance until L_FettFont_Frei releases it.
        If fntFett Is Nothing Then fntFett = New Font(FTAfx, 8, FontStyle.Bold)
        Return fntFett
    End Function

    Private Sub L_FettFont_Frei()
        ' Setting the field to Nothing makes the next L_FettFont call create a new font instead of
        ' returning the disposed one.
        If fntFett IsNot Nothing Then fntFett.Dispose()
        fntFett = Nothing
    End Sub

    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = L_FettFont()
        ' Focus moves to the button under the mouse, so a following key press acts on that button.
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        ' The button is switched back to FTAf0 before the bold font is disposed, so the control
        ' never keeps a disposed font.
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
        L_FettFont_Frei()
    End Sub

    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        ' F8 follows the same enter and leave pairing as F7 and uses the same shared font field.
        F8.ForeColor = FTAbs
        F8.Font = L_FettFont()
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
        L_FettFont_Frei()
    End Sub

    Private Sub F11_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F11.MouseEnter
        ' F11 follows the same pairing and uses the same shared font as F7 and F8.
        F11.ForeColor = FTAbs
        F11.Font = L_FettFont()
        F11.Focus()
    End Sub

    Private Sub F11_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F11.MouseLeave
        F11.ForeColor = FTAbi
        F11.Font = FTAf0
        L_FettFont_Frei()
    End Sub

    Private Sub tsb_EXPAND_Click(sender As System.Object, e As System.EventArgs) Handles tsb_EXPAND.Click

        ' The check state records the current view. When unchecked, all rows are expanded and the
        ' button is checked; when checked, they are collapsed and the button is unchecked.
        If tsb_EXPAND.CheckState = CheckState.Unchecked Then 'Vollansicht
            OZANZ.Rows.ExpandAll(True)
            tsb_EXPAND.CheckState = CheckState.Checked
            ' The image shows back_16 briefly, with a repaint and 100 ms pauses, before settling
            ' on up_16 for the expanded view.
            System.Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.back_16
            Me.Refresh()
            System.Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.up_16
            Me.Refresh()
        Else
            OZANZ.Rows.CollapseAll(True)
            tsb_EXPAND.CheckState = CheckState.Unchecked
            ' The same brief back_16 flash happens here before the image settles on down_16 for
            ' the collapsed view.
            System.Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.back_16
            Me.Refresh()
            System.Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.down_16
            Me.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Removes every row with FIRMA 999 from ten tables, one DELETE per table in the order listed.
    ''' Each statement has its own Try, so an exception in one table is caught and the remaining
    ''' tables are still processed. The protocol records a start line, an end line and a line for
    ''' each table whose DELETE failed.
    ''' </summary>
    Private Sub L_LOE_999()
        ' Refresh paints the status text before the deletes start, because the statements run on
        ' the UI thread and block it until all ten have finished.
        iBS_SetStatusText("Löschen Firma '999' aktiv...")
        Me.Refresh()

        ' Start row of this run in the protocol. Rows for failed tables follow it, then the
        ' closing row.
        drPROTO = dtPROTO.NewRow
        drPROTO.Item("TEXT") = "Löschen Firma '999'."
        dtPROTO.Rows.Add(drPROTO)

        Dim objCommand As New Odbc.OdbcCommand

        Try
            objCommand.Connection = cnnPGMKAIBS
            ' The parameters are cleared before each statement so the command holds exactly one
            ' FIRMA value for the single ? marker.
            objCommand.Parameters.Clear()
            objCommand.CommandText = "DELETE FROM KABGOZ WHERE FIRMA = ?"
            ' The company number 999 is bound as an Int parameter rather than written into the SQL
            ' text.
            objCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
            objCommand.CommandType = CommandType.Text
            objCommand.ExecuteNonQuery()
        Catch ex As Exception
            L_PROTO_FEHLER("KABGOZ")
        Finally
            If Not objCommand Is Nothing Then
                objCommand.Dispose()
            End If
        End Try

        Try
            objCommand.Connection = cnnPGMKAIBS
            objCommand.Parameters.Clear()
            objCommand.CommandText = "DELETE FROM KABKTM WHERE FIRMA = ?"
            objCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
            objCommand.CommandType = CommandType.Text
            objCommand.ExecuteNonQuery()
        Catch ex As Exception
            L_PROTO_FEHLER("KABKTM")
        Finally
            If Not objCommand Is Nothing Then
                objCommand.Dispose()
            End If
        End Try

        Try
            objCommand.Connection = cnnPGMKAIBS
            objCommand.Parameters.Clear()
            objCommand.CommandText = "DELETE FROM KABMED WHERE FIRMA = ?"
            objCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
            objCommand.CommandType = CommandType.Text
            objCommand.ExecuteNonQuery()
        Catch ex As Exception
            L_PROTO_FEHLER("KABMED")
        Finally
            If Not objCommand Is Nothing Then
                objCommand.Dispose()
            End If
        End Try

        Try
            objCommand.Connection = cnnPGMKAIBS
            objCommand.Parameters.Clear()
            objCommand.CommandText = "DELETE FROM KABEKT WHERE FIRMA = ?"
            objCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
            objCommand.CommandType = CommandType.Text
            objCommand.ExecuteNonQuery()
        Catch ex As Exception
            L_PROTO_FEHLER("KABEKT")
        Finally
            If Not objCommand Is Nothing Then
                objCommand.Dispose()
            End If
        End Try

        Try
            objCommand.Connection = cnnPGMKAIBS
            objCommand.Parameters.Clear()
            objCommand.CommandText = "DELETE FROM KABTL WHERE FIRMA = ?"
            objCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
            objCommand.CommandType = CommandType.Text
            objCommand.ExecuteNonQuery()
        Catch ex As Exception
            L_PROTO_FEHLER("KABTL")
        Finally
            If Not objCommand Is Nothing Then
                objCommand.Dispose()
            End If
        End Try

        Try
            objCommand.Connection = cnnPGMKAIBS
            objCommand.Parameters.Clear()
            objCommand.CommandText = "DELETE FROM KABPOV WHERE FIRMA = ?"
            objCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
            objCommand.CommandType = CommandType.Text
            objCommand.ExecuteNonQuery()
        Catch ex As Exception
            L_PROTO_FEHLER("KABPOV")
        Finally
            If Not objCommand Is Nothing Then
                objCommand.Dispose()
            End If
        End Try

        Try
            objCommand.Connection = cnnPGMKAIBS
            objCommand.Parameters.Clear()
            objCommand.CommandText = "DELETE FROM KABPOT WHERE FIRMA = ?"
            objCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
            objCommand.CommandType = CommandType.Text
            objCommand.ExecuteNonQuery()
        Catch ex As Exception
            L_PROTO_FEHLER("KABPOT")
        Finally
            If Not objCommand Is Nothing Then
                objCommand.Dispose()
            End If
        End Try

        Try
            objCommand.Connection = cnnPGMKAIBS
            objCommand.Parameters.Clear()
            objCommand.CommandText = "DELETE FROM KABPON WHERE FIRMA = ?"
            objCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
            objCommand.CommandType = CommandType.Text
            objCommand.ExecuteNonQuery()
        Catch ex As Exception
            L_PROTO_FEHLER("KABPON")
        Finally
            If Not objCommand Is Nothing Then
                objCommand.Dispose()
            End If
        End Try

        Try
            objCommand.Connection = cnnPGMKAIBS
            objCommand.Parameters.Clear()
            ' OKABPOS and KABPOS are two separate tables, each deleted by its own statement. Here
            ' OKABPOS comes before KABPOS.
            objCommand.CommandText = "DELETE FROM OKABPOS WHERE FIRMA = ?"
            objCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
            objCommand.CommandType = CommandType.Text
            objCommand.ExecuteNonQuery()
        Catch ex As Exception
            L_PROTO_FEHLER("OKABPOS")
        Finally
            If Not objCommand Is Nothing Then
                objCommand.Dispose()
            End If
        End Try

        Try
            objCommand.Connection = cnnPGMKAIBS
            objCommand.Parameters.Clear()
            objCommand.CommandText = "DELETE FROM KABPOS WHERE FIRMA = ?"
            objCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
            objCommand.CommandType = CommandType.Text
            objCommand.ExecuteNonQuery()
        Catch ex As Exception
            L_PROTO_FEHLER("KABPOS")
        Finally
            If Not objCommand Is Nothing Then
                objCommand.Dispose()
            End If
        End Try

        ' A row of dots closes this run's block in the protocol, after any error rows.
        drPROTO = dtPROTO.NewRow
        drPROTO.Item("TEXT") = "····················"
        dtPROTO.Rows.Add(drPROTO)

    End Sub

    Private Sub L_PROTO_FEHLER(ByVal Tabelle As String)
        drPROTO = dtPROTO.NewRow
        ' Only the table name is recorded, for example "Fehler beim Löschen KABTL". The exception
        ' caught by the caller is not passed on.
        drPROTO.Item("TEXT") = "Fehler beim Löschen " & Tabelle
        dtPROTO.Rows.Add(drPROTO)
    End Sub

End Class
