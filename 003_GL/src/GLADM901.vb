''' <summary>
''' Formular GLADM901 - Menüeinträge verschieben
''' </summary>
Partial Public Class GLADM901
    ' Enthält alle Einträge der Menüstruktur (wird bereits beim Aufruf festgelegt; enthält besetzte)
    Public dtHIADMEN As DataTable

    ''' <summary>
    ''' Bearbeitet die Taste 'F1' nicht
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        ' F1 is swallowed by returning True so the base dialog never sees it, while F7 and F8
        ' click Ende and Speichern, matching the tooltips set on load.
        If keyData = Keys.F1 Then
            Return True
        ElseIf keyData = Keys.F7 Then
            btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            btnSpeichern.PerformClick()
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    ''' <summary>
    ''' Füllt die UltraCombo-Boxen
    ''' </summary>
    Private Sub InitPGM()
        ' Builds a new two-column table for the combo: a fixed first row with level 1 labelled
        ' Hauptmenü, then one row per menu entry.
        Dim dt As New DataTable
        dt.Columns.Add("MEN_STUFE", GetType(Integer))
        dt.Columns.Add("TEXT", GetType(String))

        Dim dr = dt.NewRow
        dr("MEN_STUFE") = 1
        dr("TEXT") = "Hauptmenü"
        dt.Rows.Add(dr)

        ' Sort and filter are set on the shared table's DefaultView, so they stay on dtHIADMEN
        ' after loading; only rows with ART 'M' become choices, ordered by UMEN_STUFE ascending.
        dtHIADMEN.DefaultView.Sort = "UMEN_STUFE asc"
        dtHIADMEN.DefaultView.RowFilter = "ART='M'"

        For i = 0 To dtHIADMEN.DefaultView.Count - 1
            dr = dt.NewRow
            dr("MEN_STUFE") = CInt(dtHIADMEN.DefaultView(i)("UMEN_STUFE"))
            ' RTrim strips trailing padding from the stored text before it is shown.
            dr("TEXT") = RTrim(dtHIADMEN.DefaultView(i)("TEXT").ToString)
            dt.Rows.Add(dr)
        Next

        With ucboMEN_STUFE
            .DataSource = dt
            .DisplayMember = "TEXT"
            ' MEN_STUFE is the value column that the save handler reads back from the active row.
            .ValueMember = "MEN_STUFE"
            .DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
            .DisplayLayout.Bands(0).ColHeadersVisible = False
            .DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            With .DisplayLayout.Bands(0).Override
            End With
        End With
    End Sub

    Private Sub btnEnde_Click(sender As Object, e As EventArgs) Handles btnEnde.Click
        ' Abort is the result seen by the code that showed this dialog when Ende or F7 closes it.
        DialogResult = Windows.Forms.DialogResult.Abort
        Me.Close()
    End Sub

    Private Sub btnSpeichern_Click(sender As Object, e As EventArgs) Handles btnSpeichern.Click
        Dim newValue As Integer
        ' The new number must parse as an integer of at least 1; for example "0" and "abc" both
        ' show the same error and put focus back on the field.
        If (Integer.TryParse(txtLFD_NRNeu.Text, newValue)) Then
            If newValue < 1 Then
                MessageBox.Show("Die neue lfd. Nr. ist falsch.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtLFD_NRNeu.Select()
                Return
            End If
        Else
            MessageBox.Show("Die neue lfd. Nr. ist falsch.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtLFD_NRNeu.Select()
            Return
        End If

        If ucboMEN_STUFE.ActiveRow Is Nothing Then
            MessageBox.Show("Bitte einen Menüeintrag auswählen.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ucboMEN_STUFE.Select()
            Return
        End If

        ' The cast expects the dialog to have been shown with a GLADM001 owner; any other owner
        ' type makes CType throw.
        Dim owner = CType(Me.Owner, GLADM001)

        ' The owner performs the move with the selected level and the new number; on False the
        ' dialog stays open so the number can be corrected.
        If owner.EintragVerschieben(CInt(ucboMEN_STUFE.ActiveRow.Cells("MEN_STUFE").Value), newValue) Then
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            txtLFD_NRNeu.Select()
        End If
    End Sub

    ''' <summary>
    ''' Besetzung der Form
    ''' </summary>
    Private Sub GLADM901_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnSpeichern, "F8")
        ' The combo is filled during Load, so dtHIADMEN must be assigned before the form is shown.
        InitPGM()
    End Sub
End Class
