' Drives the import panel GB_ITM of KABEU111, where the user chooses a spreadsheet file, a row
' range, a worksheet, the number and name of a new measurement sheet, and the source columns for
' ordinal number and partial quantity. tsb_ITM_Click slides the panel in or out and fills in
' default field values when it opens. Every input field follows one pattern: Enter paints it with
' the active colors from BAR_Global and shows a hint in the status bar, and Leave restores the
' display colors and clears the hint. KeyDown handlers link the fields into one focus chain that
' ends at ITM_OK, with Up going back one field and Down or Enter going forward.
Option Explicit On
Option Infer Off
Imports iTextSharp.text.pdf
Imports System
Imports iTextSharp.text
Imports System.Data.OleDb
Imports LL = combit.ListLabel27
Imports System.Drawing.Color
Imports Infragistics.Win
Imports Infragistics.Win.SupportDialogs
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics
Imports Infragistics.Win.Misc

Partial Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Toolbar toggle for the import panel. GB_Calvavel is hidden first, so only one of the two
    ''' panels is shown at a time. Whether the panel closes or opens depends on GB_ITM.Visible at
    ''' the moment of the click.
    ''' </summary>
    Private Sub tsb_ITM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_ITM.Click
        If GB_Calvavel.Visible Then GB_Calvavel.Visible = False
        If GB_ITM.Visible Then
            ' A docked control's position is set by layout, so docking has to be turned off before
            ' Location can be animated.
            Me.GB_ITM.Dock = DockStyle.None
            ' Closing slides the panel down from Y=0 to Y=300 in 31 steps of 10 pixels. Refresh
            ' after each step repaints the form so the movement is visible.
            For i As Integer = 0 To 300 Step 10
                Me.GB_ITM.Location = New Point(0, i)
                Me.Refresh()
            Next
            ' Once the slide ends, the panel is docked again and hidden, and EXANZ fills the space
            ' it freed.
            Me.GB_ITM.Dock = DockStyle.Bottom
            Me.GB_ITM.Visible = False
            Me.EXANZ.Visible = True
            EXANZ.Dock = DockStyle.Fill
            tsb_Calvavel.Checked = False
        Else
            GB_ITM.Dock = DockStyle.None
            Me.GB_ITM.Visible = True
            GB_NEU.Visible = False
            ' Opening slides from the current Y up toward 0 in steps of 10. If Y does not divide
            ' by 10, the loop stops short of 0. For example, from 305 it ends at 5, and the
            ' DockStyle.Top set next snaps the panel to the top.
            For i As Integer = GB_ITM.Location.Y To -0 Step -10
                GB_ITM.Location = New Point(0, i)
                Me.Refresh()
            Next
            GB_ITM.Dock = DockStyle.Top
            tsb_ITM.Checked = True
            Me.ITM_EIN.Focus()
            ' Defaults used on every opening: worksheet "Data", rows 1 to 9999, and "." as
            ' separator between position number and index. Whatever was typed on the last opening
            ' is overwritten.
            Me.ITM_NR.Value = "Data"
            Me.ITM_ZVON.Value = "1"
            Me.ITM_ZBIS.Value = "9999"
            Me.ITM_TIN.Value = "."
            Me.UPB.Visible = False
            GB_ITM.Size = New Size(787, 400)
        End If
    End Sub
    ''' <summary>
    ''' Lets the user pick the source file and writes the chosen path back into ITM_EIN. The current
    ''' field value is used as the dialog's starting file name.
    ''' </summary>
    Private Sub ITM_B_EIN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ITM_B_EIN.Click
        Me.OFD.Filter = "Alle Dateien(*.*)|*.*"
        OFD.FileName = Me.ITM_EIN.Value
        If OFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.ITM_EIN.Value = OFD.FileName
            ' Chr(34) is a double quote. Wrapping the path in quotes makes Excel receive a path
            ' with spaces as one argument. The file is opened in Excel only so the user can look
            ' at it; the import does not depend on it.
            Dim Anf As String = Chr(34)
            System.Diagnostics.Process.Start("excel.exe", Anf & OFD.FileName & Anf)
        End If
    End Sub
    Private Sub ITM_EIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ITM_EIN.Enter
        Me.ITM_EIN.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        Me.ITM_EIN.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Dateiname des Arbeitsblatttes (Excelsheets).")
        Refresh()
    End Sub
    ''' <summary>
    ''' Up (38) stays on this field because it is first in the chain; Down (40) and Enter (13) move
    ''' to ITM_ZVON. KeyValue 127 calls PerformClick on F7. The empty cases, like any key not
    ''' listed, do nothing. The other fields' KeyDown handlers repeat this layout with their own
    ''' neighbours.
    ''' </summary>
    Private Sub ITM_EIN_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ITM_EIN.KeyDown
        Select Case e.KeyValue
            Case 38
                Me.ITM_EIN.Focus()
            Case 40
                Me.ITM_ZVON.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                Me.ITM_ZVON.Focus()
            Case 127
                Me.F7.PerformClick()
            Case 35
        End Select
    End Sub
    ''' <summary>
    ''' Leave is the counterpart of Enter: it restores the display colors (FARBE_ANZ_*) and clears
    ''' the status hint, so only the focused field looks active.
    ''' </summary>
    Private Sub ITM_EIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ITM_EIN.Leave
        Me.ITM_EIN.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        Me.ITM_EIN.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub
    Private Sub ITM_ZVON_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ITM_ZVON.Enter
        Me.ITM_ZVON.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        Me.ITM_ZVON.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Ab dieser Zeilennummer des Excelsheets wird eingelesen.")
        Refresh()
    End Sub
    Private Sub ITM_ZVON_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ITM_ZVON.KeyDown
        Select Case e.KeyValue
            Case 38
                Me.ITM_EIN.Focus()
            Case 40
                Me.ITM_ZBIS.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                Me.ITM_ZBIS.Focus()
            Case 127
                Me.F7.PerformClick()
            Case 35
        End Select
    End Sub
    Private Sub ITM_ZVON_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ITM_ZVON.Leave
        Me.ITM_ZVON.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        Me.ITM_ZVON.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub
    Private Sub ITM_ZBIS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ITM_ZBIS.Enter
        Me.ITM_ZBIS.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        Me.ITM_ZBIS.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Bis zu dieser Zeilennummer des Excelsheets wird eingelesen.")
        Refresh()
    End Sub
    ''' <summary>
    ''' Up goes back to ITM_ZVON; Down and Enter go on to the worksheet field ITM_NR.
    ''' </summary>
    Private Sub ITM_ZBIS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ITM_ZBIS.KeyDown
        Select Case e.KeyValue
            Case 38
                Me.ITM_ZVON.Focus()
            Case 40
                Me.ITM_NR.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                Me.ITM_NR.Focus()
            Case 127
                Me.F7.PerformClick()
            Case 35
        End Select
    End Sub
    Private Sub ITM_ZBIS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ITM_ZBIS.Leave
        Me.ITM_ZBIS.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        Me.ITM_ZBIS.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub
    Private Sub ITM_NR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ITM_NR.Enter
        Me.ITM_NR.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        Me.ITM_NR.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Nummer (1,2,...) des Arbeitsblattes (Worksheet).")
        Refresh()
    End Sub
    Private Sub ITM_NR_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ITM_NR.KeyDown
        Select Case e.KeyValue
            Case 38
                Me.ITM_ZBIS.Focus()
            Case 40
                Me.ITM_ANR.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                Me.ITM_ANR.Focus()
            Case 127
                Me.F7.PerformClick()
            Case 35
        End Select
    End Sub
    Private Sub ITM_NR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ITM_NR.Leave
        Me.ITM_NR.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        Me.ITM_NR.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub
    ''' <summary>
    ''' Each time the field gets focus, it is prefilled with today's date as JJMMTT, which replaces
    ''' any value typed earlier.
    ''' </summary>
    Private Sub ITM_ANR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ITM_ANR.Enter
        Try
            ' The date is cut out of the culture-formatted Today string by character positions.
            ' For a "dd.MM.yyyy ..." format such as "25.03.2024 00:00:00", Substring(8,2) gives
            ' "24", Substring(3,2) gives "03" and Substring(0,2) gives "25", producing "240325".
            ' With a shorter string the exception is swallowed and the field keeps its old value.
            Me.ITM_ANR.Value = System.DateTime.Today.ToString.Substring(8, 2) & System.DateTime.Today.ToString.Substring(3, 2) & System.DateTime.Today.ToString.Substring(0, 2)
        Catch ex As Exception

        End Try

        Me.ITM_ANR.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        Me.ITM_ANR.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("In dieses (neue) Aufmaßblatt (z.B. in der Form JJMMTT oder 01,02,....) werden die Teilmengen eingelesen.")
        Refresh()
    End Sub
    Private Sub ITM_ANR_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ITM_ANR.KeyDown
        Select Case e.KeyValue
            Case 38
                Me.ITM_NR.Focus()
            Case 40
                Me.ITM_BEZ.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                Me.ITM_BEZ.Focus()
            Case 127
                Me.F7.PerformClick()
            Case 35
        End Select
    End Sub
    Private Sub ITM_ANR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ITM_ANR.Leave
        Me.ITM_ANR.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        Me.ITM_ANR.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub
    Private Sub ITM_BEZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ITM_BEZ.Enter
        Me.ITM_BEZ.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        Me.ITM_BEZ.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Bezeichnung für dieses Aufmaßblatt.")
        Refresh()
    End Sub
    Private Sub ITM_BEZ_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ITM_BEZ.KeyDown
        Select Case e.KeyValue
            Case 38
                Me.ITM_ANR.Focus()
            Case 40
                Me.ITM_SP1.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                Me.ITM_SP1.Focus()
            Case 127
                Me.F7.PerformClick()
            Case 35
        End Select
    End Sub
    Private Sub ITM_BEZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ITM_BEZ.Leave
        Me.ITM_BEZ.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        Me.ITM_BEZ.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub
    Private Sub ITM_SP1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ITM_SP1.Enter
        Me.ITM_SP1.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        Me.ITM_SP1.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Spalte (A,B,...,Z) der Ordnungszahl.")
        Refresh()
    End Sub
    ''' <summary>
    ''' Down and Enter skip from ITM_SP1 directly to ITM_SP4. ITM_TIN and CB_ZUWACHS are not on this
    ''' forward path and are reached only by other focus changes.
    ''' </summary>
    Private Sub ITM_SP1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ITM_SP1.KeyDown
        Select Case e.KeyValue
            Case 38
                Me.ITM_BEZ.Focus()
            Case 40
                Me.ITM_SP4.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                Me.ITM_SP4.Focus()
            Case 127
                Me.F7.PerformClick()
            Case 35
        End Select
    End Sub
    Private Sub ITM_SP1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ITM_SP1.Leave
        Me.ITM_SP1.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        Me.ITM_SP1.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub
    Private Sub ITM_SP4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ITM_SP4.Enter
        Me.ITM_SP4.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        Me.ITM_SP4.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Spalte (A,B,...,Z) der Teilmenge.")
        Refresh()
    End Sub
    ''' <summary>
    ''' From the quantity column the chain ends at ITM_OK.
    ''' </summary>
    Private Sub ITM_SP4_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ITM_SP4.KeyDown
        Select Case e.KeyValue
            Case 38
                Me.ITM_SP1.Focus()
            Case 40
                Me.ITM_OK.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                Me.ITM_OK.Focus()
            Case 127
                Me.F7.PerformClick()
            Case 35
        End Select
    End Sub
    Private Sub ITM_SP4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ITM_SP4.Leave
        Me.ITM_SP4.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        Me.ITM_SP4.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub
    ''' <summary>
    ''' Both branches assign Checked the value it already has, so the state set by the click itself
    ''' stays as it is.
    ''' </summary>
    Private Sub CB_ZUWACHS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_ZUWACHS.Click
        If Not Me.CB_ZUWACHS.Checked Then
            Me.CB_ZUWACHS.Checked = False
        Else
            If Me.CB_ZUWACHS.Checked Then
                Me.CB_ZUWACHS.Checked = True
            Else

            End If
        End If
    End Sub
    ''' <summary>
    ''' This control only sets BackColor, with no ForeColor, unlike the text fields.
    ''' </summary>
    Private Sub CB_ZUWACHS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_ZUWACHS.Enter
        iBS_SetStatusText("Aktiviert: Die eingelesene Teilmenge wird um die bereits vorhandenen Mengenermittlungsdaten vermindert!")
        Refresh()
        Me.CB_ZUWACHS.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Up returns to ITM_SP4, and Down or Enter go to ITM_OK, the same as from ITM_TIN.
    ''' </summary>
    Private Sub CB_ZUWACHS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_ZUWACHS.KeyDown
        Select Case e.KeyValue
            Case 38
                Me.ITM_SP4.Focus()
            Case 40
                Me.ITM_OK.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                Me.ITM_OK.Focus()
            Case 127
                Me.F7.PerformClick()
            Case 35
        End Select
    End Sub
    ''' <summary>
    ''' The handler is wired to CB_ZUWACHS.Leave despite its name. It resets the back color to the
    ''' fixed gray RGB(240,240,240) rather than to a BAR_Global display color.
    ''' </summary>
    Private Sub CB_KZ_LI_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_ZUWACHS.Leave
        iBS_SetStatusText("")
        Refresh()
        Me.CB_ZUWACHS.BackColor = Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub
    Private Sub ITM_TIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ITM_TIN.Enter
        Me.ITM_TIN.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        Me.ITM_TIN.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Ein evtl. vorhandenes Trennzeichen zwischen Positionsnummer und Index, z.B. '.'.")
        Refresh()
    End Sub
    ''' <summary>
    ''' Up returns to ITM_SP4, not to a field directly before the separator, and Down or Enter go to
    ''' ITM_OK.
    ''' </summary>
    Private Sub ITM_TIN_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ITM_TIN.KeyDown
        Select Case e.KeyValue
            Case 38
                Me.ITM_SP4.Focus()
            Case 40
                Me.ITM_OK.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                Me.ITM_OK.Focus()
            Case 127
                Me.F7.PerformClick()
            Case 35
        End Select
    End Sub
    ''' <summary>
    ''' Restores the display colors once the separator field loses focus, matching the other fields.
    ''' </summary>
    Private Sub ITM_TIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ITM_TIN.Leave
        Me.ITM_TIN.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        Me.ITM_TIN.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub
End Class
