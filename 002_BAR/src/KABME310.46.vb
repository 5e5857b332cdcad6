' Partial form code for KABME310 that handles a position's attached picture, colour choices, input
' field setup, a sheet-text lookup and the address-mode toggle. The picture buttons form a small
' state machine: only PIBOX_NEU is enabled when no picture is attached, and PIBOX_ANZ and
' PIBOX_LOE are enabled once one is loaded; PIBOX and the MEANZ grid share the same space, so one
' is always hidden when the other is shown. Messages go through one shared pattern: ASKText is
' rebuilt with PutItemID, DollarStatus is reset to 0, ASK is called, and DollarStatus is read
' afterwards. L_FARBE returns colours through ByRef arguments and signals cancel with DollarStatus
' = -1.
Imports System.Data.Odbc
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports System.Drawing.Printing
Imports Infragistics.Shared
Imports System.Drawing
Imports CYLARIA.ENTW.iBS
Imports GL
Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Hides the five B_V/E pairs, the five R fields and LB_Formel, and blanks all E and R values
    ''' so no earlier entry is left behind. Colours are set while the controls are hidden so they
    ''' are already correct whenever other code makes them visible again.
    ''' </summary>
    Private Sub L_EIN_INI()

        Me.B_V01.Visible = False
        B_V01.Appearance.ForeColor = FARBE_ANZ_V
        B_V01.Appearance.BackColor = FARBE_ANZ_H

        Me.E01.Visible = False
        E01.Appearance.ForeColor = FARBE_ANZ_V
        E01.Appearance.BackColor = FARBE_ANZ_H

        Me.B_V02.Visible = False
        B_V02.Appearance.ForeColor = FARBE_ANZ_V
        B_V02.Appearance.BackColor = FARBE_ANZ_H

        Me.E02.Visible = False
        E02.Appearance.ForeColor = FARBE_ANZ_V
        E02.Appearance.BackColor = FARBE_ANZ_H

        Me.B_V03.Visible = False
        B_V03.Appearance.ForeColor = FARBE_ANZ_V
        B_V03.Appearance.BackColor = FARBE_ANZ_H


        Me.E03.Visible = False
        E03.Appearance.ForeColor = FARBE_ANZ_V
        E03.Appearance.BackColor = FARBE_ANZ_H

        Me.B_V04.Visible = False
        B_V04.Appearance.ForeColor = FARBE_ANZ_V
        B_V04.Appearance.BackColor = FARBE_ANZ_H

        Me.E04.Visible = False
        E04.Appearance.ForeColor = FARBE_ANZ_V
        E04.Appearance.BackColor = FARBE_ANZ_H

        Me.B_V05.Visible = False
        B_V05.Appearance.ForeColor = FARBE_ANZ_V
        B_V05.Appearance.BackColor = FARBE_ANZ_H

        Me.E05.Visible = False
        E05.Appearance.ForeColor = FARBE_ANZ_V
        E05.Appearance.BackColor = FARBE_ANZ_H

        R01.Visible = False
        R02.Visible = False
        R03.Visible = False
        R04.Visible = False
        R05.Visible = False

        LB_Formel.Visible = False

        E01.Value = ""
        E02.Value = ""
        E03.Value = ""
        E04.Value = ""
        E05.Value = ""
        R01.Value = ""
        R02.Value = ""
        R03.Value = ""
        R04.Value = ""
        R05.Value = ""

    End Sub

    ''' <summary>
    ''' Lets the user pick any file as the position picture, shows it in PIBOX and then switches the
    ''' buttons into the "picture attached" state.
    ''' </summary>
    Private Sub PIBOX_NEU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PIBOX_NEU.Click
        OFD.Filter = "Alle Dateien(*.*)|*.*"
        ' Cleared so the dialog opens with no preselected name; OFD.FileName also holds the chosen
        ' path for L_UP_POS below.
        OFD.FileName = ""
        If OFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Image.FromFile throws on non-image files or when memory runs out; the message is
            ' shown and the handler leaves with the buttons and the grid unchanged.
            Try
                PIBOX.Image = System.Drawing.Image.FromFile(OFD.FileName)
            Catch ex As Exception
                ' Reset first because PutItemID adds keyed entries to ASKText, and entries from an
                ' earlier message must not carry over.
                ASKText = ""
                GL.UFModule.PutItemID(ASKText, "T0", "Die gewählte Datei ist kein Bild oder zu groß für den Arbeitsspeicher!")
                GL.UFModule.PutItemID(ASKText, "T1", "")
                GL.UFModule.PutItemID(ASKText, "T2", "Dateiname: " & OFD.FileName)
                GL.UFModule.PutItemID(ASKText, "T3", "")
                GL.UFModule.PutItemID(ASKText, "T4", "")
                GL.UFModule.PutItemID(ASKText, "T5", "")
                GL.UFModule.PutItemID(ASKText, "B0", "OK")
                GL.UFModule.PutItemID(ASKText, "B1", "")
                GL.UFModule.PutItemID(ASKText, "B2", "")
                GL.UFModule.PutItemID(ASKText, "B3", "")
                GL.UFModule.PutItemID(ASKText, "B4", "")
                GL.UFModule.PutItemID(ASKText, "B5", "")
                GL.UFModule.PutItemID(ASKText, "BI", "!")
                DollarStatus = 0
                ASK()
                Exit Sub
            End Try
            PIBOX.Show()
            ' Prüfen ob Bildhöhe größer als Box
            Try
                ' The image is scaled by height alone. Example: splitter distance 300 and image
                ' height 600 give Faktor 0.5, so a 800x600 picture becomes 400x300. A factor of 1
                ' or more leaves the image at its original size, so small pictures are never
                ' enlarged.
                Dim Faktor As Decimal
                ' Breite ABSICHTLICH NICH prüfen, wenn Höhe passt geht es sonst auch bei der Breite IMMER SPLITTER bleibt zu!
                Faktor = SPLITTER_HMI.SplitterDistance / PIBOX.Image.Height
                If Faktor < 1 Then
                    ' The old image is kept in a local variable because the new Bitmap is drawn
                    ' from it; it is disposed only after the copy exists so its memory is
                    ' released.
                    Dim AltesBild As System.Drawing.Image = PIBOX.Image
                    PIBOX.Image = New System.Drawing.Bitmap(AltesBild, New System.Drawing.Size(CInt(AltesBild.Width * Faktor), CInt(AltesBild.Height * Faktor)))
                    AltesBild.Dispose()
                End If
            Catch ex As Exception
            End Try
            PIBOX_ANZ.Checked = True
            ' Called after the image is in place and while OFD.FileName still holds the chosen
            ' path.
            L_UP_POS()
            PIBOX_NEU.Enabled = False
            PIBOX_ANZ.Enabled = True
            PIBOX_LOE.Enabled = True
        Else
            ' On cancel the grid is shown again.
            MEANZ.Show()
        End If
    End Sub

    ''' <summary>
    ''' Double-click returns to the grid but keeps the image loaded, so the toggle can show it again
    ''' without reloading the file.
    ''' </summary>
    Private Sub PIBOX_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PIBOX.DoubleClick
        MEANZ.Show()
        PIBOX.Hide()
        PIBOX_ANZ.Checked = False
    End Sub

    ''' <summary>
    ''' Switches between grid and picture. The stored path comes from column GRAFIK of the first row
    ''' of dtKABPOS1, so that table must hold the current position before this runs.
    ''' </summary>
    Private Sub PIBOX_ANZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PIBOX_ANZ.Click
        ' In the unchecked branch PIBOX_LOE is also disabled, so removal is only offered while the
        ' picture is visible.
        If PIBOX_ANZ.Checked = False Then
            MEANZ.Show()
            PIBOX.Hide()
            PIBOX_ANZ.Checked = False
            PIBOX_LOE.Enabled = False
        Else
            ' A stored path that no longer exists on disk is cleared: the user is told,
            ' OFD.FileName is emptied, L_UP_POS runs, and the buttons fall back to the "no
            ' picture" state with only PIBOX_NEU enabled.
            If System.IO.File.Exists(iBSStr(dtKABPOS1.Rows(0)("GRAFIK")).Trim) = False Then
                ASKText = ""
                GL.UFModule.PutItemID(ASKText, "T0", "Die Grafik, die in dieser Position hintelegt war:")
                GL.UFModule.PutItemID(ASKText, "T1", iBSStr(dtKABPOS1.Rows(0)("GRAFIK")).Trim)
                GL.UFModule.PutItemID(ASKText, "T2", "existiert nicht mehr und wird aus dieser Position entfernt.")
                GL.UFModule.PutItemID(ASKText, "T3", "")
                GL.UFModule.PutItemID(ASKText, "T4", "")
                GL.UFModule.PutItemID(ASKText, "T5", "")
                GL.UFModule.PutItemID(ASKText, "B0", "OK")
                GL.UFModule.PutItemID(ASKText, "B1", "")
                GL.UFModule.PutItemID(ASKText, "B2", "")
                GL.UFModule.PutItemID(ASKText, "B3", "")
                GL.UFModule.PutItemID(ASKText, "B4", "")
                GL.UFModule.PutItemID(ASKText, "B5", "")
                GL.UFModule.PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                ASK()
                OFD.FileName = ""
                L_UP_POS()
                PIBOX_NEU.Enabled = True
                PIBOX_ANZ.Enabled = False
                PIBOX_LOE.Enabled = False
                Exit Sub
            End If
            Try
                PIBOX.Image = System.Drawing.Image.FromFile(iBSStr(dtKABPOS1.Rows(0)("GRAFIK")).Trim)
            Catch ex As Exception : Dim MyError = New Fehlermeldung(New StackTrace, ex, False, "") : Exit Sub : End Try
            MEANZ.Hide()
            PIBOX.Show()
            PIBOX_ANZ.Checked = True
            PIBOX_LOE.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation and then detaches the picture from the position by clearing
    ''' OFD.FileName before L_UP_POS runs.
    ''' </summary>
    Private Sub PIBOX_LOE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PIBOX_LOE.Click
        ASKText = ""
        GL.UFModule.PutItemID(ASKText, "T0", "Soll die Grafik aus dieser Position entfernt werden?")
        GL.UFModule.PutItemID(ASKText, "T1", "")
        GL.UFModule.PutItemID(ASKText, "T2", "")
        GL.UFModule.PutItemID(ASKText, "T3", "")
        GL.UFModule.PutItemID(ASKText, "T4", "")
        GL.UFModule.PutItemID(ASKText, "T5", "")
        GL.UFModule.PutItemID(ASKText, "B0", "Nein")
        GL.UFModule.PutItemID(ASKText, "B1", "OK, Löschen")
        GL.UFModule.PutItemID(ASKText, "B2", "")
        GL.UFModule.PutItemID(ASKText, "B3", "")
        GL.UFModule.PutItemID(ASKText, "B4", "")
        GL.UFModule.PutItemID(ASKText, "B5", "")
        GL.UFModule.PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        ' When ASK leaves DollarStatus at 1 the removal is abandoned and nothing changes.
        If DollarStatus = 1 Then Exit Sub

        MEANZ.Show()
        PIBOX.Hide()
        OFD.FileName = ""
        L_UP_POS()
        PIBOX_ANZ.Checked = False
        PIBOX_NEU.Enabled = True
        PIBOX_ANZ.Enabled = False
        PIBOX_LOE.Enabled = False

    End Sub

    ''' <summary>
    ''' Redraws the grid through L_ME_ANZ and then reopens both menu levels so the user stays in the
    ''' menu after clicking.
    ''' </summary>
    Private Sub tsm_ERG_FETT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_ERG_FETT.Click
        L_ME_ANZ()
        tsm_OPTIONEN.ShowDropDown()
        tsm_ERG.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The menu check state decides whether the three picture buttons are visible; the options menu
    ''' is reopened afterwards.
    ''' </summary>
    Private Sub tsm_GRAFIK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_GRAFIK.Click

        If tsm_GRAFIK.Checked = True Then
            PIBOX_NEU.Visible = True
            PIBOX_ANZ.Visible = True
            PIBOX_LOE.Visible = True
        Else
            PIBOX_NEU.Visible = False
            PIBOX_ANZ.Visible = False
            PIBOX_LOE.Visible = False
        End If
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Lets the user choose the grid colour starting from the stored MEANZ_H* values; the locals
    ''' are passed ByRef so L_FARBE can overwrite them.
    ''' </summary>
    Private Sub tsm_MEANZ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_MEANZ.Click

        Dim R As Integer = MEANZ_HR
        Dim G As Integer = MEANZ_HG
        Dim B As Integer = MEANZ_HB
        L_FARBE(R, G, B)
        ' A cancelled dialog leaves DollarStatus at -1, so the stored colour and the grid are not
        ' touched.
        If DollarStatus < 0 Then Exit Sub
        MEANZ_HR = R
        MEANZ_HG = G
        MEANZ_HB = B
        ' The grid binding is cleared before L_ME_ANZ runs.
        MEANZ.DataSource = Nothing
        L_ME_ANZ()

    End Sub

    ''' <summary>
    ''' Same pattern as tsm_MEANZ_Click, but the chosen colour is stored in ME310_H* and applied
    ''' fully opaque as the form background.
    ''' </summary>
    Private Sub tsm_FARBE_ME310_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FARBE_ME310.Click
        Dim R As Integer = ME310_HR
        Dim G As Integer = ME310_HG
        Dim B As Integer = ME310_HB
        L_FARBE(R, G, B)
        If DollarStatus < 0 Then Exit Sub
        ME310_HR = R
        ME310_HG = G
        ME310_HB = B
        Me.BackColor = Color.FromArgb(255, R, G, B)

    End Sub

    ''' <summary>
    ''' Shows ColorDialog preset to the given RGB values and writes the chosen colour back into the
    ''' ByRef arguments by parsing the text of Color.ToString. DollarStatus is 0 after a choice and
    ''' -1 after cancel.
    ''' </summary>
    Public Sub L_FARBE(ByRef _r As Integer, ByRef _g As Integer, ByRef _b As Integer)

        DollarStatus = 0
        Dim Temp_String As String = ""
        Dim Lage As Integer = 255
        ColorDialog.Color = Color.FromArgb(255, _r, _g, _b)

        If ColorDialog.ShowDialog = DialogResult.Cancel Then
            DollarStatus = -1
            Exit Sub
        End If

        Dim MyResult As String
        MyResult = ColorDialog.Color.ToString
        Lage = MyResult.IndexOf("A=")
        ' A named colour prints as "Color [Red]" without "A=", so its RGB values come from the
        ' table below. A name not listed leaves the arguments as they were passed in, with
        ' DollarStatus still 0.
        If Lage = -1 Then ' evtl. namentliche Farbe angewählt
            Lage = 255
            Select Case MyResult
                Case "Color [Red]"
                    _r = 255 : _g = 0 : _b = 0
                Case "Color [Yellow]"
                    _r = 255 : _g = 255 : _b = 0
                Case "Color [Aqua]"
                    _r = 0 : _g = 255 : _b = 255
                Case "Color [Fuchsia]"
                    _r = 255 : _g = 0 : _b = 255
                Case "Color [Lime]"
                    _r = 0 : _g = 255 : _b = 0
                Case "Color [Green]"
                    _r = 0 : _g = 128 : _b = 0
                Case "Color [Teal]"
                    _r = 0 : _g = 128 : _b = 128
                Case "Color [Maroon]"
                    _r = 128 : _g = 0 : _b = 0
                Case "Color [Blue]"
                    _r = 0 : _g = 0 : _b = 255
                Case "Color [Purple]"
                    _r = 128 : _g = 0 : _b = 128
                Case "Color [Navy]"
                    _r = 0 : _g = 0 : _b = 128
                Case "Color [Black]"
                    _r = 0 : _g = 0 : _b = 0
                Case "Color [Olive]"
                    _r = 128 : _g = 128 : _b = 0
                Case "Color [Gray]"
                    _r = 128 : _g = 128 : _b = 128
                Case "Color [Silver]"
                    _r = 192 : _g = 192 : _b = 192
                Case "Color [White]"
                    _r = 255 : _g = 255 : _b = 255
            End Select
            Exit Sub
        End If
        ' An unnamed colour prints as "Color [A=255, R=255, G=128, B=64]". Each component is read
        ' as the three characters after its "X=" marker, so "R=255" gives "255".
        Temp_String = MyResult.Substring(Lage + 2, 3)
        Lage = CInt(Temp_String) ' Hier wäre Alpha, Lage nicht mehr benötigt
        ' The ByRef arguments first hold the marker position and are then overwritten with the
        ' parsed number.
        _r = MyResult.IndexOf("R=")
        Temp_String = MyResult.Substring(_r + 2, 3)
        _r = CInt(Temp_String)
        _g = MyResult.IndexOf("G=")
        Temp_String = MyResult.Substring(_g + 2, 3)
        _g = CInt(Temp_String)
        _b = MyResult.IndexOf("B=")

        ' B is the last component, so fewer than three characters may follow its marker. For
        ' "B=5]" only two remain, the three-character Substring throws, and the fallback reads
        ' "5]".
        Try
            Temp_String = MyResult.Substring(_b + 2, 3)
        Catch ex As Exception
            Temp_String = MyResult.Substring(_b + 2, 2)
        Finally
        End Try
        ' The closing bracket is trimmed before conversion, so "64]" becomes 64 and "5]" becomes
        ' 5.
        _b = CInt(Temp_String.Trim(New Char() {"]"c}))

    End Sub

    ''' <summary>
    ''' Moves the button right from x=8 to 85 and back in one-pixel steps with a 2 ms pause each,
    ''' about 154 steps that block the UI thread, then marks it as the active choice. The other
    ''' choices (TERM, BLATT, KZ, KOM_9, FAKTOR) are unchecked and reset to plain black text so only
    ''' one appears selected.
    ''' </summary>
    Private Sub B_OZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_OZ.Click

        Dim XPOS As Integer = 8
        While XPOS < 85
            XPOS = XPOS + 1
            B_OZ.Location = New Point(XPOS, 5)
            System.Threading.Thread.Sleep(2)
        End While
        While XPOS > 8
            XPOS = XPOS - 1
            B_OZ.Location = New Point(XPOS, 5)
            System.Threading.Thread.Sleep(2)
        End While
        B_OZ.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        B_OZ.Appearance.ForeColor = Color.BlueViolet

        ' The menu items and buttons are reset in pairs so the menu check marks and the button
        ' styling stay the same.
        tsm_TERM.Checked = False
        B_TERM.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
        B_TERM.Appearance.ForeColor = Color.Black

        tsm_BLATT.Checked = False
        B_BLATT.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
        B_BLATT.Appearance.ForeColor = Color.Black

        tsm_KZ.Checked = False
        B_KZ.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
        B_KZ.Appearance.ForeColor = Color.Black

        tsm_KOM_9.Checked = False
        B_KOM_9.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
        B_KOM_9.Appearance.ForeColor = Color.Black

        tsm_FAKTOR.Checked = False
        B_FAKTOR.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
        B_FAKTOR.Appearance.ForeColor = Color.Black

        tsm_OZ_TERM.Checked = False
        H_POS.Focus()

    End Sub

    ''' <summary>
    ''' Same bounce animation as B_OZ but vertical, from y=5 to 60 and back at x=368. Unlike B_OZ it
    ''' does not reset the other choices.
    ''' </summary>
    Private Sub B_ME_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ME.Click
        Dim YPOS As Integer = 5
        While YPOS < 60
            YPOS = YPOS + 1
            B_ME.Location = New Point(368, YPOS)
            System.Threading.Thread.Sleep(2)
        End While
        While YPOS > 5
            YPOS = YPOS - 1
            B_ME.Location = New Point(368, YPOS)
            System.Threading.Thread.Sleep(2)
        End While
        B_ME.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        B_ME.Appearance.ForeColor = Color.BlueViolet
        H_POS.Focus()
    End Sub

    ''' <summary>
    ''' Makes BLATT the active choice, clearing the other choices the same way B_OZ_Click does, and
    ''' then looks up stored text for the entered sheet.
    ''' </summary>
    Private Sub B_BLATT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_BLATT.Click

        tsm_BLATT.Checked = True
        B_BLATT.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        B_BLATT.Appearance.ForeColor = Color.BlueViolet

        tsm_TERM.Checked = False
        B_TERM.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
        B_TERM.Appearance.ForeColor = Color.Black

        tsm_KZ.Checked = False
        B_KZ.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
        B_KZ.Appearance.ForeColor = Color.Black

        tsm_KOM_9.Checked = False
        B_KOM_9.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
        B_KOM_9.Appearance.ForeColor = Color.Black

        tsm_FAKTOR.Checked = False
        B_FAKTOR.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
        B_FAKTOR.Appearance.ForeColor = Color.Black

        tsm_OZ_TERM.Checked = False
        BLATT.Focus()

        ' While StartMerker is True, no database lookup is made; only the selection state changes.
        If StartMerker = True Then Exit Sub ' Erst erste Position

        Using cmdKABMEK As New OdbcCommand

            Try
                cmdKABMEK.Connection = cnnPGMKAIBS
                ' The "?" placeholders are filled by position, so the parameters must be added in
                ' the order FIRMA, PROJEKT, BLATT to match the WHERE clause.
                cmdKABMEK.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
                cmdKABMEK.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdKABMEK.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdKABMEK.Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = iBSStr(BLATT.Value).Trim
                cmdKABMEK.CommandType = CommandType.Text
                daKABMEK.SelectCommand = cmdKABMEK
                ' A new table is created on each click so rows from an earlier sheet never remain.
                dtKABMEK = New DataTable
                daKABMEK.Fill(dtKABMEK)
                ' When the sheet has an entry, DollarStatus is set to 2 and BLATT_T01 is shown
                ' with TEXT_01 from the first matching row; with no match the field keeps its
                ' current state.
                If dtKABMEK.Rows.Count > 0 Then
                    DollarStatus = 2
                    BLATT_T01.Visible = True
                    BLATT_T01.Focus()
                    BLATT_T01.Value = iBSStr(dtKABMEK.Rows(0)("TEXT_01")).Trim
                End If
            Catch ex As Exception
            End Try
        End Using

    End Sub

    ''' <summary>
    ''' The menu item reuses the button handler so both follow the same toggle.
    ''' </summary>
    Private Sub tsm_ADRUM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ADRUM.Click
        B_ADRESSE.PerformClick()
    End Sub

    ''' <summary>
    ''' Toggles the address mode, using the button text as the state. While the text equals
    ''' LB_Adresse, the click switches to "Adr.+1" mode in bold blue and sends the user to ADRESSE
    ''' to enter a start address. Any other text switches back to LB_Adresse in regular black and
    ''' runs F11 after the message.
    ''' </summary>
    Private Sub B_ADRESSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ADRESSE.Click

        If B_ADRESSE.Text = LB_Adresse Then
            B_ADRESSE.Text = "Adr.+1"
            B_ADRESSE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)
            B_ADRESSE.ForeColor = Color.Blue
            ASKText = ""
            GL.UFModule.PutItemID(ASKText, "T0", "Geben Sie jetzt im Feld 'Adresse' die Startadresse ein.")
            GL.UFModule.PutItemID(ASKText, "T1", "Beim nächsten Ansatz wird diese Adresse als Basisadresse herangezogen.")
            GL.UFModule.PutItemID(ASKText, "T2", "")
            GL.UFModule.PutItemID(ASKText, "T3", "Anmerkung:")
            GL.UFModule.PutItemID(ASKText, "T4", " Es reicht, nur den nummerischen Teil z.B. '47' einzugeben, der Rest wird automatisch ermittelt.")
            GL.UFModule.PutItemID(ASKText, "T5", "")
            GL.UFModule.PutItemID(ASKText, "B0", "OK")
            GL.UFModule.PutItemID(ASKText, "B1", "")
            GL.UFModule.PutItemID(ASKText, "B2", "")
            GL.UFModule.PutItemID(ASKText, "B3", "")
            GL.UFModule.PutItemID(ASKText, "B4", "")
            GL.UFModule.PutItemID(ASKText, "B5", "")
            GL.UFModule.PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            ADRESSE.Focus()
        Else
            B_ADRESSE.Text = LB_Adresse
            B_ADRESSE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, FontStyle.Regular)
            B_ADRESSE.ForeColor = Color.Black
            ASKText = ""
            GL.UFModule.PutItemID(ASKText, "T0", "Die höchste Adresse wird wieder ermittelt und angeboten.")
            GL.UFModule.PutItemID(ASKText, "T1", "")
            GL.UFModule.PutItemID(ASKText, "T2", "")
            GL.UFModule.PutItemID(ASKText, "T3", "")
            GL.UFModule.PutItemID(ASKText, "T4", "")
            GL.UFModule.PutItemID(ASKText, "T5", "")
            GL.UFModule.PutItemID(ASKText, "B0", "OK")
            GL.UFModule.PutItemID(ASKText, "B1", "")
            GL.UFModule.PutItemID(ASKText, "B2", "")
            GL.UFModule.PutItemID(ASKText, "B3", "")
            GL.UFModule.PutItemID(ASKText, "B4", "")
            GL.UFModule.PutItemID(ASKText, "B5", "")
            GL.UFModule.PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            ' Triggers F11 so the form runs that button's own logic, which the message above says
            ' finds and offers the highest address again.
            F11.PerformClick()
        End If
    End Sub

End Class
