' Highlights the invoice form's contact, bank, attachment, remark and delivery-address fields
' while they have focus, and moves focus between them by keyboard. Each Enter handler sets the
' active colours FARBE_AKT_V/FARBE_AKT_H and a status-line hint, and most also record a field
' label in AKT_FELD. Each KeyDown handler moves focus along a fixed order with Up, Down and Enter,
' and passes F16 to the F7 button. Each Leave handler restores the display colours
' FARBE_ANZ_V/FARBE_ANZ_H and clears the status line. BANR and PDF_DATEI are also checked on
' Leave, against the BANKNR column of the BAANZ grid and against the file system. On a failed
' check they show a one-button message through ASKText and ASK() and put focus back on the field.
Imports System.IO
Imports GL
Imports Infragistics.Win

Partial Class KABXR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Up goes back to Vertragsnummer, and Down and Enter both move on to Ansprechpartner. The
    ''' Right, Left, PageDown, Home and End cases match but do nothing. e.Handled is never set, so
    ''' every key still gets the editor's own default handling after this Select.
    ''' </summary>
    Private Sub Vertragvom_KeyDown(sender As Object, e As KeyEventArgs) Handles Vertragvom.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                Vertragsnummer.Focus()
            Case Keys.Down
                Ansprechpartner.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                Ansprechpartner.Focus()
            Case Keys.F16
                ' F16 runs the F7 button's click handling through PerformClick, as if the button
                ' had been clicked. Every KeyDown handler in this file does the same, so this
                ' works from any of these fields.
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    ''' <summary>
    ''' Every Leave handler in this file resets the colours in the same way, undoing the FARBE_AKT_*
    ''' highlight set on Enter, and blanks the status line.
    ''' </summary>
    Private Sub Vertragvom_Leave(sender As Object, e As EventArgs) Handles Vertragvom.Leave

        Vertragvom.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        Vertragvom.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        ' Refresh repaints the form right away instead of waiting for the message loop, so the new
        ' colours and status text show before any later work, such as a message box, blocks the
        ' UI.
        Me.Refresh()

    End Sub

    Private Sub Ansprechpartner_Enter(sender As Object, e As EventArgs) Handles Ansprechpartner.Enter

        Ansprechpartner.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        Ansprechpartner.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Ansprechpartner des Bieters (AN) für XRechnungen.")
        Me.Refresh()
        ' AKT_FELD holds a display label for the field that has focus, not always the control name
        ' (see the "(AG)" labels and "DB_Straße" further down). Any code that compares it must use
        ' these exact strings.
        AKT_FELD = "Ansprechpartner"

    End Sub

    ''' <summary>
    ''' Up jumps straight to Vertragsnummer, skipping Vertragvom. Down and Enter go to Telefon.
    ''' </summary>
    Private Sub Ansprechpartner_KeyDown(sender As Object, e As KeyEventArgs) Handles Ansprechpartner.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                Vertragsnummer.Focus()
            Case Keys.Down
                Telefon.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                Telefon.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub Ansprechpartner_Leave(sender As Object, e As EventArgs) Handles Ansprechpartner.Leave

        Ansprechpartner.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        Ansprechpartner.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub Telefon_Enter(sender As Object, e As EventArgs) Handles Telefon.Enter

        Telefon.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        Telefon.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Telefonnummer des Ansprechpartner des Bieters (AN) für XRechnungen.")
        Me.Refresh()
        AKT_FELD = "Telefon"

    End Sub

    ''' <summary>
    ''' Up and Down step to the next field in the chain Ansprechpartner, Telefon, eMail. Enter
    ''' behaves like Down.
    ''' </summary>
    Private Sub Telefon_KeyDown(sender As Object, e As KeyEventArgs) Handles Telefon.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                Ansprechpartner.Focus()
            Case Keys.Down
                eMail.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                eMail.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub Telefon_Leave(sender As Object, e As EventArgs) Handles Telefon.Leave

        Telefon.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        Telefon.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub eMail_Enter(sender As Object, e As EventArgs) Handles eMail.Enter

        eMail.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        eMail.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("eMail des Ansprechpartner des Bieters (AN) für XRechnungen.")
        Me.Refresh()
        AKT_FELD = "eMail"

    End Sub

    ''' <summary>
    ''' From the bidder's e-mail, Down and Enter move on to the client (AG) contact block, starting
    ''' with Ansprechpartner_AG.
    ''' </summary>
    Private Sub eMail_KeyDown(sender As Object, e As KeyEventArgs) Handles eMail.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                Telefon.Focus()
            Case Keys.Down
                Ansprechpartner_AG.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                Ansprechpartner_AG.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub eMail_Leave(sender As Object, e As EventArgs) Handles eMail.Leave

        eMail.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        eMail.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub Ansprechpartner_AG_Enter(sender As Object, e As EventArgs) Handles Ansprechpartner_AG.Enter

        Ansprechpartner_AG.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        Ansprechpartner_AG.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Ansprechpartner des Auftraggebers (AG) für XRechnungen.")
        Me.Refresh()
        ' This label has a space and parentheses, unlike the control name Ansprechpartner_AG.
        AKT_FELD = "Ansprechpartner (AG)"

    End Sub

    ''' <summary>
    ''' Navigation within the AG block runs Ansprechpartner_AG, Telefon_AG, eMail_AG. Up from here
    ''' goes back to the bidder's eMail.
    ''' </summary>
    Private Sub Ansprechpartner_AG_KeyDown(sender As Object, e As KeyEventArgs) Handles Ansprechpartner_AG.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                eMail.Focus()
            Case Keys.Down
                Telefon_AG.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                Telefon_AG.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub Ansprechpartner_AG_Leave(sender As Object, e As EventArgs) Handles Ansprechpartner_AG.Leave

        Ansprechpartner_AG.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        Ansprechpartner_AG.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub Telefon_AG_Enter(sender As Object, e As EventArgs) Handles Telefon_AG.Enter

        Telefon_AG.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        Telefon_AG.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Telefonnummer des Ansprechpartner des Auftraggebers (AG) für XRechnungen.")
        Me.Refresh()
        AKT_FELD = "Telefon (AG)"

    End Sub

    Private Sub Telefon_AG_KeyDown(sender As Object, e As KeyEventArgs) Handles Telefon_AG.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                Ansprechpartner_AG.Focus()
            Case Keys.Down
                eMail_AG.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                eMail_AG.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub Telefon_AG_Leave(sender As Object, e As EventArgs) Handles Telefon_AG.Leave

        Telefon_AG.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        Telefon_AG.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub eMail_AG_Enter(sender As Object, e As EventArgs) Handles eMail_AG.Enter

        eMail_AG.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        eMail_AG.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("eMail des Ansprechpartner des Auftraggebers (AG) für XRechnungen.")
        Me.Refresh()
        AKT_FELD = "eMail (AG)"

    End Sub

    ''' <summary>
    ''' Down and Enter leave the contact fields for the bank number BANR.
    ''' </summary>
    Private Sub eMail_AG_KeyDown(sender As Object, e As KeyEventArgs) Handles eMail_AG.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                Telefon_AG.Focus()
            Case Keys.Down
                BANR.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                BANR.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub eMail_AG_Leave(sender As Object, e As EventArgs) Handles eMail_AG.Leave

        eMail_AG.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        eMail_AG.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' BAANZ is made visible while the bank number is being edited, so the available bank
    ''' connections can be seen.
    ''' </summary>
    Private Sub BANR_Enter(sender As Object, e As EventArgs) Handles BANR.Enter

        BAANZ.Visible = True
        BANR.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        BANR.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Bankverbindung für die XRechnung.")
        Me.Refresh()
        AKT_FELD = "BANR"
        ' Aktuellen Eintrag im Grid aufrufen
        If BANR.Value = Nothing Then
        Else
            ' This branch runs only when BANR holds a value. It activates the first BAANZ row
            ' whose BANKNR cell text equals the BANR text. Both sides are compared as strings, so
            ' a BANR of 12 matches a cell holding 12 but not one holding "012". With no match, the
            ' grid's active row stays as it was.
            Dim zeile As UltraWinGrid.UltraGridRow

            For Each zeile In BAANZ.Rows
                If zeile.Cells("BANKNR").Value.ToString = BANR.Value.ToString Then
                    zeile.Activated = True
                    Exit For
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Up jumps to Vertragsnummer, not to eMail_AG. Down and Enter go to the attachment path
    ''' PDF_DATEI.
    ''' </summary>
    Private Sub BANR_KeyDown(sender As Object, e As KeyEventArgs) Handles BANR.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                Vertragsnummer.Focus()
            Case Keys.Down
                PDF_DATEI.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                PDF_DATEI.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    ''' <summary>
    ''' Checks the entered bank number against the BAANZ grid when focus leaves BANR. An empty value
    ''' passes without a check.
    ''' </summary>
    Private Sub BANR_Leave(sender As Object, e As EventArgs) Handles BANR.Leave

        BANR.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        BANR.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        ' Aktuellen Eintrag im Grid aufrufen
        Try
            ' If this test throws, BANR is set to 0 and the handler returns at once, so no grid
            ' lookup and no message follow for that value.
            If BANR.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            BANR.Value = (0)
            Exit Sub
        End Try
        Dim zeile As UltraWinGrid.UltraGridRow

        ' This uses the same string comparison as BANR_Enter. The first match activates its row
        ' and ends the handler, so the message below is reached only when no BANKNR cell matches.
        For Each zeile In BAANZ.Rows
            If zeile.Cells("BANKNR").Value.ToString = BANR.Value.ToString Then
                zeile.Activated = True
                Exit Sub
            End If
        Next
        ' ASKText is emptied and rebuilt from keyed items. T0 holds the message text, T1–T5 are
        ' set blank, B0 is the only labelled button ("OK"), B1–B5 are blank, and BI is "F".
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Bank ist nicht vorhanden")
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
        ' DollarStatus is set to 0 just before ASK() runs. Nothing in this handler reads it
        ' afterwards.
        BAR_Global.DollarStatus = 0
        ASK()
        ' The unknown number is thrown away and focus goes back to BANR. On the next Leave the
        ' empty value passes the first check without a message.
        BANR.Value = Nothing
        BANR.Focus()

    End Sub

    ''' <summary>
    ''' The browse button only gets the HeaderFarbe background here. It sets no status text and no
    ''' AKT_FELD.
    ''' </summary>
    Private Sub B_PDF_DATEI_Enter(sender As Object, e As EventArgs) Handles B_PDF_DATEI.Enter

        B_PDF_DATEI.BackColor = HeaderFarbe

    End Sub

    Private Sub B_PDF_DATEI_Click(sender As Object, e As EventArgs) Handles B_PDF_DATEI.Click

        ' The dialog opens on the current path and accepts any file type. With CheckFileExists it
        ' only returns OK for an existing file. RestoreDirectory puts the working directory back
        ' after the dialog closes.
        OFD.Filter = "Alle(*.*)|*.*"
        OFD.FileName = PDF_DATEI.Value
        OFD.RestoreDirectory = True
        OFD.CheckFileExists = True
        If OFD.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' The wait cursor is set only after a file was chosen. Windows Forms resets
            ' Cursor.Current on the next mouse move or message processing, so it shows only
            ' briefly. On Cancel, PDF_DATEI is left unchanged.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            PDF_DATEI.Value = OFD.FileName
        End If

    End Sub

    ''' <summary>
    ''' Unlike most fields in this file, this Enter handler does not assign AKT_FELD, so AKT_FELD
    ''' keeps whatever value it last had.
    ''' </summary>
    Private Sub PDF_DATEI_Enter(sender As Object, e As EventArgs) Handles PDF_DATEI.Enter

        iBS_SetStatusText("Pfadname der einzubettenden Datei (PDF, CSV...).")
        Me.Refresh()
        PDF_DATEI.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        PDF_DATEI.Appearance.BackColor = BAR_Global.FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' Up returns to BANR, and Down and Enter move on to Bemerkung.
    ''' </summary>
    Private Sub PDF_DATEI_KeyDown(sender As Object, e As KeyEventArgs) Handles PDF_DATEI.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                BANR.Focus()
            Case Keys.Down
                Bemerkung.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                Bemerkung.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    ''' <summary>
    ''' Checks on Leave that a non-empty attachment path points to an existing file.
    ''' </summary>
    Private Sub PDF_DATEI_Leave(sender As Object, e As EventArgs) Handles PDF_DATEI.Leave

        PDF_DATEI.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        PDF_DATEI.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        ' The value is passed through telleRioStr and trimmed. A path of only blanks therefore
        ' counts as empty and is accepted.
        If iBSStr(PDF_DATEI.Value).Trim() = "" Then
        Else
            ' File.Exists returns False instead of throwing for malformed paths or paths the
            ' process cannot read, so those entries get this message too. The trimmed text is what
            ' gets checked, e.g. " C:\a.pdf " is tested as "C:\a.pdf".
            If Not File.Exists(iBSStr(PDF_DATEI.Value).Trim()) Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die einzubettende PDFDatei '" + iBSStr(PDF_DATEI.Value).Trim() + "' ist nicht vorhanden!")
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
                BAR_Global.DollarStatus = 0
                ASK()
                ' Focus goes back to PDF_DATEI. Unlike BANR, the path is kept so it can be
                ' corrected in place.
                PDF_DATEI.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each change replaces the status hint with a countdown from 255. For example, 40 characters
    ''' shows "Es können noch 215 … [40 Zeichen bisher]". The result is negative once the text is
    ''' longer than 255.
    ''' </summary>
    Private Sub PDF_DATEI_TextChanged(sender As Object, e As EventArgs) Handles PDF_DATEI.TextChanged

        iBS_SetStatusText("Es können noch " + CStr(255 - PDF_DATEI.TextLength) + " Zeichen eingegeben werden [" + CStr(PDF_DATEI.TextLength) + " Zeichen bisher].")

    End Sub

    ''' <summary>
    ''' This hint stays on the status line only until the first edit, because Bemerkung_TextChanged
    ''' then overwrites it with the character count. Like PDF_DATEI, this handler sets no AKT_FELD.
    ''' </summary>
    Private Sub Bemerkung_Enter(sender As Object, e As EventArgs) Handles Bemerkung.Enter

        iBS_SetStatusText("Bemerkung für diese Rechnung, z.B. Die Leistungen wurden im Namen und für Rechnung ... erbracht.")
        Me.Refresh()
        Bemerkung.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        Bemerkung.Appearance.BackColor = BAR_Global.FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' Down and Enter jump to DB_BST, skipping the delivery-address fields DB_Name to DB_Ort. Up
    ''' returns to PDF_DATEI.
    ''' </summary>
    Private Sub Bemerkung_KeyDown(sender As Object, e As KeyEventArgs) Handles Bemerkung.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                PDF_DATEI.Focus()
            Case Keys.Down
                DB_BST.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                DB_BST.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub Bemerkung_Leave(sender As Object, e As EventArgs) Handles Bemerkung.Leave

        Bemerkung.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        Bemerkung.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Uses the same 255-character countdown as PDF_DATEI. For example, 255 characters shows "noch
    ''' 0" and 260 shows "noch -5".
    ''' </summary>
    Private Sub Bemerkung_TextChanged(sender As Object, e As EventArgs) Handles Bemerkung.TextChanged

        iBS_SetStatusText("Es können noch " + CStr(255 - Bemerkung.TextLength) + " Zeichen eingegeben werden [" + CStr(Bemerkung.TextLength) + " Zeichen bisher].")

    End Sub

    ''' <summary>
    ''' DB_Name starts the delivery-address group. Its label in AKT_FELD matches the control name.
    ''' </summary>
    Private Sub DB_Name_Enter(sender As Object, e As EventArgs) Handles DB_Name.Enter

        DB_Name.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        DB_Name.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Lieferanschrift: Name.")
        Me.Refresh()
        AKT_FELD = "DB_Name"

    End Sub

    ''' <summary>
    ''' Up goes back to eMail_AG, not to Bemerkung. Down and Enter go to DB_Strasse.
    ''' </summary>
    Private Sub DB_Name_KeyDown(sender As Object, e As KeyEventArgs) Handles DB_Name.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                eMail_AG.Focus()
            Case Keys.Down
                DB_Strasse.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                DB_Strasse.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub DB_Name_Leave(sender As Object, e As EventArgs) Handles DB_Name.Leave

        DB_Name.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        DB_Name.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub DB_Strasse_Enter(sender As Object, e As EventArgs) Handles DB_Strasse.Enter

        DB_Strasse.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        DB_Strasse.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Lieferanschrift: Straße.")
        Me.Refresh()
        ' The label is spelled "DB_Straße" with ß, while the control is DB_Strasse. Comparisons
        ' against AKT_FELD must use the ß form.
        AKT_FELD = "DB_Straße"

    End Sub

    ''' <summary>
    ''' The delivery address runs DB_Name, DB_Strasse, DB_PLZ, DB_Ort. Up and Down step one field in
    ''' that order, and Enter behaves like Down.
    ''' </summary>
    Private Sub DB_Strasse_KeyDown(sender As Object, e As KeyEventArgs) Handles DB_Strasse.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                DB_Name.Focus()
            Case Keys.Down
                DB_PLZ.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                DB_PLZ.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub DB_Strasse_Leave(sender As Object, e As EventArgs) Handles DB_Strasse.Leave

        DB_Strasse.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        DB_Strasse.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub DB_PLZ_Enter(sender As Object, e As EventArgs) Handles DB_PLZ.Enter

        DB_PLZ.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        DB_PLZ.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Lieferanschrift: PLZ.")
        Me.Refresh()
        AKT_FELD = "DB_PLZ"

    End Sub

    ''' <summary>
    ''' Up returns to DB_Strasse, and Down and Enter move on to DB_Ort.
    ''' </summary>
    Private Sub DB_PLZ_KeyDown(sender As Object, e As KeyEventArgs) Handles DB_PLZ.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                DB_Strasse.Focus()
            Case Keys.Down
                DB_Ort.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                DB_Ort.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub DB_PLZ_Leave(sender As Object, e As EventArgs) Handles DB_PLZ.Leave

        DB_PLZ.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        DB_PLZ.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub DB_Ort_Enter(sender As Object, e As EventArgs) Handles DB_Ort.Enter

        DB_Ort.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        DB_Ort.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Lieferanschrift: Ort.")
        Me.Refresh()
        AKT_FELD = "DB_Ort"

    End Sub

    ''' <summary>
    ''' Down and Enter from the last address field go to DB_BST, the same target Bemerkung uses. Up
    ''' goes back to DB_PLZ.
    ''' </summary>
    Private Sub DB_Ort_KeyDown(sender As Object, e As KeyEventArgs) Handles DB_Ort.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                DB_PLZ.Focus()
            Case Keys.Down
                DB_BST.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                DB_BST.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

End Class
