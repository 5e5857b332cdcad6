' Menu handlers and helpers for a calculation form. One group opens side windows: the info viewer,
' whose folder is read from the global settings row in KAVOR, and modal dialogs that disable this
' form while open. Another group switches between the TLEIN entry view and the EKT panel, which
' holds the TLEKT and EKTTL grids. Cursor moves between those two grids go through L_TLEKT_UP,
' KABTL and L_ANZ_EKTTL. State is shared through module fields such as LEPO, tlekt_akt,
' StartMerker, ErfassungsArt and DollarStatus. DollarStatus is reset before each dialog and
' checked afterwards to decide whether a tree is reloaded.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports GL
Imports GL.GLModule
Imports GL.UFModule
Imports BAR.BAR_Subs
Imports BAR.BAR_Global

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        'Aktuelle INFO Datei öffnen
        L_INFO()
    End Sub

    ''' <summary>
    ''' Builds PROGRAMM_INFO from the INFO entry of the global settings, then shows ANZINFO as a
    ''' non-modal window owned by this form. A missing settings row shows a warning and stops before
    ''' any window opens.
    ''' </summary>
    Private Sub L_INFO()

        'Aktuelle INFO Datei öffnen
        Dim pfad1 As String = ""

        Dim cmdDB As New OdbcCommand

        'GLOBAL EINSTELLUNG MERKEN
        Dim DRVOR As String
        cmdDB.Parameters.Clear()
        Dim ANZINFO As ANZINFO

        Try

            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            ' ODBC binds the ? placeholders by position, not by parameter name, so PROGRAMM must
            ' be added before BENUTZER to match the SQL.
            cmdDB.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmdDB.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"

            cmdDB.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdDB

            ' The shared table is emptied first so that Fill leaves only the rows of this query in
            ' it.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            pfad1 = ""

            If dtKAVOR.Rows.Count = 0 Then

                ' ASKText is rebuilt from empty, and every text key and button key is written.
                ' Only T0 and B0 carry text, so the dialog shows one message with a single OK
                ' button.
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
                PutItemID(ASKText, "BI", "W")

                DollarStatus = 0
                ASK()
                Exit Sub

            End If

            ' Only the first settings row is used. DRVOR is an item-ID string, and GetItemID takes
            ' its INFO entry. For example, an INFO entry of "C:\Doku " gives PROGRAMM_INFO =
            ' "C:\Doku\215 TL-Kalkulation".
            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            pfad1 = GetItemID(DRVOR, "INFO")
            PROGRAMM_INFO = iBSStr(pfad1).Trim & "\" & "215 TL-Kalkulation"


        Catch ex As Exception

            'DB-FEHLER
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
            ' A database error ends here with a message, and ANZINFO is not opened.
            Dim st As New StackTrace(True)
            Dim FM As New Fehlermeldung(st, ex, False)
            Exit Sub

        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()

        End Try

        'INFO Datei anzeigen
        ANZINFO = New ANZINFO
        ' As an owned form, the info window stays in front of this form and is minimized and
        ' closed together with it.
        Me.AddOwnedForm(ANZINFO)
        ANZINFO.ShowInTaskbar = True
        ANZINFO.Text = Me.Text

        Try

            ' Show is non-modal, so the user can keep working in the calculation while the info
            ' window stays open.
            ANZINFO.Show()
            ANZINFO.Activate()

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim FM As New Fehlermeldung(st, ex, False)
            Exit Sub

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' The menu item works as a toggle, and its Checked state after the click picks the mode.
    ''' Checked sets ErfassungsArt "E", mirrors the toolbar button, swaps TLEIN for the EKT panel,
    ''' loads the grids for LEPO and puts the cursor into BEZ. Unchecked sets ErfassungsArt "T" and
    ''' reloads the TLEIN view.
    ''' </summary>
    Private Sub tsm_EKT_Click(sender As Object, e As EventArgs) Handles tsm_EKT.Click

        If tsm_EKT.Checked = True Then
            ' StartMerker is raised only in this branch while the grids are shown and loaded. It
            ' is lowered at the end of the method on both branches.
            StartMerker = True
            ErfassungsArt = "E"
            tsb_EKT.Checked = True
            TLEIN.Hide()
            Panel_EKT.Show()
            TLEKT.Show()
            EKTTL.Show()
            L_TLEKT_ANZ(LEPO)

            TLEKT.Focus()
            TLEKT.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            ' If TLEKT has no active row, for example because the grid is empty, the exception is
            ' swallowed and focus simply stays on the grid.
            Try
                TLEKT.ActiveRow.Cells("BEZ").Activated = True
                TLEKT.PerformAction(UltraWinGrid.UltraGridAction.ActivateCell, False, False)
            Catch ex As Exception
            End Try

        Else
            ErfassungsArt = "T"
            tsb_EKT.Checked = False
            TLEIN.Show()
            Panel_EKT.Hide()
            L_ANZ_TL(LEPO)
            L_AUF_MIT()
        End If

        StartMerker = False

    End Sub

    ''' <summary>
    ''' Checked stacks the two EKT grids above each other (horizontal splitter); unchecked places
    ''' them side by side. The splitter is sized to Panel_EKT before splitter_ekt_dis is applied, so
    ''' the stored distance is measured against the current panel size.
    ''' </summary>
    Private Sub tsm_EKT_Q_Click(sender As Object, e As EventArgs) Handles tsm_EKT_Q.Click
        StartMerker = True

        If tsm_EKT_Q.Checked = True Then
            SPLITTER_EKT.Show()
            SPLITTER_EKT.Orientation = Orientation.Horizontal
            SPLITTER_EKT.Width = Panel_EKT.Width
            SPLITTER_EKT.Height = Panel_EKT.Height
            SPLITTER_EKT.SplitterDistance = splitter_ekt_dis
        Else
            SPLITTER_EKT.Show()
            SPLITTER_EKT.Orientation = Orientation.Vertical
            SPLITTER_EKT.Width = Panel_EKT.Width
            SPLITTER_EKT.Height = Panel_EKT.Height
            SPLITTER_EKT.SplitterDistance = splitter_ekt_dis

        End If
        StartMerker = False

        ' Reopening the Options menu and its EKT submenu keeps the menu open after the click, so
        ' several options can be changed in one go.
        tsm_OPTIONEN.ShowDropDown()
        tsm_EKT.ShowDropDown()

        Exit Sub

    End Sub

    Private Sub tsm_EKT_AUTO_Click(sender As Object, e As EventArgs) Handles tsm_EKT_AUTO.Click

        ' Reopens the Options menu after the click, so the menu does not close when this option is
        ' changed.
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Commits the pending edit in TLEKT and saves it through L_TLEKT_UP. It then locks TLEKT and
    ''' puts the cursor on the first EKTTL row whose EP_ is 0. For example, with EP_ values 12.5, 0
    ''' and 0, the second row is chosen. If no row matches, TLEKT stays disabled and no EKTTL cell
    ''' is activated.
    ''' </summary>
    Private Sub tsm_EKTTL_Click(sender As Object, e As EventArgs) Handles tsm_EKTTL.Click

        TLEKT.PerformAction(UltraWinGrid.UltraGridAction.SaveRow)
        TLEKT.PerformAction(UltraWinGrid.UltraGridAction.DeactivateCell)
        L_TLEKT_UP()

        TLEKT.Enabled = False
        EKTTL.Focus()
        Try

            For Each einzelzeile As UltraWinGrid.UltraGridRow In EKTTL.Rows
                If einzelzeile.Cells("EP_").Value = 0 Then
                    EKTTL.ActiveRow = einzelzeile
                    EKTTL.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                    ' The start column follows the search option: SDA for article search, SNR for
                    ' master-number search, and BEZ otherwise.
                    If tsm_AUF_MIT_ART.Checked = True Then
                        EKTTL.ActiveRow.Cells("SDA").Activated = True
                    ElseIf tsm_AUF_MIT_SNR.Checked = True Then
                        EKTTL.ActiveRow.Cells("SNR").Activated = True
                    Else
                        EKTTL.ActiveRow.Cells("BEZ").Activated = True
                    End If
                    EKTTL.PerformAction(UltraWinGrid.UltraGridAction.ActivateCell, False, False)
                    Exit Sub

                End If
            Next

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim FM As New Fehlermeldung(st, ex, False)
            Exit Sub

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Returns from EKTTL to TLEKT. It first clears every activated or selected EKTTL cell; an
    ''' error there ends the method silently. Then it reloads KABTL for firm, project, LEPO and
    ''' tlekt_akt and copies that record into TLEKT's active row. Finally it re-enables TLEKT and
    ''' places the cursor.
    ''' </summary>
    Private Sub tsm_TLEKT_Click(sender As Object, e As EventArgs) Handles tsm_TLEKT.Click

        Try
            For Each Einzelzeile As UltraWinGrid.UltraGridRow In EKTTL.Rows
                For Each einzelzelle As UltraWinGrid.UltraGridCell In Einzelzeile.Cells
                    If einzelzelle.Activated = True Then einzelzelle.Activated = False
                    If einzelzelle.Selected = True Then einzelzelle.Selected = False
                Next
            Next
        Catch ex As Exception
            Exit Sub
        End Try

        Dim cmdDB As New OdbcCommand

        Try

            cmdDB.Parameters.Clear()
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR = ?"

            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdDB.Parameters.Add("OZ", OdbcType.Char).Value = LEPO
            cmdDB.Parameters.Add("NR", OdbcType.Int).Value = tlekt_akt

            cmdDB.CommandType = CommandType.Text
            daKABTL.SelectCommand = cmdDB

            dtKABTL.Clear()
            ' A new table is filled, so only the columns and rows of this query are present in
            ' dtKABTL.
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)

            If dtKABTL.Rows.Count > 0 Then

                Try
                    ' Text fields are copied trimmed and numeric fields go through iBSDec. The
                    ' cost column KOS is written into the grid's EP_ column. If there is no active
                    ' row, the method ends here, before the re-enable steps below.
                    TLEKT.ActiveRow.Cells("TNR").Value = iBSStr(dtKABTL.Rows(0).Item("NR")).Trim
                    TLEKT.ActiveRow.Cells("SNR").Value = iBSStr(dtKABTL.Rows(0).Item("STAMM")).Trim
                    TLEKT.ActiveRow.Cells("BEZ").Value = iBSStr(dtKABTL.Rows(0).Item("BEZ")).Trim
                    TLEKT.ActiveRow.Cells("ME_").Value = iBSStr(dtKABTL.Rows(0).Item("ME")).Trim
                    TLEKT.ActiveRow.Cells("RAF").Value = iBSStr(dtKABTL.Rows(0).Item("RAF")).Trim
                    TLEKT.ActiveRow.Cells("RAL").Value = iBSStr(dtKABTL.Rows(0).Item("RAL")).Trim
                    TLEKT.ActiveRow.Cells("FAK").Value = iBSDec(dtKABTL.Rows(0).Item("FAK"))
                    TLEKT.ActiveRow.Cells("LEI").Value = iBSDec(dtKABTL.Rows(0).Item("LEI"))
                    TLEKT.ActiveRow.Cells("STD").Value = iBSDec(dtKABTL.Rows(0).Item("STD"))
                    TLEKT.ActiveRow.Cells("EP_").Value = iBSDec(dtKABTL.Rows(0).Item("KOS"))

                Catch ex As Exception
                    Exit Sub

                End Try
            End If


        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim FM As New Fehlermeldung(st, ex, False)
            Exit Sub

        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()

        End Try
        TLEKT.Enabled = True
        TLEKT.Focus()

        Try

            ' The cursor goes to BEZ of the row whose TNR equals tlekt_akt, and EKTTL is reloaded
            ' for that line. This call only happens when such a row exists.
            For Each einzelzeile As UltraWinGrid.UltraGridRow In TLEKT.Rows
                If einzelzeile.Cells("TNR").Value = tlekt_akt Then
                    einzelzeile.Cells("BEZ").Activated = True
                    einzelzeile.Cells("BEZ").Selected = True
                    TLEKT.PerformAction(UltraWinGrid.UltraGridAction.ActivateCell, False, False)
                    L_ANZ_EKTTL(LEPO, tlekt_akt)
                    Exit Sub

                End If
            Next

        Catch ex As Exception
        End Try

        Try
            ' Fallback when no row matches tlekt_akt: activate BEZ in the first row only, without
            ' reloading EKTTL.
            For Each einzeleitrag As UltraWinGrid.UltraGridRow In TLEKT.Rows
                einzeleitrag.Cells("BEZ").Activated = True
                einzeleitrag.Cells("BEZ").Selected = True
                TLEKT.PerformAction(UltraWinGrid.UltraGridAction.ActivateCell, False, False)
                Exit For
            Next


        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Opens the KABNR220 dialog for the given OZ and afterwards reloads the positions and the OZ
    ''' view. Archived projects (ARCHIV "T") are skipped. A missing dtKASPST row is ignored and the
    ''' method carries on.
    ''' </summary>
    Private Sub L_NR(_oz As String)

        Try
            If iBSStr(dtKASPST.Rows(0).Item("ARCHIV")).Trim = "T" Then Exit Sub
        Catch ex As Exception
        End Try

        ' With an empty OZ, the cost-type totals are zeroed first. If L_KA_UP stops early because
        ' no cost types exist, the dialog still opens.
        If _oz = "" Then
            L_KA_UP()
        End If


        Dim KABNR220 = New KABNR220
        KABNR220.ShowInTaskbar = False
        KABNR220.OZ = _oz

        Try

            ' The form stays disabled while the dialog is open. Finally re-enables it even if the
            ' dialog throws, but the reload below then does not run.
            Enabled = False ' Damit dieses Fenster gesperrt ist
            KABNR220.ShowDialog()
            KABNR220.Dispose()


        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim FM As New Fehlermeldung(st, ex, False)
            Exit Sub

        Finally
            Enabled = True

        End Try

        L_HOLE_PS()
        L_ANZ_OZ(LEPO)


    End Sub

    ''' <summary>
    ''' Loads every cost type of the current firm and project, ordered by NUMMER. It sets the 16
    ''' cost and hour columns to 0 in memory and writes them back with daKABKOA.Update. The status
    ''' text is cleared only on success; when no rows are found or an error occurs, it stays on
    ''' screen.
    ''' </summary>
    Public Sub L_KA_UP()
        iBS_SetStatusText("Nullsetzen der Kostenarten aktiv...")
        ' Refresh repaints the form so the status text shows before the blocking database work
        ' starts.
        Refresh()

        Dim cmdDB As New OdbcCommand

        Try
            cmdDB.Parameters.Clear()
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KABKOA " & "WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER"

            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR

            cmdDB.CommandType = CommandType.Text
            daKABKOA.SelectCommand = cmdDB

            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)
            If dtKABKOA.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Kostenarten gefunden!")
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

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim FM As New Fehlermeldung(st, ex, False)
            Exit Sub

        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()

        End Try

        ' Each loaded row is modified; for example, 3 cost types produce 3 changed rows for
        ' Update. Columns not listed here keep their stored values.
        For zaehler As Integer = 0 To dtKABKOA.Rows.Count - 1
            dtKABKOA.Rows(zaehler).Item("KOS_D") = 0
            dtKABKOA.Rows(zaehler).Item("KOS_I") = 0
            dtKABKOA.Rows(zaehler).Item("KOS_U") = 0
            dtKABKOA.Rows(zaehler).Item("KOS_F") = 0
            dtKABKOA.Rows(zaehler).Item("KOS_V") = 0
            dtKABKOA.Rows(zaehler).Item("KOS_NEP") = 0
            dtKABKOA.Rows(zaehler).Item("KOS_VA") = 0
            dtKABKOA.Rows(zaehler).Item("KOS_FA") = 0
            dtKABKOA.Rows(zaehler).Item("KOS_GS") = 0
            dtKABKOA.Rows(zaehler).Item("KOS_IST") = 0
            dtKABKOA.Rows(zaehler).Item("STUNDEN") = 0
            dtKABKOA.Rows(zaehler).Item("STUNDEN_F") = 0
            dtKABKOA.Rows(zaehler).Item("STD_VA") = 0
            dtKABKOA.Rows(zaehler).Item("STD_FA") = 0
            dtKABKOA.Rows(zaehler).Item("STD_GS") = 0
            dtKABKOA.Rows(zaehler).Item("STD_IST") = 0

        Next

        Try

            ' Update writes back only rows whose state changed, which after the loop means every
            ' loaded row.
            daKABKOA.Update(dtKABKOA)

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim FM As New Fehlermeldung(st, ex, False)
            Exit Sub
        End Try

        iBS_SetStatusText("")
        Refresh()

    End Sub

    ''' <summary>
    ''' DollarStatus is reset before the dialog. The MA tree is reloaded only if it is still 0 after
    ''' the dialog closes, so a nonzero value set during the dialog skips the reload. Enabled is
    ''' restored in Finally.
    ''' </summary>
    Private Sub tsm_KASMA020_Click(sender As Object, e As EventArgs) Handles tsm_KASMA020.Click

        DollarStatus = 0

        Dim KASMA020 = New KASMA020
        KASMA020.ShowInTaskbar = False

        Try

            Enabled = False
            KASMA020.ShowDialog()
            KASMA020.Dispose()

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim FM As New Fehlermeldung(st, ex, False)
            Exit Sub

        Finally
            Enabled = True

        End Try

        If DollarStatus = 0 Then
            L_MA_TREE()
        End If


        Exit Sub

    End Sub

    ''' <summary>
    ''' Same pattern as the dialog handler above, with KASGE022 followed by a reload of the GE tree
    ''' when DollarStatus is still 0.
    ''' </summary>
    Private Sub tsm_KASGE022_Click(sender As Object, e As EventArgs) Handles tsm_KASGE022.Click
        DollarStatus = 0

        Dim KASGE022 = New KASGE022
        KASGE022.ShowInTaskbar = False

        Try

            Enabled = False
            KASGE022.ShowDialog()
            KASGE022.Dispose()

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim FM As New Fehlermeldung(st, ex, False)
            Exit Sub

        Finally
            Enabled = True

        End Try

        If DollarStatus = 0 Then
            L_GE_TREE()
        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' Same pattern, but closing KASLO024 reloads the tree through L_TL_TREE.
    ''' </summary>
    Private Sub tsm_KASLO024_Click(sender As Object, e As EventArgs) Handles tsm_KASLO024.Click
        DollarStatus = 0

        Dim KASLO024 = New KASLO024
        KASLO024.ShowInTaskbar = False

        Try

            Enabled = False
            KASLO024.ShowDialog()
            KASLO024.Dispose()

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim FM As New Fehlermeldung(st, ex, False)
            Exit Sub

        Finally
            Enabled = True

        End Try

        If DollarStatus = 0 Then
            L_TL_TREE()
        End If


        Exit Sub

    End Sub

    ''' <summary>
    ''' Same pattern, but closing KASTL030 reloads the tree through L_LO_TREE.
    ''' </summary>
    Private Sub tsm_KASTL030_Click(sender As Object, e As EventArgs) Handles tsm_KASTL030.Click

        DollarStatus = 0

        Dim KASTL030 = New KASTL030
        KASTL030.ShowInTaskbar = False

        Try

            Enabled = False
            KASTL030.ShowDialog()
            KASTL030.Dispose()

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim FM As New Fehlermeldung(st, ex, False)
            Exit Sub

        Finally
            Enabled = True

        End Try

        If DollarStatus = 0 Then
            L_LO_TREE()
        End If


        Exit Sub

    End Sub

    Private Sub tsm_POS_Click(sender As Object, e As EventArgs) Handles tsm_POS.Click
        ' Moving focus into OZ_DROZ raises its Enter event, which shows the input hint in the
        ' status bar.
        OZ_DROZ.Focus()
    End Sub

    Private Sub OZ_DROZ_Enter(sender As Object, e As EventArgs) Handles OZ_DROZ.Enter
        ' Refresh paints the hint at once, before the user starts typing.
        iBS_SetStatusText("Mit einzugebener Ordnungszahl aufsetzen [Kommas werden in Punkte umgesetzt!]")
        Refresh()
    End Sub
End Class
