' Runs a value-entry form whose rows are typed into the FOEIN grid, and builds the addresses that
' go with them. L_START prepares the form: it opens the two ODBC connections, sets the caption and
' value labels from the formula number KABME310_FNR, loads supporting data and places the cursor
' in the first grid row. An address is read as a four-digit upper level, a letter and a lower
' digit. L_ADR_HOCH fetches the highest stored address for the firm and project, L_ADR_NORM pads
' and checks a typed one, and L_ADR_PLUS normalizes it through L_ADR_NORM and then steps to the
' next address. Dialogs go through ASKText and ASK, and DollarStatus carries their answer back.
Imports System.Data.Odbc
Imports Microsoft.Office.Interop
Imports Infragistics.Win.UltraWinGrid
Imports VB = Microsoft.VisualBasic
Imports DEV.ZUGFeRD
Imports DEV.ZUGFeRD.Models
Imports GL

Partial Class KAB21310

    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Start 'F7-Click-Do:'"

    ''' <summary>
    ''' Counts entered rows from the top of FOEIN and stops at the first row whose WE1 cell equals
    ''' Nothing or whose check throws, so rows after a gap are not counted. With at least one row it
    ''' asks before closing, and when ASK leaves DollarStatus at 1, F8 is clicked first. The form
    ''' closes whatever the answer.
    ''' </summary>
    Private Sub F7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7.Click

        Dim MAX_MERKER As Integer = 0

        For Each FOEINRow As Infragistics.Win.UltraWinGrid.UltraGridRow In FOEIN.Rows
            Try

                If FOEINRow.Cells("WE1").Value = Nothing Then Exit For

            Catch ex As Exception
                Exit For
            End Try

            MAX_MERKER = MAX_MERKER + 1

        Next

        If MAX_MERKER > 0 Then
            ' ASKText is rebuilt from empty on each use: T0 to T5 are the text lines, B0 to B5 the
            ' button captions and BI carries W or Q. DollarStatus is set to 0 before ASK and read
            ' afterwards as its result.
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben '" & MAX_MERKER & "' Datensätze eingegeben!")
            PutItemID(ASKText, "T1", "Wenn Sie jetzt beenden, werden diese nicht gespeichert!")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Erst Speichern, dann Beenden")
            PutItemID(ASKText, "B1", "OK, Beenden")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "W") '> W / Q
            DollarStatus = 0
            ASK()
            If DollarStatus = 1 Then

                ' PerformClick raises F8's Click at once, so that handler finishes before Me.Close
                ' below.
                F8.PerformClick()

            End If

        End If


        Me.Close()

    End Sub

#End Region

#Region "Suchen, ob unter KOMA eine Adresse existiert...."

    ''' <summary>
    ''' Loads every KABMED row for PR_FIRMA and PROJEKT_NR, sorted by ADRESSE descending, and puts
    ''' the first row's trimmed address into ADRESSE. With no rows it sets DollarStatus to -1 and
    ''' starts at 0001A0. On a query error it reports through Fehlermeldung and leaves ADRESSE
    ''' unchanged.
    ''' </summary>
    Public Sub L_ADR_HOCH()

        Dim cmdSQL As New System.Data.Odbc.OdbcCommand

        cmdSQL.Parameters.Clear()

        Try


            ' Runs on cnnPGMKAIBS, which L_START opens; ODBC binds the two ? placeholders by
            ' position, in the order the parameters are added.
            cmdSQL.Connection = cnnPGMKAIBS
            cmdSQL.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? ORDER BY ADRESSE DESC"
            cmdSQL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdSQL.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdSQL.CommandType = CommandType.Text

            daKABMED.SelectCommand = cmdSQL
            ' A fresh table on each call, so rows from an earlier search never mix with this
            ' result.
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)

            If dtKABMED.Rows.Count = 0 Then
                'Keine KABMED Datensätze vorhanden..
                DollarStatus = -1
                ADRESSE.Value = "0001A0"
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ErrorNew As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            ' Finally also runs after both Exit Sub statements above, so the command is disposed
            ' on every path.
            If Not cmdSQL Is Nothing Then cmdSQL.Dispose()
        End Try

        ' Only reached when the table has at least one row, so Rows(0) exists here.
        ADRESSE.Value = iBSStr(dtKABMED.Rows(0).Item("ADRESSE")).Trim

    End Sub

#End Region

#Region "Kontrolle auf formal richtige Eingabe der Adresse"
    ''' <summary>
    ''' Checks and pads the address in ADRESSE into the six-character form that L_ADR_PLUS splits
    ''' up. An empty entry is rejected with a message; if the grid row above the active one has an
    ''' address, it is offered as a second button. A non-empty entry gets a trailing 0 when it does
    ''' not end in a digit and is left-padded by length. It falls back to AdresseOrg when the result
    ''' is too short or its first four characters read as 0.
    ''' </summary>
    Public Sub L_ADR_NORM()

        Dim MERK_ADR As String = ""


        Try
            ' Takes the ADR cell of the row above the active one; on the first row index -1, or a
            ' missing active row, throws and leaves MERK_ADR empty.
            MERK_ADR = iBSStr(FOEIN.Rows(FOEIN.ActiveRow.Index - 1).Cells("ADR").Value).Trim
        Catch ex As Exception
            MERK_ADR = ""
        End Try

        If ADRESSE.Value = "" Then

            If MERK_ADR = "" Then

                ASKText = ""
                PutItemID(ASKText, "T0", "Sie müssen eine gültige Adresse eingeben!")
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
                PutItemID(ASKText, "BI", "W") '> W / Q


                DollarStatus = 0
                ASK()

                FOEIN.Focus()

            Else

                ASKText = ""
                PutItemID(ASKText, "T0", "Sie müssen eine gültige Adresse eingeben!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")

                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", MERK_ADR)
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "W") '> W / Q

                DollarStatus = 0
                ASK()

                ' An answer above 1 takes over the address from the previous row; other answers
                ' leave ADRESSE empty.
                If DollarStatus > 1 Then ADRESSE.Value = MERK_ADR

                FOEIN.Focus()
                FOEIN.ActiveRow.Cells("ADR").Activated = True

            End If

            ' Leaves before the steps below, where Substring(LAENGE - 1, 1) needs at least one
            ' character.
            Exit Sub

        End If

        Dim BISHER As String = ADRESSE.Value 'in BISHER ist immer die Originaleingabe...
        Dim LAENGE As Integer = BISHER.Length()
        ' Only a last character from 0 to 9 counts as a digit. Example: 12A becomes 12A0, while
        ' 12A5 stays as typed.
        If (BISHER.Substring(LAENGE - 1, 1) >= "0" And BISHER.Substring(LAENGE - 1, 1) <= "9") Then
        Else
            ADRESSE.Value = ADRESSE.Value & "0"
        End If

        ' Pads by the length after the digit step: 5 gets one zero, 4 gets 00, 3 gets 000, and 2
        ' gets 0001, so a bare letter and digit land in upper level 0001. Example: 12A0 has length
        ' 4 and becomes 0012A0; A becomes A0 and then 0001A0. Length 1 is only reachable with a
        ' single digit, stays as it is and fails the check below; six or more characters are not
        ' changed.
        If ADRESSE.TextLength = 5 Then
            ADRESSE.Value = "0" & ADRESSE.Value
        ElseIf ADRESSE.TextLength = 4 Then
            ADRESSE.Value = "00" & ADRESSE.Value
        ElseIf ADRESSE.TextLength = 3 Then
            ADRESSE.Value = "000" & ADRESSE.Value
        ElseIf ADRESSE.TextLength = 2 Then
            ADRESSE.Value = "0001" & ADRESSE.Value
        End If


        ' The address must have at least four characters, and the first four must read as a
        ' non-zero number. Otherwise the address reverts to AdresseOrg.
        If ADRESSE.TextLength < 4 OrElse iBSInt(ADRESSE.Value.substring(0, 4)) = 0 Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Die eingegebene Adresse '" & ADRESSE.Value & "' ist nicht plausibel!")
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
            PutItemID(ASKText, "BI", "W") '> W / Q
            DollarStatus = 0
            ASK()
            ' AdresseOrg is restored after the message, whichever button closed it.
            ADRESSE.Value = AdresseOrg

        End If

    End Sub

#End Region

    ''' <summary>
    ''' Produces the next address after ADRESSE: after L_ADR_NORM it splits the address into upper
    ''' level OB (characters 1 to 4), letter ZW (character 5) and digit UN (character 6). A step
    ''' KABME310_IX from 1 to 5 raises UN while the sum stays at most 9. Otherwise, and for any
    ''' other step value, it moves to the next letter and resets the digit to 0.
    ''' </summary>
    Public Sub L_ADR_PLUS()

        Call L_ADR_NORM()

        If ADRESSE.Value = "" Then Exit Sub

        Dim Wert As String = ADRESSE.Value

        Dim OB As Integer = iBSInt(Wert.Substring(0, 4)) 'Obere Ebene
        Dim ZW As String = iBSStr(Wert.Substring(4, 1)).Trim.ToUpper 'Zwischen-Ebene
        Dim UN As Integer = iBSInt(Wert.Substring(5, 1)) 'Untere Ebene

        ' Example: step 2 turns 0012A5 into 0012A7, but 0012A8 falls through to the letter change
        ' below.
        Select Case iBSInt(KABME310_IX)
            Case 1
                If UN < 9 Then
                    UN += 1
                    ADRESSE.Value = Wert.Substring(0, 5) & UN
                    Exit Sub
                End If
            Case 2
                If UN < 8 Then
                    UN += 2
                    ADRESSE.Value = Wert.Substring(0, 5) & UN
                    Exit Sub
                End If
            Case 3
                If UN < 7 Then
                    UN += 3
                    ADRESSE.Value = Wert.Substring(0, 5) & UN
                    Exit Sub
                End If

            Case 4
                If UN < 6 Then
                    UN += 4
                    ADRESSE.Value = Wert.Substring(0, 5) & UN
                    Exit Sub
                End If
            Case 5
                If UN < 5 Then
                    UN += 5
                    ADRESSE.Value = Wert.Substring(0, 5) & UN
                    Exit Sub
                End If

        End Select

        LABEL22: '(Zurück-Sprung)

        If ZW = "Z" Then
            OB = OB + 1
            ZW = "A"
        ElseIf ZW = "A" Then
            ZW = "B"
        ElseIf ZW = "B" Then
            ZW = "C"
        ElseIf ZW = "C" Then
            ZW = "D"
        ElseIf ZW = "D" Then
            ZW = "E"
        ElseIf ZW = "E" Then
            ZW = "F"
        ElseIf ZW = "F" Then
            ZW = "G"
        ElseIf ZW = "G" Then
            ZW = "H"
        ElseIf ZW = "H" Then
            ZW = "J"
        ElseIf ZW = "I" Then
            ZW = "J"
        ElseIf ZW = "J" Then
            ZW = "K"
        ElseIf ZW = "K" Then
            ZW = "L"
        ElseIf ZW = "L" Then
            ZW = "M"
        ElseIf ZW = "M" Then
            ZW = "N"
        ElseIf ZW = "N" Then
            ZW = "P"
        ElseIf ZW = "O" Then
            ZW = "P"
        ElseIf ZW = "P" Then
            ZW = "Q"
        ElseIf ZW = "Q" Then
            ZW = "R"
        ElseIf ZW = "R" Then
            ZW = "S"
        ElseIf ZW = "S" Then
            ZW = "T"
        ElseIf ZW = "T" Then
            ZW = "U"
        ElseIf ZW = "U" Then
            ZW = "V"
        ElseIf ZW = "V" Then
            ZW = "W"
        ElseIf ZW = "W" Then
            ZW = "X"
        ElseIf ZW = "X" Then
            ZW = "Y"
        ElseIf ZW = "Y" Then
            ZW = "Z"
        Else
            ZW = "A"
        End If

        ' Repeats the letter step until ZW occurs in KABME310_ADB, and wrapping through Z on the
        ' way still raises OB. Example: with KABME310_ADB holding only A and B, 0012B9 at step 1
        ' runs from C through Z, wraps to A and becomes 0013A0.
        If KABME310_ADB.IndexOf(ZW) < 0 Then GoTo LABEL22

        ' Converting the integer to a string drops leading zeros, so OB is padded back to four
        ' digits; 13 becomes 0013. Values of 10000 and above keep all their digits and make the
        ' address longer.
        Dim OB_Aus As String = OB
        If OB_Aus.length = 4 Then
        ElseIf OB_Aus.length = 3 Then
            OB_Aus = "0" & OB_Aus
        ElseIf OB_Aus.length = 2 Then
            OB_Aus = "00" & OB_Aus
        ElseIf OB_Aus.length = 1 Then
            OB_Aus = "000" & OB_Aus
        End If

        ' A new letter always restarts the lower level at 0.
        ADRESSE.Value = OB_Aus & ZW & "0"

    End Sub

#Region "MDI-Programm-Start: Up, Del, End, Dn, Settings - 'F9-Start-Do:'"

    ''' <summary>
    ''' Prepares the form before input: fonts and styling, the ODBC connections, captions and value
    ''' labels for the formula in KABME310_FNR, loaded data, field colours, tooltip state and the
    ''' starting grid cell.
    ''' </summary>
    Public Sub L_START()

        ' 'F9-Start-Do:'

        KASOUT.START_INI()

        L_SCHRIST()

        Call PALAB(Me)

        ' StartMerker stays True until near the end of this method.
        StartMerker = True

        '//////////////////////////////////////////////////////////////////////
        'Datenbanken aufbauen.
        Try

            ' A failure on either connection only sets DollarStatus to -999, and start-up carries
            ' on; if the first Open fails, cnnPGMKAIBS is not opened.
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception

            DollarStatus = -999

        End Try
        '//////////////////////////////////////////////////////////////////////

        ' 'Start-Do:'

        If KABME310_FNR = 0 Then
            ' Each branch sets the caption and the value labels. Labels a branch does not assign
            ' keep their current values, e.g. W1 for formulas 21 and 22 and W5 for 25, 52, 54 and
            ' 56. For an unknown formula the number is put in front of the caption.
            Me.Text = "Formel 00 - Werteeingabe" & Me_Text
            W1 = "Wert 1"
            W2 = "Wert 2"
            W3 = "Wert 3"
            W4 = "Wert 4"
            W5 = "Wert 5"
        ElseIf KABME310_FNR = 21 Then
            'Gerade aus Koordinaten
            Me.Text = "Formel 21 - Geraden aus Koordinaten" & Me_Text
            W2 = "y1"
            W3 = "z1"
            W4 = "y2"
            W5 = "z2"
            B_D.Text = "D"
        ElseIf KABME310_FNR = 22 Then
            'Unregelmäßiges Vieleck aus Koordinaten....
            Me.Text = "Formel 22 - Unregelmäßiges Vieleck aus Koordinaten" & Me_Text
            W2 = "y1"
            W3 = "z1"
            W4 = "y2"
            W5 = "z2"
            B_D.Text = "D"
        ElseIf KABME310_FNR = 23 Then
            Me.Text = "Formel 23 - Querprofile" & Me_Text
            W1 = "Station"
            W2 = "S1/F1"
            W3 = "S2/F2"
            W4 = "S3/F3"
            W5 = "S4/F4"
            B_D.Text = ""
            B_FAKTOR.Text = "Faktor ="
            B_FAKTOR.Appearance.BackColor = HeaderFarbe
        ElseIf KABME310_FNR = 25 Then
            'Stationierte Trapezprofile
            Me.Text = "Formel 25 - Stationierte Trapezprofile" & Me_Text
            W1 = "Station"
            W2 = "h1"
            W3 = "a1"
            W4 = "b1"
            B_D.Text = ""
        ElseIf KABME310_FNR = 52 Then
            Me.Text = "Formel 52 - Stationen - Breiten" & Me_Text
            W1 = "Station"
            W2 = "Breite 1"
            W3 = "Breite 2"
            W4 = ""

            B_D.Text = ""

            w3_akt = True

        ElseIf KABME310_FNR = 54 Then
            Me.Text = "Formel 54 - Stationen - Breite - Tiefe 1|2" & Me_Text
            W1 = "Station"
            W2 = "Breite"
            W3 = "Tiefe 1"
            W4 = "Tiefe 2"

            B_D.Text = ""

            w3_akt = True

        ElseIf KABME310_FNR = 56 Then
            Me.Text = "Formel 56 - Lieferscheine" & Me_Text
            W1 = "Lieferschein"
            W2 = "Menge"
            W3 = "Vom"
            W4 = "Kommentar"

            B_D.Text = ""

        Else
            Me.Text = KABME310_FNR & "Formel ?? - Unbekannte Formel" & Me_Text
            W1 = "?"
            W2 = "?"
            W3 = "?"
            W4 = "?"
            W5 = "?"
        End If

        Call iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = BAR_Global.STATUS_FARBE_V
        iBS_StatusStrip.BackColor = BAR_Global.STATUS_FARBE_H

        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi

        ' When SCREEN_VER is below 991 the form height becomes SCREEN_VER minus 50, e.g. 900 gives
        ' 850, and the panel is anchored to top, left and right.
        If SCREEN_VER < 991 Then
            PANEL_FOR.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right), AnchorStyles)
            Me.Height = SCREEN_VER - 50
        End If

        FOEIN.Dock = DockStyle.Fill

        Call L_HOLE_VG()

        Call L_HOLE_KT()

        Call L_KAB_INI()


        'Procedure (L_FO_INI) hier bereits starten, da die
        '3-Start-Felder immer besetzt sein sollen..okt-2003...
        If KABME310_ADR = "" Then
            'Adressfeld einschalten
            START_ADRESSE.Visible = True
            'Felder löschen
            Call L_FO_INI()

            ' With no preset KABME310_ADR the start address field is shown, L_FO_INI clears the
            ' fields and tsb_EIN is disabled. With a preset address the field and
            ' ToolStripSeparator12 are hidden and L_ME_ANZ runs instead.
            tsb_EIN.Enabled = False
        Else
            'Adressfeld ausschalten
            START_ADRESSE.Visible = False
            ToolStripSeparator12.Visible = False
            'Anzahl der Einträge ermitteln
            Call L_ME_ANZ()

        End If

        BLATT.Value = KABME310_BNR
        BLATT.Appearance.ForeColor = FARBE_ANZ_V
        BLATT.Appearance.BackColor = FARBE_ANZ_H

        KZ.Appearance.ForeColor = FARBE_ANZ_V
        KZ.Appearance.BackColor = FARBE_ANZ_H

        KOM_9.Appearance.ForeColor = FARBE_ANZ_V
        KOM_9.Appearance.BackColor = FARBE_ANZ_H

        FAKTOR.Appearance.ForeColor = FARBE_ANZ_V
        FAKTOR.Appearance.BackColor = FARBE_ANZ_H

        ADRESSE.Appearance.ForeColor = FARBE_ANZ_V
        ADRESSE.Appearance.BackColor = FARBE_ANZ_H

        KURZ.Value = KABME310_TEX
        KURZ.Appearance.ForeColor = FARBE_ANZ_V
        KURZ.Appearance.BackColor = FARBE_ANZ_H

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

        '19.06.2013-------------------------------------------------------------
        'Tooltip abschalten, wenn nicht erwünscht....

        UTOOLTIP.Enabled = TOOLTIP_EIN

        UTOOLTIP.InitialDelay = TT_DELAY

        ' The tooltip ends up enabled only when TOOLTIP_EIN is True and tsm_TT is checked; a False
        ' TOOLTIP_EIN also unchecks tsm_TT.
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False

        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If
        '19.06.2013-------------------------------------------------------------

        PANEL_FOR.Show()

        ' For formulas 0, 23, 52, 54 and 56, D is disabled, WE1 in row 0 is activated and a new
        ' row is appended, so FOEIN must already hold a row at index 0. Other formulas focus the
        ' grid instead and fall back to focusing D when that throws.
        If KABME310_FNR = 0 Or KABME310_FNR = 23 Or KABME310_FNR = 52 Or KABME310_FNR = 54 Or KABME310_FNR = 56 Then

            'Wert 1 aktivieren
            D.Enabled = False

            FOEIN.Rows(0).Cells("WE1").Activated = True

            '07.06.2012-----------------------------------------------------------
            'Grundstellung bei den Formeln 0 bzw. 23 - über den Button |+|.......
            '07.06.2012-----------------------------------------------------------
            Call FOEIN.PerformAction(UltraGridAction.AppendRow, False, False)


        Else
            Try

                FOEIN.Focus()

                ' The loop exits after its first row, so only that row's WE1 is activated; with no
                ' rows nothing is activated.
                For Each FOEINRow As Infragistics.Win.UltraWinGrid.UltraGridRow In FOEIN.Rows

                    FOEINRow.Cells("WE1").Activated = True

                    Exit For

                Next

            Catch ex As Exception
                D.Focus()
            End Try

        End If

        StartMerker = False

        tscb_KTR.BackColor = HeaderFarbe

    End Sub

#End Region
    '19.06.2013-----------------------------------------------------------------
    Private Sub L_SCHRIST()

        ' Bold applies when SCHRIST is Bold or tsm_SCHRIST is checked. Regular applies only when
        ' neither holds and SCHRIST is Regular, and any other value leaves the fonts unchanged.
        ' The new 8 pt Microsoft Sans Serif font is set on the form's direct child controls only.
        If SCHRIST = "Bold" Then
            For Each ctl As Control In Me.Controls
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            Next
        ElseIf tsm_SCHRIST.Checked = True Then
            For Each ctl As Control In Me.Controls
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then
            For Each ctl As Control In Me.Controls
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            Next
        End If

    End Sub

End Class
