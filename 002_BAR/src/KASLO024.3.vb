' Maintains KASLON records for one firm and catalog over the ODBC connection cnnPGMKAIBS. A number
' typed into H_NUMMER is looked up: if it is absent, L_ANL_NEU starts a new entry, and if it
' exists, L_ANZ runs. Focus then goes through BEZ, STD, H_ME, KA and WG. The shared field ebene
' selects the mode: entering any detail field while ebene is 1 sets it to 2 and calls L_SCHALTEN,
' which locks the list grids, the catalog dropdown and the navigation keys and makes F7 a cancel
' key. Every dialog is built by emptying ASKText, adding text lines T0–T5, buttons B0–B5 and BI
' with PutItemID, and then calling ASK, with DollarStatus read afterwards. KA and WG show the
' KAANZ and WGANZ lookup grids in the space of LOANZ and move the active row to match the field.
Option Explicit On
Imports Microsoft.VisualBasic
Imports GL
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports System.Data
Imports System.Data.Odbc

Partial Friend Class KASLO024
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '##########################################
    '************** L_LOESCHEN ******************
    '##########################################
    Private Sub L_LOESCHEN()

        'LOESCHEN
        Dim s_NUMMER As String
        ' The number is read once here and then used unchanged by the prompt, the DELETE key and
        ' the grid search below.
        s_NUMMER = H_NUMMER.Value
        ' ASKText is emptied first so the dialog is built only from the entries put below.
        ASKText = ""
        PutItemID(ASKText, "T0", "Soll der Satz mit der Nummer")
        PutItemID(ASKText, "T1", "'" & s_NUMMER & "'")
        PutItemID(ASKText, "T2", "gelöscht werden?")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")

        PutItemID(ASKText, "B0", "Abbrechen")
        PutItemID(ASKText, "B1", "Satz löschen")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")

        PutItemID(ASKText, "BI", "?")

        ' DollarStatus is zeroed before ASK, so the test below sees only the value ASK leaves
        ' behind.
        DollarStatus = 0
        ASK()

        ' A result of 1 ends the method before the database is touched; any other value goes on to
        ' the delete.
        If DollarStatus = 1 Then
            Exit Sub
        End If

        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        Using CMD As OdbcCommand = New OdbcCommand
            Try

                CMD.Connection = cnnPGMKAIBS
                CMD.Parameters.Clear()
                ' The row is identified by firm, catalog and number together. ODBC binds ? markers
                ' by position, so the three parameters must be added in this order: FIRMA,
                ' KATALOG, NUMMER.
                CMD.CommandText = "DELETE FROM KASLON WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"

                CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = LO_FIRMA
                CMD.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KAT.Value
                CMD.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = s_NUMMER

                CMD.CommandType = CommandType.Text

                ' ExecuteNonQuery returns the number of affected rows; a count of zero raises no
                ' exception, so the grid steps after the Using block still run in that case.
                Dim myPerson As Integer = CMD.ExecuteNonQuery()

            Catch ex As Exception
                ' The method ends after this message, so the grid steps below run only when the
                ' DELETE succeeded.
                ASKText = ""

                PutItemID(ASKText, "T0", "Löschen fehlgeschlagen !")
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
                Exit Sub
            End Try
        End Using
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        If iBSStr(LOANZ.Rows(0).Cells("LNR").Value).Trim = s_NUMMER Then
        Else
            ' F5 is the same button the Up key in H_NUMMER clicks. It is clicked only when the
            ' first LOANZ row does not hold the deleted number; when that row does, this step is
            ' skipped.
            F5.PerformClick()
        End If

        'Grid aktualisieren
        For Each ROW As UltraGridRow In LOANZ.Rows
            ' Cell values are trimmed before the comparison. Only the first matching row is
            ' removed, and Delete(False) removes it without the grid's own confirmation prompt.
            If iBSStr(ROW.Cells("LNR").Value).Trim = s_NUMMER Then
                ROW.Delete(False)
                Exit For
            End If
        Next

        ' Focus goes back to the number field, ready for the next number.
        H_NUMMER.Focus()


    End Sub

    '##########################################
    '************** L_SCHALTEN ******************
    '##########################################
    Private Sub L_SCHALTEN()

        ' While the F2 caption reads "F2: Struktur Aus", the method shows only a dialog asking the
        ' user to switch off with F2, and it returns without changing any control.
        If F2.Text = "F2: Struktur Aus" Then
            ASKText = ""

            PutItemID(ASKText, "T0", "Sie haben noch den 'Strukturtest' aktiviert!")
            PutItemID(ASKText, "T1", "Bitte 'F2' zum Ausschalten drücken.")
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
            Exit Sub
        End If

        ' These three are enabled on every pass past the guard; the edit branch below disables
        ' them again.
        H_NUMMER.Enabled = True
        Me.LOANZ.Enabled = True
        Me.XXANZ.Enabled = True
        ' At ebene 1 (browsing), F2, F5, F6, F11, F12 and the catalog dropdown are enabled, F8 is
        ' disabled, and the lookup grids are hidden. Any other ebene value runs L_ANZ first and
        ' then applies the reverse set, with F7 relabelled as cancel.
        If ebene = 1 Then
            F7.Text = "F7: Ende"
            Me.F2.Enabled = True
            Me.F5.Enabled = True
            Me.F6.Enabled = True
            F8.Enabled = False
            Me.F11.Enabled = True
            Me.F11.Enabled = True
            Me.F12.Enabled = True
            Me.DD_KAT.Enabled = True
            KAANZ.Hide()
            WGANZ.Hide()
            If F2.Text = "F2: Struktur Aus" Then
                XXANZ.Show()
            End If
            ' With the caption "F2: Struktur Ein" LOANZ is shown again; a caption matching neither
            ' text leaves both grids as they were.
            If F2.Text = "F2: Struktur Ein" Then
                LOANZ.Show()
            End If
        Else
            ' L_ANZ runs before the controls are locked.
            L_ANZ()
            Me.LOANZ.Enabled = False
            Me.XXANZ.Enabled = False
            Me.DD_KAT.Enabled = False
            F7.Text = "F7: Abbruch"
            H_NUMMER.Enabled = False
            Me.F2.Enabled = False
            Me.F5.Enabled = False
            Me.F6.Enabled = False
            Me.F7.Enabled = True
            F8.Enabled = True
            Me.F11.Enabled = False
            Me.F11.Enabled = False
            Me.F12.Enabled = False
        End If


    End Sub
    '#####################################################################
    '#####################################################################
    '#####################################################################
    '**************************NUMMER************************
    Private Sub NUMMER_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_NUMMER.Enter
        ' Entering the field clears DollarStatus and applies the active colour pair; NUMMER_Leave
        ' swaps in the FARBE_WIF pair.
        DollarStatus = 0
        H_NUMMER.Appearance.ForeColor = FARBE_AKT_V
        H_NUMMER.Appearance.BackColor = FARBE_AKT_H
        '*** Status zeile
        iBS_SetStatusText("Neuanlage: Neue Nummer eingeben, dann mit Enter auslösen.")
        Me.Refresh()
    End Sub
    Private Sub H_NUMMER_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_NUMMER.KeyDown
        ' In Windows key codes, 27 is Escape and 118 is F7, so both act like clicking F7. The
        ' handler then carries on, but neither value matches the branches below.
        If e.KeyValue = 27 Or e.KeyValue = 118 Then
            F7.PerformClick()
        End If

        ' Enter (13) or Tab starts the lookup of the typed number.
        If e.KeyValue = 13 Or e.KeyValue = Keys.Tab Then
            'Wenn leer-Fehler
            If H_NUMMER.Value = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben keine Nummer eingegeben!")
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

                ' -1 is set after ASK returns, so it replaces whatever value the dialog left.
                DollarStatus = -1
                H_NUMMER.Value = NummerAlt
                H_NUMMER.Focus()
                Exit Sub
            End If

            Dim s_NUMMER As String
            ' The SELECT below filters on the typed H_NUMMER value, while L_ANL_NEU is handed the
            ' NummerAlt value held here.
            s_NUMMER = NummerAlt

            Using CMD As OdbcCommand = New OdbcCommand
                CMD.Parameters.Clear()

                Try
                    CMD.Connection = cnnPGMKAIBS
                    ' As in the DELETE, the ? markers are bound in the order FIRMA, KATALOG,
                    ' NUMMER.
                    CMD.CommandText = "SELECT * FROM KASLON WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ? ORDER BY NUMMER"
                    CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = LO_FIRMA
                    CMD.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KAT.Value
                    CMD.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value
                    CMD.CommandType = CommandType.Text
                    ' The command becomes the adapter's SelectCommand so that Fill runs it.
                    ' dtKASLON is replaced by a fresh table on each lookup, so no rows from an
                    ' earlier number remain.
                    daKASLON.SelectCommand = CMD

                    dtKASLON = New DataTable
                    dtKASLON.Clear()
                    daKASLON.Fill(dtKASLON)

                    ' Zero rows means the number is new and L_ANL_NEU runs; one or more rows means
                    ' L_ANZ shows the existing data. If L_ANL_NEU leaves DollarStatus negative,
                    ' the status is reset to 0 and the method returns before BEZ gets focus.
                    If dtKASLON.Rows.Count = 0 Then
                        L_ANL_NEU(s_NUMMER)
                        If DollarStatus < 0 Then
                            DollarStatus = 0
                            Exit Sub
                        End If

                    Else
                        'ändern
                        L_ANZ()
                    End If

                Catch ex As Exception
                    ' Any exception during the lookup is handed with a stack trace to
                    ' Fehlermeldung, and execution then still reaches BEZ.Focus below.
                    Dim st As New StackTrace()
                    Dim fm As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
                End Try
            End Using

            ' Focusing BEZ fires BEZ_Enter, which switches from ebene 1 to edit mode through
            ' L_SCHALTEN.
            BEZ.Focus()


            Exit Sub
        End If
        ' Without Enter or Tab, the arrow keys step through records: Up and Down click F5 and F6
        ' once. PageUp and PageDown click them six times, because 0 To 5 is inclusive
        ' (0,1,2,3,4,5). Handled stops the editor's own processing of these keys.
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                F5.PerformClick()
                e.Handled = True

            Case System.Windows.Forms.Keys.PageUp
                For i As Integer = 0 To 5
                    F5.PerformClick()
                Next
                e.Handled = True

            Case System.Windows.Forms.Keys.Down
                F6.PerformClick()
                e.Handled = True

            Case System.Windows.Forms.Keys.PageDown
                For i As Integer = 0 To 5
                    F6.PerformClick()
                Next
                e.Handled = True

        End Select
    End Sub
    Private Sub NUMMER_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_NUMMER.Leave
        H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
        H_NUMMER.Appearance.BackColor = FARBE_WIF_H
        iBS_SetStatusText("")
        'REFRESH
        Me.Refresh()
    End Sub
    '##########################################
    '************** BEZ *****************
    '##########################################
    Private Sub BEZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BEZ.Enter
        ' The first entry into any detail field while browsing switches to edit mode. ebene is set
        ' to 2 before L_SCHALTEN because that routine picks its branch from ebene.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "BEZ"
        'aktives Feld
        BEZ.Appearance.ForeColor = FARBE_AKT_V
        BEZ.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub BEZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BEZ.KeyDown
        ' Field order is BEZ, STD, H_ME, KA, WG, then F8. Up steps back, and BEZ, as the first
        ' field, keeps focus on itself. Down and Enter move to STD, and key value 127 clicks F7.
        ' Right, Left, PageDown, Home and End have empty cases and get no extra action.
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                BEZ.Focus()

            Case System.Windows.Forms.Keys.Down
                STD.Focus()

            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left


            Case System.Windows.Forms.Keys.PageDown

            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                STD.Focus()

            Case 127
                F7.PerformClick()

            Case System.Windows.Forms.Keys.End
        End Select
    End Sub

    Private Sub BEZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BEZ.Leave
        BEZ.Appearance.ForeColor = FARBE_ANZ_V
        BEZ.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    '******************** STD **************************
    Private Sub STD_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles STD.Enter
        ' Same mode switch as in BEZ_Enter; the status line names the field.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "STD"
        STD.Appearance.ForeColor = FARBE_AKT_V
        STD.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stundenansatz")
        Me.Refresh()
    End Sub

    Private Sub STD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles STD.KeyDown
        ' Up returns to BEZ, and Down or Enter go on to H_ME.
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                BEZ.Focus()

            Case System.Windows.Forms.Keys.Down
                H_ME.Focus()

            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left


            Case System.Windows.Forms.Keys.PageDown

            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                H_ME.Focus()

            Case 127
                F7.PerformClick()

            Case System.Windows.Forms.Keys.End
        End Select
    End Sub

    Private Sub STD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles STD.Leave
        STD.Appearance.ForeColor = FARBE_ANZ_V
        STD.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    '******************** H_ME **************************
    Private Sub H_ME_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_ME.Enter
        ' Same mode switch as in BEZ_Enter, for the unit field.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "H_ME"
        H_ME.Appearance.ForeColor = FARBE_AKT_V
        H_ME.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Mengeneinheit")
        Me.Refresh()
    End Sub

    Private Sub H_ME_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_ME.KeyDown
        ' H_ME has no Down case, so only Enter moves on to KA; Up returns to STD.
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                STD.Focus()

            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left


            Case System.Windows.Forms.Keys.PageDown

            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                KA.Focus()

            Case 127
                F7.PerformClick()

            Case System.Windows.Forms.Keys.End
        End Select
    End Sub

    Private Sub H_ME_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_ME.Leave
        H_ME.Appearance.ForeColor = FARBE_ANZ_V
        H_ME.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    '##########################################
    '************** KA *************************
    '##########################################
    Private Sub B_KA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_KA.Click
        'Liste aufmachen
        If StartMerker = True Then Exit Sub
        ' A click is ignored while StartMerker is True; otherwise it switches mode like the field
        ' Enter handlers. KAANZ is then given LOANZ's height and width so it takes the same place
        ' on the form.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "KA"
        LOANZ.Hide()
        WGANZ.Hide()
        KAANZ.Height = LOANZ.Height
        KAANZ.Width = LOANZ.Width
        KAANZ.Show()
        KAANZ.Focus()
    End Sub

    Private Sub KA_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KA.Enter
        ' Besides the mode switch, entering KA hides the other grids and shows KAANZ sized like
        ' LOANZ.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "KA"
        'aktives Feld
        KA.Appearance.ForeColor = FARBE_AKT_V
        KA.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenart.")
        Me.Refresh()
        LOANZ.Hide()
        XXANZ.Hide()
        WGANZ.Hide()
        KAANZ.Height = LOANZ.Height
        KAANZ.Width = LOANZ.Width
        KAANZ.Show()
        ' If KA already holds a code, the first KAANZ row whose trimmed NUMMER equals it becomes
        ' active, and the method ends there.
        If iBSStr(KA.Value) <> "" Then
            For Each ROW As UltraGridRow In KAANZ.Rows
                If iBSStr(ROW.Cells("NUMMER").Value).Trim = KA.Value Then
                    ROW.Activated = True
                    Exit Sub
                End If
            Next
        End If
    End Sub

    Private Sub KA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KA.KeyDown
        ' Up returns to H_ME, and Down or Enter move to WG.
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                H_ME.Focus()

            Case System.Windows.Forms.Keys.Down
                WG.Focus()

            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left


            Case System.Windows.Forms.Keys.PageDown

            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                WG.Focus()

            Case 127
                F7.PerformClick()

            Case System.Windows.Forms.Keys.End
        End Select
    End Sub

    Private Sub KA_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KA.Leave
        KA.Appearance.ForeColor = FARBE_ANZ_V
        KA.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        'Aktuelle Position prüfen
        Try
            ' Nothing to check when KA equals Nothing. If this comparison itself throws, the field
            ' is set to an empty string and the check ends.
            If KA.Value = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            KA.Value = ""
            Exit Sub
        End Try
        'wenn vorhanden, dann Pos im Grid ändern
        For Each ROW As UltraGridRow In KAANZ.Rows
            If iBSStr(ROW.Cells("NUMMER").Value).Trim = KA.Value Then
                ROW.Activated = True
                Exit Sub
            End If
        Next
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart ist nicht vorhanden!")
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
        KA.Value = Nothing
        KA.Focus()
    End Sub

    '##########################################
    '************** WG **************************
    '##########################################
    Private Sub B_WG_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_WG.Click
        'Liste aufmachen
        If StartMerker = True Then Exit Sub
        ' Like B_KA_Click, but here XXANZ and KAANZ are hidden before WGANZ is shown in the space
        ' of LOANZ.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "WG"
        LOANZ.Hide()
        XXANZ.Hide()
        KAANZ.Hide()
        WGANZ.Height = LOANZ.Height
        WGANZ.Width = LOANZ.Width
        WGANZ.Show()
        WGANZ.Focus()
    End Sub

    Private Sub WG_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles WG.Enter
        ' Same mode switch as for KA. WGANZ is then shown sized like LOANZ, and the row matching
        ' the current WG code becomes active.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "WG"
        'aktives Feld
        WG.Appearance.ForeColor = FARBE_AKT_V
        WG.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Warengruppe.")
        Me.Refresh()
        LOANZ.Hide()
        KAANZ.Hide()
        WGANZ.Height = LOANZ.Height
        WGANZ.Width = LOANZ.Width
        WGANZ.Show()
        If iBSStr(WG.Value) <> "" Then
            For Each ROW As UltraGridRow In WGANZ.Rows
                If iBSStr(ROW.Cells("NUMMER").Value).Trim = WG.Value Then
                    ROW.Activated = True
                    Exit Sub
                End If
            Next
        End If

    End Sub

    Private Sub WG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles WG.KeyDown
        ' WG is the last field: Down and Enter move focus to F8, which L_SCHALTEN enables only in
        ' edit mode. Up returns to KA, and key value 127 clicks F7.
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                KA.Focus()

            Case System.Windows.Forms.Keys.Down
                F8.Focus()

            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left


            Case System.Windows.Forms.Keys.PageDown

            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                F8.Focus()

            Case 127
                F7.PerformClick()

            Case System.Windows.Forms.Keys.End
        End Select
    End Sub

End Class
