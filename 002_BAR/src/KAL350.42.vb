' Handles focus for the invoice header fields and option checkboxes on the KAL350 form. Each
' control has its own handlers. Enter usually calls L_SCHALTEN, applies the active colours and
' shows a German hint in the status bar. Leave restores the display colours and clears the hint.
' KeyDown sends Up, Down and Enter along a fixed chain of controls. When a field's tsm_WIF_* menu
' item is checked, WIFFarbe replaces the background on both Enter and Leave. Leaving DD_KTR, or
' clicking B_KTR or B_ALLE, reruns L_HOLE_RN; B_ALLE also raises StartMerker for the length of
' that call.
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports BAR.TELEKOM
Imports GL.GLModule
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Leave pattern used by the editor fields: reset to the display colours (FARBE_ANZ_V/H) and
    ''' clear the status text. The WIF check comes last so its background wins over the display
    ''' colour. Without it, a flagged field would lose its highlight the moment focus moved on.
    ''' </summary>
    Private Sub H_DATUM_Leave(sender As Object, e As EventArgs) Handles H_DATUM.Leave
        H_DATUM.ForeColor = FARBE_ANZ_V
        H_DATUM.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")

        ' The override only touches Appearance.BackColor; the foreground stays FARBE_ANZ_V either
        ' way.
        If tsm_WIF_RDA.Checked = True Then
            H_DATUM.Appearance.BackColor = WIFFarbe
        End If
    End Sub
    ''' <summary>
    ''' Enter pattern: L_SCHALTEN runs first, then the active colours and the hint. The WIF test is
    ''' last, so a checked tsm_WIF_LDA shows WIFFarbe instead of FARBE_AKT_H even while the field
    ''' has focus.
    ''' </summary>
    Private Sub H_LDATUM_Enter(sender As Object, e As EventArgs) Handles H_LDATUM.Enter
        L_SCHALTEN()
        H_LDATUM.ForeColor = FARBE_AKT_V
        H_LDATUM.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Leistungsdatum [=Rechnungsdatum] der Rechnung.")

        If tsm_WIF_LDA.Checked = True Then
            H_LDATUM.Appearance.BackColor = WIFFarbe
        End If
    End Sub
    ''' <summary>
    ''' Navigation pattern: Up goes to the previous field, Down and Enter to the next. For H_LDATUM
    ''' that is H_DATUM above and H_BLVON below. The remaining cases are empty and never set
    ''' e.Handled, so Right, Left, PageDown, Home, End and key value 127 keep whatever default
    ''' behaviour the control has.
    ''' </summary>
    Private Sub H_LDATUM_KeyDown(sender As Object, e As KeyEventArgs) Handles H_LDATUM.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_DATUM.Focus()
            Case Keys.Down
                H_BLVON.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                H_BLVON.Focus()
            ' Empty here; among the handlers in this file, only BUMO_KeyDown acts on key value
            ' 127.
            Case 127
        End Select
    End Sub
    Private Sub H_LDATUM_Leave(sender As Object, e As EventArgs) Handles H_LDATUM.Leave
        H_LDATUM.ForeColor = FARBE_ANZ_V
        H_LDATUM.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")

        If tsm_WIF_LDA.Checked = True Then
            H_LDATUM.Appearance.BackColor = WIFFarbe
        End If
    End Sub
    ''' <summary>
    ''' H_BLVON and H_BLBIS are coloured through Appearance.ForeColor/BackColor rather than the
    ''' control's own ForeColor/BackColor. Their Leave handlers reset the same Appearance pair, so
    ''' the active colour set here is the one that gets undone.
    ''' </summary>
    Private Sub H_BLVON_Enter(sender As Object, e As EventArgs) Handles H_BLVON.Enter
        L_SCHALTEN()
        H_BLVON.Appearance.ForeColor = FARBE_AKT_V
        H_BLVON.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Die Mengen werden ab diesem Aufmaßblatt/Abrechnungseinheit berücksichtigt.")

        If tsm_WIF_BLV.Checked = True Then
            H_BLVON.Appearance.BackColor = WIFFarbe
        End If
    End Sub
    ''' <summary>
    ''' Moves within the sheet range pair: Up returns to H_LDATUM, Down and Enter go on to H_BLBIS.
    ''' </summary>
    Private Sub H_BLVON_KeyDown(sender As Object, e As KeyEventArgs) Handles H_BLVON.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_LDATUM.Focus()
            Case Keys.Down
                H_BLBIS.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                H_BLBIS.Focus()
            Case 127
        End Select
    End Sub
    Private Sub H_BLVON_Leave(sender As Object, e As EventArgs) Handles H_BLVON.Leave
        H_BLVON.Appearance.ForeColor = FARBE_ANZ_V
        H_BLVON.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")

        If tsm_WIF_BLV.Checked = True Then
            H_BLVON.Appearance.BackColor = WIFFarbe
        End If
    End Sub
    ''' <summary>
    ''' Upper end of the sheet range; same Appearance-based colouring and WIF handling as H_BLVON,
    ''' keyed to tsm_WIF_BLB.
    ''' </summary>
    Private Sub H_BLBIS_Enter(sender As Object, e As EventArgs) Handles H_BLBIS.Enter
        L_SCHALTEN()
        H_BLBIS.Appearance.ForeColor = FARBE_AKT_V
        H_BLBIS.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Die Mengen werden bis zu diesem Aufmaßblatt/Abrechnungseinheit berücksichtigt.")

        If tsm_WIF_BLB.Checked = True Then
            H_BLBIS.Appearance.BackColor = WIFFarbe
        End If
    End Sub
    ''' <summary>
    ''' Down and Enter leave the range pair for H_KOM1; Up goes back to H_BLVON.
    ''' </summary>
    Private Sub H_BLBIS_KeyDown(sender As Object, e As KeyEventArgs) Handles H_BLBIS.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_BLVON.Focus()
            Case Keys.Down
                H_KOM1.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                H_KOM1.Focus()
            Case 127
        End Select
    End Sub
    Private Sub H_BLBIS_Leave(sender As Object, e As EventArgs) Handles H_BLBIS.Leave
        H_BLBIS.Appearance.ForeColor = FARBE_ANZ_V
        H_BLBIS.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")

        If tsm_WIF_BLB.Checked = True Then
            H_BLBIS.Appearance.BackColor = WIFFarbe
        End If
    End Sub
    ''' <summary>
    ''' H_KOM1 and later fields set the control's ForeColor/BackColor directly, as H_LDATUM does,
    ''' but still apply the WIF colour through Appearance.BackColor.
    ''' </summary>
    Private Sub H_KOM1_Enter(sender As Object, e As EventArgs) Handles H_KOM1.Enter
        L_SCHALTEN()
        H_KOM1.ForeColor = FARBE_AKT_V
        H_KOM1.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Ausführungszeitraum.")

        If tsm_WIF_KO1.Checked = True Then
            H_KOM1.Appearance.BackColor = WIFFarbe
        End If
    End Sub
    ''' <summary>
    ''' H_KOM1 sits between H_BLBIS and H_UZEI in the chain.
    ''' </summary>
    Private Sub H_KOM1_KeyDown(sender As Object, e As KeyEventArgs) Handles H_KOM1.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_BLBIS.Focus()
            Case Keys.Down
                H_UZEI.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                H_UZEI.Focus()
            Case 127
        End Select
    End Sub
    Private Sub H_KOM1_Leave(sender As Object, e As EventArgs) Handles H_KOM1.Leave
        H_KOM1.ForeColor = FARBE_ANZ_V
        H_KOM1.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")

        If tsm_WIF_KO1.Checked = True Then
            H_KOM1.Appearance.BackColor = WIFFarbe
        End If
    End Sub
    ''' <summary>
    ''' H_UZEI's hint is its label text; its Leave handler also rewrites the entered text before
    ''' restoring colours.
    ''' </summary>
    Private Sub H_UZEI_Enter(sender As Object, e As EventArgs) Handles H_UZEI.Enter
        L_SCHALTEN()
        H_UZEI.ForeColor = FARBE_AKT_V
        H_UZEI.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Unser Zeichen")

        If tsm_WIF_UNZ.Checked = True Then
            H_UZEI.Appearance.BackColor = WIFFarbe
        End If
    End Sub
    ''' <summary>
    ''' Down and Enter go to the heading field H_TEXT.
    ''' </summary>
    Private Sub H_UZEI_KeyDown(sender As Object, e As KeyEventArgs) Handles H_UZEI.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_KOM1.Focus()
            Case Keys.Down
                H_TEXT.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                H_TEXT.Focus()
            Case 127
        End Select
    End Sub
    ''' <summary>
    ''' Rebuilds the text one character at a time. Each plain space becomes Chr(160) and every other
    ''' character is copied unchanged. The result is passed through iBSStr and Trim and written
    ''' back. Empty text skips the loop and leaves x_T empty.
    ''' </summary>
    Private Sub H_UZEI_Leave(sender As Object, e As EventArgs) Handles H_UZEI.Leave
        Dim x_T As String
        Try
            x_T = ""
            Dim x As Integer
            ' Example: "AB CD" becomes "AB" & Chr(160) & "CD", so the stored value contains no
            ' ordinary space between the two parts.
            For x = 0 To H_UZEI.Text.Length - 1
                If H_UZEI.Text.Substring(x, 1) = " " Then
                    x_T = x_T & Chr(160)
                Else
                    x_T = x_T & H_UZEI.Text.Substring(x, 1)
                End If
            Next
            ' Any exception inside the Try block is swallowed, and the field then keeps its text
            ' as it was. The colour reset below sits outside the Try, so it runs in every case.
            H_UZEI.Text = iBSStr(x_T).Trim
        Catch ex As Exception
        End Try

        H_UZEI.ForeColor = FARBE_ANZ_V
        H_UZEI.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")

        If tsm_WIF_UNZ.Checked = True Then
            H_UZEI.Appearance.BackColor = WIFFarbe
        End If
    End Sub
    ''' <summary>
    ''' Unlike most fields, H_TEXT does not call L_SCHALTEN on Enter. Refresh repaints the form at
    ''' once so the new colours and hint show before further input.
    ''' </summary>
    Private Sub H_TEXT_Enter(sender As Object, e As EventArgs) Handles H_TEXT.Enter
        H_TEXT.Appearance.ForeColor = FARBE_AKT_V
        H_TEXT.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Überschrift der Rechnung z.B. 'R e c h n u n g'.")
        Me.Refresh()

        If tsm_WIF_UEB.Checked = True Then
            H_TEXT.Appearance.BackColor = WIFFarbe
        End If
    End Sub
    ''' <summary>
    ''' This Select has no case for key value 127, so that key is left to the control as well.
    ''' </summary>
    Private Sub H_TEXT_KeyDown(sender As Object, e As KeyEventArgs) Handles H_TEXT.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_UZEI.Focus()
            Case Keys.Down
                H_KOM2.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                H_KOM2.Focus()
            Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Refresh mirrors the Enter handler so the restored colours appear immediately.
    ''' </summary>
    Private Sub H_TEXT_Leave(sender As Object, e As EventArgs) Handles H_TEXT.Leave
        H_TEXT.Appearance.ForeColor = FARBE_ANZ_V
        H_TEXT.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()

        If tsm_WIF_UEB.Checked = True Then
            H_TEXT.Appearance.BackColor = WIFFarbe
        End If
    End Sub
    ''' <summary>
    ''' Free comment text for the printed invoice; same Enter pattern with tsm_WIF_KO2 deciding the
    ''' highlight.
    ''' </summary>
    Private Sub H_KOM2_Enter(sender As Object, e As EventArgs) Handles H_KOM2.Enter
        L_SCHALTEN()
        H_KOM2.ForeColor = FARBE_AKT_V
        H_KOM2.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Beliebiger Text bzw. Kommentar zum Andruck auf der Rechnung.")

        If tsm_WIF_KO2.Checked = True Then
            H_KOM2.Appearance.BackColor = WIFFarbe
        End If
    End Sub
    ''' <summary>
    ''' Down and Enter move to the cost unit dropdown DD_KTR, the last stop of the upper chain.
    ''' </summary>
    Private Sub H_KOM2_KeyDown(sender As Object, e As KeyEventArgs) Handles H_KOM2.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_TEXT.Focus()
            Case Keys.Down
                DD_KTR.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                DD_KTR.Focus()
            Case 127
        End Select
    End Sub
    Private Sub H_KOM2_Leave(sender As Object, e As EventArgs) Handles H_KOM2.Leave
        H_KOM2.ForeColor = FARBE_ANZ_V
        H_KOM2.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")

        If tsm_WIF_KO2.Checked = True Then
            H_KOM2.Appearance.BackColor = WIFFarbe
        End If
    End Sub
    ''' <summary>
    ''' Cost unit dropdown; its value feeds L_HOLE_RN, which runs when focus leaves.
    ''' </summary>
    Private Sub DD_KTR_Enter(sender As Object, e As EventArgs) Handles DD_KTR.Enter
        L_SCHALTEN()
        DD_KTR.ForeColor = FARBE_AKT_V
        DD_KTR.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Kostenträger.")

        If tsm_WIF_KTR.Checked = True Then
            DD_KTR.Appearance.BackColor = WIFFarbe
        End If
    End Sub
    ''' <summary>
    ''' Every case is empty, so no key moves focus from DD_KTR. Arrow keys and Enter stay with the
    ''' dropdown itself; DD_BKR only leads back here with Up.
    ''' </summary>
    Private Sub DD_KTR_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_KTR.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
            Case Keys.Down
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
            Case 127
        End Select
    End Sub
    ''' <summary>
    ''' After the colours are restored, L_HOLE_RN runs on every Leave, whether or not the selection
    ''' changed. Focus moving away therefore always triggers the reload.
    ''' </summary>
    Private Sub DD_KTR_Leave(sender As Object, e As EventArgs) Handles DD_KTR.Leave
        DD_KTR.ForeColor = FARBE_ANZ_V
        DD_KTR.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")

        If tsm_WIF_KTR.Checked = True Then
            DD_KTR.Appearance.BackColor = WIFFarbe
        End If

        L_HOLE_RN()
    End Sub
    ''' <summary>
    ''' Lets the user rerun L_HOLE_RN for the current cost unit without leaving the dropdown.
    ''' </summary>
    Private Sub B_KTR_Click(sender As Object, e As EventArgs) Handles B_KTR.Click
        L_HOLE_RN()
    End Sub
    ''' <summary>
    ''' StartMerker is True only while this L_HOLE_RN call runs and is reset right after. L_HOLE_RN
    ''' can thus tell this button's call apart from those of B_KTR and DD_KTR_Leave.
    ''' </summary>
    Private Sub B_ALLE_Click(sender As Object, e As EventArgs) Handles B_ALLE.Click
        StartMerker = True
        L_HOLE_RN()
        StartMerker = False
    End Sub
    ''' <summary>
    ''' Document circle dropdown; Up returns to DD_KTR and Down or Enter continue to the posting
    ''' month BUMO.
    ''' </summary>
    Private Sub DD_BKR_Enter(sender As Object, e As EventArgs) Handles DD_BKR.Enter
        L_SCHALTEN()
        DD_BKR.ForeColor = FARBE_AKT_V
        DD_BKR.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Belegkreis")

        If tsm_WIF_BKR.Checked = True Then
            DD_BKR.Appearance.BackColor = WIFFarbe
        End If
    End Sub
    Private Sub DD_BKR_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_BKR.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                DD_KTR.Focus()
            Case Keys.Down
                BUMO.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                BUMO.Focus()
            Case 127
        End Select
    End Sub
    Private Sub DD_BKR_Leave(sender As Object, e As EventArgs) Handles DD_BKR.Leave
        DD_BKR.ForeColor = FARBE_ANZ_V
        DD_BKR.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")

        If tsm_WIF_BKR.Checked = True Then
            DD_BKR.Appearance.BackColor = WIFFarbe
        End If
    End Sub
    ''' <summary>
    ''' BUMO skips L_SCHALTEN, like H_TEXT. It is coloured through Appearance and repainted at once
    ''' with Refresh.
    ''' </summary>
    Private Sub BUMO_Enter(sender As Object, e As EventArgs) Handles BUMO.Enter
        BUMO.Appearance.ForeColor = FARBE_AKT_V
        BUMO.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Buchungsmonat")
        Me.Refresh()

        If tsm_WIF_BUM.Checked = True Then
            BUMO.Appearance.BackColor = WIFFarbe
        End If
    End Sub
    ''' <summary>
    ''' Down and Enter lead into the checkbox block starting with CB_LT.
    ''' </summary>
    Private Sub BUMO_KeyDown(sender As Object, e As KeyEventArgs) Handles BUMO.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                DD_BKR.Focus()
            Case Keys.Down
                CB_LT.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                CB_LT.Focus()
            ' Key value 127 is the only key in this file that triggers an action: it clicks F7
            ' through PerformClick, as if the user had pressed that button.
            Case 127
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Refresh follows the colour reset so the month field repaints before focus settles elsewhere.
    ''' </summary>
    Private Sub BUMO_Leave(sender As Object, e As EventArgs) Handles BUMO.Leave
        BUMO.Appearance.ForeColor = FARBE_ANZ_V
        BUMO.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()

        If tsm_WIF_BUM.Checked = True Then
            BUMO.Appearance.BackColor = WIFFarbe
        End If
    End Sub
    ''' <summary>
    ''' Checkbox pattern: only the background changes on Enter, and no WIF menu item applies to
    ''' these boxes.
    ''' </summary>
    Private Sub CB_LT_Enter(sender As Object, e As EventArgs) Handles CB_LT.Enter
        L_SCHALTEN()
        Me.iBS_SetStatusText("Aktiviert: Die Langtexte der Positionen werden gedruckt.")
        CB_LT.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' CB_LT sits between BUMO above and CB_SS below.
    ''' </summary>
    Private Sub CB_LT_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_LT.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                BUMO.Focus()
            Case Keys.Down
                CB_SS.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_SS.Focus()
            Case 127
        End Select
    End Sub
    Private Sub CB_LT_Leave(sender As Object, e As EventArgs) Handles CB_LT.Leave
        Me.iBS_SetStatusText("")
        ' Leave sets a fixed opaque light grey (ARGB 255, 240, 240, 240) rather than FARBE_ANZ_H;
        ' the other checkboxes use the same value.
        CB_LT.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
    Private Sub CB_SS_Enter(sender As Object, e As EventArgs) Handles CB_SS.Enter
        L_SCHALTEN()
        Me.iBS_SetStatusText("Aktiviert: Die Stufen [Lose/Titel] werden mit den entsprechenden Summen gedruckt.")
        CB_SS.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Down and Enter jump straight to SB_NRVON, passing over CB_MRA.
    ''' </summary>
    Private Sub CB_SS_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_SS.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_LT.Focus()
            Case Keys.Down
                SB_NRVON.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                SB_NRVON.Focus()
            Case 127
        End Select
    End Sub
    Private Sub CB_SS_Leave(sender As Object, e As EventArgs) Handles CB_SS.Leave
        Me.iBS_SetStatusText("")
        CB_SS.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
    ''' <summary>
    ''' CB_MRA is reached by arrow keys only through Up from SB_NRVON, because CB_SS routes Down
    ''' past it.
    ''' </summary>
    Private Sub CB_MRA_Enter(sender As Object, e As EventArgs) Handles CB_MRA.Enter
        L_SCHALTEN()
        Me.iBS_SetStatusText("Aktiviert: Die Rechenansätze der Positionen (Ausnahme: Hilfszeilen) werden gedruckt..")
        CB_MRA.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Up returns to CB_SS; Down and Enter go to SB_NRVON, the same target as from CB_SS.
    ''' </summary>
    Private Sub CB_MRA_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_MRA.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_SS.Focus()
            Case Keys.Down
                SB_NRVON.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                SB_NRVON.Focus()
            Case 127
        End Select
    End Sub
    Private Sub CB_MRA_Leave(sender As Object, e As EventArgs) Handles CB_MRA.Leave
        Me.iBS_SetStatusText("")
        CB_MRA.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
    ''' <summary>
    ''' Lower end of the addendum number range; the form is repainted on Enter and Leave so the
    ''' colour change shows at once.
    ''' </summary>
    Private Sub SB_NRVON_Enter(sender As Object, e As EventArgs) Handles SB_NRVON.Enter
        L_SCHALTEN()
        SB_NRVON.ForeColor = FARBE_AKT_V
        SB_NRVON.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Nur Positionen ab dieser Nachtragsnummer berücksichtigen.")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Up goes to CB_MRA, not CB_SS, so moving up from here reaches the box that Down from CB_SS
    ''' skips.
    ''' </summary>
    Private Sub SB_NRVON_KeyDown(sender As Object, e As KeyEventArgs) Handles SB_NRVON.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_MRA.Focus()
            Case Keys.Down
                SB_NRBIS.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                SB_NRBIS.Focus()
            Case Keys.End
        End Select
    End Sub
    Private Sub SB_NRVON_Leave(sender As Object, e As EventArgs) Handles SB_NRVON.Leave
        SB_NRVON.ForeColor = FARBE_ANZ_V
        SB_NRVON.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Upper end of the addendum number range; same colouring and refresh as SB_NRVON.
    ''' </summary>
    Private Sub SB_NRBIS_Enter(sender As Object, e As EventArgs) Handles SB_NRBIS.Enter
        L_SCHALTEN()
        SB_NRBIS.ForeColor = FARBE_AKT_V
        SB_NRBIS.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Nur Positionen bis zu dieser Nachtragsnummer berücksichtigen.")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Down and Enter continue to CB_WARTEN; no case handles key value 127 here.
    ''' </summary>
    Private Sub SB_NRBIS_KeyDown(sender As Object, e As KeyEventArgs) Handles SB_NRBIS.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                SB_NRVON.Focus()
            Case Keys.Down
                CB_WARTEN.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                CB_WARTEN.Focus()
            Case Keys.End
        End Select
    End Sub
    Private Sub SB_NRBIS_Leave(sender As Object, e As EventArgs) Handles SB_NRBIS.Leave
        SB_NRBIS.ForeColor = FARBE_ANZ_V
        SB_NRBIS.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Pause-after-each-distribution option, coloured like the other checkboxes.
    ''' </summary>
    Private Sub CB_WARTEN_Enter(sender As Object, e As EventArgs) Handles CB_WARTEN.Enter
        L_SCHALTEN()
        Me.iBS_SetStatusText("Aktiviert: Nach jedem gedruckten Verteiler hält das Programm mit einer Meldung an.")
        CB_WARTEN.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Up leaves the checkbox block for B_VT instead of returning to SB_NRBIS; Down and Enter go on
    ''' to CB_AEZ.
    ''' </summary>
    Private Sub CB_WARTEN_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_WARTEN.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                B_VT.Focus()
            Case Keys.Down
                CB_AEZ.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_AEZ.Focus()
            Case 127
        End Select
    End Sub
    Private Sub CB_WARTEN_Leave(sender As Object, e As EventArgs) Handles CB_WARTEN.Leave
        Me.iBS_SetStatusText("")
        CB_WARTEN.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
    ''' <summary>
    ''' Option for deducting payments already received; part of the chain CB_WARTEN, CB_AEZ, CB_AOZ,
    ''' CB_ANL.
    ''' </summary>
    Private Sub CB_AEZ_Enter(sender As Object, e As EventArgs) Handles CB_AEZ.Enter
        L_SCHALTEN()
        Me.iBS_SetStatusText("Aktiviert: Die erhaltenen Zahlungen werden -bei Abschlags- Teilschluß- und Schlußrechnungen- abgezogen.")
        CB_AEZ.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_AEZ_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_AEZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_WARTEN.Focus()
            Case Keys.Down
                CB_AOZ.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_AOZ.Focus()
            Case 127
        End Select
    End Sub
    Private Sub CB_AEZ_Leave(sender As Object, e As EventArgs) Handles CB_AEZ.Leave
        Me.iBS_SetStatusText("")
        CB_AEZ.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
    ''' <summary>
    ''' Option for deducting open payments; Up returns to CB_AEZ and Down or Enter go to CB_ANL.
    ''' </summary>
    Private Sub CB_AOZ_Enter(sender As Object, e As EventArgs) Handles CB_AOZ.Enter
        L_SCHALTEN()
        Me.iBS_SetStatusText("Aktiviert: Die offenen Zahlungen werden abgezogen.")
        CB_AOZ.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_AOZ_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_AOZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_AEZ.Focus()
            Case Keys.Down
                CB_ANL.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_ANL.Focus()
            Case 127
        End Select
    End Sub
    Private Sub CB_AOZ_Leave(sender As Object, e As EventArgs) Handles CB_AOZ.Leave
        Me.iBS_SetStatusText("")
        CB_AOZ.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
    ''' <summary>
    ''' Option for printing the payment list on its own final page. Its Enter handler follows the
    ''' checkbox pattern: L_SCHALTEN, hint, active background.
    ''' </summary>
    Private Sub CB_ANL_Enter(sender As Object, e As EventArgs) Handles CB_ANL.Enter
        L_SCHALTEN()
        Me.iBS_SetStatusText("Aktiviert: Die Anlage der erhaltenen und offenen Zahlungen erfolgt auf einer eigenen Seite am Ende der Rechnung.")
        CB_ANL.BackColor = FARBE_AKT_H
    End Sub
End Class
