' Builds and edits the bidder list held in dtBI and shown in the BIANZ grid. L_HOLE_BI walks the
' checked rows of GWANZ and reads each row's calculation record from KASGEW. It adds one bidder
' per filled SUB01–SUB10 slot, then every further member of the group found through GLADKLW and
' GLADKLZW. B_BIETER_Click adds addresses picked in a dialog through L_SETZE_BI. Both paths get
' name and mail from L_HOLE_AD, which overwrites the shared BAR_Global.dtGLADRES. The BIANZ
' handlers toggle each row's DRU and BCC flags by mouse click or space bar.
Imports System.Data
Imports System.Data.Odbc

Imports Infragistics.Win.UltraWinGrid


Partial Public Class KAL280
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_HOLE_BI()

        ' Both strings are reused for every added row. L_HOLE_AD resets them to empty before its
        ' lookup, so a name or mail never carries over from the previous bidder.
        Dim bi_name As String = ""
        Dim bi_mail As String = ""

        Dim GWEnumerator As RowEnumerator
        ' Every GWANZ row is enumerated, but only rows whose DRU cell is True are processed.
        GWEnumerator = GWANZ.Rows.GetEnumerator

        Do While GWEnumerator.MoveNext

            Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow = GWEnumerator.Current()

            If row.Cells("DRU").Value = True Then   'Ausgewählt

                Dim cmw As New OdbcCommand()
                cmw.Parameters.Clear()
                Try
                    'Hole Kalkulationsdaten
                    cmw.Connection = cnnPGMKAIBS
                    ' TYP is fixed to "P" and the firm comes from BAR_Global.GW_FIRMA. The GNR
                    ' cell is trimmed so a padded grid value still matches. Only the first
                    ' returned row is read below.
                    cmw.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ? AND NUMMER = ?"
                    cmw.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.GW_FIRMA
                    cmw.Parameters.Add("TYP", OdbcType.Char).Value = "P"
                    cmw.Parameters.Add("NUMMER", OdbcType.Char).Value = GL.iBSStr(row.Cells("GNR").Value).Trim

                    cmw.CommandType = CommandType.Text

                    daKASGEW.SelectCommand = cmw
                    ' A fresh table for each grid row means an empty result shows Rows.Count 0
                    ' instead of the previous GNR's record.
                    dtKASGEW = New DataTable
                    daKASGEW.Fill(dtKASGEW)

                    If dtKASGEW.Rows.Count > 0 Then

                        ' The ten slots are checked in order, and each slot above 0 adds one row:
                        ' DRU True, ident, name, GNR, mail. Example: SUB01=120, SUB02=0, SUB03=45
                        ' gives two rows, for 120 then 45. A row is added even when L_HOLE_AD
                        ' finds no address, with empty name and mail.
                        If GL.iBSInt(dtKASGEW.Rows(0)("SUB01")) > 0 Then 'BIETER
                            L_HOLE_AD(GL.iBSInt(dtKASGEW.Rows(0)("SUB01")), bi_name, bi_mail)
                            dtBI.Rows.Add(True, GL.iBSInt(dtKASGEW.Rows(0)("SUB01")), bi_name, GL.iBSStr(row.Cells("GNR").Value).Trim, bi_mail)
                        End If
                        If GL.iBSInt(dtKASGEW.Rows(0)("SUB02")) > 0 Then
                            L_HOLE_AD(GL.iBSInt(dtKASGEW.Rows(0)("SUB02")), bi_name, bi_mail)
                            dtBI.Rows.Add(True, GL.iBSInt(dtKASGEW.Rows(0)("SUB02")), bi_name, GL.iBSStr(row.Cells("GNR").Value).Trim, bi_mail)
                        End If
                        If GL.iBSInt(dtKASGEW.Rows(0)("SUB03")) > 0 Then
                            L_HOLE_AD(GL.iBSInt(dtKASGEW.Rows(0)("SUB03")), bi_name, bi_mail)
                            dtBI.Rows.Add(True, GL.iBSInt(dtKASGEW.Rows(0)("SUB03")), bi_name, GL.iBSStr(row.Cells("GNR").Value).Trim, bi_mail)
                        End If
                        If GL.iBSInt(dtKASGEW.Rows(0)("SUB04")) > 0 Then
                            L_HOLE_AD(GL.iBSInt(dtKASGEW.Rows(0)("SUB04")), bi_name, bi_mail)
                            dtBI.Rows.Add(True, GL.iBSInt(dtKASGEW.Rows(0)("SUB04")), bi_name, GL.iBSStr(row.Cells("GNR").Value).Trim, bi_mail)
                        End If
                        If GL.iBSInt(dtKASGEW.Rows(0)("SUB05")) > 0 Then
                            L_HOLE_AD(GL.iBSInt(dtKASGEW.Rows(0)("SUB05")), bi_name, bi_mail)
                            dtBI.Rows.Add(True, GL.iBSInt(dtKASGEW.Rows(0)("SUB05")), bi_name, GL.iBSStr(row.Cells("GNR").Value).Trim, bi_mail)
                        End If
                        If GL.iBSInt(dtKASGEW.Rows(0)("SUB06")) > 0 Then
                            L_HOLE_AD(GL.iBSInt(dtKASGEW.Rows(0)("SUB06")), bi_name, bi_mail)
                            dtBI.Rows.Add(True, GL.iBSInt(dtKASGEW.Rows(0)("SUB06")), bi_name, GL.iBSStr(row.Cells("GNR").Value).Trim, bi_mail)
                        End If
                        If GL.iBSInt(dtKASGEW.Rows(0)("SUB07")) > 0 Then
                            L_HOLE_AD(GL.iBSInt(dtKASGEW.Rows(0)("SUB07")), bi_name, bi_mail)
                            dtBI.Rows.Add(True, GL.iBSInt(dtKASGEW.Rows(0)("SUB07")), bi_name, GL.iBSStr(row.Cells("GNR").Value).Trim, bi_mail)
                        End If
                        If GL.iBSInt(dtKASGEW.Rows(0)("SUB08")) > 0 Then
                            L_HOLE_AD(GL.iBSInt(dtKASGEW.Rows(0)("SUB08")), bi_name, bi_mail)
                            dtBI.Rows.Add(True, GL.iBSInt(dtKASGEW.Rows(0)("SUB08")), bi_name, GL.iBSStr(row.Cells("GNR").Value).Trim, bi_mail)
                        End If
                        If GL.iBSInt(dtKASGEW.Rows(0)("SUB09")) > 0 Then
                            L_HOLE_AD(GL.iBSInt(dtKASGEW.Rows(0)("SUB09")), bi_name, bi_mail)
                            dtBI.Rows.Add(True, GL.iBSInt(dtKASGEW.Rows(0)("SUB09")), bi_name, GL.iBSStr(row.Cells("GNR").Value).Trim, bi_mail)
                        End If
                        If GL.iBSInt(dtKASGEW.Rows(0)("SUB10")) > 0 Then
                            L_HOLE_AD(GL.iBSInt(dtKASGEW.Rows(0)("SUB10")), bi_name, bi_mail)
                            dtBI.Rows.Add(True, GL.iBSInt(dtKASGEW.Rows(0)("SUB10")), bi_name, GL.iBSStr(row.Cells("GNR").Value).Trim, bi_mail)
                        End If
                    End If
                Catch ex As Exception
                    ' The error is reported and processing goes on to the group lookup for the
                    ' same grid row.
                    Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Finally
                    If Not cmw Is Nothing Then
                        cmw.Dispose()
                    End If
                End Try

                Dim cmw_2 As New OdbcCommand()
                cmw_2.Parameters.Clear()
                Try

                    'Hole hier die BIs aus der BIETERGRUPPEN

                    cmw_2.Connection = cnnPGMDBIBS
                    cmw_2.CommandText = "SELECT * FROM GLADKLW WHERE BEZ = ? ORDER BY BEZ"
                    ' The group is found by the BEZ1 text of the calculation record. If KASGEW
                    ' returned no row, reading Rows(0) here throws and the Catch below reports it,
                    ' so that grid row adds no group members.
                    cmw_2.Parameters.Add("BEZ", OdbcType.Char).Value = GL.iBSStr(dtKASGEW.Rows(0)("BEZ1")).Trim

                    cmw_2.CommandType = CommandType.Text

                    daGLADKLW.SelectCommand = cmw_2
                    dtGLADKLW = New DataTable
                    daGLADKLW.Fill(dtGLADKLW)

                    ' Only the first matching GLADKLW row is used. Its LFDNR selects the members
                    ' in GLADKLZW.
                    If dtGLADKLW.Rows.Count > 0 Then

                        Dim cmw_3 As New OdbcCommand()
                        cmw_3.Parameters.Clear()
                        Try
                            cmw_3.Connection = cnnPGMDBIBS
                            cmw_3.CommandText = "SELECT * FROM GLADKLZW WHERE NR_GLADKLW = ? ORDER BY NR_GLADKLW"
                            cmw_3.Parameters.Add("NR_GLADKLW", OdbcType.Char).Value = GL.iBSInt(dtGLADKLW.Rows(0)("LFDNR"))
                            cmw_3.CommandType = CommandType.Text
                            daGLADKLZW.SelectCommand = cmw_3
                            dtGLADKLZW = New DataTable
                            daGLADKLZW.Fill(dtGLADKLZW)

                            If dtGLADKLZW.Rows.Count > 0 Then

                                For i As Integer = 0 To dtGLADKLZW.Rows.Count - 1

                                    ' Skips a member whose IDENT equals any of the ten slots, so a
                                    ' bidder already added from a slot is not listed twice for
                                    ' this GNR. Duplicates inside the group itself, or across
                                    ' different grid rows, are not filtered.
                                    If (GL.iBSInt(dtGLADKLZW.Rows(i)("IDENT")) <> GL.iBSInt(dtKASGEW.Rows(0)("SUB01"))) And
                                   (GL.iBSInt(dtGLADKLZW.Rows(i)("IDENT")) <> GL.iBSInt(dtKASGEW.Rows(0)("SUB02"))) And
                                   (GL.iBSInt(dtGLADKLZW.Rows(i)("IDENT")) <> GL.iBSInt(dtKASGEW.Rows(0)("SUB03"))) And
                                   (GL.iBSInt(dtGLADKLZW.Rows(i)("IDENT")) <> GL.iBSInt(dtKASGEW.Rows(0)("SUB04"))) And
                                   (GL.iBSInt(dtGLADKLZW.Rows(i)("IDENT")) <> GL.iBSInt(dtKASGEW.Rows(0)("SUB05"))) And
                                   (GL.iBSInt(dtGLADKLZW.Rows(i)("IDENT")) <> GL.iBSInt(dtKASGEW.Rows(0)("SUB06"))) And
                                   (GL.iBSInt(dtGLADKLZW.Rows(i)("IDENT")) <> GL.iBSInt(dtKASGEW.Rows(0)("SUB07"))) And
                                   (GL.iBSInt(dtGLADKLZW.Rows(i)("IDENT")) <> GL.iBSInt(dtKASGEW.Rows(0)("SUB08"))) And
                                   (GL.iBSInt(dtGLADKLZW.Rows(i)("IDENT")) <> GL.iBSInt(dtKASGEW.Rows(0)("SUB09"))) And
                                   (GL.iBSInt(dtGLADKLZW.Rows(i)("IDENT")) <> GL.iBSInt(dtKASGEW.Rows(0)("SUB10"))) Then

                                        L_HOLE_AD(GL.iBSInt(dtGLADKLZW.Rows(i)("IDENT")), bi_name, bi_mail)
                                        dtBI.Rows.Add(True, GL.iBSInt(dtGLADKLZW.Rows(i)("IDENT")), bi_name, GL.iBSStr(row.Cells("GNR").Value).Trim, bi_mail)
                                    End If

                                Next

                            End If
                        Catch ex As Exception
                            ' This inner handler covers only the member query, and the outer one
                            ' below covers the group query. Either way the loop continues with the
                            ' next grid row.
                            Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                        Finally
                            If Not cmw_3 Is Nothing Then
                                cmw_3.Dispose()
                            End If
                        End Try

                    End If

                Catch ex As Exception
                    Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Finally
                    If Not cmw_2 Is Nothing Then
                        cmw_2.Dispose()
                    End If
                End Try

            End If

        Loop

        'BCC
        For i = 0 To dtBI.Rows.Count - 1
            ' The rows added above pass only five values. This pass sets BCC to False on every row
            ' of dtBI, including rows already there before this call, so earlier BCC marks are
            ' cleared.
            dtBI.Rows(i)("BCC") = False
        Next

        ' Rebinding after the loop shows all collected bidders at once.
        BIANZ.DataSource = dtBI
        BIANZ.Show()

        ' Clears the BIETER input once the list has been filled.
        BIETER.Value = ""

    End Sub

    ''' <summary>
    ''' Opens the address dialog in multi-select mode and adds each chosen address as a bidder
    ''' through L_SETZE_BI.
    ''' </summary>
    Private Sub B_BIETER_Click(sender As Object, e As EventArgs) Handles B_BIETER.Click


        ' Does nothing while StartMerker is set.
        If StartMerker = True Then
            Exit Sub
        End If

        ' If the forbidden-variant list contains "002", only an access message is shown and the
        ' dialog is never opened. All ASK items from T0–T5 and B0–B5 are written, but only T0 and
        ' B0 have content.
        If BAR_Global.VerboteneVarianten.IndexOf("002") >= 0 Then
            BAR_Global.ASKText = ""
            GL.PutItemID(BAR_Global.ASKText, "T0", "Auf dieses Programm haben Sie leider keinen Zugriff!")
            GL.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.PutItemID(BAR_Global.ASKText, "BI", "!")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            Exit Sub
        End If

        Dim BI_PLTreffer As Integer = 0

        ' The wait cursor covers the time the dialog takes to load.
        Cursor.Current = Cursors.WaitCursor

        Dim dlg As GL.GLADRESSEN = Nothing
        Try
            dlg = New GL.GLADRESSEN
            ' The dialog is asked to return several idents, with BI_PLTreffer 0 as the start ident
            ' and no tab preset.
            dlg.EinMitRueckgabe = True
            dlg.EinRueckIDENT = BI_PLTreffer
            dlg.EinReiter = ""
            dlg.EinMehrfachRueckgabe = True
            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' RueckIDENTmehrfach is split on semicolons into AdressAuswahl, one ident per
                ' element.
                AdressAuswahl = dlg.RueckIDENTmehrfach.Split(";"c)   'Erster Treffer ist immer die aufgerufene Adresse

                Dim ix As Integer = 0
                Try
                    ' Each element is compared to 0 through implicit conversion. Example: "120;45"
                    ' adds 120 and 45. Reading index 2 then throws, and the empty Catch ends the
                    ' loop quietly. An entry that is 0 or negative, or not numeric, also ends it.
                    Do While AdressAuswahl(ix) > 0

                        L_SETZE_BI(GL.iBSInt(AdressAuswahl(ix)))

                        ix = ix + 1

                    Loop
                Catch ex As Exception

                End Try

            End If
        Catch ex As Exception
            Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            ' The dialog is closed and disposed on every path, including the Exit Sub in the
            ' Catch.
            If dlg IsNot Nothing Then
                dlg.Close()
                dlg.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Adds one bidder with DRU True, an empty GNR and BCC False. It rebinds the grid on each call,
    ''' so picking several addresses rebinds once per address.
    ''' </summary>
    Private Sub L_SETZE_BI(_ident As Integer)

        Dim bi_name As String = ""
        Dim bi_mail As String = ""

        L_HOLE_AD(_ident, bi_name, bi_mail)
        dtBI.Rows.Add(True, _ident, bi_name, "", bi_mail, False)

        BIANZ.DataSource = dtBI
        BIANZ.Show()
    End Sub

    ''' <summary>
    ''' Returns name and mail through the ByRef parameters. Both stay empty when no address is found
    ''' or the query fails.
    ''' </summary>
    Private Sub L_HOLE_AD(_ident As Integer, ByRef _name As String, ByRef _mail As String)

        _name = ""
        _mail = ""

        Dim cmw As New OdbcCommand()
        Try
            cmw.Parameters.Clear()
            cmw.Connection = cnnPGMDBIBS
            cmw.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
            cmw.Parameters.Add("IDENT", OdbcType.Int).Value = _ident
            cmw.CommandType = CommandType.Text
            ' Uses the global adapter and table, so every call replaces whatever
            ' BAR_Global.dtGLADRES held before.
            BAR_Global.daGLADRES.SelectCommand = cmw
            BAR_Global.dtGLADRES = New DataTable
            BAR_Global.daGLADRES.Fill(BAR_Global.dtGLADRES)

            If BAR_Global.dtGLADRES.Rows.Count = 0 Then
                ' The -1 status marks a missing address. A successful lookup leaves DollarStatus
                ' unchanged.
                BAR_Global.DollarStatus = -1
                Exit Sub
            End If

        Catch ex As Exception
            Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not cmw Is Nothing Then
                cmw.Dispose()
            End If
        End Try

        _name = GL.iBSStr(BAR_Global.dtGLADRES.Rows(0)("NAME1")).Trim
        ' E_MAIL1 is preferred, and E_MAIL2 is used only when E_MAIL1 is empty after trimming.
        _mail = GL.iBSStr(BAR_Global.dtGLADRES.Rows(0)("E_MAIL1")).Trim
        If _mail = "" Then
            _mail = GL.iBSStr(BAR_Global.dtGLADRES.Rows(0)("E_MAIL2")).Trim
        End If

    End Sub

    ''' <summary>
    ''' Finds the clicked column by its header tooltip, lower-cased. "bcc" toggles the BCC flag and
    ''' "wird gedruckt" toggles DRU.
    ''' </summary>
    Private Sub BIANZ_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles BIANZ.ClickCell

        If StartMerker = True Then
            Exit Sub
        End If

        If BIANZ.ActiveRow Is Nothing Then
            Exit Sub
        End If

        If BIANZ.ActiveCell.Column.Header.ToolTipText.ToLower.IndexOf("bcc") >= 0 Then
            'Nur in der Spalte BCC umschalten
            If BIANZ.ActiveRow.Cells("BCC").Value = True Then
                ' Switching BCC off is always allowed.
                BIANZ.ActiveRow.Cells("BCC").Value = False
                BIANZ.ActiveRow.Selected = False
            Else
                ' BCC can be switched on only when the row has a mail address. Otherwise a message
                ' is shown and Exit Sub also skips the DRU check below.
                If BIANZ.ActiveRow.Cells("mai").Value = "" Then
                    BAR_Global.ASKText = ""
                    GL.PutItemID(BAR_Global.ASKText, "T0", "Bei diesem Bieter fehlt die eMailadresse!")
                    GL.PutItemID(BAR_Global.ASKText, "T1", "")
                    GL.PutItemID(BAR_Global.ASKText, "T2", "")
                    GL.PutItemID(BAR_Global.ASKText, "T3", "")
                    GL.PutItemID(BAR_Global.ASKText, "T4", "")
                    GL.PutItemID(BAR_Global.ASKText, "T5", "")
                    GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
                    GL.PutItemID(BAR_Global.ASKText, "B1", "")
                    GL.PutItemID(BAR_Global.ASKText, "B2", "")
                    GL.PutItemID(BAR_Global.ASKText, "B3", "")
                    GL.PutItemID(BAR_Global.ASKText, "B4", "")
                    GL.PutItemID(BAR_Global.ASKText, "B5", "")
                    GL.PutItemID(BAR_Global.ASKText, "BI", "!")
                    BAR_Global.DollarStatus = 0
                    BAR_Subs.ASK()
                    Exit Sub
                Else
                    BIANZ.ActiveRow.Cells("BCC").Value = True
                    BIANZ.ActiveRow.Selected = False
                End If

            End If
        End If

        If BIANZ.ActiveCell.Column.Header.ToolTipText.ToLower.IndexOf("wird gedruckt") >= 0 Then 'Nur in der Spalte Daten_Drucken
            'Nur in der Spalte umschalten
            If BIANZ.ActiveRow.Cells("DRU").Value = True Then
                ' Unchecking DRU also clears BCC, so a bidder that is not printed is never kept as
                ' BCC. The row goes back to the POANZ_FARBE_H1 colour.
                BIANZ.ActiveRow.Cells("DRU").Value = False
                BIANZ.ActiveRow.Cells("BCC").Value = False
                BIANZ.ActiveRow.Selected = False
                BIANZ.ActiveRow.Appearance.BackColor = BAR_Global.POANZ_FARBE_H1
            Else
                ' A checked row is selected and highlighted in Aqua.
                BIANZ.ActiveRow.Cells("DRU").Value = True
                BIANZ.ActiveRow.Selected = True
                BIANZ.ActiveRow.Appearance.BackColor = Color.Aqua
            End If
        End If

    End Sub

    ''' <summary>
    ''' Handles Enter, End and Space in BIANZ. Any other key keeps its default behaviour.
    ''' </summary>
    Private Sub BIANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles BIANZ.KeyDown

        Select Case e.KeyValue

            Case 13 'CR

                ' Enter moves to the cell below, and Handled stops the grid's own Enter handling.
                BIANZ.PerformAction(UltraGridAction.BelowCell, True, True)
                e.Handled = True

            ' End has an empty case, so e.Handled stays unchanged and the grid handles the key as
            ' usual.
            Case 35 'End


            Case 32 'Blank

                ' Space toggles like a click but checks DRU before BCC. Unlike a click, switching
                ' BCC on without a mail address is silently ignored. Any exception, for example
                ' with no active cell, is swallowed.
                Try

                    'Schalten

                    If BIANZ.ActiveCell.Column.Header.ToolTipText.ToLower.IndexOf("wird gedruckt") >= 0 Then 'Nur in der Spalte Daten_Drucken
                        'Nur in der Spalte umschalten
                        If BIANZ.ActiveRow.Cells("DRU").Value = True Then
                            BIANZ.ActiveRow.Cells("DRU").Value = False
                            BIANZ.ActiveRow.Cells("BCC").Value = False
                            BIANZ.ActiveRow.Selected = False
                            BIANZ.ActiveRow.Appearance.BackColor = BAR_Global.POANZ_FARBE_H1
                        Else
                            BIANZ.ActiveRow.Cells("DRU").Value = True
                            BIANZ.ActiveRow.Selected = True
                            BIANZ.ActiveRow.Appearance.BackColor = Color.Aqua
                        End If
                    End If

                    If BIANZ.ActiveCell.Column.Header.ToolTipText.ToLower.IndexOf("bcc") >= 0 Then 'Nur in der Spalte BCC
                        'Nur in der Spalte umschalten
                        If BIANZ.ActiveRow.Cells("BCC").Value = True Then
                            BIANZ.ActiveRow.Cells("BCC").Value = False
                        ElseIf BIANZ.ActiveRow.Cells("mai").Value <> "" Then
                            BIANZ.ActiveRow.Cells("BCC").Value = True
                        End If
                    End If

                    ' After toggling, focus moves to the cell below so the space bar can step down
                    ' the column.
                    BIANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                    e.Handled = True

                Catch ex As Exception

                End Try

        End Select
    End Sub

End Class
