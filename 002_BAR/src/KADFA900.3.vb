' Lets the user pick display colors for grid rows, function-key labels, the status field and a
' further display, and fills the form's selection lists for main and service catalogs, program
' entries and project statuses. Every color handler follows one path: the stored RGB triple is
' copied into the shared fields _r, _g and _b, L_FARBE is called, and whatever those three fields
' hold afterwards is written back and applied as an opaque color. The three fields are shared by
' all handlers, so each handler must load them before L_FARBE and read them back right after it.
' The list loaders query KASKAT and KASPST over ODBC.
Imports GL

Partial Public Class KADFA900
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Handlers ending in _V set ForeColor and those ending in _H set BackColor, each from its own
    ''' set of three stored component fields.
    ''' </summary>
    Private Sub B_GRID2_Z1_V_Click(sender As Object, e As EventArgs) Handles B_GRID2_Z1_V.Click
        ' Loading the stored values first means L_FARBE is handed the control's current color, not
        ' the values left over from the last button used.
        _r = ekanz_farbe_v1r
        _g = ekanz_farbe_v1g
        _b = ekanz_farbe_v1b
        L_FARBE(_r, _g, _b)
        ' Writing the values back keeps the choice in the field, so the next click on this button
        ' starts from it.
        ekanz_farbe_v1r = _r
        ekanz_farbe_v1g = _g
        ekanz_farbe_v1b = _b
        ' Alpha 255 makes the color fully opaque; Color.FromArgb throws ArgumentException if any
        ' component is outside 0 to 255.
        GRID2_Z1.ForeColor = System.Drawing.Color.FromArgb(255, _r, _g, _b)
    End Sub

    Private Sub B_GRID2_Z1_H_Click(sender As Object, e As EventArgs) Handles B_GRID2_Z1_H.Click
        _r = ekanz_farbe_h1r
        _g = ekanz_farbe_h1g
        _b = ekanz_farbe_h1b
        L_FARBE(_r, _g, _b)
        ekanz_farbe_h1r = _r
        ekanz_farbe_h1g = _g
        ekanz_farbe_h1b = _b
        GRID2_Z1.BackColor = System.Drawing.Color.FromArgb(255, _r, _g, _b)
    End Sub

    Private Sub B_GRID2_Z2_V_Click(sender As Object, e As EventArgs) Handles B_GRID2_Z2_V.Click
        _r = ekanz_farbe_v2r
        _g = ekanz_farbe_v2g
        _b = ekanz_farbe_v2b
        L_FARBE(_r, _g, _b)
        ekanz_farbe_v2r = _r
        ekanz_farbe_v2g = _g
        ekanz_farbe_v2b = _b
        GRID2_Z2.ForeColor = System.Drawing.Color.FromArgb(255, _r, _g, _b)
    End Sub

    Private Sub B_GRID2_Z2_H_Click(sender As Object, e As EventArgs) Handles B_GRID2_Z2_H.Click
        _r = ekanz_farbe_h2r
        _g = ekanz_farbe_h2g
        _b = ekanz_farbe_h2b
        L_FARBE(_r, _g, _b)
        ekanz_farbe_h2r = _r
        ekanz_farbe_h2g = _g
        ekanz_farbe_h2b = _b
        GRID2_Z2.BackColor = System.Drawing.Color.FromArgb(255, _r, _g, _b)
    End Sub

    ''' <summary>
    ''' The GRID3 handlers use the tlanz fields, which carry no row number, unlike the ekanz fields
    ''' used for GRID2.
    ''' </summary>
    Private Sub B_GRID3_Z1_V_Click(sender As Object, e As EventArgs) Handles B_GRID3_Z1_V.Click
        _r = tlanz_farbe_vr
        _g = tlanz_farbe_vg
        _b = tlanz_farbe_vb
        L_FARBE(_r, _g, _b)
        tlanz_farbe_vr = _r
        tlanz_farbe_vg = _g
        tlanz_farbe_vb = _b
        GRID3_Z1.ForeColor = System.Drawing.Color.FromArgb(255, _r, _g, _b)
    End Sub

    Private Sub B_GRID3_Z1_H_Click(sender As Object, e As EventArgs) Handles B_GRID3_Z1_H.Click
        _r = tlanz_farbe_hr
        _g = tlanz_farbe_hg
        _b = tlanz_farbe_hb
        L_FARBE(_r, _g, _b)
        tlanz_farbe_hr = _r
        tlanz_farbe_hg = _g
        tlanz_farbe_hb = _b
        GRID3_Z1.BackColor = System.Drawing.Color.FromArgb(255, _r, _g, _b)
    End Sub

    ''' <summary>
    ''' GRID_ZA reads and writes the akt_zeile fields.
    ''' </summary>
    Private Sub B_GRID_ZA_V_Click(sender As Object, e As EventArgs) Handles B_GRID_ZA_V.Click
        _r = akt_zeile_vr
        _g = akt_zeile_vg
        _b = akt_zeile_vb
        L_FARBE(_r, _g, _b)
        akt_zeile_vr = _r
        akt_zeile_vg = _g
        akt_zeile_vb = _b
        GRID_ZA.ForeColor = System.Drawing.Color.FromArgb(255, _r, _g, _b)
    End Sub

    Private Sub B_GRID_ZA_H_Click(sender As Object, e As EventArgs) Handles B_GRID_ZA_H.Click
        _r = akt_zeile_hr
        _g = akt_zeile_hg
        _b = akt_zeile_hb
        L_FARBE(_r, _g, _b)
        akt_zeile_hr = _r
        akt_zeile_hg = _g
        akt_zeile_hb = _b
        GRID_ZA.BackColor = System.Drawing.Color.FromArgb(255, _r, _g, _b)
    End Sub

    ''' <summary>
    ''' The function-key buttons F12, F7 and F8 each keep a foreground and a background triple.
    ''' </summary>
    Private Sub B_F12_V_Click(sender As Object, e As EventArgs) Handles B_F12_V.Click
        _r = f12_farbe_vr
        _g = f12_farbe_vg
        _b = f12_farbe_vb
        L_FARBE(_r, _g, _b)
        f12_farbe_vr = _r
        f12_farbe_vg = _g
        f12_farbe_vb = _b
        F12_TASTE.ForeColor = System.Drawing.Color.FromArgb(255, _r, _g, _b)
    End Sub

    Private Sub B_F12_H_Click(sender As Object, e As EventArgs) Handles B_F12_H.Click
        _r = f12_farbe_hr
        _g = f12_farbe_hg
        _b = f12_farbe_hb
        L_FARBE(_r, _g, _b)
        f12_farbe_hr = _r
        f12_farbe_hg = _g
        f12_farbe_hb = _b
        F12_TASTE.BackColor = System.Drawing.Color.FromArgb(255, _r, _g, _b)
    End Sub

    Private Sub B_F7_V_Click(sender As Object, e As EventArgs) Handles B_F7_V.Click
        _r = f7_farbe_vr
        _g = f7_farbe_vg
        _b = f7_farbe_vb
        L_FARBE(_r, _g, _b)
        f7_farbe_vr = _r
        f7_farbe_vg = _g
        f7_farbe_vb = _b
        F7_TASTE.ForeColor = System.Drawing.Color.FromArgb(255, _r, _g, _b)
    End Sub

    Private Sub B_F7_H_Click(sender As Object, e As EventArgs) Handles B_F7_H.Click
        _r = f7_farbe_hr
        _g = f7_farbe_hg
        _b = f7_farbe_hb
        L_FARBE(_r, _g, _b)
        f7_farbe_hr = _r
        f7_farbe_hg = _g
        f7_farbe_hb = _b
        F7_TASTE.BackColor = System.Drawing.Color.FromArgb(255, _r, _g, _b)
    End Sub

    Private Sub B_F8_V_Click(sender As Object, e As EventArgs) Handles B_F8_V.Click
        _r = f8_farbe_vr
        _g = f8_farbe_vg
        _b = f8_farbe_vb
        L_FARBE(_r, _g, _b)
        f8_farbe_vr = _r
        f8_farbe_vg = _g
        f8_farbe_vb = _b
        F8_TASTE.ForeColor = System.Drawing.Color.FromArgb(255, _r, _g, _b)
    End Sub

    Private Sub B_F8_H_Click(sender As Object, e As EventArgs) Handles B_F8_H.Click
        _r = f8_farbe_hr
        _g = f8_farbe_hg
        _b = f8_farbe_hb
        L_FARBE(_r, _g, _b)
        f8_farbe_hr = _r
        f8_farbe_hg = _g
        f8_farbe_hb = _b
        F8_TASTE.BackColor = System.Drawing.Color.FromArgb(255, _r, _g, _b)
    End Sub

    ''' <summary>
    ''' FELD_STATUS gets its colors from the status_farbe fields.
    ''' </summary>
    Private Sub B_STATUS_V_Click(sender As Object, e As EventArgs) Handles B_STATUS_V.Click
        _r = status_farbe_vr
        _g = status_farbe_vg
        _b = status_farbe_vb
        L_FARBE(_r, _g, _b)
        status_farbe_vr = _r
        status_farbe_vg = _g
        status_farbe_vb = _b
        FELD_STATUS.ForeColor = System.Drawing.Color.FromArgb(255, _r, _g, _b)
    End Sub

    Private Sub B_STATUS_H_Click(sender As Object, e As EventArgs) Handles B_STATUS_H.Click
        _r = status_farbe_hr
        _g = status_farbe_hg
        _b = status_farbe_hb
        L_FARBE(_r, _g, _b)
        status_farbe_hr = _r
        status_farbe_hg = _g
        status_farbe_hb = _b
        FELD_STATUS.BackColor = System.Drawing.Color.FromArgb(255, _r, _g, _b)
    End Sub

    ''' <summary>
    ''' Unlike the other handlers, this one colors no control directly; the new values are stored
    ''' before L_HOLE_SA is called, so anything that routine reads from the saanz fields sees the
    ''' new choice.
    ''' </summary>
    Private Sub B_SAANZ_V_Click(sender As Object, e As EventArgs) Handles B_SAANZ_V.Click
        _r = saanz_farbe_vr
        _g = saanz_farbe_vg
        _b = saanz_farbe_vb
        L_FARBE(_r, _g, _b)
        saanz_farbe_vr = _r
        saanz_farbe_vg = _g
        saanz_farbe_vb = _b
        L_HOLE_SA()
    End Sub

    Private Sub B_SAANZ_H_Click(sender As Object, e As EventArgs) Handles B_SAANZ_H.Click
        _r = saanz_farbe_hr
        _g = saanz_farbe_hg
        _b = saanz_farbe_hb
        L_FARBE(_r, _g, _b)
        saanz_farbe_hr = _r
        saanz_farbe_hg = _g
        saanz_farbe_hb = _b
        L_HOLE_SA()
    End Sub

    ''' <summary>
    ''' Fills DD_KAT with the main catalogs of company KT_FIRMA (TYP "H", sorted by NUMMER) and
    ''' DD_LKA with a blank entry plus the same catalogs, then preselects the entries whose numbers
    ''' match KATALOG and LKA in the first row of dtKAUSER.
    ''' </summary>
    Private Sub L_HOLE_KT()

        ' Dropdown Hauptkatalog füllen 
        DD_KAT.Items.Clear()
        '##############################################################################"
        Dim dbCommand As New System.Data.Odbc.OdbcCommand
        dbCommand.Parameters.Clear()
        Try
            ' DataAdapter.Fill opens a closed connection itself and returns it to its earlier
            ' state afterwards.
            dbCommand.Connection = cnnPGMKAIBS
            ' ODBC binds the ? placeholders by position, not by name, so FIRMA must be added
            ' before TYP.
            dbCommand.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND TYP = ? ORDER BY NUMMER"
            dbCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KT_FIRMA
            dbCommand.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "H"
            dbCommand.CommandType = System.Data.CommandType.Text
            daKASKAT.SelectCommand = dbCommand
            ' A new table on each call keeps rows from an earlier load from piling up.
            dtKASKAT = New DataTable
            dtKASKAT.Clear()
            daKASKAT.Fill(dtKASKAT)
            ' With no main catalog, a message is built in ASKText; only T0 and B0 get text, the
            ' other T and B keys are set empty and BI is set to "W". DollarStatus is reset to 0
            ' before ASK is called.
            If dtKASKAT.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Es ist kein Hauptkatalog vorhanden!")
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
                ' Leaving here keeps DD_KAT empty and does not touch DD_LKA; the Finally block
                ' still disposes the command.
                Exit Sub
            End If
            Dim KATEXT As String = ""
            For i As Integer = 0 To dtKASKAT.Rows.Count - 1
                ' Both parts are trimmed, so NUMMER "12  " and BEZ "Hochbau  " become "12 ·
                ' Hochbau"; KATEXT is built the same way so it can match an item exactly.
                DD_KAT.Items.Add(iBSStr(dtKASKAT.Rows(i)("NUMMER")).Trim & " · " & iBSStr(dtKASKAT.Rows(i)("BEZ")).Trim)
                Try
                    ' This inner Try lets listing go on if dtKAUSER has no row or no KATALOG
                    ' column; KATEXT then stays empty.
                    If iBSStr(dtKAUSER.Rows(0)("KATALOG")).Trim = iBSStr(dtKASKAT.Rows(i)("NUMMER")).Trim Then
                        KATEXT = iBSStr(dtKASKAT.Rows(i)("NUMMER")).Trim & " · " & iBSStr(dtKASKAT.Rows(i)("BEZ")).Trim
                    End If
                Catch ex As Exception
                End Try
            Next
            ' If no catalog matched, KATEXT is empty and no entry is shown as chosen.
            DD_KAT.Text = KATEXT
            ' Dropdown Leistungskatalog füllen 
            Try
                ' The leading blank entry allows no service catalog to be chosen; it shifts every
                ' DD_LKA index one above the matching DD_KAT index.
                DD_LKA.Items.Add("")
                KATEXT = ""
                ' DD_KAT.Items and dtKASKAT.Rows share index i because DD_KAT was filled with one
                ' item per row in row order.
                For i As Integer = 0 To DD_KAT.Items.Count - 1
                    DD_LKA.Items.Add(DD_KAT.Items(i))
                    ' There is no per-row Try here, so an error on any row stops the rest of
                    ' DD_LKA from being filled and skips setting its Text; the surrounding Try
                    ' swallows it.
                    If iBSStr(dtKAUSER.Rows(0)("LKA")).Trim = iBSStr(dtKASKAT.Rows(i)("NUMMER")).Trim Then
                        KATEXT = iBSStr(dtKASKAT.Rows(i)("NUMMER")).Trim & " · " & iBSStr(dtKASKAT.Rows(i)("BEZ")).Trim
                    End If
                Next
                DD_LKA.Text = KATEXT
            Catch ex As Exception
            End Try

        Catch ex As Exception
            ' Query errors go to Fehlermeldung with the current stack trace instead of being
            ' thrown to the caller.
            Dim st As New StackTrace()
            Dim errMsg As New Fehlermeldung(st, ex, False, "")
        Finally
            ' Finally runs on normal end, on the early Exit Sub and after a caught error, so the
            ' command is disposed in all three cases.
            If Not dbCommand Is Nothing Then dbCommand.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a fixed list of "code·name" program entries in DD_V01, copies it into DD_V02 to
    ''' DD_V20, and gives all twenty lists the same display colors and an enabled state tied to the
    ''' administrator flag.
    ''' </summary>
    Private Sub L_HOLE_PV()
        ' The empty first entry allows no program to be chosen for a slot.
        DD_V01.Items.Add("")
        DD_V01.Items.Add("001·Firmentabellen")
        DD_V01.Items.Add("002·Adressverwaltung")
        DD_V01.Items.Add("003·Mengeneinheiten")
        DD_V01.Items.Add("004·Positionsarten")
        DD_V01.Items.Add("006·Gruppen")
        DD_V01.Items.Add("007·Projektstati")
        DD_V01.Items.Add("008·Belegkreise")
        DD_V01.Items.Add("009·Textbausteine")
        DD_V01.Items.Add("010·Kostenarten")
        DD_V01.Items.Add("012·Stammdatenarten")
        DD_V01.Items.Add("015·Kataloge")
        DD_V01.Items.Add("020·Material")
        DD_V01.Items.Add("022·Geräte")
        DD_V01.Items.Add("024·Lohn")
        DD_V01.Items.Add("025·Stammdatenmasken")
        DD_V01.Items.Add("030·Stammteilleistungen")
        DD_V01.Items.Add("080·Formelbausteine")
        ' Entry 111 is left out when StandardMenue equals "111"; 111A and 111L are added either
        ' way.
        If StandardMenue <> "111" Then
            DD_V01.Items.Add("111·Projektverwaltung")
        End If
        DD_V01.Items.Add("111A·Anlegen Projekt")
        DD_V01.Items.Add("111L·Löschen Projekt")
        DD_V01.Items.Add("113·Positionsverwaltung")
        DD_V01.Items.Add("115·Ausschreibung")
        DD_V01.Items.Add("210·Schnellkalkulation")
        DD_V01.Items.Add("213·Kurzkalkulation")
        DD_V01.Items.Add("215·Tabellarische Kalkulation")
        DD_V01.Items.Add("220·EKT Kalkulation")
        DD_V01.Items.Add("250·Druck Angebot")
        DD_V01.Items.Add("255·Urkalkulation")
        DD_V01.Items.Add("265·Formblatt 221 [EFB 1a]")
        DD_V01.Items.Add("266·Formblatt 223 [EFB Preis 2]")
        DD_V01.Items.Add("268·Nachunternehmerleistungen")
        DD_V01.Items.Add("280·Druck Ausschreibung")
        DD_V01.Items.Add("285·Druck Preisspiegel")
        DD_V01.Items.Add("300·Gesamtmengenfaktura")
        DD_V01.Items.Add("305·Teilmengenfaktura")
        DD_V01.Items.Add("310·Mengenermittlung")
        DD_V01.Items.Add("350·Rechnungsschreibung")
        DD_V01.Items.Add("370·Druck Mengenermittlung")
        DD_V01.Items.Add("380·Allgemeinfaktura")
        DD_V01.Items.Add("500·Kostenerfassung")
        DD_V01.Items.Add("510·Nachkalkulation")
        DD_V01.Items.Add("700·Projektarchivierung")
        DD_V01.Items.Add("710·Projektrearchivierung")
        DD_V01.Items.Add("720·Datenimport GAEB")
        DD_V01.Items.Add("722·Datenimport Excel")
        DD_V01.Items.Add("730·Export GAEB [DA11...]")
        ' Entry 795 is added only for one exact user name in AppVar.BENUTZER.
        If AppVar.BENUTZER = "user1" Then
            DD_V01.Items.Add("795·Export GAEB [DA11...]")
        End If

        DD_V01.Items.Add("900·Benutzereinstellungen")
        DD_V01.Items.Add("920·Globaleinstellungen")


        ' For non-administrators the lists are disabled, so they still show their values but
        ' cannot be changed.
        DD_V01.ForeColor = FARBE_ANZ_V
        DD_V01.BackColor = FARBE_ANZ_H
        DD_V01.Enabled = AppVar.ADMINISTRATOR
        ' The copy runs after both conditional entries are decided, so all twenty lists are
        ' identical: 48 entries at minimum, 49 with entry 111, 50 with both 111 and 795.
        For i As Integer = 0 To DD_V01.Items.Count - 1
            DD_V02.Items.Add(DD_V01.Items(i))
            DD_V03.Items.Add(DD_V01.Items(i))
            DD_V04.Items.Add(DD_V01.Items(i))
            DD_V05.Items.Add(DD_V01.Items(i))
            DD_V06.Items.Add(DD_V01.Items(i))
            DD_V07.Items.Add(DD_V01.Items(i))
            DD_V08.Items.Add(DD_V01.Items(i))
            DD_V09.Items.Add(DD_V01.Items(i))
            DD_V10.Items.Add(DD_V01.Items(i))
            DD_V11.Items.Add(DD_V01.Items(i))
            DD_V12.Items.Add(DD_V01.Items(i))
            DD_V13.Items.Add(DD_V01.Items(i))
            DD_V14.Items.Add(DD_V01.Items(i))
            DD_V15.Items.Add(DD_V01.Items(i))
            DD_V16.Items.Add(DD_V01.Items(i))
            DD_V17.Items.Add(DD_V01.Items(i))
            DD_V18.Items.Add(DD_V01.Items(i))
            DD_V19.Items.Add(DD_V01.Items(i))
            DD_V20.Items.Add(DD_V01.Items(i))
        Next
        DD_V02.ForeColor = FARBE_ANZ_V
        DD_V02.BackColor = FARBE_ANZ_H
        DD_V02.Enabled = AppVar.ADMINISTRATOR
        DD_V03.ForeColor = FARBE_ANZ_V
        DD_V03.BackColor = FARBE_ANZ_H
        DD_V03.Enabled = AppVar.ADMINISTRATOR
        DD_V04.ForeColor = FARBE_ANZ_V
        DD_V04.BackColor = FARBE_ANZ_H
        DD_V04.Enabled = AppVar.ADMINISTRATOR
        DD_V05.ForeColor = FARBE_ANZ_V
        DD_V05.BackColor = FARBE_ANZ_H
        DD_V05.Enabled = AppVar.ADMINISTRATOR
        DD_V06.ForeColor = FARBE_ANZ_V
        DD_V06.BackColor = FARBE_ANZ_H
        DD_V06.Enabled = AppVar.ADMINISTRATOR
        DD_V07.ForeColor = FARBE_ANZ_V
        DD_V07.BackColor = FARBE_ANZ_H
        DD_V07.Enabled = AppVar.ADMINISTRATOR
        DD_V08.ForeColor = FARBE_ANZ_V
        DD_V08.BackColor = FARBE_ANZ_H
        DD_V08.Enabled = AppVar.ADMINISTRATOR
        DD_V09.ForeColor = FARBE_ANZ_V
        DD_V09.BackColor = FARBE_ANZ_H
        DD_V09.Enabled = AppVar.ADMINISTRATOR
        DD_V10.ForeColor = FARBE_ANZ_V
        DD_V10.BackColor = FARBE_ANZ_H
        DD_V10.Enabled = AppVar.ADMINISTRATOR

        DD_V11.ForeColor = FARBE_ANZ_V
        DD_V11.BackColor = FARBE_ANZ_H
        DD_V11.Enabled = AppVar.ADMINISTRATOR
        DD_V12.ForeColor = FARBE_ANZ_V
        DD_V12.BackColor = FARBE_ANZ_H
        DD_V12.Enabled = AppVar.ADMINISTRATOR
        DD_V13.ForeColor = FARBE_ANZ_V
        DD_V13.BackColor = FARBE_ANZ_H
        DD_V13.Enabled = AppVar.ADMINISTRATOR
        DD_V14.ForeColor = FARBE_ANZ_V
        DD_V14.BackColor = FARBE_ANZ_H
        DD_V14.Enabled = AppVar.ADMINISTRATOR
        DD_V15.ForeColor = FARBE_ANZ_V
        DD_V15.BackColor = FARBE_ANZ_H
        DD_V15.Enabled = AppVar.ADMINISTRATOR
        DD_V16.ForeColor = FARBE_ANZ_V
        DD_V16.BackColor = FARBE_ANZ_H
        DD_V16.Enabled = AppVar.ADMINISTRATOR
        DD_V17.ForeColor = FARBE_ANZ_V
        DD_V17.BackColor = FARBE_ANZ_H
        DD_V17.Enabled = AppVar.ADMINISTRATOR
        DD_V18.ForeColor = FARBE_ANZ_V
        DD_V18.BackColor = FARBE_ANZ_H
        DD_V18.Enabled = AppVar.ADMINISTRATOR
        DD_V19.ForeColor = FARBE_ANZ_V
        DD_V19.BackColor = FARBE_ANZ_H
        DD_V19.Enabled = AppVar.ADMINISTRATOR
        DD_V20.ForeColor = FARBE_ANZ_V
        DD_V20.BackColor = FARBE_ANZ_H
        DD_V20.Enabled = AppVar.ADMINISTRATOR
    End Sub

    ''' <summary>
    ''' Loads the statuses of company ST_FIRMA from KASPST, adds KEY, BEZ and KAT columns plus a
    ''' "Keine Auswahl" row, and binds the table to the five status lists.
    ''' </summary>
    Private Sub L_HOLE_ST()
        '##############################################################################"
        ' Umsetzungsstatus
        '##############################################################################"
        Dim cnnPGMKAIBS As System.Data.Odbc.OdbcConnection
        ' This local variable hides the form-level cnnPGMKAIBS, so the query runs on this new
        ' connection.
        cnnPGMKAIBS = New System.Data.Odbc.OdbcConnection
        cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
        ' Open is outside the Try, so a failure here reaches the caller instead of Fehlermeldung.
        cnnPGMKAIBS.Open()

        Dim dbCommand As New System.Data.Odbc.OdbcCommand
        Try
            dbCommand.Connection = cnnPGMKAIBS
            ' The single ? placeholder takes ST_FIRMA.
            dbCommand.CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? ORDER BY STATUS"
            dbCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ST_FIRMA
            dbCommand.CommandType = System.Data.CommandType.Text

            daKASPST.SelectCommand = dbCommand
            dtKASPST = New DataTable
            Dim row As DataRow

            daKASPST.Fill(dtKASPST)
            ' The columns are added after Fill, so the query result must not already contain
            ' columns named KEY, BEZ or KAT, or Add throws and the catch reports it.
            dtKASPST.Columns.Add("KEY", GetType(String))
            dtKASPST.Columns.Add("BEZ", GetType(String))
            dtKASPST.Columns.Add("KAT", GetType(String))
            ' NewRow already has the three new columns; the row stays detached until it is added
            ' below.
            row = dtKASPST.NewRow
            row("KEY") = ""
            row("BEZ") = "Keine Auswahl"
            row("KAT") = ""
            For Each r As DataRow In dtKASPST.Rows
                ' KEY is a String column, so a STATUS of 3 with BEZEICHNUNG "Offen   " gives KEY
                ' "3" and BEZ "Offen".
                r("KEY") = r("STATUS")
                r("BEZ") = iBSStr(r("BEZEICHNUNG")).Trim
                r("KAT") = iBSStr(r("KATEGORIE")).Trim
            Next
            ' Added after the loop, so that the loop does not overwrite its values.
            dtKASPST.Rows.Add(row)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim errMsg As New Fehlermeldung(st, ex, False, "")
        Finally
            If Not dbCommand Is Nothing Then dbCommand.Dispose()
        End Try
        ' All five lists use the same table instance, so any later change to dtKASPST appears in
        ' each of them. The blank row comes last, since ORDER BY sorts only the query rows.
        DD_STA1.DataSource = dtKASPST
        ' SelectedValue gives the KEY string, which is an empty string for "Keine Auswahl", while
        ' the list shows the trimmed BEZ text.
        DD_STA1.ValueMember = "KEY"
        DD_STA1.DisplayMember = "BEZ"
        DD_STA2.DataSource = dtKASPST
        DD_STA2.ValueMember = "KEY"
        DD_STA2.DisplayMember = "BEZ"
        DD_STA3.DataSource = dtKASPST
        DD_STA3.ValueMember = "KEY"
        DD_STA3.DisplayMember = "BEZ"
        DD_STA4.DataSource = dtKASPST
        DD_STA4.ValueMember = "KEY"
        DD_STA4.DisplayMember = "BEZ"
        DD_STA5.DataSource = dtKASPST
        DD_STA5.ValueMember = "KEY"
        DD_STA5.DisplayMember = "BEZ"
    End Sub

End Class
