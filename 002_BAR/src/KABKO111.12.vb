' Drives the form that copies a project to a new target project number: menu commands, the grid
' OZANZ whose MARK column picks rows, the target field H_ZIEL with four copy-option checkboxes,
' and hover styling of the F2, F7 and F8 buttons. Keyboard control runs along a fixed focus chain:
' H_ZIEL, CB_KAL, CB_MAS, CB_AUS, CB_EP0, then F8. Pressing F16 in any checkbox clicks F7. The
' form-level StartMerker flag makes some menu handlers do nothing during startup, and user
' messages are built in the shared ASKText and shown through ASK after DollarStatus is reset to 0.
' Grid marks are set in two ways: all at once by B_MARK, or from the current cell selection by
' B_SELECT and its context-menu entry.
Imports System.Data.Odbc
Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABKO111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Menue"

    ' ***************************************************************************************
    '
    ' (keine Meldung)
    '
    ' Parameter: 
    '
    ' ***************************************************************************************
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click

        ' The toolbar button only forwards to the menu item, so both run the same window-reset
        ' code in tsm_NORM_Click.
        tsm_NORM.PerformClick()

    End Sub

    ' ************************************************************************************************
    '
    ' (keine Meldung)
    '
    ' Parameter: 
    '
    ' ************************************************************************************************
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click


        ' While StartMerker is True the reset is skipped, so a click raised while the form is
        ' still being set up neither moves nor resizes it.
        If StartMerker = True Then
            Exit Sub
        End If

        ' X_POS and Y_POS are form-level fields; they are reset to the desktop's top-left corner
        ' and then passed to SetDesktopBounds below.
        X_POS = 0
        Y_POS = 0

        ' Fixed size of 580 by 800 pixels, read back from Width and Height when the bounds are
        ' applied.
        Me.Width = 580
        Me.Height = 800

        ' The window is put into normal state before the bounds are set, so a maximized or
        ' minimized form is restored and the 580 x 800 rectangle at 0,0 applies to the visible
        ' window.
        Me.WindowState = FormWindowState.Normal

        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)


        ' L_SETZE_VG runs last, after the form already has its new position and size.
        L_SETZE_VG()


    End Sub

    ' ***************************************************************************************
    '
    ' (keine Meldung)
    '
    ' Parameter: 
    '
    ' ***************************************************************************************
    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click

        ' The tooltip component simply follows the checked state of the menu item, which toggles
        ' on click.
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If

        ' Reopening the options drop-down keeps the menu on screen after the click, so several
        ' options can be changed in a row.
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ' ***************************************************************************************
    '
    ' (keine Meldung)
    '
    ' Parameter: 
    '
    ' ***************************************************************************************
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click

        ' The command is created before the Try so that the Finally block can always reach and
        ' dispose it.
        Dim kbcmd As New OdbcCommand
        Dim DRVOR As String

        kbcmd.Parameters.Clear()

        Try

            kbcmd.Connection = cnnPGMKAIBS

            ' ODBC placeholders are positional: the first ? receives "GLOBAL" and the second
            ' "ALLE", in the order the parameters are added, not by the names passed to Add.
            kbcmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            kbcmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            kbcmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            kbcmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = kbcmd

            ' The table is cleared before filling, so no rows from an earlier lookup remain and
            ' Rows(0) below always comes from this query.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            DRVOR = ""

            ' Without a global settings row there is no place to read the info directory from, so
            ' the user gets a message and the help window is not opened.
            If dtKAVOR.Rows.Count = 0 Then
                ' ASKText is rebuilt from empty: T0 carries the message, B0 the only button label
                ' "OK", and the remaining T and B keys are set empty.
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
                ' DollarStatus is reset to 0 right before ASK, the same order used for the message
                ' in H_ZIEL_Leave.
                DollarStatus = 0

                ASK()
                Exit Sub

            End If

            ' Only the first matching row is used; any further rows with the same PROGRAMM and
            ' BENUTZER are ignored.
            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")

            ' The INFO item is taken from the keyed DRVOR text, trimmed, and given this form's
            ' subfolder; for example an item " C:\Info " becomes "C:\Info\Kopieren Projekt" in
            ' PROGRAMM_INFO.
            PROGRAMM_INFO = GetItemID(DRVOR, "INFO")
            PROGRAMM_INFO = iBSStr(PROGRAMM_INFO).Trim & "\Kopieren Projekt"

        Catch ex As Exception

            ' Fehlermeldung aufnehmen
            Dim FMTEXT As String = ""
            ' The Fehlermeldung object is created only to record the error; the Exit Sub then
            ' skips opening the help window.
            Dim Fehlermeldung As New Fehlermeldung(New StackTrace(), ex, False, FMTEXT)
            Exit Sub

        Finally
            ' Finally also runs after the Exit Sub above, so the command is disposed on every
            ' path. Any exception in the lookup is reported, and the help window is then not
            ' opened.
            If Not kbcmd Is Nothing Then kbcmd.Dispose()
        End Try
        ' ***********************************************************************************************

        Dim ANZINFO As New ANZINFO

        ' As an owned form, ANZINFO stays in front of this form and is minimized and closed
        ' together with it, yet still gets its own taskbar entry.
        Me.AddOwnedForm(ANZINFO)
        ANZINFO.ShowInTaskbar = True
        ' The help window takes over this form's caption.
        ANZINFO.Text = Me.Text

        Try

            ' Show is non-modal, so this form stays usable while the help is open; Activate brings
            ' the new window to the front. Errors here are recorded and not passed on.
            ANZINFO.Show()
            ANZINFO.Activate()

        Catch ex As Exception

            ' Fehlermeldung aufnehmen
            Dim FMTEXT As String = ""

            Dim Fehlermeldung As New Fehlermeldung(New StackTrace(), ex, False, FMTEXT)

        Finally

        End Try

    End Sub

    ' ***************************************************************************************
    '
    ' (keine Meldung)
    '
    ' Parameter: 
    '
    ' ***************************************************************************************
    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click

        ' Delegates completely to KAS111; this form does nothing before or after the call.
        KAS111.KAS111_FASTVIEWER_CLIENT()

    End Sub

#End Region

#Region "Checkboxen"

    ' ***************************************************************************************
    '
    ' (keine Meldung)
    '
    ' Parameter: 
    '
    ' ***************************************************************************************
    Private Sub B_MARK_Click(sender As Object, e As EventArgs) Handles B_MARK.Click

        ' The caption is toggled first, and the loop reads the new caption: clicking "Alle
        ' Markieren" turns it into "Alle Demarkieren" and sets every MARK to True, clicking "Alle
        ' Demarkieren" turns it back and clears every MARK. Any other caption behaves like "Alle
        ' Markieren".
        If B_MARK.Text = "Alle Demarkieren" Then
            B_MARK.Text = "Alle Markieren"
        Else
            B_MARK.Text = "Alle Demarkieren"
        End If

        Dim OZANZ_Enumerator As RowEnumerator
        Dim OZANZRow As UltraGridRow

        ' Each row the enumerator returns gets the same value, whatever its mark was before.
        OZANZ_Enumerator = OZANZ.Rows.GetEnumerator

        While OZANZ_Enumerator.MoveNext()

            OZANZRow = OZANZ_Enumerator.Current

            If B_MARK.Text = "Alle Markieren" Then
                OZANZRow.Cells("MARK").Value = False
            Else
                OZANZRow.Cells("MARK").Value = True
            End If

        End While


    End Sub


    ' ***************************************************************************************
    '
    ' (keine Meldung)
    '
    ' Parameter: 
    '
    ' ***************************************************************************************
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged

        ' Checked-state changes made while StartMerker is True do not run L_SCHRIST, so setting
        ' the item during startup triggers nothing.
        If StartMerker = True Then
            Exit Sub
        End If

        L_SCHRIST()

        ' As with the tooltip option, the options menu is reopened so it stays visible.
        tsm_OPTIONEN.ShowDropDown()

    End Sub


    ' ***************************************************************************************
    '
    ' (keine Meldung)
    '
    ' Parameter: 
    '
    ' ***************************************************************************************
    Private Sub H_ZIEL_Enter(sender As Object, e As EventArgs) Handles H_ZIEL.Enter

        ' FARBE_AKT_V and FARBE_AKT_H are shared highlight colours; the checkboxes use FARBE_AKT_H
        ' for their focus state too.
        H_ZIEL.Appearance.ForeColor = FARBE_AKT_V
        H_ZIEL.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Neue Zielprojektnummer.")
        ' Refresh repaints at once, so the status text and colours show before any further work.
        Refresh()

    End Sub

    ' ***************************************************************************************
    '
    '  (keine Meldung)
    '
    ' Parameter: keine 
    '
    '  ***************************************************************************************
    Private Sub H_ZIEL_KeyDown(sender As Object, e As KeyEventArgs) Handles H_ZIEL.KeyDown

        ' Down or Enter moves forward to CB_KAL, and Up keeps focus in this first field of the
        ' chain. The Right, Left, PageDown, Home and End cases do nothing and leave the key
        ' unhandled.
        Select Case e.KeyValue

            Case Windows.Forms.Keys.Up
                H_ZIEL.Focus()

            Case Windows.Forms.Keys.Down
                CB_KAL.Focus()

            Case Windows.Forms.Keys.Right

            Case Windows.Forms.Keys.Left

            Case Windows.Forms.Keys.PageDown

            Case Windows.Forms.Keys.Home

            Case Windows.Forms.Keys.Enter
                CB_KAL.Focus()

            Case Windows.Forms.Keys.End

        End Select

    End Sub

    ' ***************************************************************************************
    '
    ' (keine Meldung)
    '
    ' Parameter: 
    '
    ' ***************************************************************************************
    Private Sub H_ZIEL_Leave(sender As Object, e As EventArgs) Handles H_ZIEL.Leave

        ' Abr takes the IndexOf result: -1 when the character is absent, otherwise its position,
        ' with 0 meaning the first character.
        Dim Abr As Integer = 0
        Dim ZS As String = "."

        ' Twelve forbidden characters are checked in a fixed order, and the loop stops at the
        ' first one found, so only one message appears: for "12.3/A" the '.' at SW = 0 is reported
        ' and the '/' is never checked.
        For SW As Integer = 0 To 11

            If SW = 0 Then ZS = "."
            If SW = 1 Then ZS = "*"
            If SW = 2 Then ZS = "\"
            If SW = 3 Then ZS = "Ü"
            If SW = 4 Then ZS = "%"
            If SW = 5 Then ZS = "#"
            If SW = 6 Then ZS = "="
            If SW = 7 Then ZS = "?"
            If SW = 8 Then ZS = "<"
            If SW = 9 Then ZS = ">"
            If SW = 10 Then ZS = "|"
            If SW = 11 Then ZS = "/"

            Abr = H_ZIEL.Text.IndexOf(ZS)

            If Abr >= 0 Then

                ' The message names the forbidden character in T0; all other text and button keys
                ' except B0 are set empty, as in the info lookup.
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Projektkennung darf keinen '" & ZS & "' beinhalten.")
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

                ' The whole entry is replaced by PROJEKT_NR, not just the bad character, and focus
                ' goes back to the field so a new number can be typed.
                H_ZIEL.Value = PROJEKT_NR
                H_ZIEL.Focus()
                Exit For

            End If

        Next SW

    End Sub

    ' ***************************************************************************************
    '
    ' (keine Meldung)
    '
    ' Parameter: 
    '
    ' ***************************************************************************************
    Private Sub CB_KAL_Enter(sender As Object, e As EventArgs) Handles CB_KAL.Enter
        ' Each checkbox shows a status line for its option and takes the highlight colour on
        ' Enter; its Leave handler clears the status and restores the background.
        iBS_SetStatusText("Aktiviert: Kalkulationsdaten werden kopiert.")
        Refresh()
        CB_KAL.BackColor = FARBE_AKT_H

    End Sub

    ' ***************************************************************************************
    '
    '  (keine Meldung)
    '
    ' Parameter: keine 
    '
    '  ***************************************************************************************
    Private Sub CB_KAL_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_KAL.KeyDown

        ' Up goes back to H_ZIEL; Down or Enter moves on to CB_MAS.
        Select Case e.KeyValue

            Case Windows.Forms.Keys.Up
                H_ZIEL.Focus()

            Case Windows.Forms.Keys.Down
                CB_MAS.Focus()

            Case Windows.Forms.Keys.Right

            Case Windows.Forms.Keys.Left

            Case Windows.Forms.Keys.PageDown

            Case Windows.Forms.Keys.Home

            Case Windows.Forms.Keys.Enter
                CB_MAS.Focus()

            ' F16 in a checkbox clicks F7 directly, so it can be started from any of the four
            ' options without leaving the keyboard.
            Case Windows.Forms.Keys.F16
                F7.PerformClick()

            Case Windows.Forms.Keys.End

        End Select

    End Sub

    ' ***************************************************************************************
    '
    ' (keine Meldung)
    '
    ' Parameter: 
    '
    ' ***************************************************************************************
    Private Sub CB_KAL_Leave(sender As Object, e As EventArgs) Handles CB_KAL.Leave

        iBS_SetStatusText("")
        Refresh()

        ' Restores an opaque background with red, green and blue each 240; the nested CType calls
        ' only turn the byte literals into Integer. Every checkbox Leave handler sets this same
        ' colour.
        CB_KAL.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), _
            Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))

    End Sub

    ' ***************************************************************************************
    '
    ' (keine Meldung)
    '
    ' Parameter: 
    '
    ' ***************************************************************************************
    Private Sub CB_MAS_Enter(sender As Object, e As EventArgs) Handles CB_MAS.Enter
        ' Same Enter pattern as CB_KAL, with the status line for this copy option.
        iBS_SetStatusText("Aktiviert: Mengenermittlungs- und Rechnungsdaten werden kopiert.")
        Refresh()
        CB_MAS.BackColor = FARBE_AKT_H

    End Sub

    ' ***************************************************************************************
    '
    '  (keine Meldung)
    '
    ' Parameter: keine 
    '
    '  ***************************************************************************************
    Private Sub CB_MAS_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_MAS.KeyDown

        ' Up goes back to CB_KAL; Down or Enter moves on to CB_AUS.
        Select Case e.KeyValue

            Case Windows.Forms.Keys.Up
                CB_KAL.Focus()

            Case Windows.Forms.Keys.Down
                CB_AUS.Focus()

            Case Windows.Forms.Keys.Right

            Case Windows.Forms.Keys.Left

            Case Windows.Forms.Keys.PageDown

            Case Windows.Forms.Keys.Home

            Case Windows.Forms.Keys.Enter
                CB_AUS.Focus()

            Case Windows.Forms.Keys.F16
                F7.PerformClick()

            Case Windows.Forms.Keys.End

        End Select

    End Sub

    ' ***************************************************************************************
    '
    ' (keine Meldung)
    '
    ' Parameter: 
    '
    ' ***************************************************************************************
    Private Sub CB_MAS_Leave(sender As Object, e As EventArgs) Handles CB_MAS.Leave

        iBS_SetStatusText("")
        Refresh()

        CB_MAS.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), _
            Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))

    End Sub

    ' ***************************************************************************************
    '
    ' (keine Meldung)
    '
    ' Parameter: 
    '
    ' ***************************************************************************************
    Private Sub CB_AUS_Enter(sender As Object, e As EventArgs) Handles CB_AUS.Enter
        ' Same Enter pattern as CB_KAL, with the status line for this copy option.
        iBS_SetStatusText("Aktiviert: Ausschreibungsdaten werden kopiert.")
        Refresh()
        CB_AUS.BackColor = FARBE_AKT_H

    End Sub

    ' ***************************************************************************************
    '
    '  (keine Meldung)
    '
    ' Parameter: keine 
    '
    '  ***************************************************************************************
    Private Sub CB_AUS_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_AUS.KeyDown

        ' Up goes back to CB_MAS; Down or Enter moves on to CB_EP0.
        Select Case e.KeyValue

            Case Windows.Forms.Keys.Up
                CB_MAS.Focus()

            Case Windows.Forms.Keys.Down
                CB_EP0.Focus()

            Case Windows.Forms.Keys.Right

            Case Windows.Forms.Keys.Left

            Case Windows.Forms.Keys.PageDown

            Case Windows.Forms.Keys.Home

            Case Windows.Forms.Keys.Enter
                CB_EP0.Focus()

            Case Windows.Forms.Keys.F16
                F7.PerformClick()

            Case Windows.Forms.Keys.End

        End Select

    End Sub

    ' ***************************************************************************************
    '
    ' (keine Meldung)
    '
    ' Parameter: 
    '
    ' ***************************************************************************************
    Private Sub CB_AUS_Leave(sender As Object, e As EventArgs) Handles CB_AUS.Leave

        iBS_SetStatusText("")
        Refresh()

        CB_AUS.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), _
            Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))

    End Sub

    ' ***************************************************************************************
    '
    ' (keine Meldung)
    '
    ' Parameter: 
    '
    ' ***************************************************************************************
    Private Sub CB_EP0_Enter(sender As Object, e As EventArgs) Handles CB_EP0.Enter
        ' Same Enter pattern; the status line says the target unit prices and invoicing unit
        ' prices will be set to 0.
        iBS_SetStatusText("Aktiviert: Die Ziel-EP's und die EP Faktura werden auf '0' gesetzt.")
        Refresh()
        CB_EP0.BackColor = FARBE_AKT_H

    End Sub

    ' ***************************************************************************************
    '
    '  (keine Meldung)
    '
    ' Parameter: keine 
    '
    '  ***************************************************************************************
    Private Sub CB_EP0_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_EP0.KeyDown

        ' Last checkbox in the chain: Up goes back to CB_AUS, while Down or Enter leave the
        ' options and focus the F8 button.
        Select Case e.KeyValue

            Case Windows.Forms.Keys.Up
                CB_AUS.Focus()

            Case Windows.Forms.Keys.Down
                F8.Focus()

            Case Windows.Forms.Keys.Right

            Case Windows.Forms.Keys.Left

            Case Windows.Forms.Keys.PageDown

            Case Windows.Forms.Keys.Home

            Case Windows.Forms.Keys.Enter
                F8.Focus()

            Case Windows.Forms.Keys.F16
                F7.PerformClick()

            Case Windows.Forms.Keys.End

        End Select

    End Sub

    ' ***************************************************************************************
    '
    ' (keine Meldung)
    '
    ' Parameter: 
    '
    ' ***************************************************************************************
    Private Sub CB_EP0_Leave(sender As Object, e As EventArgs) Handles CB_EP0.Leave

        iBS_SetStatusText("")
        Refresh()

        CB_EP0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), _
            Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))

    End Sub

#End Region

#Region "Contextmenu"

    ' ***************************************************************************************
    '
    ' (keine Meldung)
    '
    ' Parameter: 
    '
    ' ***************************************************************************************
    Private Sub cms_MARK_Click(sender As Object, e As EventArgs) Handles cms_MARK.Click

        ' The context-menu entry runs the same selection-to-mark logic as B_SELECT.
        B_SELECT.PerformClick()

    End Sub

    ' ***************************************************************************************
    '
    ' (keine Meldung)
    '
    ' Parameter: 
    '
    ' ***************************************************************************************
    Private Sub B_SELECT_Click(sender As Object, e As EventArgs) Handles B_SELECT.Click

        Dim dieZeile As UltraGridRow
        Dim OZANZ_Enumerator As RowEnumerator

        OZANZ_Enumerator = OZANZ.Rows.GetEnumerator

        While OZANZ_Enumerator.MoveNext()

            dieZeile = OZANZ_Enumerator.Current

            ' A row counts as chosen when any of its DROZ, KURZ, LVME or ME__ cells is selected.
            ' The mark is set and those four selections are cleared, so the mark replaces the
            ' highlight.
            If dieZeile.Cells("DROZ").Selected = True Or dieZeile.Cells("KURZ").Selected = True Or dieZeile.Cells("LVME").Selected = True Or dieZeile.Cells("ME__").Selected = True Then
                dieZeile.Cells("MARK").Value = True
                dieZeile.Cells("DROZ").Selected = False
                dieZeile.Cells("KURZ").Selected = False
                dieZeile.Cells("LVME").Selected = False
                dieZeile.Cells("ME__").Selected = False
            Else
                ' Rows without a selected cell lose their mark, so the result replaces earlier
                ' marks instead of adding to them; a click with no cells selected clears every
                ' mark.
                dieZeile.Cells("MARK").Value = False
            End If

        End While

    End Sub

#End Region

#Region "Buttons"

    ' ***************************************************************************************
    '
    ' (keine Meldung)
    '
    ' Parameter: 
    '
    ' ***************************************************************************************
    Private Sub F2_MouseEnter(sender As Object, e As EventArgs) Handles F2.MouseEnter

        ' On hover the button gets the FTAbs colour, an 8-point bold font of the FTAfx family, and
        ' the focus; a new Font object is created on every mouse enter.
        F2.ForeColor = FTAbs
        F2.Font = New System.Drawing.Font(FTAfx, 8, System.Drawing.FontStyle.Bold)
        F2.Focus()

    End Sub

    ' ***************************************************************************************
    '
    ' (keine Meldung)
    '
    ' Parameter: 
    '
    ' ***************************************************************************************
    Private Sub F2_MouseLeave(sender As Object, e As EventArgs) Handles F2.MouseLeave

        ' Mouse leave puts back the shared FTAbi colour and FTAf0 font, undoing the hover styling;
        ' focus stays where MouseEnter put it.
        F2.ForeColor = FTAbi
        F2.Font = FTAf0

    End Sub


    ' ***************************************************************************************
    '
    ' (keine Meldung)
    '
    ' Parameter: 
    '
    ' ***************************************************************************************
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter

        ' Same hover styling as F2, so F7 also takes the focus when the pointer enters it.
        F7.ForeColor = FTAbs
        F7.Font = New System.Drawing.Font(FTAfx, 8, System.Drawing.FontStyle.Bold)
        F7.Focus()

    End Sub

    ' ***************************************************************************************
    '
    ' (keine Meldung)
    '
    ' Parameter: 
    '
    ' ***************************************************************************************
    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave

        ' Restores F7 to the shared resting colour and font, as for F2.
        F7.ForeColor = FTAbi
        F7.Font = FTAf0

    End Sub


    ' ***************************************************************************************
    '
    ' (keine Meldung)
    '
    ' Parameter: 
    '
    ' ***************************************************************************************
    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter

        ' Same hover styling as F2; F8 is also the control the focus chain reaches from CB_EP0.
        F8.ForeColor = FTAbs
        F8.Font = New System.Drawing.Font(FTAfx, 8, System.Drawing.FontStyle.Bold)
        F8.Focus()

    End Sub

    ' ***************************************************************************************
    '
    ' (keine Meldung)
    '
    ' Parameter: 
    '
    ' ***************************************************************************************
    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave

        ' Restores F8 to the shared resting colour and font, as for F2 and F7.
        F8.ForeColor = FTAbi
        F8.Font = FTAf0

    End Sub

#End Region


End Class
