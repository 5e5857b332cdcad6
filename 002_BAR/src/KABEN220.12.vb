' Handles mouse and keyboard events of the TLEKT grid on the KABEN220 form. Its rows stand for
' KABTL records of the current PR_FIRMA, PROJEKT_NR and OZAktuell, and their KABEKT records are
' linked by TL. Dropping selected rows renumbers KABTL.NR and KABEKT.TL in the database to match
' the new grid order. A right click deletes the marked row's KABEKT and KABTL records after a
' confirmation. Clicks, double clicks and Enter copy the active row's TNR into the NR_ cell of
' TLEIN's first row and then call L_AEN_TL, while the scroll and double click handlers share the
' NichtsMachen flag.
Imports System.Data.Odbc
Imports GL
Imports Infragistics.Excel
Imports iTEXTLib
Imports Ionic.Zip
Imports Microsoft.Msdn.Samples.GraphicInterchange
Imports Microsoft.VisualBasic.CompilerServices
Imports CYLARIA.ENTW

Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Moves the dragged rows to the row under the drop point, then rewrites the numbering in two
    ''' passes. First every KABTL row gets a temporary number 501, 502, ... in NR order, and
    ''' KABEKT.TL follows. Then each temporary number is replaced by the 1-based grid position of
    ''' its row. Any database failure is passed to GL.Fehlermeldung and ends the handler before the
    ''' F10 refresh.
    ''' </summary>
    Private Sub TLEKT_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TLEKT.DragDrop

        Dim UIE As Infragistics.Win.UIElement
        Dim urow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim mPos As Integer

        ' The drop coordinates are screen-based, so they are converted to grid client coordinates
        ' before the hit test; the context lookup also finds the row when the point is over a cell
        ' inside it.
        UIE = Me.TLEKT.DisplayLayout.UIElement.ElementFromPoint(Me.TLEKT.PointToClient(New Point(e.X, e.Y)))

        urow = TryCast(UIE.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow), True), Infragistics.Win.UltraWinGrid.UltraGridRow)

        If urow Is Nothing OrElse urow.IsEmptyRow Then
            ' The prompt is filled key by key into ASKText, with T0 holding the text and B0 the
            ' only button; after ASK the drop is abandoned.
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "An diese Position kann nichts verschoben werden!")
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
            UFModule.PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            Exit Sub
        End If

        ' mPos is the target index, and each selected row is moved to it in turn.
        If Not urow Is Nothing Then mPos = urow.Index
        For Each row In CType(e.Data.GetData(GetType(Infragistics.Win.UltraWinGrid.SelectedRowsCollection)), Infragistics.Win.UltraWinGrid.SelectedRowsCollection)
            TLEKT.Rows.Move(row, mPos)
        Next
        Dim DT As System.Data.DataTable
        Dim DR As System.Data.DataRow
        DT = New System.Data.DataTable
        DT.Columns.Add("ALT", GetType(Integer))
        DT.Columns.Add("NEU", GetType(Integer))
        ' DT records each KABTL row's old NR (ALT) and its temporary number (NEU); the later
        ' passes use it to translate the old numbers still held in the grid's TNR cells.
        DR = DT.NewRow

        ' KABTL durchackern ...
        Dim KABTLCommand As New OdbcCommand
        Try
            KABTLCommand.Parameters.Clear()
            KABTLCommand.Connection = cnnPGMKAIBS
            ' Rows are read in NR order, so the temporary numbers keep the old order.
            KABTLCommand.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY NR"
            KABTLCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            KABTLCommand.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            KABTLCommand.Parameters.Add("OZ", OdbcType.Char).Value = OZAktuell
            KABTLCommand.CommandType = CommandType.Text
            daKABTL.SelectCommand = KABTLCommand
            dtKABTL = New DataTable
            Dim AnzKabtl As Integer = daKABTL.Fill(dtKABTL)
            ' With no KABTL rows there is nothing to renumber, and the handler stops before
            ' touching KABEKT or refreshing.
            If AnzKabtl = 0 Then Exit Sub

            For t As Integer = 0 To dtKABTL.Rows.Count - 1
                DR = DT.NewRow
                DR("ALT") = GL.GLModule.iBSInt(dtKABTL.Rows(t).Item("NR"))

                ' Temporary numbers start at 501 so that, with fewer than 501 rows, they never
                ' equal a final position 1..n; in the final pass a row already set to its new
                ' position therefore cannot be matched again by a later TNR. Example: NR 1, 2, 3
                ' become 501, 502, 503.
                dtKABTL.Rows(t).Item("NR") = 501 + t
                DR("NEU") = GL.GLModule.iBSInt(dtKABTL.Rows(t).Item("NR"))
                DT.Rows.Add(DR)
            Next
        Catch ex As Exception
            Dim sFehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try
        Try
            ' The temporary numbers are written before KABEKT is read, so the database holds the
            ' 501+ numbering until the final save.
            daKABTL.Update(dtKABTL)
        Catch ex As Exception
            Dim sFehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' KABEKT durchackern ...
        Dim KABEKTCommand As New OdbcCommand
        Dim i As Integer
        Dim iVergl As Integer
        Try
            KABEKTCommand.Parameters.Clear()
            KABEKTCommand.Connection = cnnPGMKAIBS
            KABEKTCommand.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY TL, NR"
            KABEKTCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            KABEKTCommand.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            KABEKTCommand.Parameters.Add("OZ", OdbcType.Char).Value = OZAktuell
            KABEKTCommand.CommandType = CommandType.Text
            daKABEKT.SelectCommand = KABEKTCommand
            dtKABEKT = New DataTable
            DR = DT.NewRow
            Dim AnzKabtl As Integer = daKABEKT.Fill(dtKABEKT)
            If AnzKabtl > 0 Then
                ' Each TL gets the temporary number that DT gave its KABTL row; with KABTL NR 1, 2,
                ' 4 the TL 1, 1, 4 become 501, 501, 503. A TL without a KABTL row is left unchanged.
                For t As Integer = 0 To dtKABEKT.Rows.Count - 1
                    iVergl = GL.GLModule.iBSInt(dtKABEKT.Rows(t).Item("TL"))
                    For Each dRow As DataRow In DT.Rows
                        If dRow.Item("ALT") = iVergl Then
                            dtKABEKT.Rows(t).Item("TL") = dRow.Item("NEU")
                            Exit For
                        End If
                    Next
                Next
            End If

        Catch ex As Exception
            Dim sFehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try
        Try
            daKABEKT.Update(dtKABEKT)
        Catch ex As Exception
            Dim sFehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        Dim idx As Integer
        Dim TNR As Integer

        ' Walks the grid rows top to bottom; reading past the last row throws, which ends the
        ' loop, and at most 1000 rows are handled. Example: after dragging the third row to the
        ' top, the TNR cells read 3, 1, 2. These map to 503, 501 and 502, so those KABTL rows get
        ' NR 1, 2, 3 and their KABEKT rows get TL 1, 2, 3.
        For idx = 0 To 999
            Try
                TNR = GL.GLModule.iBSInt(TLEKT.Rows(idx).Cells("TNR").Value)
                For Each dRow As DataRow In DT.Rows
                    ' A TNR with no entry in DT stays as read and is compared directly against the
                    ' NR and TL values.
                    If dRow.Item("ALT") = TNR Then
                        TNR = dRow.Item("NEU")
                        Exit For
                    End If
                Next

                For i = 0 To dtKABTL.Rows.Count - 1
                    If dtKABTL.Rows(i).Item("NR") = TNR Then dtKABTL.Rows(i).Item("NR") = idx + 1

                Next i

                For i = 0 To dtKABEKT.Rows.Count - 1
                    If dtKABEKT.Rows(i).Item("TL") = TNR Then dtKABEKT.Rows(i).Item("TL") = idx + 1
                Next i

            Catch ex As Exception
                Exit For
            End Try
        Next idx


        ' This second save writes the final positions to both tables.
        Try
            daKABTL.Update(dtKABTL)
        Catch ex As Exception
            Dim sFehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try
        Try
            daKABEKT.Update(dtKABEKT)
        Catch ex As Exception
            Dim sFehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try
        If Not KABTLCommand Is Nothing Then KABTLCommand.Dispose()
        If Not KABEKTCommand Is Nothing Then KABEKTCommand.Dispose()
        ' F10 and L_ANZ_TL run only when every step above succeeded.
        F10.PerformClick()
        L_ANZ_TL()
    End Sub

    Private Sub TLEKT_AfterRowRegionScroll(sender As System.Object, e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles TLEKT.AfterRowRegionScroll
        ' Makes the next double click on the grid do nothing; TLEKT_MouseDoubleClick clears the
        ' flag again.
        NichtsMachen = True
    End Sub

    ''' <summary>
    ''' A click on the MAR column only collapses all rows and toggles the active row's MAR checkbox.
    ''' Any other cell sets TLEIN's NR_ from the row's TNR, using 1 when TNR can't be read or is 0,
    ''' and then calls L_AEN_TL. If the row isn't expanded, it also runs grid action 30, the action
    ''' CursorRight uses in TLEKT_KeyDown.
    ''' </summary>
    Private Sub TLEKT_ClickCell(sender As System.Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles TLEKT.ClickCell

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        L_SCHALTEN("ANZ")
        Try
            ' TLEKTFeld is a form field, so the clicked column's key stays available after this
            ' handler; a failure leaves it empty.
            TLEKTFeld = e.Cell.Column.Key

        Catch ex As Exception
            TLEKTFeld = ""
        End Try
        If TLEKTFeld = "MAR" Then
            TLEKT.Rows.CollapseAll(True)
            If TLEKT.ActiveRow.Cells("MAR").Value = True Then
                TLEKT.ActiveRow.Cells("MAR").Value = False
            Else
                TLEKT.ActiveRow.Cells("MAR").Value = True
            End If
            Exit Sub
        End If
        Try
            TLEIN.Rows(0).Cells("NR_").Value = GL.GLModule.iBSInt(TLEKT.ActiveRow.Cells("TNR").Value)
        Catch ex As Exception
            TLEIN.Rows(0).Cells("NR_").Value = 1
        Finally
        End Try

        If TLEIN.Rows(0).Cells("NR_").Value = 0 Then TLEIN.Rows(0).Cells("NR_").Value = 1
        L_AEN_TL()
        Try
            If TLEKT.ActiveRow.Expanded = True Then Exit Sub
            ' Any error from the expand check or the action is swallowed.
            TLEKT.PerformAction(30, False, False)
        Catch ex As Exception
        End Try

    End Sub

    Private Sub TLEKT_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TLEKT.MouseDoubleClick
        ' After a scroll, the first double click only clears the flag, so a double click that
        ' follows scrolling doesn't reach L_AEN_TL.
        If NichtsMachen = True Then
            NichtsMachen = False
            Exit Sub
        End If

        Try
            TLEIN.Rows(0).Cells("NR_").Value = GL.GLModule.iBSInt(TLEKT.ActiveRow.Cells("TNR").Value)
        Catch ex As Exception
            TLEIN.Rows(0).Cells("NR_").Value = 1
        Finally
        End Try

        ' A TNR of 0 is treated like an unreadable one and becomes 1.
        If TLEIN.Rows(0).Cells("NR_").Value = 0 Then TLEIN.Rows(0).Cells("NR_").Value = 1
        L_AEN_TL()
        ' Toggles the row: expanded rows get action 40 (CursorLeft's action) and others get action
        ' 30 (CursorRight's action).
        If TLEKT.ActiveRow.Expanded = True Then
            TLEKT.PerformAction(40, False, False)
        Else
            TLEKT.PerformAction(30, False, False)
        End If
        Exit Sub

    End Sub

    Private Sub TLEKT_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TLEKT.MouseDown


        ' The left button ends the handler at once; the right button and any other button go on to
        ' the delete prompt.
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                Exit Sub
            Case Windows.Forms.MouseButtons.Right
            Case Else

        End Select

        ' Suchen nach den markierten Zeilen
        Dim MarLoeTL As Integer = 0
        Dim DelProjekt As String
        ' When several rows are selected, the last one in grid order wins, since each match
        ' overwrites MarLoeTL.
        For Each urow In TLEKT.Rows
            If urow.Selected Then
                MarLoeTL = GL.GLModule.iBSInt(urow.Cells("TNR").Value)

            End If
        Next
        DelProjekt = ""
        If MarLoeTL = 0 Then Exit Sub

        ASKText = ""
        UFModule.PutItemID(ASKText, "T0", "Soll die markierte Teilleistung '" & MarLoeTL & "' gelöscht werden?")
        UFModule.PutItemID(ASKText, "T1", "")
        UFModule.PutItemID(ASKText, "T2", "")
        UFModule.PutItemID(ASKText, "T3", "")
        UFModule.PutItemID(ASKText, "T4", "")
        UFModule.PutItemID(ASKText, "T5", "")
        UFModule.PutItemID(ASKText, "B0", "Nein")
        UFModule.PutItemID(ASKText, "B1", "OK")
        UFModule.PutItemID(ASKText, "B2", "")
        UFModule.PutItemID(ASKText, "B3", "")
        UFModule.PutItemID(ASKText, "B4", "")
        UFModule.PutItemID(ASKText, "B5", "")
        UFModule.PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        ' The delete goes ahead only when ASK leaves DollarStatus other than 1.
        If DollarStatus = 1 Then Exit Sub

        ' The part's KABEKT rows are deleted before the KABTL row itself; a failure in either
        ' delete is reported through GL.Fehlermeldung and the handler continues.
        Dim DelKABEKT As New Odbc.OdbcCommand
        Try
            DelKABEKT.Connection = cnnPGMKAIBS
            DelKABEKT.Parameters.Clear()
            DelKABEKT.CommandText = "DELETE FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ?"
            DelKABEKT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            DelKABEKT.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            DelKABEKT.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
            DelKABEKT.Parameters.Add("TL", Odbc.OdbcType.Int).Value = MarLoeTL

            DelKABEKT.CommandType = CommandType.Text

            ' This clears the in-memory KABEKT rows; a later drag-and-drop loads fresh tables.
            dtKABEKT.Clear()
            DelKABEKT.ExecuteNonQuery()
        Catch ex As Exception
            Dim sFehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not DelKABEKT Is Nothing Then DelKABEKT.Dispose()
        End Try
        Dim DelKABTL As New Odbc.OdbcCommand
        Try
            DelKABTL.Connection = cnnPGMKAIBS
            DelKABTL.Parameters.Clear()
            DelKABTL.CommandText = "DELETE FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR = ?"
            DelKABTL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            DelKABTL.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            DelKABTL.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
            DelKABTL.Parameters.Add("NR", Odbc.OdbcType.Int).Value = MarLoeTL

            DelKABTL.CommandType = CommandType.Text

            dtKABTL.Clear()
            DelKABTL.ExecuteNonQuery()
        Catch ex As Exception
            Dim sFehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not DelKABTL Is Nothing Then DelKABTL.Dispose()
        End Try
        Try
            ' Only the right button removes the selected grid rows, without a further prompt; with
            ' other buttons the records are gone from the database but the rows stay in the grid.
            Select Case e.Button
                Case Windows.Forms.MouseButtons.Right
                    For Each urow In TLEKT.Rows
                        If urow.Selected Then
                            urow.Delete(False)
                        End If
                    Next

                Case Windows.Forms.MouseButtons.Left
                Case Else

            End Select
        Catch ex As Exception
        End Try
        ' The deselection and the F7 click run after every confirmed delete, whatever the button.
        For Each urow In TLEKT.Rows
            If urow.Selected Then
                urow.Selected = False
            End If
        Next

        F7.Text = "F7: Abbruch"
        F7.PerformClick()

    End Sub
    ''' <summary>
    ''' Key codes are the Windows virtual key values named in the comments. Arrow and page keys
    ''' become grid actions and are marked handled, so the grid's own key handling doesn't run as
    ''' well.
    ''' </summary>
    Private Sub TLEKT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TLEKT.KeyDown

        Select Case e.KeyValue
            ' CursorUp
            Case 38
                TLEKT.PerformAction(2, False, False)
                e.Handled = True
            Case 40
                ' CursorDown
                TLEKT.PerformAction(1, True, True)
                e.Handled = True
            Case 39
                ' CursorRight
                TLEKT.PerformAction(30, False, False)
                e.Handled = True
            Case 37
                ' CursorLeft
                TLEKT.PerformAction(40, False, False)
                e.Handled = True
                ' PageDown
            Case 34
                TLEKT.PerformAction(11, False, False)
                e.Handled = True
            Case 33
                ' PageUp
                TLEKT.PerformAction(12, False, False)
                e.Handled = True
            Case 13
                ' Enter
                Try
                    TLEIN.Rows(0).Cells("NR_").Value = GL.GLModule.iBSInt(TLEKT.ActiveRow.Cells("TNR").Value)
                    ' The value from the line above is replaced by the part before the first dot,
                    ' so TNR text '12.3' gives 12. An exception anywhere falls back to 1, and 0 is
                    ' raised to 1 below.
                    Dim words As String() = GL.GLModule.iBSStr(TLEKT.ActiveRow.Cells("TNR").Value).Split(New Char() {"."c})
                    TLEIN.Rows(0).Cells("NR_").Value = GL.GLModule.iBSInt(words(0))
                Catch ex As Exception
                    TLEIN.Rows(0).Cells("NR_").Value = 1
                Finally
                End Try
                If TLEIN.Rows(0).Cells("NR_").Value = 0 Then TLEIN.Rows(0).Cells("NR_").Value = 1
                ' Unlike a click, which passes "ANZ", Enter calls L_SCHALTEN with "EIN" before
                ' loading the part.
                L_SCHALTEN("EIN")
                L_AEN_TL()
            Case 35
                ' End

            Case 116
                ' F5=Sortierung OZ
                OZANZ.Focus()
                F5.PerformClick()
            Case 117
                'F6 = Sortierung Teilleistung
                OZANZ.Focus()
                F6.PerformClick()
            Case 32
                ' Space toggles the active row's MAR mark between action 40 and action 1; action 1
                ' is also what CursorDown runs.
                TLEKT.PerformAction(40, False, False)
                If TLEKT.ActiveRow.Cells("MAR").Value = False Then
                    TLEKT.ActiveRow.Cells("MAR").Value = True

                Else
                    TLEKT.ActiveRow.Cells("MAR").Value = False
                End If
                TLEKT.PerformAction(1, False, False)

        End Select

    End Sub

End Class
