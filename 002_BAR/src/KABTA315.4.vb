' Sets up and drives the grid MEEIN, whose rows hold an ordinal number in parts (levels ST5 to
' ST1, POS, IND), a flag KZ_, an entry text EIN and result columns, and it also splits a long
' formula text into up to six pieces. L_MEINI builds the backing table dtMED once and places the
' caret in the first level that has digits configured. From then on, every cell activation passes
' through MEEIN_AfterCellActivate. That handler sets the input limits and clears lower levels, and
' it insists on a position number before KZ_ or EIN can be used. The shared flag KeineEvents lets
' other code swallow exactly one activation, and L_ME_SPLIT leaves its result in the shared array
' ttab for the caller to read.
Imports System.Windows.Forms
Imports CYLARIA.ENTW.iBS
Imports Infragistics
Imports Infragistics.Win.UltraWinGrid
Imports GL.UFModule
Imports GL.GLModule
Imports GL
Imports System.Diagnostics
Imports GL.Reports
Imports combit

Partial Public Class KABTA315
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Splits _term into ttab(0) to ttab(5), each piece at most 38 characters and cut just after an
    ''' operator or parenthesis. For example, a 50-character term with "+" at index 30 gives ttab(0)
    ''' the first 31 characters, ending with "+", and ttab(1) the remaining 19.
    ''' </summary>
    Public Sub L_ME_SPLIT(_term As String)

        ' The slots must be reset first, because the filling logic below treats "" as "slot still
        ' free" and would otherwise append after the results of an earlier call.
        ttab(0) = ""
        ttab(1) = ""
        ttab(2) = ""
        ttab(3) = ""
        ttab(4) = ""
        ttab(5) = ""

        ' Anything of 38 characters or fewer fits into one slot unchanged.
        If _term.Length < 39 Then
            ttab(0) = _term
            Return
        End If

        ' lg holds the length of the current remainder, so that Substring(a, lg - a) takes exactly
        ' everything after the cut.
        Dim lg As Integer = _term.Length
        Dim y As Integer = 0
        Dim a As Integer
        Dim txx As String = ""
        ' Each pass cuts off at most one piece. The scan starts at index 37 and runs backward, so
        ' the piece is as long as possible; index 0 is never tested.
        Do While (_term.Length > 38)
            a = 37
            Do While (a >= 1)
                txx = _term.Substring(a, 1)
                If (txx = "+" Or txx = "-" Or txx = "*" Or txx = "/" Or txx = "^" Or txx = "(" Or txx = ")") Then
                    ' Moving a one place right keeps the operator at the end of the piece. With an
                    ' operator at index 37, the piece is 38 characters, the maximum.
                    a = a + 1
                    ' The piece goes into the first empty slot, in order 0 to 4.
                    If (ttab(0) = "") Then
                        ttab(0) = _term.Substring(0, a)
                        _term = _term.Substring(a, lg - a)
                        Exit Do
                    End If
                    If (ttab(1) = "") Then
                        ttab(1) = _term.Substring(0, a)
                        _term = _term.Substring(a, lg - a)
                        Exit Do
                    End If
                    If (ttab(2) = "") Then
                        ttab(2) = _term.Substring(0, a)
                        _term = _term.Substring(a, lg - a)
                        Exit Do
                    End If
                    If (ttab(3) = "") Then
                        ttab(3) = _term.Substring(0, a)
                        _term = _term.Substring(a, lg - a)
                        Exit Do
                    End If
                    If (ttab(4) = "") Then
                        ttab(4) = _term.Substring(0, a)
                        _term = _term.Substring(a, lg - a)
                        Exit Do
                    End If
                    ' Reached only when slots 0 to 4 are already filled, so the sixth piece
                    ' overwrites ttab(5).
                    ttab(5) = _term.Substring(0, a)
                    _term = _term.Substring(a, lg - a)
                    Exit Do
                End If
                a = a - 1
            Loop
            ' Once the remainder fits into 38 characters, no further cutting is needed.
            If (_term.Length < 39) Then Exit Do
            lg = _term.Length
            ' y counts passes, including passes in which no operator was found and nothing was
            ' cut, so the loop ends after at most six passes.
            y = y + 1
            If (y > 5) Then Exit Do
        Loop
        ' The last remainder goes into the first empty slot, or is appended to ttab(5) if all slots are
        ' taken. It is longer than 38 only when no operator could be found.
        If (ttab(0) = "") Then
            ttab(0) = _term
        ElseIf (ttab(1) = "") Then
            ttab(1) = _term
        ElseIf (ttab(2) = "") Then
            ttab(2) = _term
        ElseIf (ttab(3) = "") Then
            ttab(3) = _term
        ElseIf (ttab(4) = "") Then
            ttab(4) = _term
        Else
            ttab(5) = ttab(5) & _term
        End If
    End Sub

    ''' <summary>
    ''' Builds the entry table dtMED and binds it to MEEIN, but only when the grid has no rows yet,
    ''' so repeated calls leave existing input alone. It then starts editing in the first row and
    ''' enables the entry buttons.
    ''' </summary>
    Private Sub L_MEINI() ' MED.

        Try
            ' If reading the row count throws, the method leaves without building anything.
            If (MEEIN.Rows.Count > 0) Then Exit Sub
        Catch ex As Exception
            Return
        End Try
        MEEIN.DataSource = Nothing
        dtMED.Clear()
        ' The column keys added here are the keys that MEEIN_AfterCellActivate switches on.
        dtMED.Columns.Add("ST5", GetType(String))
        dtMED.Columns.Add("ST4", GetType(String))
        dtMED.Columns.Add("ST3", GetType(String))
        dtMED.Columns.Add("ST2", GetType(String))
        dtMED.Columns.Add("ST1", GetType(String))
        dtMED.Columns.Add("POS", GetType(String))
        dtMED.Columns.Add("IND", GetType(String))
        dtMED.Columns.Add("KZ_", GetType(String))
        dtMED.Columns.Add("EIN", GetType(String))
        dtMED.Columns.Add("HIL", GetType(String))
        dtMED.Columns.Add("ERG", GetType(String))
        dtMED.Columns.Add("SUM", GetType(String))
        dtMED.Columns.Add("EP_", GetType(String))
        dtMED.Columns.Add("GP_", GetType(String))
        ' The number of blank rows comes from VORGABE. Each row starts with empty strings, so the
        ' "" comparisons in the activation handler work.
        Dim VZEIL As Integer = iBSInt(VORGABE.Value)
        For i As Integer = 1 To VZEIL
            Try
                drMED = dtMED.NewRow()
                drMED("ST5") = ""
                drMED("ST4") = ""
                drMED("ST3") = ""
                drMED("ST2") = ""
                drMED("ST1") = ""
                drMED("POS") = ""
                drMED("IND") = ""
                drMED("KZ_") = ""
                drMED("EIN") = ""
                drMED("HIL") = ""
                drMED("ERG") = ""
                drMED("EP_") = ""
                drMED("GP_") = ""
                dtMED.Rows.Add(drMED)
            Catch ex As Exception
                ' A failing row is reported through Fehlermeldung, and the loop carries on with
                ' the next row.
                Dim FM As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
            End Try
        Next

        MEEIN.DataSource = dtMED
        MEEIN.Visible = True
        MEEIN.Focus()

        ' The caret goes to the highest level whose configured digit count is above zero. If no
        ' level is configured, for example all G_OZST values are 0, it starts at POS.
        If (G_OZST5 > 0) Then
            MEEIN.Rows(0).Cells("ST5").Activated = True
        ElseIf (G_OZST4 > 0) Then
            MEEIN.Rows(0).Cells("ST4").Activated = True
        ElseIf (G_OZST3 > 0) Then
            MEEIN.Rows(0).Cells("ST3").Activated = True
        ElseIf (G_OZST2 > 0) Then
            MEEIN.Rows(0).Cells("ST2").Activated = True
        ElseIf (G_OZST1 > 0) Then
            MEEIN.Rows(0).Cells("ST1").Activated = True
        Else
            MEEIN.Rows(0).Cells("POS").Activated = True
        End If

        Try
            ' Failure to enter edit mode is ignored, so the grid is still shown and the buttons
            ' are still enabled.
            MEEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
        Catch ex As Exception
        End Try
        ' Entry-related controls become usable, while BLATT stays disabled during entry.
        OZANZ.Enabled = True
        F8.Enabled = True
        B_ADD.Enabled = True
        BLATT.Enabled = False

    End Sub

    ''' <summary>
    ''' Reacts to every cell activation in MEEIN. It highlights the cell, sets its maximum length,
    ''' enters edit mode and shows a status hint. Activating a level clears all lower levels and POS
    ''' in that row, so an ordinal number is always re-entered from the changed level downward.
    ''' </summary>
    Private Sub MEEIN_AfterCellActivate(sender As Object, e As EventArgs) Handles MEEIN.AfterCellActivate
        ' KeineEvents is one-shot: it suppresses this single activation and resets itself, so
        ' callers must set it again before each activation they want to skip.
        If (KeineEvents = True) Then
            KeineEvents = False
            Return
        End If

        Select Case MEEIN.ActiveCell.Column.Key
            Case "ST5"
                MEEIN.ActiveCell.Appearance.ForeColor = FARBE_AKT_V
                MEEIN.ActiveCell.Appearance.BackColor = FARBE_AKT_H
                ' The input length for each level comes from its configured digit count. The same
                ' G_OZ values decide where L_MEINI starts.
                MEEIN.ActiveCell.Column.MaxLength = G_OZST5
                MEEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                ' Changing ST5 invalidates every lower part of the ordinal number, so ST4 to ST1
                ' and POS are emptied.
                CType(MEEIN.ActiveRow.Cells("ST4"), UltraGridCell).Value = ""
                CType(MEEIN.ActiveRow.Cells("ST3"), UltraGridCell).Value = ""
                CType(MEEIN.ActiveRow.Cells("ST2"), UltraGridCell).Value = ""
                CType(MEEIN.ActiveRow.Cells("ST1"), UltraGridCell).Value = ""
                CType(MEEIN.ActiveRow.Cells("POS"), UltraGridCell).Value = ""
            Case "ST4"
                MEEIN.ActiveCell.Appearance.ForeColor = FARBE_AKT_V
                MEEIN.ActiveCell.Appearance.BackColor = FARBE_AKT_H
                MEEIN.ActiveCell.Column.MaxLength = G_OZST4
                MEEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                iBS_SetStatusText("Ordnungszahl: Stufe 4 (Max. Stellenanzahl=" & CStr(G_OZST4) & ")")
                CType(MEEIN.ActiveRow.Cells("ST3"), UltraGridCell).Value = ""
                CType(MEEIN.ActiveRow.Cells("ST2"), UltraGridCell).Value = ""
                CType(MEEIN.ActiveRow.Cells("ST1"), UltraGridCell).Value = ""
                CType(MEEIN.ActiveRow.Cells("POS"), UltraGridCell).Value = ""
            Case "ST3"
                MEEIN.ActiveCell.Appearance.ForeColor = FARBE_AKT_V
                MEEIN.ActiveCell.Appearance.BackColor = FARBE_AKT_H
                MEEIN.ActiveCell.Column.MaxLength = G_OZST3
                MEEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                iBS_SetStatusText("Ordnungszahl: Stufe 3 (Max. Stellenanzahl=" & CStr(G_OZST3) & ")")
                CType(MEEIN.ActiveRow.Cells("ST2"), UltraGridCell).Value = ""
                CType(MEEIN.ActiveRow.Cells("ST1"), UltraGridCell).Value = ""
                CType(MEEIN.ActiveRow.Cells("POS"), UltraGridCell).Value = ""
            Case "ST2"
                MEEIN.ActiveCell.Appearance.ForeColor = FARBE_AKT_V
                MEEIN.ActiveCell.Appearance.BackColor = FARBE_AKT_H
                MEEIN.ActiveCell.Column.MaxLength = G_OZST2
                MEEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                iBS_SetStatusText("Ordnungszahl: Stufe 2 (Max. Stellenanzahl=" & CStr(G_OZST2) & ")")
                CType(MEEIN.ActiveRow.Cells("ST1"), UltraGridCell).Value = ""
                CType(MEEIN.ActiveRow.Cells("POS"), UltraGridCell).Value = ""
            Case "ST1"
                MEEIN.ActiveCell.Appearance.ForeColor = FARBE_AKT_V
                MEEIN.ActiveCell.Appearance.BackColor = FARBE_AKT_H
                MEEIN.ActiveCell.Column.MaxLength = G_OZST1
                MEEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                iBS_SetStatusText("Ordnungszahl: Stufe 1 (Max. Stellenanzahl=" & CStr(G_OZST1) & ")")
                CType(MEEIN.ActiveRow.Cells("POS"), UltraGridCell).Value = ""
            Case "POS"
                MEEIN.ActiveCell.Appearance.ForeColor = FARBE_AKT_V
                MEEIN.ActiveCell.Appearance.BackColor = FARBE_AKT_H
                MEEIN.ActiveCell.Column.MaxLength = G_OZPOS
                MEEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                iBS_SetStatusText("Ordnungszahl: Positionsnummer (Max. Stellenanzahl=" & CStr(G_OZPOS) & ")")
            Case "IND"
                MEEIN.ActiveCell.Appearance.ForeColor = FARBE_AKT_V
                MEEIN.ActiveCell.Appearance.BackColor = FARBE_AKT_H
                MEEIN.ActiveCell.Column.MaxLength = G_OZIND
                MEEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                iBS_SetStatusText("Ordnungszahl: Index (Max. Stellenanzahl=" & CStr(G_OZIND) & ")")
            Case "KZ_"
                MEEIN.ActiveCell.Appearance.ForeColor = FARBE_AKT_V
                MEEIN.ActiveCell.Appearance.BackColor = FARBE_AKT_H
                ' The flag is a single character; the status text lists "*" and "H" as the
                ' meaningful values.
                MEEIN.ActiveCell.Column.MaxLength = 1
                MEEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                iBS_SetStatusText("Kennzeichen: *=Kommentar, H=Hilfsrechnung, Keine Eingabe=Normale Rechenzeile.")
                Dim ROZ As String = ""
                Dim IROZ As String = ""
                ' The seven parts of the row are passed to KAS113_RSHIFT together with ROZ and
                ' IROZ. ROZ is then handed to L_ANZ_OZ if the position check below passes.
                Call KAS113.KAS113_RSHIFT(ROZ, IROZ, iBSStr(CType(MEEIN.ActiveRow.Cells("ST5"), UltraGridCell).Value), iBSStr(CType(MEEIN.ActiveRow.Cells("ST4"), UltraGridCell).Value), iBSStr(CType(MEEIN.ActiveRow.Cells("ST3"), UltraGridCell).Value), iBSStr(CType(MEEIN.ActiveRow.Cells("ST2"), UltraGridCell).Value), iBSStr(CType(MEEIN.ActiveRow.Cells("ST1"), UltraGridCell).Value), iBSStr(CType(MEEIN.ActiveRow.Cells("POS"), UltraGridCell).Value), iBSStr(CType(MEEIN.ActiveRow.Cells("IND"), UltraGridCell).Value))
                ' Without a position number, a message box with a single OK button appears, and
                ' the caret returns to POS.
                If (CType(MEEIN.ActiveRow.Cells("POS"), UltraGridCell).Value = "") Then
                    PutItemID(ASKText, "T0", "Sie haben keine Positionsnummer eingegeben!")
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
                    ' DollarStatus is reset to 0 before ASK is called.
                    DollarStatus = 0
                    ASK()
                    ' Moving activation back to POS leaves through Return, so L_ANZ_OZ is not
                    ' called for an incomplete number.
                    CType(MEEIN.ActiveRow.Cells("POS"), UltraGridCell).Activated = True
                    Return
                End If
                Call L_ANZ_OZ(ROZ)
            Case "EIN"
                MEEIN.ActiveCell.Appearance.ForeColor = FARBE_AKT_V
                MEEIN.ActiveCell.Appearance.BackColor = FARBE_AKT_H
                MEEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                ' A "*" in KZ_ marks a comment line. A comment is limited to 56 characters and
                ' carries no unit or total price, so EP_ and GP_ are cleared.
                If (iBSStr(CType(MEEIN.ActiveRow.Cells("KZ_"), UltraGridCell).Value).Trim = "*") Then
                    iBS_SetStatusText("Kommentar mit max. 56 Stellen.")
                    MEEIN.ActiveCell.Column.MaxLength = 56
                    CType(MEEIN.ActiveRow.Cells("EP_"), UltraGridCell).Value = ""
                    CType(MEEIN.ActiveRow.Cells("GP_"), UltraGridCell).Value = ""
                Else
                    ' 228 equals six pieces of 38 characters, which is the most L_ME_SPLIT can
                    ' fill when every cut lands at the maximum length.
                    iBS_SetStatusText("Rechenansatz mit max. 228 Stellen.")
                    MEEIN.ActiveCell.Column.MaxLength = 228
                End If
                Dim ROZ As String = ""
                Dim IROZ As String = ""
                Call KAS113.KAS113_RSHIFT(ROZ, IROZ, iBSStr(CType(MEEIN.ActiveRow.Cells("ST5"), UltraGridCell).Value), iBSStr(CType(MEEIN.ActiveRow.Cells("ST4"), UltraGridCell).Value), iBSStr(CType(MEEIN.ActiveRow.Cells("ST3"), UltraGridCell).Value), iBSStr(CType(MEEIN.ActiveRow.Cells("ST2"), UltraGridCell).Value), iBSStr(CType(MEEIN.ActiveRow.Cells("ST1"), UltraGridCell).Value), iBSStr(CType(MEEIN.ActiveRow.Cells("POS"), UltraGridCell).Value), iBSStr(CType(MEEIN.ActiveRow.Cells("IND"), UltraGridCell).Value))
                ' This is the same position check as for KZ_, so EIN cannot be reached with an
                ' empty POS either.
                If (CType(MEEIN.ActiveRow.Cells("POS"), UltraGridCell).Value = "") Then
                    PutItemID(ASKText, "T0", "Sie haben keine Positionsnummer eingegeben!")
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
                    CType(MEEIN.ActiveRow.Cells("POS"), UltraGridCell).Activated = True
                    Return
                End If
                Call L_ANZ_OZ(ROZ)
            Case "ERG"
                ' ERG, HIL, EP_ and GP_ are not typed into: activating one immediately tabs on to
                ' the next cell.
                MEEIN.PerformAction(UltraGridAction.NextCellByTab, False, False)
            Case "HIL"
                MEEIN.PerformAction(UltraGridAction.NextCellByTab, False, False)
            Case "EP_"
                MEEIN.PerformAction(UltraGridAction.NextCellByTab, False, False)
            Case "GP_"
                MEEIN.PerformAction(UltraGridAction.NextCellByTab, False, False)
        End Select


    End Sub

End Class
