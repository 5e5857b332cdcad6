' The handlers give the contact and coordinate fields of the form a fixed keyboard path and a
' visual cue for the active field. Up, Down and Enter move focus along the chain
' Ansprechpartner_AG, Telefon_AG, eMail_AG, BANR and along BREITENGRAD, LAENGENGRAD, B_ORT, while
' F16 clicks the F7 button. Each Enter handler hides the seven ...ANZ controls, paints the field
' in the FARBE_AKT colors, sets the status text and stores a label in AKT_FELD, and each Leave
' handler restores the FARBE_ANZ colors and clears the status text. The buttons fill the
' coordinates from the clipboard, show them on a map, open Google Maps or call L_BPO.
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports iBS.Print
Imports GL

Imports Com.Aloaha.ZUGFeRD

Partial Friend Class KABAD111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Elementeigenschaften"

    ''' <summary>
    ''' Up goes to the eMail control, which is a different control from eMail_AG, while Down and
    ''' Enter both go on to Telefon_AG.
    ''' </summary>
    Private Sub Ansprechpartner_AG_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Ansprechpartner_AG.KeyDown
        ' The empty cases for Right, Left, PageDown, Home and End add nothing, so those keys keep
        ' whatever default behaviour the control has.
        Select Case e.KeyValue
            Case Keys.Up : eMail.Focus
            Case Keys.Down : Telefon_AG.Focus
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : Telefon_AG.Focus
            ' F16 is redirected to the F7 button through PerformClick, so it runs the same handler
            ' as a click on F7.
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Undoes the highlight from the Enter step by setting the display colors FARBE_ANZ_V and
    ''' FARBE_ANZ_H, then clears the status line and repaints.
    ''' </summary>
    Private Sub Ansprechpartner_AG_Leave(sender As Object, e As System.EventArgs) Handles Ansprechpartner_AG.Leave
        With Ansprechpartner_AG
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Refresh()
    End Sub

    Private Sub Telefon_AG_Enter(sender As Object, e As System.EventArgs) Handles Telefon_AG.Enter
        ' All seven ...ANZ controls are hidden before the field is highlighted, so none of them
        ' stays shown while this field has focus.
        MWANZ.Hide() : ZBANZ.Hide() : BAANZ.Hide() : FIANZ.Hide() : KSANZ.Hide() : FSANZ.Hide() : BLANZ.Hide()
        With Telefon_AG
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        iBS_SetStatusText("Telefon des Ansprechpartner des Auftraggebers für XRechnungen.")
        Refresh()
        ' AKT_FELD is set last and holds a readable label of the focused field, not the control
        ' name.
        AKT_FELD = "Telefon (AG)"
    End Sub
    Private Sub Telefon_AG_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Telefon_AG.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : Ansprechpartner_AG.Focus
            Case Keys.Down : eMail_AG.Focus
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : eMail_AG.Focus
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub Telefon_AG_Leave(sender As Object, e As System.EventArgs) Handles Telefon_AG.Leave
        With Telefon_AG
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Refresh()
    End Sub

    Private Sub eMail_AG_Enter(sender As Object, e As System.EventArgs) Handles eMail_AG.Enter
        MWANZ.Hide() : ZBANZ.Hide() : BAANZ.Hide() : FIANZ.Hide() : KSANZ.Hide() : FSANZ.Hide() : BLANZ.Hide()
        With eMail_AG
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        iBS_SetStatusText("eMail des Ansprechpartner des Auftraggebers für XRechnungen.")
        Refresh()
        AKT_FELD = "eMail (AG)"
    End Sub
    Private Sub eMail_AG_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles eMail_AG.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : Telefon_AG.Focus
            Case Keys.Down : BANR.Focus
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : BANR.Focus
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub eMail_AG_Leave(sender As Object, e As System.EventArgs) Handles eMail_AG.Leave
        With eMail_AG
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Refresh()
    End Sub

    Private Sub BREITENGRAD_Enter(sender As Object, e As System.EventArgs) Handles BREITENGRAD.Enter
        MWANZ.Hide() : ZBANZ.Hide() : BAANZ.Hide() : FIANZ.Hide() : KSANZ.Hide() : FSANZ.Hide() : BLANZ.Hide()
        With BREITENGRAD
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        iBS_SetStatusText("Breitengrad")
        Refresh()
        AKT_FELD = "BREITENGRAD"
    End Sub
    ''' <summary>
    ''' BREITENGRAD's Up goes back to eMail_AG, so the coordinate fields follow the contact fields
    ''' in keyboard order.
    ''' </summary>
    Private Sub BREITENGRAD_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles BREITENGRAD.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : eMail_AG.Focus
            Case Keys.Down : LAENGENGRAD.Focus
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : LAENGENGRAD.Focus
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub BREITENGRAD_Leave(sender As Object, e As System.EventArgs) Handles BREITENGRAD.Leave
        With BREITENGRAD
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Refresh()
    End Sub

    Private Sub LAENGENGRAD_Enter(sender As Object, e As System.EventArgs) Handles LAENGENGRAD.Enter
        MWANZ.Hide() : ZBANZ.Hide() : BAANZ.Hide() : FIANZ.Hide() : KSANZ.Hide() : FSANZ.Hide() : BLANZ.Hide()
        With LAENGENGRAD
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        iBS_SetStatusText("Längengrad")
        Refresh()
        AKT_FELD = "LAENGENGRAD"
    End Sub
    Private Sub LAENGENGRAD_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles LAENGENGRAD.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : BREITENGRAD.Focus
            ' From LAENGENGRAD, Down and Enter move focus to the B_ORT button, so the next Enter
            ' can open the map.
            Case Keys.Down : B_ORT.Focus
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : B_ORT.Focus
            Case Keys.F16 : F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub LAENGENGRAD_Leave(sender As Object, e As System.EventArgs) Handles LAENGENGRAD.Leave
        With LAENGENGRAD
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Clipboard text is trimmed and must split on commas into exactly two parts, latitude first.
    ''' Dots are turned into commas before iBSDec, so "48.137, 11.575" becomes "48,137" and "
    ''' 11,575". A comma-decimal text such as "48,1, 11,5" splits into four parts and ends in the
    ''' message branch.
    ''' </summary>
    Private Sub B_CB_Click(sender As Object, e As EventArgs) Handles B_CB.Click
        Dim TB As String = ""

        Try 'Text von Zwischenablage kopieren
            TB = iBSStr(Clipboard.GetText()).Trim
            Dim ll() = TB.Split(","c)
            Dim B As Double = 0, L As Double = 0
            If ll.Length = 2 Then
                B = CDbl(iBSDec(ll(0).Replace(".", ",")))
                ' Latitude is written before longitude is parsed. If the second part fails,
                ' BREITENGRAD already holds the new value, LAENGENGRAD keeps its old one, and the
                ' catch shows the message.
                BREITENGRAD.Value = B
                L = CDbl(iBSDec(ll(1).Replace(".", ",")))
                LAENGENGRAD.Value = L
            Else 'Es scheinen keine auswertbaren Koordinaten vorhanden zu sein, deshalb das beenden
                ' Only the first 50 characters of the clipboard are echoed in the message.
                If TB.Length > 50 Then TB = TB.Substring(0, 50)
                ' ASKText is rebuilt from empty. Text lines T0 to T5 and button slots B0 to B5 are
                ' all set, with only T0, T2 and B0 non-empty. DollarStatus is reset to 0 before
                ' ASK() is called.
                ASKText = ""
                PutItemID(ASKText, "T0", "Es wurden keine auswertbaren Daten in der Zwischenablage gefunden!?")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Zwischenablage: " & TB)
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
            End If
        Catch ex As Exception
            ' Any exception from reading or converting the clipboard lands here and builds the
            ' same message as the two-part check. If GetText throws, TB is still "" and the
            ' message shows an empty clipboard line.
            If TB.Length > 50 Then TB = TB.Substring(0, 50)
            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurden keine auswertbaren Daten in der Zwischenablage gefunden!?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Zwischenablage: " & TB)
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
        End Try
    End Sub

    ''' <summary>
    ''' Passes the current field values, converted with CDbl, to Rufe_Karte.
    ''' </summary>
    Private Sub B_ORT_Click(sender As Object, e As EventArgs) Handles B_ORT.Click
        Try
            Rufe_Karte(CDbl(BREITENGRAD.Value), CDbl(LAENGENGRAD.Value))
        Catch ex As Exception
            ' A failing conversion or map call is reported through a Fehlermeldung built from the
            ' current stack trace and the exception. No map opens in that case.
            Dim Meldung As New Fehlermeldung(New Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub
    Private Sub B_GM_Click(sender As Object, e As EventArgs) Handles B_GM.Click
        ' Process.Start hands the fixed URL to the system's default handler. The entered
        ' coordinates are not passed along.
        System.Diagnostics.Process.Start("https://www.google.de/maps")
    End Sub

    Private Sub B_KST_Click(sender As Object, e As EventArgs) Handles B_KST.Click
        ' Delegates entirely to L_BPO.
        L_BPO()
    End Sub

#End Region

End Class
