' Gives the company-number fields of this form keyboard navigation, highlighting and a value
' check. KeyDown handlers turn Up, Down and Enter into moves along a fixed chain of fields. Enter
' handlers raise ebene from 1 to 2 through L_SCHALTEN, record AKT_FELD, highlight the field and
' show a help line. Leave handlers restore the colours, clear the status line and look up the
' typed company number in the FNR column of the FAANZ grid; if no row matches, an ASK dialog
' appears and focus returns to the field. Every dialog is built the same way: ASKText is cleared
' and filled through PutItemID, DollarStatus is zeroed and ASK() is called.
Imports CYLARIA.ENTW.iBS
Imports VS.Math
Imports VS.Datum
Imports GL
Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System.Runtime.InteropServices
Imports Infragistics.Win.UltraWinToolbars
Imports System.Windows.Forms
Imports Infragistics.Win

Partial Class KASFT001
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Bearbeitung der Daten mit der Tastatur "

    ''' <summary>
    ''' Up leads back to ZB_FIRMA_EIN and Enter or Down go forward to GW_FIRMA_EIN. The chain then
    ''' runs through SD_FIRMA_EIN, UV_FIRMA_EIN, H_BAUAKTE, PR_FIRMA_EIN and KUERZEL_WE to KOMMENTAR
    ''' in the handlers below.
    ''' </summary>
    Private Sub US_FIRMA_EIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles US_FIRMA_EIN.KeyDown
        'Pfeiltasten und Enter werden neu belegt
        Select Case e.KeyValue
            Case KEYS.Up
                ZB_FIRMA_EIN.Focus()
            Case KEYS.Enter
                GW_FIRMA_EIN.Focus()
            Case KEYS.Down
                GW_FIRMA_EIN.Focus()
            ' Right, Left, PageDown, Home and End are matched but do nothing here. Because
            ' e.Handled is not set, the control's own handling of these keys still runs.
            Case KEYS.Right
            Case KEYS.Left
            Case KEYS.PageDown
            Case KEYS.Home
            ' F16 is the only key other than the vertical moves that acts: it runs F7's click, and
            ' it does so in each KeyDown handler of this file.
            Case KEYS.F16
                F7.PerformClick()
            Case KEYS.End
        End Select
    End Sub
    ''' <summary>
    ''' Entering a field while ebene is 1 sets it to 2 and calls L_SCHALTEN. Later Enter events at
    ''' level 2 skip the switch, so only the first field entered triggers it until ebene is set back
    ''' to 1.
    ''' </summary>
    Private Sub GW_FIRMA_EIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GW_FIRMA_EIN.Enter
        If ebene = 1 Then
            ebene = 2 : Call L_SCHALTEN()
        End If
        ' AKT_FELD holds a name for the active field, and these strings are not always the control
        ' names (BAUAKTE, KUERZEL_EURO). Code that reads AKT_FELD must use these exact values.
        AKT_FELD = "GW_FIRMA"
        GW_FIRMA_EIN.Appearance.ForeColor = FARBE_AKT_V : GW_FIRMA_EIN.Appearance.BackColor = FARBE_AKT_H
        ' Refresh repaints the form at once, so the new colours and help text show immediately.
        iBS_SetStatusText("Firmennummer für Stammgruppen") : Refresh()
    End Sub
    Private Sub GW_FIRMA_EIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GW_FIRMA_EIN.KeyDown
        'Pfeiltasten und Enter werden neu belegt
        Select Case e.KeyValue
            Case KEYS.Up
                US_FIRMA_EIN.Focus()
            Case KEYS.Enter
                SD_FIRMA_EIN.Focus()
            Case KEYS.Down
                SD_FIRMA_EIN.Focus()
            Case KEYS.Right
            Case KEYS.Left
            Case KEYS.PageDown
            Case KEYS.Home
            Case KEYS.F16
                F7.PerformClick()
            Case KEYS.End
        End Select
    End Sub
    Private Sub SD_FIRMA_EIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SD_FIRMA_EIN.Enter
        If ebene = 1 Then
            ebene = 2 : Call L_SCHALTEN()
        End If
        AKT_FELD = "SD_FIRMA"
        SD_FIRMA_EIN.Appearance.ForeColor = FARBE_AKT_V : SD_FIRMA_EIN.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Firmennummer für Stammdatenarten") : Refresh()
    End Sub
    Private Sub SD_FIRMA_EIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SD_FIRMA_EIN.KeyDown
        'Pfeiltasten und Enter werden neu belegt
        Select Case e.KeyValue
            Case KEYS.Up
                GW_FIRMA_EIN.Focus()
            Case KEYS.Enter
                UV_FIRMA_EIN.Focus()
            Case KEYS.Down
                UV_FIRMA_EIN.Focus()
            Case KEYS.Right
            Case KEYS.Left
            Case KEYS.PageDown
            Case KEYS.Home
            Case KEYS.F16
                F7.PerformClick()
            Case KEYS.End
        End Select
    End Sub

    ''' <summary>
    ''' Same entry steps as GW_FIRMA_EIN_Enter, with the help text for the Umlageverfahren company
    ''' number.
    ''' </summary>
    Private Sub UV_FIRMA_EIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles UV_FIRMA_EIN.Enter
        If ebene = 1 Then
            ebene = 2 : Call L_SCHALTEN()
        End If
        AKT_FELD = "UV_FIRMA"
        UV_FIRMA_EIN.Appearance.ForeColor = FARBE_AKT_V : UV_FIRMA_EIN.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Firmennummer für Umlageverfahren") : Refresh()
    End Sub
    Private Sub UV_FIRMA_EIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UV_FIRMA_EIN.KeyDown
        'Pfeiltasten und Enter werden neu belegt
        Select Case e.KeyValue
            Case KEYS.Up
                SD_FIRMA_EIN.Focus()
            ' Here Enter and Down lead to different fields. Enter jumps straight to PR_FIRMA_EIN
            ' and skips H_BAUAKTE, while Down goes to H_BAUAKTE.
            Case KEYS.Enter
                PR_FIRMA_EIN.Focus()
            Case KEYS.Down
                H_BAUAKTE.Focus()
            Case KEYS.Right
            Case KEYS.Left
            Case KEYS.PageDown
            Case KEYS.Home
            Case KEYS.F16
                F7.PerformClick()
            Case KEYS.End
        End Select
    End Sub
    Private Sub H_BAUAKTE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_BAUAKTE.Enter
        If ebene = 1 Then
            ebene = 2 : Call L_SCHALTEN()
        End If
        AKT_FELD = "BAUAKTE"
        H_BAUAKTE.Appearance.ForeColor = FARBE_AKT_V : H_BAUAKTE.Appearance.BackColor = FARBE_AKT_H
        ' The status line quotes the global BAUAKTE folder so the user can compare it with the
        ' per-company folder typed here.
        iBS_SetStatusText("Abweichendes Verzeichnis der Bauakte für diese Firma. (Globalverzeichnis='" & BAUAKTE & "'")
        Refresh()
    End Sub
    Private Sub H_BAUAKTE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_BAUAKTE.KeyDown
        'Pfeiltasten und Enter werden neu belegt
        Select Case e.KeyValue
            ' Up returns to UV_FIRMA_EIN, which keeps the Up chain in step with Down from
            ' UV_FIRMA_EIN, even though Enter there passes this field by.
            Case KEYS.Up
                UV_FIRMA_EIN.Focus()
            Case KEYS.Enter
                PR_FIRMA_EIN.Focus()
            Case KEYS.Down
                PR_FIRMA_EIN.Focus()
            Case KEYS.Right
            Case KEYS.Left
            Case KEYS.PageDown
            Case KEYS.Home
            Case KEYS.F16
                F7.PerformClick()
            Case KEYS.End
        End Select
    End Sub

    Private Sub PR_FIRMA_EIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PR_FIRMA_EIN.Enter
        If ebene = 1 Then
            ebene = 2 : Call L_SCHALTEN()
        End If
        AKT_FELD = "PR_FIRMA"
        PR_FIRMA_EIN.Appearance.ForeColor = FARBE_AKT_V : PR_FIRMA_EIN.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Firmennummer für Projekte und Allgemeinfaktura!") : Refresh()
    End Sub
    Private Sub PR_FIRMA_EIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PR_FIRMA_EIN.KeyDown
        'Pfeiltasten und Enter werden neu belegt
        Select Case e.KeyValue
            Case KEYS.Up
                H_BAUAKTE.Focus()
            Case KEYS.Enter
                KUERZEL_WE.Focus()
            Case KEYS.Down
                KUERZEL_WE.Focus()
            Case KEYS.Right
            Case KEYS.Left
            Case KEYS.PageDown
            Case KEYS.Home
            Case KEYS.F16
                F7.PerformClick()
            Case KEYS.End
        End Select
    End Sub
    Private Sub KUERZEL_WE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KUERZEL_WE.Enter
        If ebene = 1 Then
            ebene = 2 : Call L_SCHALTEN()
        End If
        AKT_FELD = "KUERZEL_EURO"
        KUERZEL_WE.Appearance.ForeColor = FARBE_AKT_V : KUERZEL_WE.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kürzel für EURO") : Refresh()
    End Sub
    Private Sub KUERZEL_WE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KUERZEL_WE.KeyDown
        'Pfeiltasten und Enter werden neu belegt
        Select Case e.KeyValue
            Case KEYS.Up
                PR_FIRMA_EIN.Focus()
            Case KEYS.Enter
                KOMMENTAR.Focus()
            Case KEYS.Down
                KOMMENTAR.Focus()
            Case KEYS.Right
            Case KEYS.Left
            Case KEYS.PageDown
            Case KEYS.Home
            Case KEYS.F16
                F7.PerformClick()
            Case KEYS.End
        End Select
    End Sub
    ''' <summary>
    ''' KOMMENTAR is the last field of the chain reached from KUERZEL_WE.
    ''' </summary>
    Private Sub KOMMENTAR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KOMMENTAR.Enter
        If ebene = 1 Then
            ebene = 2 : Call L_SCHALTEN()
        End If
        AKT_FELD = "KOMMENTAR"
        KOMMENTAR.Appearance.ForeColor = FARBE_AKT_V : KOMMENTAR.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Beliebiger Kommentar für diese Firma.") : Refresh()
    End Sub

#End Region

#Region " Bearbeitung der Daten mit der Maus "

    ''' <summary>
    ''' Leaving a company field resets it to the display colours and accepts the value only if some
    ''' FAANZ row has the same FNR. The loop exits on the first match, so an empty FAANZ makes every
    ''' value fail. Example: if FAANZ holds FNR 1 and 2 and the user enters 3, the loop finishes
    ''' without a match and falls through to the error dialog.
    ''' </summary>
    Private Sub US_FIRMA_EIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles US_FIRMA_EIN.Leave
        US_FIRMA_EIN.Appearance.ForeColor = FARBE_ANZ_V : US_FIRMA_EIN.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("") : Refresh()
        Dim row As UltraGridRow
        For Each row In FAANZ.Rows
            ' Both sides pass through iBSInt, so the comparison uses the converted values, not the
            ' raw cell and editor values.
            If iBSInt(row.Cells("FNR").Value) = iBSInt(US_FIRMA_EIN.Value) Then
                Exit Sub
            End If
        Next
        ' ASKText is emptied first so that no item from an earlier dialog survives. Every text
        ' slot T0 to T5, every button slot B0 to B5 and BI are then written, with only T0 and B0
        ' carrying text.
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Firmennummer '" & iBSInt(US_FIRMA_EIN.Value) & "' ist nicht vorhanden")
        PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "F")
        ' DollarStatus is zeroed before ASK() so that a result left over from an earlier dialog is
        ' not read as the answer to this one.
        DollarStatus = 0
        ASK()
        ' Focus goes back to the field so the user is returned to correct the number.
        US_FIRMA_EIN.Focus()
    End Sub
    ''' <summary>
    ''' Same check as US_FIRMA_EIN_Leave, applied to GW_FIRMA_EIN.
    ''' </summary>
    Private Sub GW_FIRMA_EIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GW_FIRMA_EIN.Leave
        GW_FIRMA_EIN.Appearance.ForeColor = FARBE_ANZ_V : GW_FIRMA_EIN.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("") : Refresh()
        Dim row As UltraGridRow
        For Each row In FAANZ.Rows
            If iBSInt(row.Cells("FNR").Value) = iBSInt(GW_FIRMA_EIN.Value) Then
                Exit Sub
            End If
        Next
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Firmennummer '" & iBSInt(GW_FIRMA_EIN.Value) & "' ist nicht vorhanden")
        PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        ASK()
        GW_FIRMA_EIN.Focus()
    End Sub
    ''' <summary>
    ''' Same check as US_FIRMA_EIN_Leave, applied to SD_FIRMA_EIN.
    ''' </summary>
    Private Sub SD_FIRMA_EIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SD_FIRMA_EIN.Leave
        SD_FIRMA_EIN.Appearance.ForeColor = FARBE_ANZ_V : SD_FIRMA_EIN.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("") : Refresh()
        Dim row As UltraGridRow
        For Each row In FAANZ.Rows
            If iBSInt(row.Cells("FNR").Value) = iBSInt(SD_FIRMA_EIN.Value) Then
                Exit Sub
            End If
        Next
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Firmennummer '" & iBSInt(SD_FIRMA_EIN.Value) & "' ist nicht vorhanden")
        PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        ASK()
        SD_FIRMA_EIN.Focus()
    End Sub

    ''' <summary>
    ''' Same check as US_FIRMA_EIN_Leave, applied to UV_FIRMA_EIN.
    ''' </summary>
    Private Sub UV_FIRMA_EIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles UV_FIRMA_EIN.Leave
        UV_FIRMA_EIN.Appearance.ForeColor = FARBE_ANZ_V : UV_FIRMA_EIN.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("") : Refresh()
        Dim row As UltraGridRow
        For Each row In FAANZ.Rows
            If iBSInt(row.Cells("FNR").Value) = iBSInt(UV_FIRMA_EIN.Value) Then
                Exit Sub
            End If
        Next
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Firmennummer '" & iBSInt(UV_FIRMA_EIN.Value) & "' ist nicht vorhanden")
        PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        ASK()
        UV_FIRMA_EIN.Focus()
    End Sub
    ''' <summary>
    ''' The Bauakte field has no existence check. Only a difference from Bauakte_ORG raises a
    ''' notice.
    ''' </summary>
    Private Sub H_BAUAKTE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_BAUAKTE.Leave
        H_BAUAKTE.Appearance.ForeColor = FARBE_ANZ_V : H_BAUAKTE.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("") : Refresh()
        ' Only the field value is trimmed. With Bauakte_ORG "X", a field holding "X " compares
        ' equal and no notice appears, while "Y" shows it.
        If Bauakte_ORG <> iBSStr(H_BAUAKTE.Value).Trim Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Eine 'abweichende' Bauakte wird erst 'nach' dem Neustart der BAR wirksam!")
            PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "")
            ' BI is "I" here rather than the "F" used by the error dialogs, the dialog has only an
            ' OK button, and its answer is not read.
            PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
        End If
    End Sub

    ''' <summary>
    ''' Leaving the project company field first confirms any change against ProjektFirma, then runs
    ''' the usual FAANZ existence check on whatever value remains.
    ''' </summary>
    Private Sub PR_FIRMA_EIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PR_FIRMA_EIN.Leave
        If ProjektFirma <> iBSInt(PR_FIRMA_EIN.Value) Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Durch das Ändern der 'Projektfirmennummer' werden 'alle' Projekte jetzt in dieser Firma gesucht!")
            PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK")
            ' B1 offers Abbruch next to OK so the user can back out of the change.
            PutItemID(ASKText, "B1", "Abbruch") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
            ' Any DollarStatus above 1 after the dialog restores ProjektFirma. Example:
            ' ProjektFirma is 3 and the user types 5; if DollarStatus comes back as 2, the field
            ' is reset to 3 and the check below tests 3, otherwise it tests 5.
            If DollarStatus > 1 Then
                PR_FIRMA_EIN.Value = ProjektFirma
            End If
        End If
        ' This field and KUERZEL_WE go back to the FARBE_WIF colours when left, not to the
        ' FARBE_ANZ colours the other company fields use.
        PR_FIRMA_EIN.Appearance.ForeColor = FARBE_WIF_V : PR_FIRMA_EIN.Appearance.BackColor = FARBE_WIF_H
        iBS_SetStatusText("") : Refresh()
        ' Because the revert above runs first, a restored value is also checked against FAANZ. An
        ' unknown number still brings up the error dialog and refocuses the field.
        Dim row As UltraGridRow
        For Each row In FAANZ.Rows
            If iBSInt(row.Cells("FNR").Value) = iBSInt(PR_FIRMA_EIN.Value) Then
                Exit Sub
            End If
        Next
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Firmennummer '" & iBSInt(PR_FIRMA_EIN.Value) & "' ist nicht vorhanden")
        PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        ASK()
        PR_FIRMA_EIN.Focus()
    End Sub
    ''' <summary>
    ''' KUERZEL_WE has no value check: leaving it only restores its colours and clears the status
    ''' line.
    ''' </summary>
    Private Sub KUERZEL_WE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KUERZEL_WE.Leave
        KUERZEL_WE.Appearance.ForeColor = FARBE_WIF_V : KUERZEL_WE.Appearance.BackColor = FARBE_WIF_H
        iBS_SetStatusText("") : Refresh()
    End Sub

#End Region

End Class
