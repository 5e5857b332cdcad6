' Part of the KAL370 form for printing the quantity determination: it handles focus, keyboard
' movement and menu actions for the print options. Each input control follows the same three-step
' pattern: Enter shows a status hint and the active colors, KeyDown moves focus along a fixed
' chain, and Leave clears the hint and restores the idle colors. The main chain runs CB_1BL,
' CB_UNZ, CB_EP, H_DATUM, H_SEITE, LIUEB, CB_EINBLA, CB_ERG, H_UZEI, H_KOM1 to H_KOM3, CB_PDF,
' CB_DRD, CB_VOR and then F8, and SB_VT with CB_WARTEN joins it at CB_PDF. Menu and toolbar
' handlers open other dialogs modally with this form disabled, then reload their data through
' L_HOLE_TX or L_HOLE_VT. Checkbox handlers keep CB_1OZ, CB_UNZ, CB_EINBLA and CB_PDF consistent,
' except while StartMerker is set.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports GL
Imports Ionic.Zip


Partial Public Class KAL370
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The checkbox Leave handlers restore the fixed light grey ARGB(255, 240, 240, 240) rather
    ''' than a FARBE constant, while the text fields use FARBE_ANZ_V and FARBE_ANZ_H.
    ''' </summary>
    Private Sub CB_1BL_Leave(sender As Object, e As EventArgs) Handles CB_1BL.Leave
        Call iBS_SetStatusText("")
        CB_1BL.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' Unlike most Enter handlers here, this one and CB_EP_Enter do not call L_SCHALTEN. The hint's
    ''' restriction to one position per page is enforced by CB_UNZ_CheckedChanged, which ticks
    ''' CB_1OZ.
    ''' </summary>
    Private Sub CB_UNZ_Enter(sender As Object, e As EventArgs) Handles CB_UNZ.Enter
        Call iBS_SetStatusText("Aktiviert: Es wird die Druckgruppe '160' für die Unterschriftenzeile ausgegeben [Nur bei aktivierter Option: Eine Position/Seite].")
        CB_UNZ.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Every KeyDown handler in this file follows one pattern. Up goes to the previous control, and
    ''' Down and Enter usually go to the next. The other listed keys are matched but do nothing.
    ''' e.Handled is never set, so the control still processes every key in its usual way.
    ''' </summary>
    Private Sub CB_UNZ_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_UNZ.KeyDown
        ' KeyValue holds only the key code without modifiers, so Shift+Down or Ctrl+Enter move
        ' focus the same way as the plain keys.
        Select Case e.KeyValue
            Case Keys.Up
                CB_1BL.Focus()
            Case Keys.Down
                CB_EP.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_EP.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub CB_UNZ_Leave(sender As Object, e As EventArgs) Handles CB_UNZ.Leave
        Call iBS_SetStatusText("")
        CB_UNZ.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub


    Private Sub CB_EP_Enter(sender As Object, e As EventArgs) Handles CB_EP.Enter
        Call iBS_SetStatusText("Aktiviert: Der EP/GP der Position wird in dem Feld 'EP_Optional' zusätzlich dem Formulardesigner zur Verfügung gestellt.")
        CB_EP.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_EP_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_EP.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_UNZ.Focus()
            Case Keys.Down
                H_DATUM.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                H_DATUM.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub CB_EP_Leave(sender As Object, e As EventArgs) Handles CB_EP.Leave
        Call iBS_SetStatusText("")
        CB_EP.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub


    ''' <summary>
    ''' Every text field calls L_SCHALTEN before it sets its own colors and hint.
    ''' </summary>
    Private Sub H_DATUM_Enter(sender As Object, e As EventArgs) Handles H_DATUM.Enter
        Call L_SCHALTEN()
        H_DATUM.ForeColor = FARBE_AKT_V
        H_DATUM.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("Druckdatum")
    End Sub
    ''' <summary>
    ''' Up leaves the main chain and goes to H_BLBIS. Enter moves on to H_SEITE, but Down has no
    ''' target here, so Down keeps the focus in this field.
    ''' </summary>
    Private Sub H_DATUM_KeyDown(sender As Object, e As KeyEventArgs) Handles H_DATUM.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_BLBIS.Focus()
            Case Keys.Down
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                H_SEITE.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub H_DATUM_Leave(sender As Object, e As EventArgs) Handles H_DATUM.Leave
        H_DATUM.ForeColor = FARBE_ANZ_V
        H_DATUM.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
    End Sub


    Private Sub H_SEITE_Enter(sender As Object, e As EventArgs) Handles H_SEITE.Enter
        Call L_SCHALTEN()
        H_SEITE.ForeColor = FARBE_AKT_V
        H_SEITE.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("Eventuell abweichender Seitenzähler [Keine Eingabe: Standard von '1' beginnend.].")
    End Sub
    Private Sub H_SEITE_KeyDown(sender As Object, e As KeyEventArgs) Handles H_SEITE.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_DATUM.Focus()
            Case Keys.Down
                LIUEB.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                LIUEB.Focus()
            Case Keys.F16
        End Select
    End Sub
    ''' <summary>
    ''' The reformat runs on every Leave, even when the value was not edited.
    ''' </summary>
    Private Sub H_SEITE_Leave(sender As Object, e As EventArgs) Handles H_SEITE.Leave
        H_SEITE.ForeColor = FARBE_ANZ_V
        H_SEITE.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        ' The value iBSInt returns is formatted with "###". For example, 7 gives "7" and 1234
        ' gives "1234", but 0 gives an empty string. A zero or blank entry therefore ends up
        ' blank, which the hint describes as the default count starting at 1.
        H_SEITE.Value = iBSInt(H_SEITE.Value).ToString("###")
    End Sub


    Private Sub LIUEB_Enter(sender As Object, e As EventArgs) Handles LIUEB.Enter
        Call L_SCHALTEN()
        LIUEB.ForeColor = FARBE_AKT_V
        LIUEB.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("Überschrift für den Druck der Mengenermittlung. Dieses Feld kann dann im Formulardesigner über 'Listueberschrift' im Kopfdruck gedruckt werden.")
    End Sub
    Private Sub LIUEB_KeyDown(sender As Object, e As KeyEventArgs) Handles LIUEB.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_SEITE.Focus()
            Case Keys.Down
                CB_EINBLA.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_EINBLA.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub LIUEB_Leave(sender As Object, e As EventArgs) Handles LIUEB.Leave
        LIUEB.ForeColor = FARBE_ANZ_V
        LIUEB.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
    End Sub


    ''' <summary>
    ''' CB_EINBLA is cleared whenever CB_1OZ is ticked, so single-sheet printing and one position
    ''' per page are never both on through these handlers.
    ''' </summary>
    Private Sub CB_EINBLA_Enter(sender As Object, e As EventArgs) Handles CB_EINBLA.Enter
        Call L_SCHALTEN()
        Call iBS_SetStatusText("Aktiviert: Die Aufmaßblätter werden einzeln gedruckt.")
        CB_EINBLA.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_EINBLA_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_EINBLA.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                LIUEB.Focus()
            Case Keys.Down
                CB_ERG.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_ERG.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub CB_EINBLA_Leave(sender As Object, e As EventArgs) Handles CB_EINBLA.Leave
        Call iBS_SetStatusText("")
        CB_EINBLA.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub


    ''' <summary>
    ''' The status text states both the checked and the unchecked meaning, because unticking
    ''' suppresses the line result in the output.
    ''' </summary>
    Private Sub CB_ERG_Enter(sender As Object, e As EventArgs) Handles CB_ERG.Enter
        Call L_SCHALTEN()
        Call iBS_SetStatusText("Aktiviert: Das Ergebnis der Rechenzeile wird ausgegeben. Deaktiviert: Das Ergebnis wird nicht ausgegeben!")
        CB_ERG.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_ERG_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_ERG.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_EINBLA.Focus()
            Case Keys.Down
                H_UZEI.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                H_UZEI.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub CB_ERG_Leave(sender As Object, e As EventArgs) Handles CB_ERG.Leave
        Call iBS_SetStatusText("")
        CB_ERG.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub


    Private Sub H_UZEI_Enter(sender As Object, e As EventArgs) Handles H_UZEI.Enter
        Call L_SCHALTEN()
        H_UZEI.ForeColor = FARBE_AKT_V
        H_UZEI.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("Unser Zeichen")
    End Sub
    Private Sub H_UZEI_KeyDown(sender As Object, e As KeyEventArgs) Handles H_UZEI.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_ERG.Focus()
            Case Keys.Down
                H_KOM1.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                H_KOM1.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub H_UZEI_Leave(sender As Object, e As EventArgs) Handles H_UZEI.Leave
        H_UZEI.ForeColor = FARBE_ANZ_V
        H_UZEI.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
    End Sub


    ''' <summary>
    ''' The comment fields H_KOM1 to H_KOM3 show an empty status text instead of a hint.
    ''' </summary>
    Private Sub H_KOM1_Enter(sender As Object, e As EventArgs) Handles H_KOM1.Enter
        Call L_SCHALTEN()
        H_KOM1.ForeColor = FARBE_AKT_V
        H_KOM1.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("")
    End Sub
    Private Sub H_KOM1_KeyDown(sender As Object, e As KeyEventArgs) Handles H_KOM1.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_UZEI.Focus()
            Case Keys.Down
                H_KOM2.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                H_KOM2.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub H_KOM1_Leave(sender As Object, e As EventArgs) Handles H_KOM1.Leave
        H_KOM1.ForeColor = FARBE_ANZ_V
        H_KOM1.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
    End Sub


    ''' <summary>
    ''' When the options group is open, clicking B_OPTIONEN toggles it, so entering this field
    ''' collapses the group. This runs before L_SCHALTEN and the recoloring.
    ''' </summary>
    Private Sub H_KOM2_Enter(sender As Object, e As EventArgs) Handles H_KOM2.Enter
        If (GB_OPTIONEN.Visible = True) Then
            Call B_OPTIONEN.PerformClick()
        End If
        Call L_SCHALTEN()
        H_KOM2.ForeColor = FARBE_AKT_V
        H_KOM2.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("")
    End Sub
    Private Sub H_KOM2_KeyDown(sender As Object, e As KeyEventArgs) Handles H_KOM2.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_KOM1.Focus()
            Case Keys.Down
                H_KOM3.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                H_KOM3.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub H_KOM2_Leave(sender As Object, e As EventArgs) Handles H_KOM2.Leave
        H_KOM2.ForeColor = FARBE_ANZ_V
        H_KOM2.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
    End Sub


    Private Sub H_KOM3_Enter(sender As Object, e As EventArgs) Handles H_KOM3.Enter
        Call L_SCHALTEN()
        H_KOM3.ForeColor = FARBE_AKT_V
        H_KOM3.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("")
    End Sub
    ''' <summary>
    ''' Down and Enter skip SB_VT and CB_WARTEN and go straight to CB_PDF. Those two controls form a
    ''' side chain that joins here.
    ''' </summary>
    Private Sub H_KOM3_KeyDown(sender As Object, e As KeyEventArgs) Handles H_KOM3.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_KOM2.Focus()
            Case Keys.Down
                CB_PDF.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_PDF.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub H_KOM3_Leave(sender As Object, e As EventArgs) Handles H_KOM3.Leave
        H_KOM3.ForeColor = FARBE_ANZ_V
        H_KOM3.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
    End Sub


    ''' <summary>
    ''' Refresh repaints the form and its children at once, so the new colors show immediately.
    ''' </summary>
    Private Sub SB_VT_Enter(sender As Object, e As EventArgs) Handles SB_VT.Enter
        Call L_SCHALTEN()
        SB_VT.ForeColor = FARBE_AKT_V
        SB_VT.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("Anzahl der Ausgaben bzw. Verteiler.")
        Refresh()
    End Sub
    ''' <summary>
    ''' Up has no target, so SB_VT is the head of its side chain. Down and Enter lead to CB_WARTEN.
    ''' </summary>
    Private Sub SB_VT_KeyDown(sender As Object, e As KeyEventArgs) Handles SB_VT.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
            Case Keys.Down
                CB_WARTEN.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                CB_WARTEN.Focus()
            Case Keys.End
        End Select
    End Sub
    Private Sub SB_VT_Leave(sender As Object, e As EventArgs) Handles SB_VT.Leave
        SB_VT.ForeColor = FARBE_ANZ_V
        SB_VT.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Refresh()
    End Sub


    Private Sub CB_WARTEN_Enter(sender As Object, e As EventArgs) Handles CB_WARTEN.Enter
        Call L_SCHALTEN()
        Call iBS_SetStatusText("Aktiviert: Nach jedem gedruckten Verteiler hält das Programm mit einer Meldung an.")
        CB_WARTEN.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Down and Enter rejoin the main chain at CB_PDF, the same target H_KOM3 uses.
    ''' </summary>
    Private Sub CB_WARTEN_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_WARTEN.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                SB_VT.Focus()
            Case Keys.Down
                CB_PDF.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_PDF.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub CB_WARTEN_Leave(sender As Object, e As EventArgs) Handles CB_WARTEN.Leave
        Call iBS_SetStatusText("")
        CB_WARTEN.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub


    ''' <summary>
    ''' CB_PDF is also switched on by CB_EM_Click when the mail option is ticked.
    ''' </summary>
    Private Sub CB_PDF_Enter(sender As Object, e As EventArgs) Handles CB_PDF.Enter
        Call L_SCHALTEN()
        Call iBS_SetStatusText("Aktiviert: Es wird eine PDF Datei erzeugt.")
        CB_PDF.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_PDF_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_PDF.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_WARTEN.Focus()
            Case Keys.Down
                CB_DRD.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_DRD.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub CB_PDF_Leave(sender As Object, e As EventArgs) Handles CB_PDF.Leave
        Call iBS_SetStatusText("")
        CB_PDF.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub


    Private Sub CB_DRD_Enter(sender As Object, e As EventArgs) Handles CB_DRD.Enter
        Call L_SCHALTEN()
        Call iBS_SetStatusText("Aktiviert: Es wird direkt auf den gewählten Drucker ausgegeben.")
        CB_DRD.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_DRD_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_DRD.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_PDF.Focus()
            Case Keys.Down
                CB_VOR.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_VOR.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub CB_DRD_Leave(sender As Object, e As EventArgs) Handles CB_DRD.Leave
        Call iBS_SetStatusText("")
        CB_DRD.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub


    Private Sub CB_VOR_Enter(sender As Object, e As EventArgs) Handles CB_VOR.Enter
        Call L_SCHALTEN()
        Call iBS_SetStatusText("Aktiviert: Die Standardvorschau wird ausgegeben.")
        CB_VOR.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Down and Enter end the chain on F8. CB_BA is not the Down target here, even though its own
    ''' Up key points back to CB_VOR.
    ''' </summary>
    Private Sub CB_VOR_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_VOR.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_DRD.Focus()
            Case Keys.Down
                F8.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                F8.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub CB_VOR_Leave(sender As Object, e As EventArgs) Handles CB_VOR.Leave
        Call iBS_SetStatusText("")
        CB_VOR.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub


    ''' <summary>
    ''' BAUAKTE is read each time the field is entered, so the hint always shows its current value.
    ''' </summary>
    Private Sub CB_BA_Enter(sender As Object, e As EventArgs) Handles CB_BA.Enter
        Call L_SCHALTEN()
        Call iBS_SetStatusText("Aktiviert: Die PDF Datei wird in der Bauakte: " & BAUAKTE & "gespeichert.")
        CB_BA.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Up returns to CB_VOR, and Down and Enter go on to F8, like CB_VOR itself.
    ''' </summary>
    Private Sub CB_BA_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_BA.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_VOR.Focus()
            Case Keys.Down
                F8.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                F8.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub CB_BA_Leave(sender As Object, e As EventArgs) Handles CB_BA.Leave
        Call iBS_SetStatusText("")
        CB_BA.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub


    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        ' Only delegates to KAS111; nothing on this form changes.
        Call KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub


    ''' <summary>
    ''' The INFO path is found in three steps. The global settings row is read from KAVOR, the
    ''' "INFO" item is taken from its DRVOR column, and a fixed subfolder is appended into
    ''' PROGRAMM_INFO. Only then is the viewer opened. If no row exists, a message is shown and no
    ''' viewer opens.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        Dim cmd As New System.Data.Odbc.OdbcCommand
        Dim strINFO_Verzeichnis As String
        ' cmd is disposed in Finally, and that also runs when Exit Sub leaves the Try block, on
        ' both the missing-row path and the error path.
        With cmd
            .Parameters.Clear()
            Try
                .Connection = cnnPGMKAIBS
                ' ODBC binds the ? markers by position, so the parameter names are ignored and the
                ' order of the Add calls must match: PROGRAMM first, then BENUTZER.
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
                .CommandType = CommandType.Text
                ' The shared adapter and table are reused. dtKAVOR is cleared before Fill, because
                ' Fill appends rows, and an old row could otherwise end up as row 0.
                daKAVOR.SelectCommand = cmd
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                strINFO_Verzeichnis = ""
                ' The message is assembled in ASKText as ID-value items through PutItemID. Only T0
                ' and B0 carry text, and the others are set to empty. ASK then displays it, and
                ' the sub ends without opening the viewer.
                If dtKAVOR.Rows.Count = 0 Then
                    ASKText = ""
                    Call PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
                    Call PutItemID(ASKText, "T1", "")
                    Call PutItemID(ASKText, "T2", "")
                    Call PutItemID(ASKText, "T3", "")
                    Call PutItemID(ASKText, "T4", "")
                    Call PutItemID(ASKText, "T5", "")
                    Call PutItemID(ASKText, "B0", "OK")
                    Call PutItemID(ASKText, "B1", "")
                    Call PutItemID(ASKText, "B2", "")
                    Call PutItemID(ASKText, "B3", "")
                    Call PutItemID(ASKText, "B4", "")
                    Call PutItemID(ASKText, "B5", "")
                    Call PutItemID(ASKText, "BI", "F")
                    DollarStatus = 0
                    Call ASK()
                    Exit Sub
                Else
                    ' Only the first matching row is used. If DRVOR is DBNull, CStr throws, and
                    ' the Catch below reports the error and exits.
                    strINFO_Verzeichnis = CStr(dtKAVOR.Rows(0)("DRVOR"))
                    ' For example, an INFO item of "C:\Info" gives "C:\Info\370 Druck
                    ' Mengenermittlung". An empty item gives just "\370 Druck Mengenermittlung".
                    PROGRAMM_INFO = iBSStr(GetItemID(strINFO_Verzeichnis, "INFO")).Trim + "\370 Druck Mengenermittlung"
                End If
            Catch ex As Exception
                ' The error is reported by constructing GL.Fehlermeldung with the current stack
                ' trace and the exception. The variable is never used afterwards. Exit Sub then
                ' skips opening the viewer.
                Dim st As New StackTrace()
                Dim ErrorMessage As New GL.Fehlermeldung(st, ex, False)
                Exit Sub
            Finally
                If Not cmd Is Nothing Then cmd.Dispose()
            End Try
        End With
        ' The viewer is shown modeless and registered as an owned form, so it stays above this
        ' form and closes with it. It gets its own taskbar entry and copies this form's caption.
        Dim infoViewer As New ANZINFO()
        AddOwnedForm(infoViewer)
        infoViewer.ShowInTaskbar = True
        infoViewer.Text = Me.Text

        Try
            infoViewer.Show()
            infoViewer.Activate()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ErrorMessage As New GL.Fehlermeldung(st, ex, False)
        End Try


    End Sub
    Private Sub CB_EM_Click(sender As Object, e As EventArgs) Handles CB_EM.Click
        ' Only ticking has an effect. Unticking the mail option leaves CB_PDF as it is.
        If CB_EM.Checked = True Then
            CB_PDF.Checked = True
        End If
    End Sub


    Private Sub tsb_QUICKY_Click(sender As Object, e As EventArgs) Handles tsb_QUICKY.Click
        ' The toolbar button delegates to the menu item, so the logic exists only once.
        Call tsm_QUICKY.PerformClick()
    End Sub
    ''' <summary>
    ''' Opens the QUICKY dialog modally, with this form's name and a caption, while this form is
    ''' disabled. Afterwards, focus goes to F8, or F7 is clicked if FolgeProgramm is not empty.
    ''' </summary>
    Private Sub tsm_QUICKY_Click(sender As Object, e As EventArgs) Handles tsm_QUICKY.Click
        Dim SQ As New QUICKY()
        SQ.QUICKY_NAM = Me.Name
        SQ.QUICKY_BEZ = "370" & vbNewLine & "D r u c k  M e n g e n e r m i t t l u n g"
        SQ.ShowInTaskbar = False

        ' Finally re-enables the form even when the dialog throws. In that case Exit Sub also
        ' skips the focus step below.
        Try
            Me.Enabled = False
            SQ.AutoScroll = True
            SQ.ShowInTaskbar = False
            SQ.ShowDialog()
            ' Dispose is reached only when ShowDialog returns normally.
            SQ.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ErrorMessage As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' An empty FolgeProgramm leaves the user on the print key F8. Any other value triggers F7
        ' automatically.
        If FolgeProgramm = "" Then
            F8.Focus()
        Else
            F7.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' After the modal text dialog closes, L_HOLE_TX reloads the texts. An exception skips that
    ''' reload because of the Exit Sub.
    ''' </summary>
    Private Sub tsm_KASTX009_Click(sender As Object, e As EventArgs) Handles tsm_KASTX009.Click
        Dim TX As New KASTX009()
        TX.ShowInTaskbar = False
        Try
            Me.Enabled = False
            TX.ShowDialog()
            TX.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ErrorMessage As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        Call L_HOLE_TX()
    End Sub

    ''' <summary>
    ''' The distribution dialog KAL350VT is reused with Programmname "KAL370VT". After it closes,
    ''' L_HOLE_VT reloads the distribution data, unless the dialog threw.
    ''' </summary>
    Private Sub B_VT_Click(sender As Object, e As EventArgs) Handles B_VT.Click
        Dim VT As New KAL350VT()
        VT.ShowInTaskbar = False
        VT.Programmname = "KAL370VT"
        Try
            Me.Enabled = False
            VT.ShowDialog()
            VT.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ErrorMessage As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        Call L_HOLE_VT()
    End Sub

    ''' <summary>
    ''' The dialog opens on the last chosen file; the chosen file is opened in WordPad.
    ''' </summary>
    Private Sub B_EM_Click(sender As Object, e As EventArgs) Handles B_EM.Click
        ' The "*.*" filter accepts any file, and CheckFileExists rejects names that do not exist.
        ' RestoreDirectory puts the process's current directory back after the dialog.
        OFD.Filter = "Alle(*.*)|*.*"
        OFD.FileName = PfadnameMail
        OFD.RestoreDirectory = True
        OFD.CheckFileExists = True
        If OFD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PfadnameMail = OFD.FileName
            ' The path is wrapped in quotes so that a path with spaces reaches WordPad as one
            ' argument.
            System.Diagnostics.Process.Start("wordpad.exe", """" & PfadnameMail & """")
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides the position options; the menu item of the same name does the same.
    ''' </summary>
    Private Sub B_OPTIONEN_Click(sender As Object, e As EventArgs) Handles B_OPTIONEN.Click
        GB_OPTIONEN.Visible = Not GB_OPTIONEN.Visible
        ' The arrow image follows the new state: up while the group is shown, down while it is
        ' hidden.
        If GB_OPTIONEN.Visible Then B_OPTIONEN.Image = My.Resources.up_16 Else B_OPTIONEN.Image = My.Resources.down_16
    End Sub

    ''' <summary>
    ''' This is the menu entry of the same name mentioned in the summary above.
    ''' </summary>
    Private Sub tsm_OZ_Click(sender As Object, e As EventArgs) Handles tsm_OZ.Click
        B_OPTIONEN.PerformClick()
    End Sub

    ''' <summary>
    ''' One position per page excludes the single sheet print; the signature line (CB_UNZ) needs it.
    ''' </summary>
    Private Sub CB_1OZ_CheckedChanged(sender As Object, e As EventArgs) Handles CB_1OZ.CheckedChanged
        ' While StartMerker is True, the cross-updates are skipped, so states set at that time are
        ' kept as set.
        If StartMerker = True Then Exit Sub
        ' Ticking CB_1OZ clears CB_EINBLA, and unticking it clears CB_UNZ. Ticking CB_UNZ ticks
        ' CB_1OZ, which in turn clears CB_EINBLA, so the chain ends there. Clearing CB_UNZ runs
        ' its handler, but it does nothing when the box is unchecked.
        If CB_1OZ.Checked Then CB_EINBLA.Checked = False Else CB_UNZ.Checked = False
    End Sub

    Private Sub CB_UNZ_CheckedChanged(sender As Object, e As EventArgs) Handles CB_UNZ.CheckedChanged
        If StartMerker = True Then Exit Sub
        ' If CB_1OZ is already checked, assigning True raises no CheckedChanged, so the cascade
        ' stops.
        If CB_UNZ.Checked Then CB_1OZ.Checked = True
    End Sub

    ''' <summary>
    ''' The option items keep their menu open, so several can be switched in one go.
    ''' </summary>
    Private Sub tsm_OPTIONEN_Items_Click(sender As Object, e As EventArgs) Handles tsm_ZUSA.Click, tsm_DRUBLA.Click, tsm_ADRINF.Click, tsm_DRUADR.Click, tsm_DRUFOR.Click, CB_ENDE.Click, tsm_OZANZ.Click, tsm_STUFE1.Click, tsm_STUFE2.Click, tsm_STUFE3.Click, tsm_STUFE4.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_HVAB_Click(sender As Object, e As EventArgs) Handles tsm_HVAB.Click
        ' Reopens the functions menu after this item is clicked.
        tsm_FUNKTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The quantity transfer goes to one target at a time: LV, VA or SF.
    ''' </summary>
    Private Sub tsm_MÜ_Click(sender As Object, e As EventArgs) Handles tsm_MÜ_LV.Click, tsm_MÜ_VA.Click, tsm_MÜ_SF.Click
        ' The other two transfer items are unchecked, so no two targets are ever checked together.
        ' The split button's menu is then reopened.
        For Each tsm As ToolStripMenuItem In New ToolStripMenuItem() {tsm_MÜ_LV, tsm_MÜ_VA, tsm_MÜ_SF}
            If tsm IsNot sender Then tsm.Checked = False
        Next
        tssb_MÜ.ShowDropDown()
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' During startup the change is ignored. Otherwise L_SCHRIST runs first, and then the
        ' options menu is reopened.
        If StartMerker = True Then Exit Sub
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsb_KAL113_Click(sender As Object, e As EventArgs) Handles tsb_KAL113.Click
        tsm_KAL113.PerformClick()
    End Sub

    ''' <summary>
    ''' Opens the position print KAL113 as a dialog, as the other programs of the menu do.
    ''' </summary>
    Private Sub tsm_KAL113_Click(sender As Object, e As EventArgs) Handles tsm_KAL113.Click
        ' The wait cursor is set only through Cursor.Current, which WinForms resets once the
        ' message loop is idle again.
        Cursor.Current = Cursors.WaitCursor
        Dim f As New KAL113
        f.ShowInTaskbar = False
        Try
            Me.Enabled = False
            f.ShowDialog()
            f.Dispose()
        Catch ex As Exception
            ' Errors are reported through the two-argument GL.Fehlermeldung. There is no Exit Sub,
            ' but nothing follows the Try block anyway.
            Dim objFM As New GL.Fehlermeldung(New StackTrace, ex)
        Finally
            Me.Enabled = True
        End Try
    End Sub

    Private Sub tsm_VT_Click(sender As Object, e As EventArgs) Handles tsm_VT.Click
        ' Same action as the B_VT button, so the reload in B_VT_Click also applies here.
        B_VT.PerformClick()
    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Puts the window at the desktop origin with a fixed size of 1360 x 857.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        ' The shared x_pos and y_pos fields are reset to 0 as well, not only the window.
        x_pos = 0
        y_pos = 0
        Me.Width = 1360
        Me.Height = 857
        ' The window state is set back to Normal before SetDesktopBounds, so the bounds apply to
        ' the visible window rather than only to the restored size of a maximized one.
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
    End Sub

    Private Sub tsm_CENTER_Click(sender As Object, e As EventArgs) Handles tsm_CENTER.Click
        ' The form is moved only when the item is checked after the click. Unchecking does not
        ' move it back.
        If tsm_CENTER.Checked Then
            ' "/" divides as Double, and the result is rounded to even when assigned. For example,
            ' a working area 1040 high with a form 857 high gives 183 / 2 = 91.5, so Top becomes
            ' 92. The working area excludes the taskbar.
            Me.Top = (My.Computer.Screen.WorkingArea.Height - Me.Height) / 2
            Me.Left = (My.Computer.Screen.WorkingArea.Width - Me.Width) / 2
        End If
    End Sub

    ''' <summary>
    ''' Hovering over F5, F7 or F8 highlights the key with a new bold font object. It also moves the
    ''' focus there, which fires the Leave handler of the field being edited.
    ''' </summary>
    Private Sub F_MouseEnter(sender As Object, e As EventArgs) Handles F5.MouseEnter, F7.MouseEnter, F8.MouseEnter
        Dim F As Control = CType(sender, Control)
        F.ForeColor = FTAbs
        F.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F.Focus()
    End Sub

    ''' <summary>
    ''' Restores the idle color FTAbi and the shared font FTAf0. The focus stays on the key.
    ''' </summary>
    Private Sub F_MouseLeave(sender As Object, e As EventArgs) Handles F5.MouseLeave, F7.MouseLeave, F8.MouseLeave
        Dim F As Control = CType(sender, Control)
        F.ForeColor = FTAbi
        F.Font = FTAf0
    End Sub
End Class
