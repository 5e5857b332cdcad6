' Handles clicks on the GEANZ grid by taking a number from the active row and, through L_HOLE_GE,
' looking it up in table KASGER and copying the found description and unit into the first empty
' row of the EKANZ grid. The shared flag KeineEvents links the handlers: double-click, scroll,
' expand and collapse set it, and the next MouseClick clears it and does nothing else. The flags
' gegru and getre choose which cell (TNR or OZ) supplies the number and when the row's expansion
' is toggled. L_HOLE_SM separately loads or creates the shared KAVOR settings record and builds a
' digit pattern from its TL_ST widths for the LB_Nummer caption.
Imports GL
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Mirrors GEANZ_MouseClick step for step, but first raises KeineEvents so the MouseClick that
    ''' follows this gesture is swallowed instead of running the same lookup again.
    ''' </summary>
    Private Sub GEANZ_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GEANZ.MouseDoubleClick
        KeineEvents = True
        Dim _snr As String = ""
        Try
            ' With gegru set, the number comes from the TNR cell; if reading it or the lookup
            ' throws, the row's expansion is toggled instead, choosing the grid action by the
            ' current Expanded state.
            If gegru Then
                Try
                    _snr = iBSStr(GEANZ.ActiveRow.Cells("TNR").Value).Trim
                    L_HOLE_GE(_snr)
                Catch ex As Exception
                    If GEANZ.ActiveRow.Expanded Then
                        GEANZ.PerformAction(CType(40, UltraGridAction), False, False)
                    Else
                        GEANZ.PerformAction(CType(30, UltraGridAction), False, False)
                    End If
                End Try
                Exit Sub
            End If
            If getre Then
                _snr = iBSStr(GEANZ.ActiveRow.Cells("OZ").Value).Trim
                ' A lookup happens only when the OZ text is longer than the summed gest widths,
                ' e.g. widths 2,2,0,0,0 give 4, so "12345" is loaded and "1234" is not; the row is
                ' toggled either way.
                If _snr.Length > gest1 + gest2 + gest3 + gest4 + gest5 Then
                    L_HOLE_GE(_snr)
                End If
                If GEANZ.ActiveRow.Expanded Then
                    GEANZ.PerformAction(CType(40, UltraGridAction), False, False)
                Else
                    GEANZ.PerformAction(CType(30, UltraGridAction), False, False)
                End If
                Exit Sub
            Else
                ' Outside the getre case, clicks less than 22 pixels below the control's top edge
                ' are ignored.
                If e.Y < 22 Then Exit Sub
            End If
            ' Any exception here, including a missing active row, is caught below and silently
            ' ends the handler.
            _snr = iBSStr(GEANZ.ActiveRow.Cells("OZ").Value).Trim
            L_HOLE_GE(_snr)
        Catch ex As Exception
        Finally
        End Try
    End Sub

    Private Sub GEANZ_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GEANZ.MouseClick
        ' A pending KeineEvents flag consumes exactly one click: it is reset here and the click
        ' does nothing else.
        If KeineEvents Then
            KeineEvents = False
            Exit Sub
        End If
        Dim _snr As String = ""
        Try
            If gegru Then
                Try
                    _snr = iBSStr(GEANZ.ActiveRow.Cells("TNR").Value).Trim
                    L_HOLE_GE(_snr)
                Catch ex As Exception
                    If GEANZ.ActiveRow.Expanded Then
                        GEANZ.PerformAction(CType(40, UltraGridAction), False, False)
                    Else
                        GEANZ.PerformAction(CType(30, UltraGridAction), False, False)
                    End If
                End Try
                Exit Sub
            End If
            If getre Then
                _snr = iBSStr(GEANZ.ActiveRow.Cells("OZ").Value).Trim
                If _snr.Length > gest1 + gest2 + gest3 + gest4 + gest5 Then
                    L_HOLE_GE(_snr)
                End If
                If GEANZ.ActiveRow.Expanded Then
                    GEANZ.PerformAction(CType(40, UltraGridAction), False, False)
                Else
                    GEANZ.PerformAction(CType(30, UltraGridAction), False, False)
                End If
                Exit Sub
            Else
                If e.Y < 22 Then Exit Sub
            End If
            _snr = iBSStr(GEANZ.ActiveRow.Cells("OZ").Value).Trim
            L_HOLE_GE(_snr)
        Catch ex As Exception
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Scrolling, expanding and collapsing all arm KeineEvents, so the click that follows one of
    ''' these is ignored by GEANZ_MouseClick.
    ''' </summary>
    Private Sub GEANZ_AfterRowRegionScroll(sender As Object, e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles GEANZ.AfterRowRegionScroll
        KeineEvents = True
    End Sub

    Private Sub GEANZ_AfterRowExpanded(sender As Object, e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles GEANZ.AfterRowExpanded
        KeineEvents = True
    End Sub

    Private Sub GEANZ_AfterRowCollapsed(sender As Object, e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles GEANZ.AfterRowCollapsed
        KeineEvents = True
    End Sub

    ''' <summary>
    ''' Looks up _snr in KASGER for the current firm and catalog and, on a hit, fills the first
    ''' EKANZ row whose KA_ cell is empty; _snr is only read, never changed.
    ''' </summary>
    Private Sub L_HOLE_GE(ByRef _snr As String)
        ' No lookup is done while the F7 caption reads "F7: Ende".
        If F7.Text = "F7: Ende" Then Exit Sub
        Dim cmdDB As New OdbcCommand
        Try

            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ? ORDER BY NUMMER ASC"
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.GE_FIRMA
            cmdDB.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_ge
            cmdDB.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _snr
            cmdDB.CommandType = CommandType.Text
            daKASGER.SelectCommand = cmdDB
            dtKASGER = New DataTable
            dtKASGER.Clear()
            daKASGER.Fill(dtKASGER)

            ' With no match, the ASK dialog is shown only when getre is set; otherwise the method
            ' returns silently and EKANZ stays unchanged.
            If dtKASGER.Rows.Count = 0 Then
                If getre Then
                    ' ASKText is rebuilt from empty so no keys from an earlier dialog remain; T0
                    ' carries the message, B0 the only button label.
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Das Gerät '" & _snr & "' existiert nicht! [Ggf. als Liste anzeigen?]")
                    PutItemID(BAR_Global.ASKText, "T1", "")
                    PutItemID(BAR_Global.ASKText, "T2", "")
                    PutItemID(BAR_Global.ASKText, "T3", "")
                    PutItemID(BAR_Global.ASKText, "T4", "")
                    PutItemID(BAR_Global.ASKText, "T5", "")
                    PutItemID(BAR_Global.ASKText, "B0", "OK")
                    PutItemID(BAR_Global.ASKText, "B1", "")
                    PutItemID(BAR_Global.ASKText, "B2", "")
                    PutItemID(BAR_Global.ASKText, "B3", "")
                    PutItemID(BAR_Global.ASKText, "B4", "")
                    PutItemID(BAR_Global.ASKText, "B5", "")
                    PutItemID(BAR_Global.ASKText, "BI", "F")
                    BAR_Global.DollarStatus = 0
                    BAR_Subs.ASK()
                End If
                Exit Sub
            End If
        Catch ex As Exception
            ' Database errors are reported through Fehlermeldung and end the method before any
            ' grid row is touched.
            Dim x As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If
        End Try

        Try
            Dim dr As UltraWinGrid.UltraGridRow
            ' Rows are scanned in grid order and only the first with an empty KA_ cell is filled;
            ' if none is empty, nothing is written.
            For Each dr In EKANZ.Rows
                If dr.Cells("KA_").Value = "" Then
                    ' An existing ART value is kept and art_g is used only when the cell is empty.
                    If dr.Cells("ART").Value = "" Then dr.Cells("ART").Value = art_g
                    dr.Cells("SNR").Value = _snr
                    dr.Cells("KAT").Value = ""
                    ' Only the first returned KASGER row supplies BEZ and ME, even if several rows
                    ' share the number.
                    dr.Cells("BEZ").Value = iBSStr(dtKASGER.Rows(0).Item("BEZ")).Trim
                    dr.Cells("ME_").Value = iBSStr(dtKASGER.Rows(0).Item("ME")).Trim
                    ' Setting KA_ to "Gerät" marks the row as used, so the next call fills the
                    ' next empty row.
                    dr.Cells("KA_").Value = "Gerät"
                    dr.Cells("EIN").Value = ""
                    dr.Cells("BFA").Value = ""
                    dr.Cells("KOF").Value = ""
                    dr.Cells("RAL").Value = ""
                    dr.Cells("FAK").Value = 1
                    dr.Cells("RAL").Value = ""
                    dr.Cells("LEI").Value = 1
                    dr.Cells("STD").Value = 0
                    dr.Cells("EP_").Value = 0
                    EKANZ.PerformAction(CType(24, UltraGridAction), False, False)
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            Dim x As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Reads the KAVOR record for program "STAUF" and user "ALLE", creating it with defaults when
    ''' absent, then sets the tlst1 to tlst5 fields, ozmas and the LB_Nummer caption from it.
    ''' </summary>
    Public Sub L_HOLE_SM()
        Dim cmdDB As New OdbcCommand
        cmdDB.Parameters.Clear()
        Dim DRVOR As String
        Try
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdDB.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "STAUF"
            cmdDB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            cmdDB.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdDB
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The command builder derives insert, update and delete commands from the select,
            ' which lets daKAVOR.Update save the default row added below.
            Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)
            DRVOR = ""
            ' With no stored record, a DRVOR string is built with every group flag "F" and every
            ' width and position "0", then written to the database at once.
            If dtKAVOR.Rows.Count = 0 Then
                Dim drNew As DataRow = dtKAVOR.NewRow
                PutItemID(DRVOR, "TL_GRU", "F")
                PutItemID(DRVOR, "MA_GRU", "F")
                PutItemID(DRVOR, "GE_GRU", "F")
                PutItemID(DRVOR, "LO_GRU", "F")
                PutItemID(DRVOR, "TL_ST5", "0")
                PutItemID(DRVOR, "TL_ST4", "0")
                PutItemID(DRVOR, "TL_ST3", "0")
                PutItemID(DRVOR, "TL_ST2", "0")
                PutItemID(DRVOR, "TL_ST1", "0")
                PutItemID(DRVOR, "MA_ST5", "0")
                PutItemID(DRVOR, "MA_ST4", "0")
                PutItemID(DRVOR, "MA_ST3", "0")
                PutItemID(DRVOR, "MA_ST2", "0")
                PutItemID(DRVOR, "MA_ST1", "0")
                PutItemID(DRVOR, "GE_ST5", "0")
                PutItemID(DRVOR, "GE_ST4", "0")
                PutItemID(DRVOR, "GE_ST3", "0")
                PutItemID(DRVOR, "GE_ST2", "0")
                PutItemID(DRVOR, "GE_ST1", "0")
                PutItemID(DRVOR, "LO_ST5", "0")
                PutItemID(DRVOR, "LO_ST4", "0")
                PutItemID(DRVOR, "LO_ST3", "0")
                PutItemID(DRVOR, "LO_ST2", "0")
                PutItemID(DRVOR, "LO_ST1", "0")
                PutItemID(DRVOR, "X_POS", "0")
                PutItemID(DRVOR, "Y_POS", "0")
                drNew("DRVOR") = DRVOR
                drNew("PROGRAMM") = "STAUF"
                drNew("BENUTZER") = "ALLE"
                dtKAVOR.Rows.Add(drNew)
                daKAVOR.Update(dtKAVOR)
            Else
                ' When several records match, only the first one's DRVOR is used.
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If
            tlst5 = iBSInt(GetItemID(DRVOR, "TL_ST5"))
            tlst4 = iBSInt(GetItemID(DRVOR, "TL_ST4"))
            tlst3 = iBSInt(GetItemID(DRVOR, "TL_ST3"))
            tlst2 = iBSInt(GetItemID(DRVOR, "TL_ST2"))
            tlst1 = iBSInt(GetItemID(DRVOR, "TL_ST1"))
            Dim trennzeichen As String = "..."
            Dim st11 As String = ""
            Dim st12 As String = ""
            Dim st13 As String = ""
            Dim st14 As String = ""
            Dim st15 As String = ""
            ' The highest nonzero level decides which widths go into the pattern, and each width
            ' takes that many digits from its source string. E.g. tlst3=2, tlst2=1, tlst1=3 yields
            ' "11"+"2"+"333"+"..." = "112333...". A width above 3 makes Substring throw, and the
            ' Catch below reports it.
            If tlst5 > 0 Then
                st11 = "111"
                st12 = "222"
                st13 = "333"
                st14 = "444"
                st15 = "555"
                ozmas = st11.Substring(0, tlst5) + st12.Substring(0, tlst4) + st13.Substring(0, tlst3) + st14.Substring(0, tlst2) + st15.Substring(0, tlst1) + trennzeichen
            ElseIf tlst4 > 0 Then
                st12 = "111"
                st13 = "222"
                st14 = "333"
                st15 = "444"
                ozmas = st12.Substring(0, tlst4) + st13.Substring(0, tlst3) + st14.Substring(0, tlst2) + st15.Substring(0, tlst1) + trennzeichen
            ElseIf tlst3 > 0 Then
                st13 = "111"
                st14 = "222"
                st15 = "333"
                ozmas = st13.Substring(0, tlst3) + st14.Substring(0, tlst2) + st15.Substring(0, tlst1) + trennzeichen
            ElseIf tlst2 > 0 Then
                st14 = "111"
                st15 = "222"
                ozmas = st14.Substring(0, tlst2) + st15.Substring(0, tlst1) + trennzeichen
            ElseIf tlst1 > 0 Then
                st15 = "111"
                ozmas = st15.Substring(0, tlst1) + trennzeichen
            Else
                ozmas = trennzeichen
            End If
            ' The pattern is shown only when TL_GRU is not "T" and tlst1 is nonzero; otherwise the
            ' caption is just "Nummer", even if higher levels have widths.
            If iBSStr(GetItemID(DRVOR, "TL_GRU")) = "T" Then
                LB_Nummer.Text = "Nummer"
            Else
                If tlst1 = 0 Then
                    LB_Nummer.Text = "Nummer"
                Else
                    LB_Nummer.Text = "Nummer" + "  [" + ozmas + "]"
                End If
            End If
        Catch ex As Exception
            ' Errors leave tlst fields already assigned, and ozmas and the caption unchanged from
            ' before.
            Dim x As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If
        End Try
    End Sub

End Class
