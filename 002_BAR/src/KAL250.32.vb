' Button and field handlers on the KAL250 form that tick the MARK column of the OZANZ position
' grid. One handler takes the trade picked in DD_GW and looks up its positions. It tries the
' positions assigned to that trade in KABGOZ first and, if there are none, falls back to KABPOS
' rows that carry the trade themselves; it then ticks each grid row whose DROZ matches. Another
' handler ticks rows by whether their EP__ value is zero. Every prompt and result message is built
' the same way: clear BAR_Global.ASKText, fill the T0–T5 text slots and B0–B5 button captions
' through PutItemID, zero DollarStatus and call BAR_Subs.ASK, after which the status value decides
' what happens. Ticked rows are briefly flashed green, scrolled into view and counted, and the
' count is reported at the end.
Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid

Partial Public Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Deklarationen"

#End Region

    ''' <summary>
    ''' Marks the grid rows that belong to the trade picked in DD_GW and reports how many were
    ''' found. The KABGOZ lookup comes first, and the KABPOS fallback runs only when it returns no
    ''' rows. Both paths share ANZ and the same matching loop. The KABPOS path shows its own summary
    ''' and returns, while the KABGOZ path and any caught exception go on to the summary at the end
    ''' of the method.
    ''' </summary>
    Private Sub B_GW_Click(sender As Object, e As EventArgs) Handles B_GW.Click

        ' ANZ counts the grid rows actually ticked, not the rows read from the database, so it is
        ' lower than the number of positions when some have no matching row in OZANZ.
        Dim ANZ As Integer = 0

        ' The dropdown value is split on spaces and only the first token is used as the trade key,
        ' e.g. "12 Rohbau" gives GWNR(0) = "12". The call is resolved late-bound, which Option
        ' Strict Off allows.
        GWNR = DD_GW.Value.split(" ")
        ' A blank first token means no trade is chosen; the user gets a one-button message and
        ' nothing is queried or cleared.
        If GL.GLModule.iBSStr(GWNR(0)).Trim = "" Then
            ' Each dialog starts from an empty ASKText so no slot from an earlier prompt survives;
            ' every T and B slot is set explicitly, the empty ones included.
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Für die Positionszuordnung aus einem Gewerk müssen Sie zuerst ein Gewerk definieren!")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "!")
            ' DollarStatus is zeroed before ASK so the value read afterwards comes from this
            ' dialog alone.
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            Exit Sub
        End If

        ' The Using disposes the KABGOZ command when the block ends, including when the Try
        ' catches an error.
        Using mySqlCmd As New OdbcCommand
            Try
                With mySqlCmd
                    .Connection = cnnPGMKAIBS
                    ' The ? markers are positional ODBC parameters, so the four Parameters.Add
                    ' calls must stay in the same order as the placeholders; the names given are
                    ' not used for binding. SUB is fixed to 0, and ORDER BY OZ makes the positions
                    ' be processed in OZ order.
                    .CommandText = "SELECT * FROM KABGOZ WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ? AND SUB = ? ORDER BY OZ"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .Parameters.Add("GEWERK", OdbcType.Char).Value = GL.GLModule.iBSStr(GWNR(0)).Trim
                    .Parameters.Add("SUB", OdbcType.Int).Value = 0
                    .CommandType = CommandType.Text
                End With
                daKABGOZ.SelectCommand = mySqlCmd
                ' A fresh DataTable on each click keeps rows from an earlier trade out of this
                ' run; the table is held in a form field.
                dtKABGOZ = New DataTable
                daKABGOZ.Fill(dtKABGOZ)
                ' No assigned positions for this trade, so the handler falls back to KABPOS, whose
                ' rows hold the trade in their own GEWERK column. Only FIRMA, PROJEKT and GEWERK
                ' filter this query; there is no SUB condition.
                If dtKABGOZ.Rows.Count = 0 Then
                    Dim cmdPOS_G As New OdbcCommand
                    cmdPOS_G.Connection = cnnPGMKAIBS
                    cmdPOS_G.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ? ORDER BY OZ"
                    cmdPOS_G.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    cmdPOS_G.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    cmdPOS_G.Parameters.Add("GEWERK", OdbcType.Char).Value = GL.GLModule.iBSStr(GWNR(0)).Trim
                    cmdPOS_G.CommandType = CommandType.Text
                    daKABPOS_G.SelectCommand = cmdPOS_G
                    dtKABPOS_G = New DataTable
                    daKABPOS_G.Fill(dtKABPOS_G)
                    ' Neither table knows the trade, so the user is told and the handler leaves
                    ' without touching existing marks.
                    If dtKABPOS_G.Rows.Count = 0 Then
                        BAR_Global.ASKText = ""
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "In diesem Gewerk existieren weder zugeordnete Positionen (aus der Preisanfrage/Ausschreibung),")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "noch in den Positionen hinterlegte Gewerke!")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "I")
                        BAR_Global.DollarStatus = 0
                        BAR_Subs.ASK()
                        Exit Sub
                    Else
                        BAR_Global.ASKText = ""
                        ' The confirmation names the number of KABPOS rows found, e.g. "Sollen die
                        ' '7' Positionen ...", and shows the full dropdown text rather than just
                        ' the trade key.
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Sollen die '" & CStr(dtKABPOS_G.Rows.Count) & "' Positionen mit dem hinterlegten Gewerk:")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", CType(DD_GW.Value, String))
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "jetzt markiert werden?")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "Abbruch")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "?")
                        BAR_Global.DollarStatus = 0
                        BAR_Subs.ASK()
                        ' OK leaves the status at 1 or below and continues; any higher value, such
                        ' as the one from Abbruch, ends the handler before existing marks are
                        ' cleared. This line reads DollarStatus without the BAR_Global qualifier.
                        If DollarStatus > 1 Then Exit Sub

                        ' The progress bar is switched on with one step per database row, and
                        ' UPB.PerformStep advances it once per position in the loop below.
                        L_PB_ANZ("EIN", dtKABPOS_G.Rows.Count)

                        ' All existing ticks are cleared first so the result shows only this
                        ' trade. The first cell error stops the clearing loop but not the handler.
                        For Each aRow As UltraGridRow In OZANZ.Rows
                            Try
                                aRow.Cells("MARK").Value = False
                            Catch ex As Exception
                                Exit For
                            End Try
                        Next

                        'Markierung zurücksetzen

                        For i = 0 To dtKABPOS_G.Rows.Count - 1

                            UPB.PerformStep()

                            ' For each position the grid is scanned from its first row until a row
                            ' with the same DROZ is found; Exit For then stops the scan. So each
                            ' position ticks at most one row, and later rows with the same DROZ
                            ' are never reached. Example: 3 positions of which 2 match a grid row
                            ' give ANZ = 2.
                            For Each aRow As UltraGridRow In OZANZ.Rows
                                Try
                                    ' KAS113_LSHIFT is given the position's OZ together with the
                                    ' G_ fields, and the comparison below uses G_DROZ after this
                                    ' call. The call sits inside the row loop, so it runs once for
                                    ' each grid row examined.
                                    KAS113.KAS113_LSHIFT(dtKABPOS_G.Rows(i)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                                    ' The comparison between the cell value and G_DROZ is
                                    ' late-bound.
                                    If aRow.Cells("DROZ").Value = G_DROZ Then
                                        Dim orgColor As Drawing.Color
                                        ' The row's own back colour is saved so the green flash
                                        ' can be undone after the pause.
                                        orgColor = aRow.Appearance.BackColor
                                        aRow.Appearance.BackColor = Drawing.Color.LightGreen
                                        ' Refresh makes the green appear on screen before the
                                        ' thread sleeps.
                                        Me.Refresh()
                                        aRow.Selected = True
                                        aRow.Activated = True
                                        ' The row is made active before scrolling, so
                                        ' ScrollRowIntoView on ActiveRow brings this very row into
                                        ' view.
                                        OZANZ.ActiveRowScrollRegion.ScrollRowIntoView(OZANZ.ActiveRow)
                                        aRow.Cells("MARK").Value = True
                                        ' User "qz" hears a different sound from everyone else;
                                        ' the marking itself is identical.
                                        If AppVar.BENUTZER = "qz" Then
                                            KASOUT.SOUND("tick", 0)
                                        Else
                                            KASOUT.SOUND("Page_Turn", 0)
                                        End If
                                        ' The 100 ms pause per ticked row runs on the calling
                                        ' thread, so a trade with many matches takes visibly
                                        ' longer.
                                        System.Threading.Thread.Sleep(100)
                                        aRow.Appearance.BackColor = orgColor

                                        ANZ += 1
                                        Exit For
                                    End If
                                Catch ex As Exception
                                    ' An exception while checking a row ends only the scan for the
                                    ' current position; the outer loop moves on to the next
                                    ' position.
                                    Exit For
                                End Try
                            Next

                        Next

                        ' The KABPOS path reports its count, switches the progress bar off and
                        ' returns here, so the summary at the end of the method is not shown a
                        ' second time.
                        BAR_Global.ASKText = ""
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Es wurden '" & CStr(ANZ) & "' Positionen markiert.")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "!")
                        BAR_Global.DollarStatus = 0
                        BAR_Subs.ASK()

                        L_PB_ANZ("AUS", 0)
                        iBS_SetStatusText("")
                        Me.Refresh()
                        Exit Sub

                    End If
                Else
                    ' Assigned positions exist: the prompt shows the dropdown text and the number
                    ' of KABGOZ rows before any marks change.
                    BAR_Global.ASKText = ""
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Soll die Positionszuordnung aus dem Gewerk:")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "'" & DD_GW.Value & "'")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "erzeugt werden?")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "Anzahl der dort zugeordneten Positionen: " & CStr(dtKABGOZ.Rows.Count))
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "Abbruch")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "?")
                    BAR_Global.DollarStatus = 0
                    BAR_Subs.ASK()
                    ' Same rule as the KABPOS path: a status above 1 cancels before anything is
                    ' cleared.
                    If DollarStatus > 1 Then Exit Sub

                    L_PB_ANZ("EIN", dtKABGOZ.Rows.Count)

                    For Each aRow As UltraGridRow In OZANZ.Rows
                        Try
                            aRow.Cells("MARK").Value = False
                        Catch ex As Exception
                            Exit For
                        End Try
                    Next

                    'Markierung zurücksetzen

                    For i = 0 To dtKABGOZ.Rows.Count - 1

                        UPB.PerformStep()

                        ' Same matching loop as the KABPOS path, now driven by the OZ values of
                        ' the KABGOZ rows: at most one ticked row per position, and each error
                        ' ends only the current scan.
                        For Each aRow As UltraGridRow In OZANZ.Rows
                            Try
                                KAS113.KAS113_LSHIFT(dtKABGOZ.Rows(i)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                                If aRow.Cells("DROZ").Value = G_DROZ Then
                                    Dim orgColor As Drawing.Color
                                    orgColor = aRow.Appearance.BackColor
                                    aRow.Appearance.BackColor = Drawing.Color.LightGreen
                                    Me.Refresh()
                                    aRow.Selected = True
                                    aRow.Activated = True
                                    OZANZ.ActiveRowScrollRegion.ScrollRowIntoView(OZANZ.ActiveRow)
                                    aRow.Cells("MARK").Value = True
                                    If AppVar.BENUTZER = "qz" Then
                                        KASOUT.SOUND("tick", 0)
                                    Else
                                        KASOUT.SOUND("Page_Turn", 0)
                                    End If
                                    System.Threading.Thread.Sleep(100)
                                    aRow.Appearance.BackColor = orgColor

                                    ANZ += 1
                                    Exit For
                                End If
                            Catch ex As Exception
                                Exit For
                            End Try
                        Next

                    Next
                End If
            Catch ex As Exception
                ' Errors from the queries or the setup are handed to GL.Fehlermeldung with the
                ' current stack trace. Execution then carries on to the summary with whatever
                ' count was reached.
                Dim myST As New StackTrace()
                Dim myFM As New GL.Fehlermeldung(myST, ex, False)
            End Try
        End Using

        ' Reached after the KABGOZ path finishes or after a caught error. The summary reports ANZ,
        ' which can be 0, and the progress bar and status text are then reset.
        BAR_Global.ASKText = ""
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Es wurden '" & CStr(ANZ) & "' Positionen markiert.")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "!")
        BAR_Global.DollarStatus = 0
        BAR_Subs.ASK()

        L_PB_ANZ("AUS", 0)
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Offers four choices for the MARK column of OZANZ, based on each row's EP__ value. Status 2
    ''' returns with the marks unchanged, and 3 only clears all marks. Status 4 ticks rows whose
    ''' EP__ is zero, and every other value, including the one left by OK, ticks rows whose EP__ is
    ''' non-zero. Both marking branches clear the column first and then report their count.
    ''' </summary>
    Private Sub B_MARK_Click(sender As Object, e As EventArgs) Handles B_MARK.Click

        Dim ANZ As Integer = 0

        BAR_Global.ASKText = ""
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Sollen alle Positionen mit 'EP <> 0' markiert werden?")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "Abbrechen")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "Markierungen entfernen")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "Positionen mit 'EP=0' markieren")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "?")
        BAR_Global.DollarStatus = 0
        BAR_Subs.ASK()
        ' The status values are checked in this order; anything other than 2, 3 or 4 reaches the
        ' final Else.
        If BAR_Global.DollarStatus = 2 Then Exit Sub
        ' Clearing stops at the first row whose MARK cell throws; no summary message follows in
        ' this branch.
        If BAR_Global.DollarStatus = 3 Then
            For Each aRow As UltraGridRow In OZANZ.Rows
                Try
                    aRow.Cells("MARK").Value = False
                Catch ex As Exception
                    Exit For
                End Try
            Next
        ElseIf BAR_Global.DollarStatus = 4 Then
            For Each aRow As UltraGridRow In OZANZ.Rows
                Try
                    aRow.Cells("MARK").Value = False
                Catch ex As Exception
                    Exit For
                End Try
            Next
            For Each aRow As UltraGridRow In OZANZ.Rows
                Try
                    ' iBSDec turns the cell value into a decimal before comparing it with 0.
                    ' Unlike the trade matching, this loop does not stop at the first hit, so
                    ' every qualifying row is ticked.
                    If GL.GLModule.iBSDec(aRow.Cells("EP__").Value) = 0 Then

                        Dim orgColor As Drawing.Color
                        orgColor = aRow.Appearance.BackColor
                        aRow.Appearance.BackColor = Drawing.Color.LightGreen
                        Me.Refresh()
                        aRow.Selected = True
                        aRow.Activated = True
                        OZANZ.ActiveRowScrollRegion.ScrollRowIntoView(OZANZ.ActiveRow)
                        aRow.Cells("MARK").Value = True
                        ' Both branches play the same sound, so the user check makes no difference
                        ' in this handler.
                        If AppVar.BENUTZER = "qz" Then
                            KASOUT.SOUND("Page_Turn", 0)
                        Else
                            KASOUT.SOUND("Page_Turn", 0)
                        End If
                        ' The pause here is 50 ms per row, half that of the trade marking.
                        System.Threading.Thread.Sleep(50)
                        aRow.Appearance.BackColor = orgColor

                        ANZ += 1
                    End If
                Catch ex As Exception
                    ' An exception on one row ends the whole marking pass, and ANZ then counts
                    ' only the rows ticked before it.
                    Exit For
                End Try
            Next
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Es wurden '" & CStr(ANZ) & "' Positionen mit 'EP=0' markiert.")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "!")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            iBS_SetStatusText("")
            Me.Refresh()
        Else
            For Each aRow As UltraGridRow In OZANZ.Rows
                Try
                    aRow.Cells("MARK").Value = False
                Catch ex As Exception
                    Exit For
                End Try
            Next
            For Each aRow As UltraGridRow In OZANZ.Rows
                Try
                    ' The empty Then part skips rows whose EP__ is zero, so only rows with a
                    ' non-zero EP__ are ticked.
                    If GL.GLModule.iBSDec(aRow.Cells("EP__").Value) = 0 Then
                    Else

                        Dim orgColor As Drawing.Color
                        orgColor = aRow.Appearance.BackColor
                        aRow.Appearance.BackColor = Drawing.Color.LightGreen
                        Me.Refresh()
                        aRow.Selected = True
                        aRow.Activated = True
                        OZANZ.ActiveRowScrollRegion.ScrollRowIntoView(OZANZ.ActiveRow)
                        aRow.Cells("MARK").Value = True
                        If AppVar.BENUTZER = "qz" Then
                            KASOUT.SOUND("Page_Turn", 0)
                        Else
                            KASOUT.SOUND("Page_Turn", 0)
                        End If
                        System.Threading.Thread.Sleep(50)
                        aRow.Appearance.BackColor = orgColor

                        ANZ += 1
                    End If
                Catch ex As Exception
                    Exit For
                End Try
            Next
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Es wurden '" & CStr(ANZ) & "' Positionen mit 'EP<>0' markiert.")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "!")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            iBS_SetStatusText("")
            Me.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Fills ST5_BIS with the literal "ZZZ"; nothing else on the form is changed here.
    ''' </summary>
    Private Sub B_ZZZ_Click(sender As Object, e As EventArgs) Handles B_ZZZ.Click

        ST5_BIS.Value = "ZZZ"


    End Sub

    ''' <summary>
    ''' On entry the status bar explains the field (the binding period of the offer in months), and
    ''' the Leave handler clears it again.
    ''' </summary>
    Private Sub tsm_DIV_BF_Enter(sender As Object, e As EventArgs) Handles tsm_DIV_BF.Enter

        iBS_SetStatusText("Bindefrist für dieses Angebot (in Monaten).")

    End Sub

    ''' <summary>
    ''' Up, Down and Return all move focus to H_DATUM. The other listed keys have empty cases and
    ''' behave like any unlisted key: nothing is done here, and e.Handled is not set, so the control
    ''' still processes them.
    ''' </summary>
    Private Sub tsm_DIV_BF_KeyDown(sender As Object, e As KeyEventArgs) Handles tsm_DIV_BF.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                H_DATUM.Focus()
            Case Keys.Down
                H_DATUM.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Return
                H_DATUM.Focus()
            Case Keys.F16
        End Select

    End Sub

    ''' <summary>
    ''' Clearing the status text on Leave pairs with the Enter handler, so the hint does not stay
    ''' after focus moves.
    ''' </summary>
    Private Sub tsm_DIV_BF_Leave(sender As Object, e As EventArgs) Handles tsm_DIV_BF.Leave

        iBS_SetStatusText("")

    End Sub

End Class
