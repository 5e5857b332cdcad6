' Code-behind for the KASKA010 form covering three areas: keyboard entry across a chain of factor,
' account and comment fields, the search box that feeds the record loader, and the layout of two
' dropdown grids. Each entry field follows the same pattern. Enter switches the form to edit level
' and highlights the field. KeyDown moves focus up or down the chain or clicks a function button.
' Leave restores the display colours. The ebene and AKT_FELD fields are shared state that every
' Enter handler updates.
Imports System.Data.OleDb
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinGrid


Partial Class KASKA010
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Declaration Block"


#End Region

#Region "KASKA010 : Entries Class Level Variables"

    ''' <summary>
    ''' Only the first field entered while ebene is 1 raises the form to level 2 and calls
    ''' L_SCHALTEN; later entries skip the switch because ebene is already 2. AKT_FELD records which
    ''' field has focus.
    ''' </summary>
    Private Sub AGK_Enter(sender As Object, e As EventArgs) Handles AGK.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "AGK"
        Me.AGK.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        Me.AGK.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Faktor AGK")
        Me.Refresh()
    End Sub


    ''' <summary>
    ''' Up arrow (38) goes back to BGK, while Down arrow (40) and Enter (13) both advance to WUG.
    ''' Key code 127 clicks F7, as in every field of the chain. Left, Right, PageDown, Home and End
    ''' are caught but do nothing.
    ''' </summary>
    Private Sub AGK_KeyDown(sender As Object, e As KeyEventArgs) Handles AGK.KeyDown

        Select Case e.KeyValue
            Case 38
                Me.BGK.Focus()
            Case 40
                Me.WUG.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                Me.WUG.Focus()
            Case 127
                Me.F7.PerformClick()
            Case 35
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' The value is rewritten as a string with six decimals and at least one integer digit. For
    ''' example, 1.5 becomes "1.500000" and .25 becomes "0.250000". The conversion goes through
    ''' iBSDec.
    ''' </summary>
    Private Sub AGK_Leave(sender As Object, e As EventArgs) Handles AGK.Leave
        Me.AGK.Value = iBSDec(Me.AGK.Value).ToString("#0.000000")
        Me.AGK.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        Me.AGK.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Same level switch and highlight as AGK_Enter. The status line names the W+G factor.
    ''' </summary>
    Private Sub WUG_Enter(sender As Object, e As EventArgs) Handles WUG.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "WUG"
        Me.WUG.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        Me.WUG.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Faktor W+G")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up returns to AGK; Down and Enter continue to the first controlling account field,
    ''' BEBU_SACH.
    ''' </summary>
    Private Sub WUG_KeyDown(sender As Object, e As KeyEventArgs) Handles WUG.KeyDown

        Select Case e.KeyValue
            Case 38
                Me.AGK.Focus()
            Case 40
                Me.BEBU_SACH.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                Me.BEBU_SACH.Focus()
            Case 127
                Me.F7.PerformClick()
            Case 35
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Normalises WUG to six decimals in the same way as AGK_Leave, then restores display colours.
    ''' </summary>
    Private Sub WUG_Leave(sender As Object, e As EventArgs) Handles WUG.Leave
        Me.WUG.Value = iBSDec(Me.WUG.Value).ToString("#0.000000")
        Me.WUG.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        Me.WUG.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The account fields from here to BEBU_WUG repeat the Enter pattern. Only the status text
    ''' differs, naming which cost type the account takes.
    ''' </summary>
    Private Sub BEBU_SACH_Enter(sender As Object, e As EventArgs) Handles BEBU_SACH.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "BEBU_SACH"
        Me.BEBU_SACH.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        Me.BEBU_SACH.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Sachkonto für Kosten [-->Controlling]")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to WUG and Down/Enter to BEBU_ZUF.
    ''' </summary>
    Private Sub BEBU_SACH_KeyDown(sender As Object, e As KeyEventArgs) Handles BEBU_SACH.KeyDown

        Select Case e.KeyValue
            Case 38
                Me.WUG.Focus()
            Case 40
                Me.BEBU_ZUF.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                Me.BEBU_ZUF.Focus()
            Case 127
                Me.F7.PerformClick()
            Case 35
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Unlike the factor fields, account fields are left unformatted on leave; only colours and
    ''' status text are reset.
    ''' </summary>
    Private Sub BEBU_SACH_Leave(sender As Object, e As EventArgs) Handles BEBU_SACH.Leave
        Me.BEBU_SACH.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        Me.BEBU_SACH.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub BEBU_ZUF_Enter(sender As Object, e As EventArgs) Handles BEBU_ZUF.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "BEBU_ZUF"
        Me.BEBU_ZUF.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        Me.BEBU_ZUF.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Sachkonto für Zuschläge [-->Controlling]")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to BEBU_SACH and Down/Enter to BEBU_BGK.
    ''' </summary>
    Private Sub BEBU_ZUF_KeyDown(sender As Object, e As KeyEventArgs) Handles BEBU_ZUF.KeyDown

        Select Case e.KeyValue
            Case 38
                Me.BEBU_SACH.Focus()
            Case 40
                Me.BEBU_BGK.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                Me.BEBU_BGK.Focus()
            Case 127
                Me.F7.PerformClick()
            Case 35
            Case Else
        End Select

    End Sub

    Private Sub BEBU_ZUF_Leave(sender As Object, e As EventArgs) Handles BEBU_ZUF.Leave
        Me.BEBU_ZUF.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        Me.BEBU_ZUF.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub


    Private Sub BEBU_BGK_Enter(sender As Object, e As EventArgs) Handles BEBU_BGK.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "BEBU_BGK"
        Me.BEBU_BGK.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        Me.BEBU_BGK.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Sachkonto für BGK [-->Controlling]")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to BEBU_ZUF and Down/Enter to BEBU_AGK.
    ''' </summary>
    Private Sub BEBU_BGK_KeyDown(sender As Object, e As KeyEventArgs) Handles BEBU_BGK.KeyDown

        Select Case e.KeyValue
            Case 38
                Me.BEBU_ZUF.Focus()
            Case 40
                Me.BEBU_AGK.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                Me.BEBU_AGK.Focus()
            Case 127
                Me.F7.PerformClick()
            Case 35
            Case Else
        End Select

    End Sub

    Private Sub BEBU_BGK_Leave(sender As Object, e As EventArgs) Handles BEBU_BGK.Leave
        Me.BEBU_BGK.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        Me.BEBU_BGK.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub BEBU_AGK_Enter(sender As Object, e As EventArgs) Handles BEBU_AGK.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "BEBU_AGK"
        Me.BEBU_AGK.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        Me.BEBU_AGK.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Sachkonto für AGK [-->Controlling]")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to BEBU_BGK and Down/Enter to BEBU_WUG.
    ''' </summary>
    Private Sub BEBU_AGK_KeyDown(sender As Object, e As KeyEventArgs) Handles BEBU_AGK.KeyDown

        Select Case e.KeyValue
            Case 38
                Me.BEBU_BGK.Focus()
            Case 40
                Me.BEBU_WUG.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                Me.BEBU_WUG.Focus()
            Case 127
                Me.F7.PerformClick()
            Case 35
            Case Else
        End Select

    End Sub

    Private Sub BEBU_AGK_Leave(sender As Object, e As EventArgs) Handles BEBU_AGK.Leave
        Me.BEBU_AGK.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        Me.BEBU_AGK.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub BEBU_WUG_Enter(sender As Object, e As EventArgs) Handles BEBU_WUG.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "BEBU_WUG"
        Me.BEBU_WUG.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        Me.BEBU_WUG.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Sachkonto für W+G [-->Controlling]")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to BEBU_AGK and Down/Enter to the comment field KOM, the last field in the
    ''' chain.
    ''' </summary>
    Private Sub BEBU_WUG_KeyDown(sender As Object, e As KeyEventArgs) Handles BEBU_WUG.KeyDown

        Select Case e.KeyValue
            Case 38
                Me.BEBU_AGK.Focus()
            Case 40
                Me.KOM.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                Me.KOM.Focus()
            Case 127
                Me.F7.PerformClick()
            Case 35
            Case Else
        End Select

    End Sub

    Private Sub BEBU_WUG_Leave(sender As Object, e As EventArgs) Handles BEBU_WUG.Leave
        Me.BEBU_WUG.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        Me.BEBU_WUG.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub KOM_Enter(sender As Object, e As EventArgs) Handles KOM.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "KOM"
        Me.KOM.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        Me.KOM.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Beliebiger Kommentar")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' As the end of the chain, Down and Enter click F8 instead of moving focus, so pressing Enter
    ''' through every field ends in that button's action. Up returns to BEBU_WUG.
    ''' </summary>
    Private Sub KOM_KeyDown(sender As Object, e As KeyEventArgs) Handles KOM.KeyDown

        Select Case e.KeyValue
            Case 38
                Me.BEBU_WUG.Focus()
            Case 40
                Me.F8.PerformClick()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                Me.F8.PerformClick()
            Case 127
                Me.F7.PerformClick()
            Case 35
            Case Else
        End Select

    End Sub

    Private Sub KOM_Leave(sender As Object, e As EventArgs) Handles KOM.Leave
        Me.KOM.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        Me.KOM.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

#End Region

#Region "KASKA010 : Suchlauf"
    ''' <summary>
    ''' While StartMerker is set the search is suppressed entirely. Otherwise the current search
    ''' text is added to the SUEIN item list if no item with the same text exists, so the list holds
    ''' each search term once. Then L_HOLE_KA runs the load.
    ''' </summary>
    Private Sub B_SUCH_Click(sender As Object, e As EventArgs) Handles B_SUCH.Click
        If StartMerker Then
            Exit Sub
        End If
        Dim SuchDings As String = CStr(Me.SUEIN.Value)

        Dim Vorhanden As Boolean = False
        ' The comparison is an exact string match on the item text. Because SUEIN forces lower
        ' case on entry, terms typed in different cases collapse to one entry.
        For i = 0 To SUEIN.Items.Count - 1
            If SUEIN.Items.All(i).ToString = SuchDings Then
                Vorhanden = True
                Exit For
            End If
        Next

        If Vorhanden = False Then
            Me.SUEIN.Items.Add(SuchDings)
        End If

        StartMerker = False

        L_HOLE_KA()
    End Sub


    ''' <summary>
    ''' Live search runs only when BAR_Global.SUEIN_AKTIV is on and the text has reached the minimum
    ''' length SUEIN_AB. For example, with SUEIN_AB = 3, typing "ab" does nothing and typing "abc"
    ''' fires the search.
    ''' </summary>
    Private Sub SUEIN_TextChanged(sender As Object, e As EventArgs) Handles SUEIN.TextChanged

        If BAR_Global.SUEIN_AKTIV = False Then
            Exit Sub
        End If
        Dim suchL As Integer

        suchL = Me.SUEIN.TextLength
        If BAR_Global.SUEIN_AB > suchL Then
            Exit Sub
        End If

        ' The search goes through the B_SUCH button, so it is also blocked by StartMerker and adds
        ' the term to the item history.
        Me.B_SUCH.PerformClick()

        ' Focus returns to the box and the caret moves to the end, so the user can keep typing
        ' after the search without the cursor jumping.
        Me.SUEIN.Focus()
        Me.SUEIN.SelectionStart = Me.SUEIN.TextLength

    End Sub

    ''' <summary>
    ''' Both modes set green text and lower-case input. Only the background differs, Wheat for live
    ''' search and WhiteSmoke for search on Enter, so the user can see which mode is active.
    ''' </summary>
    Private Sub SUEIN_Enter(sender As Object, e As EventArgs) Handles SUEIN.Enter
        If BAR_Global.SUEIN_AKTIV Then
            Me.SUEIN.Appearance.ForeColor = Color.Green
            Me.SUEIN.Appearance.BackColor = Color.Wheat
            Me.SUEIN.CharacterCasing = CharacterCasing.Lower
        Else
            Me.SUEIN.Appearance.ForeColor = Color.Green
            Me.SUEIN.Appearance.BackColor = Color.WhiteSmoke
            Me.SUEIN.CharacterCasing = CharacterCasing.Lower
        End If

    End Sub

    ''' <summary>
    ''' Enter starts the search through B_SUCH; the other navigation keys are swallowed without
    ''' action. Nothing happens while StartMerker is set.
    ''' </summary>
    Private Sub SUEIN_KeyDown(sender As Object, e As KeyEventArgs) Handles SUEIN.KeyDown
        If StartMerker Then
            Exit Sub
        End If


        Select Case e.KeyValue
            Case 38
            Case 40
            Case 39
            Case 37
            Case 34
            Case 33
            Case 36
            Case 13
                Me.B_SUCH.PerformClick()
            Case 35
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Leaving the box always hands focus to the search button, so Tab does not pass directly to
    ''' the next control.
    ''' </summary>
    Private Sub SUEIN_Leave(sender As Object, e As EventArgs) Handles SUEIN.Leave
        Me.B_SUCH.Focus()
    End Sub

#End Region

#Region "KASKA010 : Leistungsart-Mengen-Einheiten Initialize"
    ''' <summary>
    ''' Shows only the unit, description and number columns of the first band. Columns are matched
    ''' case-insensitively and all others are hidden. It also fixes their order left to right.
    ''' </summary>
    Private Sub H_ME_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles H_ME.InitializeLayout

        Try
            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            Me.H_ME.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            Me.H_ME.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            band.ColHeadersVisible = True

            For Each ug As Infragistics.Win.UltraWinGrid.UltraGridColumn In band.Columns

                ug.Header.Appearance.TextVAlign = VAlign.Middle 'mittig
                ug.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                ug.CellAppearance.TextVAlign = VAlign.Middle 'mittig

                ' Matching on the lower-cased key means columns named "ME__" or "me__" get the
                ' same setup.
                Select Case ug.Key.ToLower
                    Case "me__"
                        ug.Header.Caption = "ME"
                        ug.Width = 60
                        ug.CellAppearance.TextHAlign = HAlign.Right
                        ug.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        ug.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    Case "bez_"
                        ug.Header.Caption = "Bezeichnung"
                        ug.Width = 100
                        ug.CellAppearance.TextHAlign = HAlign.Right
                        ug.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        ug.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    Case "kzme"
                        ug.Header.Caption = "Nr"
                        ug.Width = 30
                        ug.CellAppearance.TextHAlign = HAlign.Right
                        ug.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        ug.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    Case Else
                        ug.Hidden = True 'Spalte soll nicht angezeigt werden
                End Select
            Next

            ' spos starts at -1 and is raised before each use, so the three columns receive
            ' positions 0, 1 and 2 in the order written.
            Dim spos As Integer = -1

            spos += 1
            ' The key lookups expect these column names to exist in band 0; a missing one raises
            ' an exception that lands in the Catch below.
            e.Layout.Bands(0).Columns("ME__").Header.VisiblePosition = spos

            spos += 1
            e.Layout.Bands(0).Columns("BEZ_").Header.VisiblePosition = spos

            spos += 1
            e.Layout.Bands(0).Columns("KZME").Header.VisiblePosition = spos

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim FMeld As New GL.Fehlermeldung(st, ex)
        End Try

    End Sub

#End Region

#Region "KASKA010 : KAART Maske"
    ''' <summary>
    ''' Fills the KAART dropdown from a fixed in-memory table rather than the database. KEY holds a
    ''' one-letter code and ZOR its label. The control shows the label and yields the letter as its
    ''' value, so choosing "Material" gives "M".
    ''' </summary>
    Private Sub L_HOLE_ZO()
        Dim dt As New DataTable
        dt.TableName = "zo"

        dt.Columns.Add("KEY", GetType(String))
        dt.Columns.Add("ZOR", GetType(String))

        ' The first row has an empty key and label, so the dropdown offers a blank choice meaning
        ' no category.
        dt.Rows.Add({"", ""})
        dt.Rows.Add({"L", "Lohn"})
        dt.Rows.Add({"G", "Geräte"})
        dt.Rows.Add({"M", "Material"})
        dt.Rows.Add({"S", "Schalung"})
        dt.Rows.Add({"B", "Subunternehmer"})
        dt.Rows.Add({"T", "Transport"})
        dt.Rows.Add({"D", "Sonstiges"})
        dt.Rows.Add({"A", "ARGE"})

        Me.KAART.DataSource = dt
        Me.KAART.DisplayMember = "ZOR"
        Me.KAART.ValueMember = "KEY"
    End Sub

    ''' <summary>
    ''' Only the label column ZOR is shown, with an empty header, and KEY is hidden. The user sees
    ''' names while the bound value stays the code letter.
    ''' </summary>
    Private Sub KAART_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles KAART.InitializeLayout

        Try
            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            Me.KAART.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            Me.KAART.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            band.ColHeadersVisible = True

            For Each ug As Infragistics.Win.UltraWinGrid.UltraGridColumn In band.Columns

                ug.Header.Appearance.TextVAlign = VAlign.Middle 'mittig
                ug.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                ug.CellAppearance.TextVAlign = VAlign.Middle 'mittig

                Select Case ug.Key.ToLower
                    Case "zor"
                        ug.Header.Caption = ""
                        ug.Width = 100
                        ug.CellAppearance.TextHAlign = HAlign.Right
                        ug.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        ug.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    Case Else
                        ug.Hidden = True 'Spalte soll nicht angezeigt werden
                End Select
            Next

            ' With a single visible column, ZOR is placed at position 0 by the same increment
            ' pattern used in H_ME_InitializeLayout.
            Dim spos As Integer = -1

            spos += 1
            e.Layout.Bands(0).Columns("ZOR").Header.VisiblePosition = spos

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim FMeld As New GL.Fehlermeldung(st, ex)
        End Try

    End Sub
#End Region

End Class
