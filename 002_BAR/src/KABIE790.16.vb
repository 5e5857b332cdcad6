' Handles focus highlighting, status-bar hints and arrow-key navigation for the export options
' dialog. When the two filter fields lose focus, it also checks their values against the database.
' Each check box has an Enter handler that shows a hint and paints the shared active color, a
' KeyDown handler that moves focus up or down a fixed chain of fields, and a Leave handler that
' clears the hint and restores a light gray. The user-name field queries ADUSER and the
' cost-centre field queries FIBUCH, both over cnnPGMDBIBS into form-level adapters and tables. If
' no rows come back, each raises a one-button message through the shared BAR_Global.ASKText and
' BAR_Subs.ASK. Hovering the F7, F8 and B_MARK buttons restyles them and takes keyboard focus,
' which fires the Leave logic of whichever field held it.
Option Explicit On

Imports System.Windows.Forms
Imports [GL].GLModule
Imports [GL].UFModule
Imports System
Imports System.Data.Odbc

Partial Friend Class KABIE790
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '' Temporäre Datenbank-Objekte
    ''  Variablen und Objekte für SQL-Datenbankzugriff

    Private Sub CB_KASKOA_Leave(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles CB_KASKOA.Leave
        ' The hint is cleared first so no stale text stays on the status bar once this check box
        ' loses focus; the next control's Enter sets its own hint.
        iBS_SetStatusText("")
        ' FromArgb takes alpha first, so this is opaque red 240, green 240, blue 240, a light
        ' gray. Every check box Leave handler here writes the same literal, so changing the idle
        ' color means editing each of them.
        CB_KASKOA.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer))
    End Sub
    ''' <summary>
    ''' Every check box Enter handler follows this pattern: a status-bar hint naming what the option
    ''' exports, plus the shared active background FARBE_AKT_H.
    ''' </summary>
    Private Sub CB_KASPOA_Enter(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles CB_KASPOA.Enter
        ' The hint is the only on-screen explanation of the option, and the matching Leave handler
        ' blanks it again.
        iBS_SetStatusText("Aktiviert: Exportieren der Stammpositionsarten.")
        CB_KASPOA.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    Private Sub CB_KASPOA_KeyDown(ByVal sender As Object, ByVal e As _
    System.Windows.Forms.KeyEventArgs) Handles CB_KASPOA.KeyDown
        ' KeyValue is compared with Keys members. Up returns to CB_KASKOA, while Down and Enter
        ' both move on to CB_KASGEW.
        Select Case e.KeyValue
            Case Keys.Up
                CB_KASKOA.Focus()
            Case Keys.Down
                CB_KASGEW.Focus()
            ' The cases without statements do nothing here. Because e.Handled is never set, the
            ' control still gets its default handling for those keys.
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_KASGEW.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub CB_KASPOA_Leave(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles CB_KASPOA.Leave
        ' Same reset as every check box: the hint is cleared, then the fixed light gray is
        ' restored.
        iBS_SetStatusText("")
        CB_KASPOA.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer))
    End Sub
    Private Sub CB_KASGEW_Enter(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles CB_KASGEW.Enter
        ' Enter on this box shows its hint and the active color, and Leave undoes both.
        iBS_SetStatusText("Aktiviert: Exportieren der Stammgruppen.")
        CB_KASGEW.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    Private Sub CB_KASGEW_KeyDown(ByVal sender As Object, ByVal e As _
    System.Windows.Forms.KeyEventArgs) Handles CB_KASGEW.KeyDown
        ' Up returns to CB_KASPOA, while Down and Enter move on to CB_KASSDA.
        Select Case e.KeyValue
            Case Keys.Up
                CB_KASPOA.Focus()
            Case Keys.Down
                CB_KASSDA.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_KASSDA.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub CB_KASGEW_Leave(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles CB_KASGEW.Leave
        iBS_SetStatusText("")
        CB_KASGEW.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer))
    End Sub
    Private Sub CB_KASSDA_Enter(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles CB_KASSDA.Enter
        ' The hint text is shown exactly as written.
        iBS_SetStatusText("Aktiviert: Exportieren der Stammgdatenarten.")
        CB_KASSDA.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    Private Sub CB_KASSDA_KeyDown(ByVal sender As Object, ByVal e As _
    System.Windows.Forms.KeyEventArgs) Handles CB_KASSDA.KeyDown
        ' Up returns to CB_KASGEW, while Down and Enter move on to CB_GLADRES.
        Select Case e.KeyValue
            Case Keys.Up
                CB_KASGEW.Focus()
            Case Keys.Down
                CB_GLADRES.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_GLADRES.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub CB_KASSDA_Leave(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles CB_KASSDA.Leave
        iBS_SetStatusText("")
        CB_KASSDA.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer))
    End Sub
    Private Sub CB_GLADRES_Enter(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles CB_GLADRES.Enter
        ' The address option is followed in the chain by CB_ALFA, which only changes how addresses
        ' are ordered.
        iBS_SetStatusText("Aktiviert: Exportieren der Adressen.")
        CB_GLADRES.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    Private Sub CB_GLADRES_KeyDown(ByVal sender As Object, ByVal e As _
    System.Windows.Forms.KeyEventArgs) Handles CB_GLADRES.KeyDown
        ' Up returns to CB_KASSDA, while Down and Enter move on to CB_ALFA.
        Select Case e.KeyValue
            Case Keys.Up
                CB_KASSDA.Focus()
            Case Keys.Down
                CB_ALFA.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_ALFA.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub CB_GLADRES_Leave(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles CB_GLADRES.Leave
        iBS_SetStatusText("")
        CB_GLADRES.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer))
    End Sub
    Private Sub CB_ALFA_Enter(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles CB_ALFA.Enter
        ' The hint states both outcomes, because this box switches between alphabetical order and
        ' ordering by ident numbers.
        iBS_SetStatusText("Aktiviert: Die Adressen werden alfabetisch sortiert exportiert, ansonsten nach Identnummern.")
        CB_ALFA.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    Private Sub CB_ALFA_KeyDown(ByVal sender As Object, ByVal e As _
    System.Windows.Forms.KeyEventArgs) Handles CB_ALFA.KeyDown
        ' Up returns to CB_GLADRES, while Down and Enter move on to CB_GLME.
        Select Case e.KeyValue
            Case Keys.Up
                CB_GLADRES.Focus()
            Case Keys.Down
                CB_GLME.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_GLME.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub CB_ALFA_Leave(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles CB_ALFA.Leave
        iBS_SetStatusText("")
        CB_ALFA.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer))
    End Sub
    Private Sub CB_GLME_Enter(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles CB_GLME.Enter
        iBS_SetStatusText("Aktiviert: Exportieren der Mengeneinheiten.")
        CB_GLME.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    Private Sub CB_GLME_KeyDown(ByVal sender As Object, ByVal e As _
    System.Windows.Forms.KeyEventArgs) Handles CB_GLME.KeyDown
        ' Up returns to CB_ALFA, while Down and Enter move on to CB_KASFOR.
        Select Case e.KeyValue
            Case Keys.Up
                CB_ALFA.Focus()
            Case Keys.Down
                CB_KASFOR.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_KASFOR.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub CB_GLME_Leave(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles CB_GLME.Leave
        iBS_SetStatusText("")
        CB_GLME.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer))
    End Sub
    Private Sub CB_KASFOR_Enter(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles CB_KASFOR.Enter
        iBS_SetStatusText("Aktiviert: Exportieren der Formelbausteine.")
        CB_KASFOR.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    Private Sub CB_KASFOR_KeyDown(ByVal sender As Object, ByVal e As _
    System.Windows.Forms.KeyEventArgs) Handles CB_KASFOR.KeyDown
        ' Up returns to CB_GLME, while Down and Enter move on to CB_KASPST.
        Select Case e.KeyValue
            Case Keys.Up
                CB_GLME.Focus()
            Case Keys.Down
                CB_KASPST.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_KASPST.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub CB_KASFOR_Leave(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles CB_KASFOR.Leave
        iBS_SetStatusText("")
        CB_KASFOR.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer))
    End Sub
    Private Sub CB_KASPST_Enter(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles CB_KASPST.Enter
        iBS_SetStatusText("Aktiviert: Exportieren der Projektstati.")
        CB_KASPST.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    Private Sub CB_KASPST_KeyDown(ByVal sender As Object, ByVal e As _
    System.Windows.Forms.KeyEventArgs) Handles CB_KASPST.KeyDown
        ' Up returns to CB_KASFOR, while Down and Enter move on to CB_KASKAT.
        Select Case e.KeyValue
            Case Keys.Up
                CB_KASFOR.Focus()
            Case Keys.Down
                CB_KASKAT.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_KASKAT.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub CB_KASPST_Leave(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles CB_KASPST.Leave
        iBS_SetStatusText("")
        CB_KASPST.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer))
    End Sub
    Private Sub CB_KASKAT_Enter(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles CB_KASKAT.Enter
        iBS_SetStatusText("Aktiviert: Exportieren der Kataloge.")
        CB_KASKAT.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    Private Sub CB_KASKAT_KeyDown(ByVal sender As Object, ByVal e As _
    System.Windows.Forms.KeyEventArgs) Handles CB_KASKAT.KeyDown
        ' Up returns to CB_KASPST, while Down and Enter move on to CB_KASBKR.
        Select Case e.KeyValue
            Case Keys.Up
                CB_KASPST.Focus()
            Case Keys.Down
                CB_KASBKR.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_KASBKR.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub CB_KASKAT_Leave(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles CB_KASKAT.Leave
        iBS_SetStatusText("")
        CB_KASKAT.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer))
    End Sub
    Private Sub CB_KASBKR_Enter(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles CB_KASBKR.Enter
        iBS_SetStatusText("Aktiviert: Exportieren der Belegkreise.")
        CB_KASBKR.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    Private Sub CB_KASBKR_KeyDown(ByVal sender As Object, ByVal e As _
    System.Windows.Forms.KeyEventArgs) Handles CB_KASBKR.KeyDown
        ' Up returns to CB_KASKAT, while Down and Enter move on to CB_KAUSER.
        Select Case e.KeyValue
            Case Keys.Up
                CB_KASKAT.Focus()
            Case Keys.Down
                CB_KAUSER.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_KAUSER.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub CB_KASBKR_Leave(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles CB_KASBKR.Leave
        iBS_SetStatusText("")
        CB_KASBKR.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer))
    End Sub
    Private Sub CB_KAUSER_Enter(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles CB_KAUSER.Enter
        ' This option has its own filter field, NAME_KAUSER, which comes next in the chain.
        iBS_SetStatusText("Aktiviert: Exportieren der Benutzervorgaben (KAVOR...).")
        CB_KAUSER.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    Private Sub CB_KAUSER_KeyDown(ByVal sender As Object, ByVal e As _
    System.Windows.Forms.KeyEventArgs) Handles CB_KAUSER.KeyDown
        ' Up returns to CB_KASBKR, while Down and Enter move into the user-name field NAME_KAUSER.
        Select Case e.KeyValue
            Case Keys.Up
                CB_KASBKR.Focus()
            Case Keys.Down
                NAME_KAUSER.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                NAME_KAUSER.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub CB_KAUSER_Leave(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles CB_KAUSER.Leave
        iBS_SetStatusText("")
        CB_KAUSER.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer))
        ' This runs after the color reset. Leaving the box unchecked wipes NAME_KAUSER, so the
        ' name field holds a value only while the user option is on. Unchecking later and tabbing
        ' away clears a name typed earlier.
        If CB_KAUSER.Checked = False Then NAME_KAUSER.Value = ""
    End Sub
    Private Sub NAME_KAUSER_Enter(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles NAME_KAUSER.Enter
        ' Text fields are colored through Appearance with a foreground and background pair,
        ' FARBE_AKT_V and FARBE_AKT_H, unlike the check boxes, which only change BackColor.
        NAME_KAUSER.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        NAME_KAUSER.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Es werden nur die Benutzereinstellung des eingegebenen Benutzers exportiert.")
        ' Refresh repaints the form at once, so the new colors and hint appear before any further
        ' work.
        Me.Refresh()
    End Sub
    Private Sub NAME_KAUSER_KeyDown(ByVal sender As Object, ByVal e As _
    System.Windows.Forms.KeyEventArgs) Handles NAME_KAUSER.KeyDown
        ' Up returns to CB_KAUSER, while Down and Enter move on to CB_FIBUCH.
        Select Case e.KeyValue
            Case Keys.Up
                CB_KAUSER.Focus()
            Case Keys.Down
                CB_FIBUCH.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            ' Tab gets a case of its own here but no action, so default Tab handling still moves
            ' focus in tab order.
            Case Keys.Tab
            Case Keys.Enter
                CB_FIBUCH.Focus()
            Case Keys.F16
            Case Keys.End
        End Select
    End Sub
    Private Sub NAME_KAUSER_Leave(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles NAME_KAUSER.Leave
        ' FARBE_ANZ_V and FARBE_ANZ_H are the shared display colors for an inactive text field,
        ' restored before the database check runs.
        NAME_KAUSER.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        NAME_KAUSER.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        Dim cmd As New Odbc.OdbcCommand

        ' iBSStr turns the control's value into a string. After trimming, a name of only spaces
        ' counts as blank, and then no lookup and no message happen.
        If [GL].GLModule.iBSStr(NAME_KAUSER.Value).Trim <> "" Then

            Try
                ' The placeholder ? is positional under ODBC, so only the order of parameters
                ' matters; the name BENUTZER is just a label.
                cmd.Parameters.Clear()
                ' cnnPGMDBIBS is the form's shared connection. Fill opens it if it is closed and
                ' closes it again afterwards, and leaves an open connection open.
                cmd.Connection = cnnPGMDBIBS
                cmd.CommandText = "SELECT * FROM ADUSER WHERE BENUTZER = ?"
                ' The value is bound trimmed, as in the blank test above.
                cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = [GL].GLModule.iBSStr(NAME_KAUSER.Value).Trim
                cmd.CommandType = CommandType.Text
                ' Fill runs whatever SelectCommand holds, so this assignment is what makes
                ' daADUSER execute the lookup for the name just entered.
                daADUSER.SelectCommand = cmd 'Wozu?
                'Kompletten Tabelleninhalt löschen
                dtADUSER.Clear()
                ' A fresh DataTable replaces the old one, so no rows or columns from an earlier
                ' lookup remain. Rows.Count below then counts only matches for this name.
                dtADUSER = New DataTable("dtADUSER")
                ' If Fill throws, the error is shown and the user check is skipped, so a database
                ' error is not reported as an unknown user.
                daADUSER.Fill(dtADUSER) 'Neuen Tabelleninhalt einfügen

            Catch ex As Exception
                ' Only the Fehlermeldung object is constructed here, with the current stack trace
                ' and the exception. Exit Sub then ends the handler, and Finally still disposes
                ' cmd on the way out.
                Dim fm As New [GL].Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            Finally
                ' Dispose runs on success and on the Exit Sub path alike, because Finally executes
                ' in both cases.
                If cmd IsNot Nothing Then cmd.Dispose()
            End Try

            'Wenn die Anzahl der Zeilen von der kopierten Datenbanktabelle (dtADUSER) gleich '0' ist
            If dtADUSER.Rows.Count = 0 Then
                'Erstelle eine Nachfrage "ASK"
                BAR_Global.ASKText = ""
                ' A count of zero means no ADUSER row has the trimmed name, and the message quotes
                ' that same trimmed text. ASKText was just reset to empty, then each key T0 to T5
                ' and B0 to B5 is written; only T0 holds the message and B0 the caption OK.
                PutItemID(BAR_Global.ASKText, "T0", "Der Benutzer '" & [GL].GLModule.iBSStr(NAME_KAUSER.Value).Trim & "' ist nicht vorhanden!")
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
                PutItemID(BAR_Global.ASKText, "BI", "I")
                ' DollarStatus is set to 0 just before ASK. Both live in BAR_Global, and this
                ' handler reads neither back after the call.
                BAR_Global.DollarStatus = 0
                ' ASK is called only after ASKText and DollarStatus are fully set. Afterwards
                ' focus is sent back to NAME_KAUSER, so the user is returned to the name that was
                ' not found.
                BAR_Subs.ASK()

                'Setze den Fokus auf die Eingabemaske 'NAME_KAUSER'
                NAME_KAUSER.Focus()

            Else

            End If

        Else
        End If
        'Ende "WENN Inhalt von Eingabefeld('NAME_KAUSER') = ''"
    End Sub

    Private Sub CB_FIBUCH_Enter(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles CB_FIBUCH.Enter
        ' The booking option has its own filter field, KST_FIBUCH, which comes next in the chain.
        iBS_SetStatusText("Aktiviert: Exportieren der Buchungsdaten (FIBUCH).")
        CB_FIBUCH.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    Private Sub CB_FIBUCH_KeyDown(ByVal sender As Object, ByVal e As _
    System.Windows.Forms.KeyEventArgs) Handles CB_FIBUCH.KeyDown
        ' Up returns to CB_KAUSER, passing over NAME_KAUSER, while Down and Enter move into
        ' KST_FIBUCH.
        Select Case e.KeyValue
            Case Keys.Up
                CB_KAUSER.Focus()
            Case Keys.Down
                KST_FIBUCH.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                KST_FIBUCH.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub CB_FIBUCH_Leave(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles CB_FIBUCH.Leave
        iBS_SetStatusText("")
        CB_FIBUCH.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer))
        ' This mirrors CB_KAUSER: with the booking option unchecked, the cost-centre field is
        ' emptied, so a cost centre is kept only while the option is on.
        If CB_FIBUCH.Checked = False Then KST_FIBUCH.Value = ""
    End Sub
    Private Sub KST_FIBUCH_Enter(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles KST_FIBUCH.Enter
        KST_FIBUCH.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        KST_FIBUCH.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        ' The hint says only bookings of the entered cost centre are exported.
        iBS_SetStatusText("Es werden nur die Buchungsdaten der eingegebenen Kostenstelle exportiert.")
        Me.Refresh()
    End Sub
    Private Sub KST_FIBUCH_KeyDown(ByVal sender As Object, ByVal e As _
    System.Windows.Forms.KeyEventArgs) Handles KST_FIBUCH.KeyDown
        ' Up returns to CB_FIBUCH, while Down and Enter move on to CB_DEL. Tab and End have empty
        ' cases, as in NAME_KAUSER.
        Select Case e.KeyValue
            Case Keys.Up
                CB_FIBUCH.Focus()
            Case Keys.Down
                CB_DEL.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Tab
            Case Keys.Enter
                CB_DEL.Focus()
            Case Keys.F16
            Case Keys.End
        End Select
    End Sub
    Private Sub KST_FIBUCH_Leave(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles KST_FIBUCH.Leave
        ' Colors are reset before the lookup, so the field already looks inactive while the query
        ' runs.
        KST_FIBUCH.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        KST_FIBUCH.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        'Prüfen, ob ein Buchungssatz für die eingegebene Kostenstelle vorhanden ist

        Dim cmd As New OdbcCommand

        'Wenn der Wert des Eingabefeldes 'KST_FIBUCH' größer Null ist, ...
        If iBSInt(KST_FIBUCH.Value) > 0 Then

            ' This block is reached only when iBSInt yields a positive number; any entry it turns
            ' into zero or less skips both the lookup and the message.
            Try
                cmd.Parameters.Clear()
                cmd.Connection = cnnPGMDBIBS
                ' Every booking row of that cost centre is fetched only to test whether one
                ' exists; nothing below uses the rows beyond their count.
                cmd.CommandText = "SELECT * FROM FIBUCH WHERE KOSTENSTELLE = ?"
                ' The parameter is bound as the converted integer, not the raw text. A failed Fill
                ' is shown as an error, as above, and skips the booking check.
                cmd.Parameters.Add("KOSTENSTELLE", OdbcType.Int).Value = iBSInt(KST_FIBUCH.Value)
                cmd.CommandType = CommandType.Text
                ' As with daADUSER, Fill runs SelectCommand, so this line is what points daFIBUCH
                ' at the cost-centre query.
                daFIBUCH.SelectCommand = cmd 'Wozu?
                'Kompletten Tabelleninhalt löschen
                dtFIBUCH.Clear()
                ' Replacing dtFIBUCH with a new table means Rows.Count below reflects this cost
                ' centre alone, not rows left from a previous check.
                dtFIBUCH = New DataTable("dtFIBUCH")
                daFIBUCH.Fill(dtFIBUCH) 'Neuen Tabelleninhalt einfügen

            Catch ex As Exception
                ' Same error path as the user check: the Fehlermeldung object is built, the
                ' handler exits, and Finally disposes cmd.
                Dim fm As New [GL].Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub

            Finally
                If cmd IsNot Nothing Then cmd.Dispose()
            End Try

            'Wenn die Anzahl der Zeilen von der kopierten Datenbanktabelle (dtFIBUCH) gleich '0' ist
            If dtFIBUCH.Rows.Count = 0 Then
                'Erstelle eine Nachfrage "ASK"
                BAR_Global.ASKText = ""
                ' The message shows the converted integer, not the raw text. For example, if
                ' iBSInt reads the entry as 12, the text reads 'Keine Buchungssätze für die
                ' Kostenstelle '12' gefunden!', with & turning the number into a string.
                PutItemID(BAR_Global.ASKText, "T0", "Keine Buchungssätze für die Kostenstelle '" & iBSInt(KST_FIBUCH.Value) & "' gefunden!")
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
                ' The keys are set in the same order and to the same values as in the user check,
                ' except for the message in T0.
                PutItemID(BAR_Global.ASKText, "BI", "I")
                BAR_Global.DollarStatus = 0
                ' After the message, focus is sent back to KST_FIBUCH, so the user returns to the
                ' cost centre that had no bookings.
                BAR_Subs.ASK()

                'Setze den Fokus auf die Eingabemaske 'KST_FIBUCH'
                KST_FIBUCH.Focus()
            Else

            End If
        Else

        End If
        'Ende "WENN Inhalt von Eingabefeld('KST_FIBUCH') = ''"
    End Sub
    Private Sub CB_DEL_Enter(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles CB_DEL.Enter
        ' The hint says existing records are overwritten on import when this box is checked.
        iBS_SetStatusText("Aktiviert: Evtuell vorhandene Datensätze werden beim Importieren überschrieben.")
        CB_DEL.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Up from CB_DEL goes back to KST_FIBUCH, while Down from KST_FIBUCH leads here. Reordering fields
    ''' means checking both directions.
    ''' </summary>
    Private Sub CB_DEL_KeyDown(ByVal sender As Object, ByVal e As _
    System.Windows.Forms.KeyEventArgs) Handles CB_DEL.KeyDown
        ' Down and Enter both move on to CB_FNR.
        Select Case e.KeyValue
            Case Keys.Up
                KST_FIBUCH.Focus()
            Case Keys.Down
                CB_FNR.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_FNR.Focus()
            Case Keys.F16
        End Select
    End Sub
    Private Sub CB_DEL_Leave(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles CB_DEL.Leave
        iBS_SetStatusText("")
        CB_DEL.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer))
    End Sub
    Private Sub CB_FNR_Enter(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles CB_FNR.Enter
        ' The hint covers both states: checked exports every company's data, unchecked only the
        ' currently logged-in company's.
        iBS_SetStatusText("Aktiviert: Es werden die Daten 'aller' Firmen exportiert. Deaktiviert: Nur die Daten der aktuellen [angemeldeten] Firma.")
        CB_FNR.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    Private Sub CB_FNR_KeyDown(ByVal sender As Object, ByVal e As _
    System.Windows.Forms.KeyEventArgs) Handles CB_FNR.KeyDown
        ' Up returns to CB_DEL. Down and Enter move focus to the F8 button, which ends the option
        ' chain.
        Select Case e.KeyValue
            Case Keys.Up
                CB_DEL.Focus()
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
    Private Sub CB_FNR_Leave(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles CB_FNR.Leave
        iBS_SetStatusText("")
        CB_FNR.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer), _
                                                       CType(CType(240, Byte), Integer))
    End Sub
    ''' <summary>
    ''' Hover styling: the button gets the highlight color FTAbs and a bold 8-point font of family
    ''' FTAfx.
    ''' </summary>
    Private Sub B_MARK_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles B_MARK.MouseEnter
        Me.B_MARK.ForeColor = BAR_Global.FTAbs
        ' A new Font object is created on every hover.
        Me.B_MARK.Font = New System.Drawing.Font(BAR_Global.FTAfx, 8, FontStyle.Bold)
        ' Taking focus on hover fires Leave on the control that had it. Moving the mouse onto this
        ' button can therefore run the NAME_KAUSER or KST_FIBUCH database check, or clear a filter
        ' field whose check box is unchecked.
        Me.B_MARK.Focus()
    End Sub
    Private Sub B_MARK_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles B_MARK.MouseLeave
        ' Leaving restores color FTAbi and the shared font FTAf0, but focus stays on the button.
        Me.B_MARK.ForeColor = BAR_Global.FTAbi
        Me.B_MARK.Font = BAR_Global.FTAf0
    End Sub
    ''' <summary>
    ''' Same hover styling as B_MARK, applied to F7.
    ''' </summary>
    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles F7.MouseEnter
        Me.F7.ForeColor = BAR_Global.FTAbs
        Me.F7.Font = New System.Drawing.Font(BAR_Global.FTAfx, 8, FontStyle.Bold)
        ' As with B_MARK, hovering moves focus here and fires the previous control's Leave
        ' handler.
        Me.F7.Focus()
    End Sub
    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles F7.MouseLeave
        Me.F7.ForeColor = BAR_Global.FTAbi
        Me.F7.Font = BAR_Global.FTAf0
    End Sub
    ''' <summary>
    ''' Same hover styling for F8, which is also where Down and Enter from CB_FNR send focus.
    ''' </summary>
    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles F8.MouseEnter
        Me.F8.ForeColor = BAR_Global.FTAbs
        Me.F8.Font = New System.Drawing.Font(BAR_Global.FTAfx, 8, FontStyle.Bold)
        ' Hovering F8 also takes focus, so the previous field's Leave handler runs.
        Me.F8.Focus()
    End Sub
    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles F8.MouseLeave
        Me.F8.ForeColor = BAR_Global.FTAbi
        ' The font goes back to the shared FTAf0 object rather than a newly built one.
        Me.F8.Font = BAR_Global.FTAf0
    End Sub
    Private Sub FIRMA_Q_Enter(ByVal sender As Object, ByVal e As _
                      System.EventArgs) Handles FIRMA_Q.Enter
        FIRMA_Q.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        FIRMA_Q.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        ' The hint asks for the company number that this one should become on import.
        iBS_SetStatusText("Diese Firmennummer beim Importieren ändern in ...")
        Me.Refresh()
    End Sub
    Private Sub FIRMA_Q_KeyDown(ByVal sender As Object, ByVal e As _
    System.Windows.Forms.KeyEventArgs) Handles FIRMA_Q.KeyDown
        ' Up goes to CB_DEL, while Down and Enter move on to FIRMA_Z. Tab and End have empty
        ' cases, so their default handling still applies.
        Select Case e.KeyValue
            Case Keys.Up
                CB_DEL.Focus()
            Case Keys.Down
                FIRMA_Z.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Tab
            Case Keys.Enter
                FIRMA_Z.Focus()
            Case Keys.F16
            Case Keys.End
        End Select
    End Sub

End Class
