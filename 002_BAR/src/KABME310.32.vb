' Handles keyboard entry on the form's split ordinal-number fields (stage 2, stage 1, position,
' index) and on the sheet-number field BLATT. Entering a field highlights it and shows its
' configured digit count in the status bar. Leaving a field left-pads it with zeros to that width
' and restores the display colours. KeyDown moves focus between the fields. Leaving the index
' field joins all stage fields into one number, passes the parts to KAS113_RSHIFT and L_ANZ_OZ,
' looks up the matching grid row, and then lets L_AUF_MIT choose the next field from the checked
' menu options.
Imports Microsoft.VisualBasic.CompilerServices
Imports CYLARIA.ENTW.FASTLIB

Imports iBS.Base
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports System.Threading

Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Shows the active colours and tells the user how many digits stage 2 takes (G_OZST2). Refresh
    ''' repaints the field before the next keystroke is handled.
    ''' </summary>
    Private Sub H_ST2_Enter(sender As Object, e As EventArgs) Handles H_ST2.Enter

        Me.H_ST2.Appearance.ForeColor = FARBE_AKT_V
        Me.H_ST2.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stufe 2 [z.B. Los]: Stellenanzahl=" & G_OZST2 & " Stelle(n)")
        Refresh()

    End Sub
    ''' <summary>
    ''' Up clears this stage and moves to the higher stage H_ST3, so a value that was started and
    ''' abandoned does not end up in the combined number. Down and Enter go on to stage 1. The other
    ''' listed keys do nothing.
    ''' </summary>
    Private Sub H_ST2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_ST2.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_ST2.Value = ""
                H_ST3.Focus()
            Case Keys.Down
                H_ST1.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                H_ST1.Focus()
            Case Keys.End
        End Select


    End Sub
    ''' <summary>
    ''' An empty field is not padded, so it adds nothing when the stages are joined later.
    ''' </summary>
    Private Sub H_ST2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_ST2.Leave
        Dim I As Integer
        If H_ST2.Value = "" Then
            Exit Sub
        End If
        I = H_ST2.Text.Length
        ' Pads on the left up to G_OZST2 characters. For example, with G_OZST2 = 3, "7" becomes
        ' "007". Longer input is kept as it is, not cut.
        If I < G_OZST2 Then
            While I < G_OZST2
                H_ST2.Text = "0" & H_ST2.Text
                I = I + 1
            End While
        End If

        Me.H_ST2.Appearance.ForeColor = FARBE_ANZ_V
        Me.H_ST2.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub
    ''' <summary>
    ''' Same highlighting as the other fields, with the width taken from G_OZST1.
    ''' </summary>
    Private Sub H_ST1_Enter(sender As Object, e As EventArgs) Handles H_ST1.Enter

        Me.H_ST1.Appearance.ForeColor = FARBE_AKT_V
        Me.H_ST1.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stufe 1 [z.B. Titel]: Stellenanzahl=" & G_OZST1 & " Stelle(n)")
        Refresh()

    End Sub
    ''' <summary>
    ''' Up clears stage 1 and returns to stage 2. Down and Enter continue to the position field.
    ''' </summary>
    Private Sub H_ST1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_ST1.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_ST1.Value = ""
                H_ST2.Focus()
            Case Keys.Down
                H_POS.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                H_POS.Focus()
            Case Keys.End
        End Select


    End Sub
    ''' <summary>
    ''' Same zero padding as stage 2, up to G_OZST1 digits. For example, with width 2, "5" becomes
    ''' "05".
    ''' </summary>
    Private Sub H_ST1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_ST1.Leave
        Dim I As Integer
        If H_ST1.Value = "" Then
            Exit Sub
        End If
        I = H_ST1.Text.Length
        If I < G_OZST1 Then
            While I < G_OZST1
                H_ST1.Text = "0" & H_ST1.Text
                I = I + 1
            End While
        End If

        Me.H_ST1.Appearance.ForeColor = FARBE_ANZ_V
        Me.H_ST1.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    Private Sub H_POS_Enter(sender As Object, e As EventArgs) Handles H_POS.Enter

        Me.H_POS.Appearance.ForeColor = FARBE_AKT_V
        Me.H_POS.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Positionsnummer: Stellenanzahl=" & G_OZPOS & " Stelle(n)")
        Refresh()

    End Sub
    ''' <summary>
    ''' PageDown and PageUp briefly colour F6 or F5 with F8Farbe and wait 10 ms so the flash can be
    ''' seen. They then click the button, restore its colour and put focus back on H_POS in case the
    ''' click moved it.
    ''' </summary>
    Private Sub H_POS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_POS.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_POS.Value = ""
                H_ST1.Focus()
            Case Keys.Down
                H_IND.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
                F6.BackColor = F8Farbe
                Refresh()
                Thread.Sleep(10)
                F6.PerformClick()
                F6.BackColor = F8_FARBE_H
                H_POS.Focus()
            Case Keys.PageUp
                F5.BackColor = F8Farbe
                Refresh()
                Thread.Sleep(10)
                F5.PerformClick()
                F5.BackColor = F8_FARBE_H
                H_POS.Focus()
            Case Keys.Home
            Case Keys.Enter
                H_IND.Focus()
            Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Pads the position number up to G_OZPOS digits. For example, with width 4, "12" becomes
    ''' "0012".
    ''' </summary>
    Private Sub H_POS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_POS.Leave
        Dim I As Integer
        If H_POS.Value = "" Then
            Exit Sub
        End If
        I = H_POS.Text.Length
        If I < G_OZPOS Then
            While I < G_OZPOS
                H_POS.Text = "0" & H_POS.Text
                I = I + 1
            End While
        End If

        Me.H_POS.Appearance.ForeColor = FARBE_ANZ_V
        Me.H_POS.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    Private Sub H_IND_Enter(sender As Object, e As EventArgs) Handles H_IND.Enter

        ' Records that the index field was entered. L_AUF_MIT checks AKT_FELD for the TERM_OZ and
        ' TERM_ST options.
        AKT_FELD = "H_IND"
        Me.H_IND.Appearance.ForeColor = FARBE_AKT_V
        Me.H_IND.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Index der Position: Stellenanzahl=" & G_OZIND & " Stelle(n)")
        Refresh()

    End Sub
    ''' <summary>
    ''' Up returns to the position without clearing it, unlike the other fields. Down and Enter call
    ''' L_AUF_MIT directly to choose the next field.
    ''' </summary>
    Private Sub H_IND_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_IND.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_POS.Focus()
            Case Keys.Down
                L_AUF_MIT()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                L_AUF_MIT()
            Case Keys.End
        End Select
    End Sub

    Private Sub H_IND_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_IND.Leave
        Dim ZUS_NR As String
        Me.H_IND.Appearance.ForeColor = FARBE_ANZ_V
        Me.H_IND.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()

        ' Joins the stages from highest to lowest, then position, then index. For example, ST2
        ' "01", ST1 "002", POS "0003", with the other fields empty, gives "010020003".
        ZUS_NR = H_ST5.Value & H_ST4.Value & H_ST3.Value & H_ST2.Value & H_ST1.Value & H_POS.Value & H_IND.Value  'nu haben wir die OZ

        ' Only a completely empty number gets here. The message box is built as keyed items in
        ' ASKText: T0 to T5 hold the text lines and B0 to B5 the buttons, so only an OK button
        ' appears. DollarStatus is reset before ASK is shown.
        If ZUS_NR = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Ordnungszahl eingegeben!")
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
            H_POS.Focus()
            Exit Sub
        End If

        ' BlattScharfMachen is set before the number is processed. KAS113_RSHIFT gets each part
        ' separately and writes into OZAktuell.
        BlattScharfMachen = True
        KAS113_RSHIFT(OZAktuell, "", H_ST5.Value, H_ST4.Value, H_ST3.Value,
                        H_ST2.Value, H_ST1.Value, H_POS.Value, H_IND.Value)

        L_ANZ_OZ()

        ' A negative DollarStatus after L_ANZ_OZ stops the lookup and sends the user back to the
        ' position field.
        If DollarStatus < 0 Then
            H_POS.Focus()
            Exit Sub
        End If

        LEPO = OZAktuell

        ' Walks the grid rows in order and stops at the first row for which L_HOLE_OZ returns
        ' True.
        For Each ROW As UltraGridRow In OZANZ.Rows
            If L_HOLE_OZ(ROW) = True Then
                Exit For
            End If
        Next

        ' Focuses TERM here when tsm_OZ_TERM is checked. L_AUF_MIT can still move focus elsewhere
        ' if an option earlier in its chain is also checked.
        If tsm_OZ_TERM.Checked = True Then
            TERM.Focus()
        End If


        L_AUF_MIT()

    End Sub
    ''' <summary>
    ''' Picks the next field from the first checked menu option in a fixed order. If several options
    ''' are checked, the earliest one in the chain wins. A checked tsm_POLI_SPA leaves focus where
    ''' it is.
    ''' </summary>
    Private Sub L_AUF_MIT()
        If tsm_POLI_SPA.Checked = True Then Exit Sub
        If tsm_BLATT.Checked = True Then
            BLATT.Focus()
        ElseIf tsm_KZ.Checked = True Then
            KZ.Focus()
        ElseIf tsm_KOM_9.Checked = True Then
            KOM_9.Focus()
        ElseIf tsm_FAKTOR.Checked = True Then
            FAKTOR.Focus()
        ElseIf tsm_FORMELNUMMER.Checked = True Then
            ' FNR is used only while it is visible, otherwise TERM.
            If FNR.Visible = True Then
                FNR.Focus()
            Else
                TERM.Focus()
            End If
        ElseIf tsm_TERM.Checked = True Then
            TERM.Focus()
        ElseIf tsm_TERM_ADR.Checked = True Then
            TERM.Focus()
        ElseIf tsm_OZ_TERM.Checked = True Then
            TERM.Focus()
        ElseIf tsm_TERM_OZ.Checked = True Then
            ' TERM_OZ: after the index field, go to TERM. From anywhere else, go back to the
            ' position field.
            If AKT_FELD = "H_IND" Then
                TERM.Focus()
            Else
                H_POS.Focus()
            End If
        ElseIf tsm_TERM_ST.Checked = True Then
            If AKT_FELD = "H_IND" Then
                TERM.Focus()
            Else
                ' Starts at the highest stage that has a nonzero width. For example, with G_OZST5
                ' = 0, G_OZST4 = 0 and G_OZST3 = 2, H_ST3 gets focus. If every stage width is 0,
                ' focus goes to the position field.
                If G_OZST5 > 0 Then
                    H_ST5.Focus()
                ElseIf G_OZST4 > 0 Then
                    H_ST4.Focus()
                ElseIf G_OZST3 > 0 Then
                    H_ST3.Focus()
                ElseIf G_OZST2 > 0 Then
                    H_ST2.Focus()
                ElseIf G_OZST1 > 0 Then
                    H_ST1.Focus()
                Else
                    H_POS.Focus()
                End If
            End If
        End If


    End Sub
    ''' <summary>
    ''' When BglA is set, a peach background and the status text show that the sheet number is taken
    ''' as the address number. Otherwise the background is light green.
    ''' </summary>
    Private Sub BLATT_Enter(sender As Object, e As EventArgs) Handles BLATT.Enter

        If BglA = True Then
            Me.BLATT.ForeColor = FARBE_AKT_V
            Me.BLATT.Appearance.BackColor = Color.PeachPuff
            iBS_SetStatusText("Nummer des Aufmaßblattes = Adressnummer!")
        Else
            Me.BLATT.ForeColor = FARBE_AKT_V
            Me.BLATT.Appearance.BackColor = Color.LightGreen
            iBS_SetStatusText("Nummer des Aufmaßblattes")
        End If


    End Sub
    Private Sub BLATT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BLATT.KeyDown
        ' OK becomes False when Down or Enter is pressed on an empty sheet number. Focus moves to
        ' KZ first, then the warning below brings it back to BLATT.
        Dim OK As Boolean = True
        Select Case e.KeyValue
            Case Keys.Up
                H_POS.Focus()
            Case Keys.Down
                If BLATT.Value = "" Then OK = False
                KZ.Focus()
            Case Keys.Right
            Case Keys.Left
            ' PageDown and PageUp leave through Exit Sub, so paging skips the empty-sheet check.
            Case Keys.PageDown
                F6.BackColor = F8Farbe
                Refresh()
                Thread.Sleep(10)
                F6.PerformClick()
                F6.BackColor = F8_FARBE_H
                BLATT.Focus()
                Exit Sub
            Case Keys.PageUp
                F5.BackColor = F8Farbe
                Refresh()
                Thread.Sleep(10)
                F5.PerformClick()
                F5.BackColor = F8_FARBE_H
                BLATT.Focus()
                Exit Sub
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                If BLATT.Value = "" Then OK = False
                KZ.Focus()
            ' Delete triggers F7 and does not change OK.
            Case Keys.Delete
                F7.PerformClick()
        End Select

        If OK = False Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Eine Blattnummer muß eingegeben werden!")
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
            BLATT.Focus()
        End If

    End Sub
    Private Sub BLATT_TextChanged(sender As Object, e As EventArgs) Handles BLATT.TextChanged

        ' Any edit of the sheet number resets DollarStatus to 0.
        DollarStatus = 0

    End Sub


End Class
