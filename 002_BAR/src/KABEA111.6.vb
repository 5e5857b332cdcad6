' Manages the edit fields of the KABEA111 form: focus chains, status hints and highlighting for
' EPAUF_VER and three check boxes, validation of EPAUF_VER, the options menu, and hover styling of
' the F7 and F8 buttons. Up, Down and Enter move focus along EPAUF_KA6, EPAUF_VER, CB_EPAUF_STD,
' CB_EFB, CB_KA0 and F8, and F16 in any of these fields clicks F7. Leaving EPAUF_VER checks its
' value against EPAUF_KA1 to EPAUF_KA6 and the NUMMER column of grid KAANZ, and resets it to
' EPAUF_KA1 on failure. Messages are built into the shared ASKText with PutItemID and shown by
' ASK. HoverFont is the only state shared between the F7 and F8 handlers.
Imports GL
Imports GL.GlobalToolsTableAdapters
Imports GL.DS_GlobalTools
Imports Infragistics.Win.UltraWinGrid
Imports System.Drawing
Imports Infragistics.Win.UltraWinDataSource
Imports System.Data.Odbc

Partial Friend Class KABEA111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Definitions"

    ''' <summary>
    ''' Bold hover font used by both F7 and F8. It is created on MouseEnter and disposed on
    ''' MouseLeave, so it is Nothing whenever neither button is hovered.
    ''' </summary>
    Private HoverFont As Font

#End Region

    ''' <summary>
    ''' Up goes back to EPAUF_KA6, Down and Enter go forward to CB_EPAUF_STD, and F16 clicks F7.
    ''' Every other key returns without action here.
    ''' </summary>
    Private Sub EPAUF_VER_KeyDown(sender As Object, e As KeyEventArgs) Handles EPAUF_VER.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                EPAUF_KA6.Focus()
                Exit Sub

            Case Keys.Down
                CB_EPAUF_STD.Focus()
                Exit Sub

            Case Keys.Right
                Exit Sub

            Case Keys.Left
                Exit Sub

            Case Keys.PageDown
                Exit Sub

            Case Keys.Home
                Exit Sub

            Case Keys.Enter
                CB_EPAUF_STD.Focus()
                Exit Sub

            Case Keys.F16
                F7.PerformClick()
                Exit Sub

            Case Keys.End
                Exit Sub

            Case Else
                Exit Sub
        End Select

    End Sub

    ''' <summary>
    ''' Runs on every exit from the field, including focus moves caused by hovering F7 or F8. A
    ''' blank value becomes EPAUF_KA1. Any other value must equal one of the six cost types and must
    ''' exist in KAANZ; each failure shows a message and resets the field to EPAUF_KA1.
    ''' </summary>
    Private Sub EPAUF_VER_Leave(sender As Object, e As EventArgs) Handles EPAUF_VER.Leave

        EPAUF_VER.Appearance.ForeColor = FARBE_ANZ_V
        EPAUF_VER.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()

        ' An exception thrown while testing the value is handled the same way as an empty value.
        Try

            If CBool(EPAUF_VER.Value = Nothing Or EPAUF_VER.Value = "") Then
                EPAUF_VER.Value = EPAUF_KA1.Value
                Exit Sub
            End If

        Catch ex As Exception
            EPAUF_VER.Value = EPAUF_KA1.Value
            Exit Sub
        End Try

        Dim fehler_vorhanden As Boolean = False

        ' The empty branches mean the value is accepted; only a value matching none of the six
        ' reaches Else. Example: with VER "300" and KA3 "300", the third branch matches and
        ' control moves on to the grid search.
        If EPAUF_VER.Value = EPAUF_KA1.Value Then
            'alles gut

        ElseIf EPAUF_VER.Value = EPAUF_KA2.Value Then
            'alles gut

        ElseIf EPAUF_VER.Value = EPAUF_KA3.Value Then
            'alles gut

        ElseIf EPAUF_VER.Value = EPAUF_KA4.Value Then
            'alles gut

        ElseIf EPAUF_VER.Value = EPAUF_KA5.Value Then
            'alles gut

        ElseIf EPAUF_VER.Value = EPAUF_KA6.Value Then
            'alles gut
        Else
            ' ASKText is cleared first so that no items from an earlier message remain. T0 carries
            ' the text, B0 is the only slot given a label, and every other slot is set empty
            ' explicitly before ASK is called with DollarStatus 0.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die eingegebene Verrechnungskostenart '" & EPAUF_VER.Value & "' muß eine der max. 6 möglichen Ausgabekostenarten sein!")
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
            ' After this reset the grid search below still runs, now for the KA1 value. If KA1 is
            ' not in KAANZ, a second message follows.
            EPAUF_VER.Value = (EPAUF_KA1.Value)
        End If

        ' Compares the trimmed NUMMER text with the untrimmed field value. The first matching row
        ' is activated and the handler returns, which skips the message below.
        For Each gridrow As UltraGridRow In KAANZ.Rows
            If iBSStr(gridrow.Cells("NUMMER").Value).Trim = EPAUF_VER.Value Then

                gridrow.Activated = True
                Exit Sub
            End If
        Next


        ' Reached only when no grid row matched. The value is reset to EPAUF_KA1 without a new
        ' search.
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart'" & EPAUF_VER.Value & "' ist nicht vorhanden!")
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
        EPAUF_VER.Value = (EPAUF_KA1.Value)
        Exit Sub


    End Sub

    ''' <summary>
    ''' Refresh repaints at once so the hint is visible immediately. FARBE_AKT_H marks the box as
    ''' active until Leave restores the gray.
    ''' </summary>
    Private Sub CB_EPAUF_STD_Enter(sender As Object, e As EventArgs) Handles CB_EPAUF_STD.Enter
        iBS_SetStatusText("Aktiviert: Der Stundenansatz wird je Position bei der Angebotsschreibung ausgewiesen.")
        Refresh()
        CB_EPAUF_STD.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up goes to EPAUF_VER; Down and Enter go to CB_EFB. Cases without Exit Sub end the same way,
    ''' because a VB Select Case never falls through.
    ''' </summary>
    Private Sub CB_EPAUF_STD_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_EPAUF_STD.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                EPAUF_VER.Focus()
                Exit Sub

            Case Keys.Down
                CB_EFB.Focus()


            Case Keys.Right
                Exit Sub

            Case Keys.Left
                Exit Sub

            Case Keys.PageDown
                Exit Sub

            Case Keys.Home
                Exit Sub

            Case Keys.Enter
                CB_EFB.Focus()

            Case Keys.F16
                F7.PerformClick()
                Exit Sub

            Case Keys.End
                Exit Sub

            Case Else
                Exit Sub
        End Select

    End Sub

    Private Sub CB_EPAUF_STD_Leave(sender As Object, e As EventArgs) Handles CB_EPAUF_STD.Leave
        iBS_SetStatusText("")
        Refresh()
        ' Restores an opaque RGB 240,240,240 background, the same value that CB_EFB and CB_KA0 use
        ' on Leave.
        CB_EPAUF_STD.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    Private Sub CB_EFB_Enter(sender As Object, e As EventArgs) Handles CB_EFB.Enter
        iBS_SetStatusText("Aktiviert: Die Aufteillung erfolgt nur bei markierten EFB Positionen.")
        Refresh()
        CB_EFB.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up goes to CB_EPAUF_STD; Down and Enter go to CB_KA0.
    ''' </summary>
    Private Sub CB_EFB_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_EFB.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                CB_EPAUF_STD.Focus()
                Exit Sub

            Case Keys.Down
                CB_KA0.Focus()

            Case Keys.Right
                Exit Sub

            Case Keys.Left
                Exit Sub

            Case Keys.PageDown
                Exit Sub

            Case Keys.Home
                Exit Sub

            Case Keys.Enter
                CB_KA0.Focus()

            Case Keys.F16
                F7.PerformClick()
                Exit Sub

            Case Keys.End
                Exit Sub

            Case Else
                Exit Sub
        End Select
    End Sub

    Private Sub CB_EFB_Leave(sender As Object, e As EventArgs) Handles CB_EFB.Leave
        iBS_SetStatusText("")
        Refresh()
        CB_EFB.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    Private Sub CB_KA0_Enter(sender As Object, e As EventArgs) Handles CB_KA0.Enter
        iBS_SetStatusText("Aktiviert: Die Ausgabe erfolgt auch dann, wenn der Ansatz = 0,00 ist.")
        Refresh()
        CB_KA0.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Last field of the chain: Down and Enter move focus to the F8 button.
    ''' </summary>
    Private Sub CB_KA0_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_KA0.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                CB_EFB.Focus()
                Exit Sub

            Case Keys.Down
                F8.Focus()

            Case Keys.Right
                Exit Sub

            Case Keys.Left
                Exit Sub

            Case Keys.PageDown
                Exit Sub

            Case Keys.Home
                Exit Sub

            Case Keys.Enter
                F8.Focus()

            Case Keys.F16
                F7.PerformClick()
                Exit Sub

            Case Keys.End
                Exit Sub

            Case Else
                Exit Sub
        End Select

    End Sub

    Private Sub CB_KA0_Leave(sender As Object, e As EventArgs) Handles CB_KA0.Leave
        iBS_SetStatusText("")
        Refresh()
        CB_KA0.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub


    ''' <summary>
    ''' Copies the menu item's checked state into UTOOLTIP.Enabled, then reopens the options
    ''' dropdown so it stays visible after the click.
    ''' </summary>
    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click

        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If

        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Reads the GLOBAL/ALLE settings row of KAVOR to locate the INFO directory, then opens ANZINFO
    ''' as a non-modal owned window.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click

        Using cmd As New OdbcCommand
            cmd.Parameters.Clear()

            Try

                cmd.Connection = cnnPGMKAIBS

                ' ODBC parameters are positional: the two ? placeholders are filled in the order
                ' the parameters are added, not by their names.
                cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

                cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
                cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"

                cmd.CommandType = CommandType.Text

                daKAVOR.SelectCommand = cmd
                ' The table is cleared before Fill so that Rows(0) is always this query's row and
                ' not one left from an earlier call.
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)


                Dim DRKAVOR As String = ""

                ' Without a settings row or an INFO directory, the help window is never opened.
                If dtKAVOR.Rows.Count = 0 OrElse iBSStr(GetItemID(iBSStr(dtKAVOR.Rows(0)("DRVOR")), "INFO")).Trim = "" Then
                    ASKText = ""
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

                Else
                    DRKAVOR = dtKAVOR.Rows(0)("DRVOR")
                    ' DRVOR holds tagged items read with GetItemID. The trimmed INFO entry gets
                    ' "\EP Aufteilung" appended, so an entry "Hilfe " gives "Hilfe\EP Aufteilung".
                    PROGRAMM_INFO = iBSStr(GetItemID(DRKAVOR, "INFO")).Trim & "\EP Aufteilung"
                End If
            Catch ex As Exception
                Dim fmld As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            End Try
        End Using

        ' If the query above throws, the window is not opened.
        Dim _ANZINFO As New ANZINFO
        ' As an owned form, the window is minimized and closed together with this form.
        AddOwnedForm(_ANZINFO)

        _ANZINFO.ShowInTaskbar = True
        _ANZINFO.Text = "EP Aufteilung"

        Try
            ' Show is non-modal, so the handler returns while the window stays open.
            _ANZINFO.Show()
            _ANZINFO.Activate()
        Catch ex As Exception
            Dim fmld As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally

        End Try
    End Sub


    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    ''' <summary>
    ''' While StartMerker is True, changes to the checked state are ignored, so setting the item in
    ''' code under that flag neither calls L_SCHRIST nor opens the menu.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker = True Then
            Exit Sub
        End If


        L_SCHRIST()

        tsm_OPTIONEN.ShowDropDown()

    End Sub
    ''' <summary>
    ''' Focus moves keyboard focus to the button, which fires Leave on the field being edited.
    ''' Hovering F7 therefore runs, for example, the EPAUF_VER check.
    ''' </summary>
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter

        F7.ForeColor = FTAbs
        ' The font is created only if absent. Because F7 and F8 share the field, this relies on
        ' one button's MouseLeave firing before the other's MouseEnter.
        If HoverFont Is Nothing Then HoverFont = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Font = HoverFont
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave

        F7.ForeColor = FTAbi
        ' FTAf0 is assigned before the dispose, so the button never holds a disposed font.
        F7.Font = FTAf0
        If HoverFont IsNot Nothing Then
            HoverFont.Dispose()
            HoverFont = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Same behaviour as F7, using the same shared HoverFont.
    ''' </summary>
    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        If HoverFont Is Nothing Then HoverFont = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Font = HoverFont
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave

        F8.ForeColor = FTAbi
        F8.Font = FTAf0
        If HoverFont IsNot Nothing Then
            HoverFont.Dispose()
            HoverFont = Nothing
        End If
    End Sub

End Class
