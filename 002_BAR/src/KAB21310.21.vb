' Event handlers for the KAB21310 form: they move focus between the entry fields and the FOEIN
' grid, check entered addresses, and write addresses, factors and new rows into the grid. The grid
' rows carry the columns ADR, WE1 to WE5, FAK and ERG. Several handlers branch on the shared
' formula number KABME310_FNR: 22 allows the graphic, 23 allows factor copying, and 23 or 25 send
' focus to WE1 instead of WE2. Each message is built by filling ASKText with PutItemID entries and
' showing it with ASK. The answer is then read from DollarStatus, which is reset to 0 before every
' call. Entering a field sets the active colour pair and a status text, and leaving it resets
' them.
Imports Microsoft.VisualBasic.Information        'TypeName Funktion
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.Strings            'MID-Funktion
Imports CYLARIA.ENTW
Imports GL
Imports GL.GLModule
Imports System.Runtime.CompilerServices
Imports System.Data.DataRowExtensions
Imports System.Data.DataRowView
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports System.Data

Partial Friend Class KAB21310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Cycles KZ through three states on each click: "" to "H" to "Z" and back to "". Any other
    ''' value, for example "X", also goes back to "".
    ''' </summary>
    Private Sub B_KZ_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                             Handles B_KZ.Click
        If KZ.Value = "" Then
            KZ.Value = "H"
        Else
            If KZ.Value = "H" Then
                KZ.Value = "Z"
            Else
                KZ.Value = ""
            End If
        End If
    End Sub

    Private Sub D_Enter(ByVal sender As Object, ByVal e As System.EventArgs) _
                              Handles D.Enter
        D.ForeColor = FARBE_AKT_V
        D.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Dicke D oder Station")
    End Sub

    ''' <summary>
    ''' Up returns to FAKTOR. Enter, Tab and Down jump into the FOEIN grid, and every other key is
    ''' left to the control. FOEIN must have an active row, because its cells are addressed through
    ''' ActiveRow.
    ''' </summary>
    Private Sub D_KeyDown(sender As Object, e As KeyEventArgs) _
                          Handles D.KeyDown
        Dim Merker As Boolean = False

        Select Case e.KeyValue
            Case Keys.Up
                FAKTOR.Focus()
            Case Keys.Right
                '
            Case Keys.Left
                '
            Case Keys.PageDown
                '
            Case Keys.Home
                '
            Case Keys.End
                '
            Case Keys.Enter
                Merker = True
            Case Keys.Tab
                Merker = True
            Case Keys.Down
                Merker = True
            Case Keys.F16
                '
        End Select
        If Merker Then
            FOEIN.Focus()
            ' For formulas 23 and 25 the first input column is WE1, and for every other formula it
            ' is WE2. Entering and leaving edit mode around the activation leaves that cell
            ' selected without an open editor.
            If KABME310_FNR = 23 Or KABME310_FNR = 25 Then
                With FOEIN
                    .PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, True, True)
                    .ActiveRow.Cells("WE1").Activated = True
                    .PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                End With
            Else
                With FOEIN
                    .PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, True, True)
                    .ActiveRow.Cells("WE2").Activated = True
                    .PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' The value that is reformatted is FAKTOR, not D. A factor of 1.5 becomes "1.500", and a
    ''' factor that evaluates to 0 empties the field.
    ''' </summary>
    Private Sub D_Leave(ByVal sender As Object, ByVal e As System.EventArgs) _
                                 Handles D.Leave
        D.ForeColor = FARBE_ANZ_V
        D.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Dim FAKZ As Decimal = iBSDec(FAKTOR.Value).ToString("##0.000")
        If FAKZ = 0 Then
            FAKTOR.Value = ""
        Else
            FAKTOR.Value = (FAKZ.ToString("##0.000"))
        End If

    End Sub

    Private Sub ADRESSE_Enter(sender As Object, e As EventArgs) _
                              Handles ADRESSE.Enter
        ADRESSE.ForeColor = FARBE_AKT_V
        ADRESSE.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("")
    End Sub

    Private Sub ADRESSE_KeyDown(sender As Object, e As KeyEventArgs) _
                                Handles ADRESSE.KeyDown
        ' With an empty address, keys do nothing here, so Enter only reaches the grid once
        ' something has been typed.
        If ADRESSE.Value = "" Then Exit Sub

        Select Case e.KeyValue
            Case Keys.Up
                '
            Case Keys.Down
                '
            Case Keys.Right
                '
            Case Keys.Left
                '
            Case Keys.PageDown
                '
            Case Keys.Home
                '
            Case Keys.End
                '
            Case Keys.Enter
                FOEIN.Focus()
            Case Keys.F16
                '
        End Select
    End Sub

    ''' <summary>
    ''' An empty field returns before the colours are reset, so it keeps the active colour pair set
    ''' in ADRESSE_Enter.
    ''' </summary>
    Private Sub ADRESSE_Leave(sender As Object, e As EventArgs) _
                                Handles ADRESSE.Leave
        If ADRESSE.Value = "" Then Exit Sub

        ASKText = ""
        ADRESSE.ForeColor = FARBE_WIF_V
        ADRESSE.BackColor = FARBE_WIF_H
        Me.iBS_SetStatusText("")

        ' Accepts one to four digits, then one letter from A to Z, then a single digit. For
        ' example "12B3" and "1234Z9" pass, but "12345A1" and "12B34" do not.
        If ADRESSE.Value Like "#[A-Z]#" = True Or
           ADRESSE.Value Like "##[A-Z]#" = True Or
           ADRESSE.Value Like "###[A-Z]#" = True Or
           ADRESSE.Value Like "####[A-Z]#" = True Then
            L_ADR_NORM()
            '################################# A0 geht nicht #############################################
            If ADRESSE.Value = "0000A0" Then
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
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                ADRESSE.Value = ""
            Else
                'Kabelmenge in der Datatable checken und den Eintrag einschieben
                With FOEIN
                    ' Only the first grid row is examined, because the loop always ends after one
                    ' pass. A new dtADR row with empty WE2 to WE5 is appended only when that row's
                    ' ADR sorts below the entered address as a string. The field is cleared either
                    ' way. With no grid rows the loop body never runs, so the address stays in the
                    ' field.
                    For Each ZEILE As UltraGridRow In .Rows
                        If iBSStr(ZEILE.Cells("ADR").Value) < ADRESSE.Value Then
                            Dim NEUZEILE = dtADR.NewRow
                            NEUZEILE("ADR") = ADRESSE.Value
                            NEUZEILE("WE2") = ""
                            NEUZEILE("WE3") = ""
                            NEUZEILE("WE4") = ""
                            NEUZEILE("WE5") = ""
                            dtADR.Rows.Add(NEUZEILE)
                        End If
                        ADRESSE.Value = ""
                        Exit For
                    Next ZEILE
                End With
            End If
            '################################# falscheingabe ######################################
        Else
            ' An address that fails the pattern is kept in the field, and focus returns to it so
            ' it can be corrected.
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
            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
            ADRESSE.Focus()
        End If

    End Sub

    Private Sub START_ADRESSE_Enter(sender As Object, e As EventArgs) _
                                    Handles START_ADRESSE.Enter
        Me.iBS_SetStatusText("Startadresse für die Eingaben")

    End Sub

    ''' <summary>
    ''' Enter checks the start address and, after confirmation, renumbers the ADR of every grid row
    ''' from it. Up returns to FAKTOR.
    ''' </summary>
    Private Sub START_ADRESSE_KeyDown(sender As Object, e As KeyEventArgs) _
                                      Handles START_ADRESSE.KeyDown
        Dim Merker As Boolean = False

        Select Case e.KeyValue
            Case Keys.Up
                FAKTOR.Focus()
            Case Keys.Right
                '
            Case Keys.Left
                '
            Case Keys.PageDown
                '
            Case Keys.Home
                '
            Case Keys.End
                '
            Case Keys.Enter
                '############# B11111A1 #############################
                If START_ADRESSE.TextLength < 6 Then
                Else
                    If iBSInt(START_ADRESSE.Text.Substring(0, 4)) = 0 Then
                        GoTo Falsch
                    End If
                    If START_ADRESSE.Text.Substring(4, 1) < "A" Then
                        GoTo Falsch
                    End If
                    If START_ADRESSE.Text.Substring(4, 1) > "Z" Then
                        GoTo Falsch
                    End If
                    If START_ADRESSE.Text.Substring(5, 1) < "0" Then
                        GoTo Falsch
                    End If
                    If START_ADRESSE.Text.Substring(5, 1) > "9" Then
                        GoTo Falsch
                    End If
                    Merker = True
                End If
Falsch:
                If Merker = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die eingegebene Adresse '" & START_ADRESSE.Text & "' ist nicht plausibel!")
                    PutItemID(ASKText, "T1", "Bitte stellengerecht im Format '0001A0' eingeben!")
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
                    START_ADRESSE.Focus()
                    Exit Sub
                End If
                '############# B11111A1 #############################
                '############################################################
                ASKText = ""
                PutItemID(ASKText, "T0", "Sollen die Eingabezeilen ab der eingegebenen Adresse '" & START_ADRESSE.Text & "' neu erzeugt werden?")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "Nein")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                ASK()
                ' DollarStatus 1 is treated as OK. Any other answer leaves the grid and
                ' START_ADRESSE unchanged.
                If DollarStatus = 1 Then
                    'Kabelmenge in der Datatable anpassen auf die neue Adresse
                    With FOEIN
                        ' Row 0 gets the start address itself, and it is also copied into ADRESSE.
                        ' That copy must happen first, because each later row takes the value
                        ' L_ADR_PLUS leaves in ADRESSE. Afterwards ADRESSE holds the address of
                        ' the last row.
                        For zeile = 0 To .Rows.Count - 1
                            If zeile = 0 Then '##### 1.Zeile der Zeilen, die neu eingegeben werden
                                .Rows(zeile).Cells("ADR").Value = START_ADRESSE.Text
                                ADRESSE.Value = START_ADRESSE.Text
                            Else
                                L_ADR_PLUS()
                                .Rows(zeile).Cells("ADR").Value = ADRESSE.Value
                            End If
                        Next zeile
                    End With
                    START_ADRESSE.Text = ""
                End If

            Case Keys.Tab
                '
            Case Keys.Down
                '
            Case Keys.F16

        End Select
    End Sub

    Private Sub START_ADRESSE_Leave(sender As Object, e As EventArgs) _
                                Handles START_ADRESSE.Leave
        Me.iBS_SetStatusText("")

    End Sub

    ''' <summary>
    ''' Copies FAKTOR into the FAK column, but only for formula 23 and only after confirmation. For
    ''' any other formula, a notice is shown and the grid is not changed.
    ''' </summary>
    Private Sub B_FAKTOR_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                             Handles B_FAKTOR.Click

        If KABME310_FNR = 23 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Soll der eingegebene Faktor '" & FAKTOR.Value & "' in alle Zeilen übernommen werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            ' Only DollarStatus 2, the Abbruch button, stops here. Any other answer goes on to the
            ' copy.
            If DollarStatus = 2 Then Exit Sub
        Else
            ASKText = ""
            PutItemID(ASKText, "T0", "Der eingegebene Faktor kann nur bei der Formel '23' automatisch übernommen werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            Exit Sub
        End If


        With FOEIN
            For zeile = 0 To .Rows.Count - 1
                ' Only rows with something in WE1 receive the factor, so blank rows keep their FAK
                ' value.
                If .Rows(zeile).Cells("WE1").Value <> "" Then
                    .Rows(zeile).Cells("FAK").Value = FAKTOR.Value
                End If
            Next zeile
        End With

    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) _
                                          Handles tsm_SCHRIST.CheckedChanged
        ' While StartMerker is set, checking the item does not run L_SCHRIST. Otherwise the
        ' options menu is opened again after the change, so it stays visible for further choices.
        If StartMerker Then Exit Sub
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_GRAFIK_Click(sender As Object, e As EventArgs) _
                                 Handles tsm_GRAFIK.Click
        ' The menu entry only clicks the toolbar button, so both go through the same check and
        ' build steps.
        tsb_GRAFIK.PerformClick()
    End Sub

    ''' <summary>
    ''' Builds the point list for the cross-section graphic and opens KABGR310 modally. This runs
    ''' only for formula 22 and only when at least two points exist.
    ''' </summary>
    Private Sub tsb_GRAFIK_Click(sender As Object, e As EventArgs) _
                                    Handles tsb_GRAFIK.Click         'Grafikbutton
        '##########################################
        'durchlauf wie bei PLAN
        '##########################################
        If KABME310_FNR <> 22 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Als Grafik können nur Querprofile (=Formel 22) abgezeigt werden!")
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
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()
            Exit Sub
        End If

        'dtKoordinaten in dt Grafiken kopieren
        'Grafik in KABGR310 laden
        '########################################################################
        'Datatable mit Koordinaten in Global laden
        '########################################################################
        dtKOORDINATEN = New DataTable("KOORDINATEN")
        ' dtKOORDINATEN is replaced by a new table on each run, so points from an earlier run are
        ' not carried over.
        dtKOORDINATEN.Columns.Add("X", GetType(Decimal))
        dtKOORDINATEN.Columns.Add("Y", GetType(Decimal))
        Dim FLAECHE As String = ""
        With FOEIN
            For Each ZEILE As UltraGridRow In .Rows
                ' The first row with an empty ADR ends the point list, so rows below it are
                ' ignored even if they hold values.
                If ZEILE.Cells("ADR").Value = "" Then Exit For

                ' Each row can give up to two points: (WE2, WE3) and then (WE4, WE5). A pair is
                ' used only when both of its values are non-blank. For example, WE2=0, WE3=0,
                ' WE4=5, WE5=0 adds (0,0) and then (5,0).
                If iBSStr(ZEILE.Cells("WE2").Value).Trim <> "" And
                iBSStr(ZEILE.Cells("WE3").Value).Trim <> "" Then
                    drKOORDINATEN = dtKOORDINATEN.NewRow
                    drKOORDINATEN("X") = iBSDec(ZEILE.Cells("WE2").Value)
                    drKOORDINATEN("Y") = iBSDec(ZEILE.Cells("WE3").Value)
                    dtKOORDINATEN.Rows.Add(drKOORDINATEN)
                    ' The area is the ERG of the last row with a point, the row that closes the
                    ' outline, for example 12.5 gives "Fläche = 12.500 Qm".
                    FLAECHE = iBSDec(ZEILE.Cells("ERG").Value).ToString("#####0.000")
                End If
                If iBSStr(ZEILE.Cells("WE4").Value).Trim <> "" And
                iBSStr(ZEILE.Cells("WE5").Value).Trim <> "" Then
                    drKOORDINATEN = dtKOORDINATEN.NewRow
                    drKOORDINATEN("X") = iBSDec(ZEILE.Cells("WE4").Value)
                    drKOORDINATEN("Y") = iBSDec(ZEILE.Cells("WE5").Value)
                    dtKOORDINATEN.Rows.Add(drKOORDINATEN)
                End If
            Next ZEILE
        End With
        ' A single point is rejected as well, since anything below two rows gives the warning.
        If dtKOORDINATEN.Rows.Count < 2 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine Anzeige möglich, da (noch) keine Koordinaten vorhanden sind!")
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

        Dim BERECHN = New KABGR310
        BERECHN.ShowInTaskbar = False
        BERECHN.GR310_Aktion = ""
        BERECHN.GR310_Fläche = "Fläche = " & FLAECHE & " Qm"

        ' The form stays disabled while the dialog is open. Finally enables it again even when the
        ' dialog throws, and any exception is passed to Fehlermeldung.
        Try
            Me.Enabled = False
            BERECHN.ShowDialog()
            BERECHN.Dispose()
        Catch ex000 As Exception
            Dim ST As New StackTrace()
            Dim Fehler As New Fehlermeldung(ST, ex000, False, "")
        Finally
            Me.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Bold font shared by F5 and F7. It is created on the first hover and then reused, so repeated
    ''' hovers do not allocate new fonts.
    ''' </summary>
    Private FettFont As Font

    Private Sub F5_MouseEnter(sender As Object, e As EventArgs) _
                                Handles F5.MouseEnter
        ' Hovering highlights F5 in bold with the FTAbs colour and also gives it focus.
        F5.ForeColor = FTAbs
        If FettFont Is Nothing Then FettFont = New Font(FTAfx, 8, FontStyle.Bold)
        F5.Font = FettFont
        F5.Focus()
    End Sub

    Private Sub F5_MouseLeave(sender As Object, e As EventArgs) _
                                Handles F5.MouseLeave
        ' Leaving restores the normal colour FTAbi and the font FTAf0. The shared FettFont itself
        ' is kept.
        F5.ForeColor = FTAbi
        F5.Font = FTAf0
    End Sub

    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) _
                                Handles F7.MouseEnter
        ' Same hover behaviour as F5: bold shared font, FTAbs colour and focus.
        F7.ForeColor = FTAbs
        If FettFont Is Nothing Then FettFont = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Font = FettFont
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) _
                                Handles F7.MouseLeave
        ' Restores F7 to FTAbi and FTAf0, the same pair F5 returns to.
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub
End Class
