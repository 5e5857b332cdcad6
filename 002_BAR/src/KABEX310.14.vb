' Event handlers of the KABEX310 form for its menu, toolbar and new-sheet-number field, working on
' form state shared with the rest of the class. The project search dialog hands back its choice
' through PROZUF_NR, and the form then reloads its reference, tree and sheet data before choosing
' a layout from ebene. L_SCHALTEN toggles between the layout for ebene 1 and the layout for ebene
' 2, with an animated splitter. The info entry reads a global setting from table KAVOR and opens
' an info window. Errors are handed to GL.Fehlermeldung and end the handler.
Imports System.Diagnostics
Imports System.Data.Odbc
Imports System.Windows.Forms.Keys
Imports GL

Partial Friend Class KABEX310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub tsm_PRSUCH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_PRSUCH.Click


        ' Formular hier referenzieren
        Dim frm As New PRSUCH
        frm.ShowInTaskbar = False

        ' The shared variable is preset to its own name as text; PROJEKT_REF below takes whatever
        ' value PROZUF_NR holds after the dialog closes.
        PROZUF_NR = "PROZUF_NR"
        Try
            ' Formular deaktivieren
            Me.Enabled = False
            ' Formular anzeigen
            frm.ShowDialog()
            frm.Dispose()

        Catch ex As Exception
            Dim STPEND As New StackTrace
            Dim ERRPEND As New GL.Fehlermeldung(STPEND, ex, False, "")
            Exit Sub

        Finally
            ' Runs even after the Catch has exited the sub, so the form never stays disabled.
            Me.Enabled = True
        End Try

        PROJEKT_REF = PROZUF_NR

        ' The reload order is kept: reference data first, then the display and tree built from it,
        ' and sheet data only after the matching row is activated.
        L_HOLE_REF()
        L_ZEIGE_RLV()
        L_RL_TREE()

        Dim urwEP As Infragistics.Win.UltraWinGrid.RowEnumerator
        Dim uroEP As Infragistics.Win.UltraWinGrid.UltraGridRow
        urwEP = PRANZ.Rows.GetEnumerator

        ' Activates the first PRANZ row whose POV cell equals the chosen reference and stops
        ' there. A row that throws (for example, a missing or non-comparable cell value) is
        ' skipped silently, and if nothing matches no row is activated.
        While urwEP.MoveNext
            uroEP = urwEP.Current()
            Try
                If uroEP.Cells("POV").Value = PROJEKT_REF Then
                    uroEP.Activated = True
                    Exit While
                End If
            Catch ex As Exception

            End Try
        End While

        L_HOLE_BL()

        ' Same visibility sets as in L_SCHALTEN, but the splitter is not moved and ebene is not
        ' changed here.
        If ebene = 2 Then
            MEANZ.Visible = False
            ANZ_EP.Visible = False
            SUEIN.Visible = False
            B_SUCH.Visible = False
            BLANZ.Visible = True
            LB_BNR_NEU.Visible = True
            BNR_NEU.Visible = True
            BLANZ.Focus()
        Else
            MEANZ.Visible = True
            ANZ_EP.Visible = True
            SUEIN.Visible = True
            B_SUCH.Visible = True
            BLANZ.Visible = False
            LB_BNR_NEU.Visible = False
            BNR_NEU.Visible = False
            OZANZ.Focus()
        End If
    End Sub

    Private Sub tsm_TT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        ' Reopens the options menu after the click so further options can be toggled without
        ' opening it again.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_INFO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click
        Dim cmdKAVOR As New OdbcCommand
        cmdKAVOR.Parameters.Clear()
        Try
            With cmdKAVOR
                .Connection = cnnPGMKAIBS
                ' Reads the global settings record, parameterised with PROGRAMM = GLOBAL and
                ' BENUTZER = ALLE.
                .CommandText = "SELECT * FROM KAVOR " & _
                                "WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
                .CommandType = CommandType.Text
            End With
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim InfoDatei As String = ""
            ' With no settings row, a one-line message with one button goes through ASK, built as
            ' tagged items T0 to T5, B0 to B5 and BI in ASKText, with DollarStatus reset to 0
            ' first. The info window is then not opened.
            If dtKAVOR.Rows.Count = 0 Then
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
                InfoDatei = CStr(dtKAVOR.Rows(0)!DRVOR)
                ' Only the first row is used. The INFO item is taken from the DRVOR text, trimmed,
                ' and a fixed subfolder is appended, e.g. " C:\Info " becomes
                ' "C:\Info\Mengenermittlungsexplorer".
                PROGRAMM_INFO = iBSStr(GetItemID(InfoDatei, "INFO")).Trim & "\" & "Mengenermittlungsexplorer"
            End If
        Catch ex As Exception
            Dim STPEND As New StackTrace
            Dim ERRPEND As New GL.Fehlermeldung(STPEND, ex, False, "")
            Exit Sub

        Finally
            ' Finally also runs on the Exit Sub paths above, so the command is released in every
            ' case.
            If cmdKAVOR IsNot Nothing Then
                cmdKAVOR.Dispose()
            End If
        End Try

        Dim frm As New ANZINFO
        ' The info window is owned by this form and shown modeless, with this form's title.
        Me.AddOwnedForm(frm)
        frm.ShowInTaskbar = True

        frm.Text = Me.Text

        Try
            frm.Show()
            frm.Activate()

        Catch ex As Exception
            Dim STPEND As New StackTrace
            Dim ERRPEND As New GL.Fehlermeldung(STPEND, ex, False, "")
            Exit Sub

        Finally
        End Try

    End Sub

    Private Sub tsm_FAVI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click
        Call KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub tsm_NFE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NFE.Click


        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_REF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_REF.Click
        PRANZ.Focus()
    End Sub

    Private Sub tsm_POS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_POS.Click
        OZANZ.Focus()
    End Sub

    Private Sub tsm_MAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_MAS.Click
        MEANZ.Focus()
    End Sub

    Private Sub tsb_BUM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_BUM.Click
        ' Forwards to the menu item so the toolbar button and the menu run the same code.
        tsm_BUM.PerformClick()
    End Sub

    Private Sub tsm_BUM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_BUM.Click
        L_SCHALTEN()
    End Sub

    Private Sub tsm_AUM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_AUM.Click
        ' With ebene forced to 2, L_SCHALTEN skips its first branch and always restores the ebene
        ' 1 layout.
        ebene = 2
        L_SCHALTEN()
    End Sub

    Public Sub L_SCHALTEN()

        ' Toggle: from ebene 1 this branch switches to the sheet layout; every other case runs the
        ' restore block below.
        If ebene = 1 Then
            MEANZ.Visible = False
            ANZ_EP.Visible = False
            SUEIN.Visible = False
            B_SUCH.Visible = False
            BLANZ.Visible = True
            LB_BNR_NEU.Visible = True
            BNR_NEU.Visible = True

            ' Saved only here. A restore that starts without passing this branch first reuses
            ' whatever value was stored earlier.
            Splitter_HOU_ORG = SPLITTER_HOU.SplitterDistance

            ebene = 2
            ' Shrinks in steps of 4 and can end below 30, e.g. 151 becomes 27, while 150 ends at
            ' exactly 30.
            Do While SPLITTER_HOU.SplitterDistance > 30
                SPLITTER_HOU.SplitterDistance = SPLITTER_HOU.SplitterDistance - 4
            Loop

            F8.Enabled = False
            ' Once the hint has been turned off, the switch ends here, without it.
            If tsm_KOBLA.Checked = True Then
                Exit Sub
            End If

            ASKText = ""
            PutItemID(ASKText, "T0", "Markieren Sie jetzt das zu kopierende/verschiebende Blatt.")
            PutItemID(ASKText, "T1", "Geben Sie dann im Feld 'Neue Blattnummer' die gewünschte neue Blattnummer ein.")
            PutItemID(ASKText, "T2", "Nach dem Auslösen mit 'F3' können Sie dann entscheiden, ob kopiert oder verschoben werden soll.")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "Anmerkung: Beim Verschieben [=Umbenennen] existiert anschließend das 'alte' Blatt nicht mehr!")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "Diesen Hinweis nicht mehr anzeigen")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()

            ' Result 1 keeps the ebene 2 layout, and 3 also stores "don't show again" in
            ' tsm_KOBLA. Any other result falls through to the block below, which switches back to
            ' ebene 1.
            If DollarStatus = 1 Then
                Exit Sub
            End If
            If DollarStatus = 3 Then
                tsm_KOBLA.Checked = True
                Exit Sub
            End If

        End If


        MEANZ.Visible = True
        ANZ_EP.Visible = True
        SUEIN.Visible = True
        B_SUCH.Visible = True
        BLANZ.Visible = False
        LB_BNR_NEU.Visible = False
        BNR_NEU.Visible = False
        ebene = 1

        ' Grows in steps of 4 until the saved distance is reached or passed. From 30 back to 150
        ' takes 30 steps. If the start is not a multiple of 4 from the target, it can overshoot by
        ' up to 3.
        Do While SPLITTER_HOU.SplitterDistance < Splitter_HOU_ORG
            SPLITTER_HOU.SplitterDistance = SPLITTER_HOU.SplitterDistance + 4
        Loop

        MEANZ.Focus()
        F8.Enabled = True

    End Sub


    Private Sub BNR_NEU_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BNR_NEU.Enter
        ' Active-field colours; Leave sets the display colours back.
        BNR_NEU.Appearance.ForeColor = FARBE_AKT_V
        BNR_NEU.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Neue Aufmaßblattnummer eingeben, dann mit 'Enter' auslösen.")
        ' Repaints at once so the colours and status text show before further input.
        Me.Refresh()

    End Sub

    Private Sub BNR_NEU_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BNR_NEU.KeyDown
        ' Only Enter, which moves focus to F3, and key code 127, which clicks F7, do anything; the
        ' other listed keys are caught with no action.
        Select Case e.KeyValue
            Case 38       'up-arrow
            Case 40       'down
            Case 39     '->
            Case 37      '<-
            Case 34      'page down
            Case 36      'Pos1
            Case 13      'Enter
                F3.Focus()
            Case 127
                F7.PerformClick()
            Case 35      'End Ende
        End Select
    End Sub

    Private Sub BNR_NEU_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BNR_NEU.Leave
        BNR_NEU.Appearance.ForeColor = FARBE_ANZ_V
        BNR_NEU.Appearance.BackColor = FARBE_ANZ_H

        ' Clears the hint that Enter set, then repaints at once.
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
End Class
