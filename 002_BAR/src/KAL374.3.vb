' Event handlers for a group of check boxes that give keyboard navigation and visual feedback on
' the form. Each box's Enter handler writes a status hint and paints the box with
' BAR_Global.FARBE_AKT_H. Its Leave handler clears the hint and restores a gray background, so the
' focused box stands out. The KeyDown handlers chain focus with Up, Down and Enter: CB_IST_MAS,
' CB_IST_SFA, CB_PDF, CB_DRD, CB_VOR, then F8. CB_BA links upward to CB_VOR and downward to F8,
' but no Down key leads into it. A click on CB_IST_SFA clears CB_IST_MAS.
Partial Public Class KAL374
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Events"
    Private Sub CB_IST_MAS_Leave(sender As Object, e As EventArgs) Handles CB_IST_MAS.Leave
        iBS_SetStatusText("")
        ' Repaints the form immediately, so the cleared status text is drawn before the color
        ' change rather than on a later paint.
        Me.Refresh()
        ' Resets to RGB 240,240,240, undoing the Enter highlight; the Byte-to-Integer casts leave
        ' the values unchanged.
        CB_IST_MAS.BackColor = Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    Private Sub CB_IST_SFA_Click(sender As Object, e As EventArgs) Handles CB_IST_SFA.Click
        ' If the box now reads unchecked it is forced back on, so a click cannot clear it. If it
        ' reads checked, CB_IST_MAS is cleared, so only one of the two stays selected.
        If CB_IST_SFA.Checked <> True Then
            CB_IST_SFA.Checked = True
        Else
            CB_IST_MAS.Checked = False
        End If
    End Sub

    Private Sub CB_IST_SFA_Enter(sender As Object, e As EventArgs) Handles CB_IST_SFA.Enter
        iBS_SetStatusText("Aktiviert: Als Istmenge wird die Schnellfaktura genommen..")
        Me.Refresh()
        CB_IST_SFA.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    Private Sub CB_IST_SFA_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_IST_SFA.KeyDown
        ' Key values are Windows virtual-key codes. Cases without a body, such as Left or Home,
        ' fall out of the Select and do nothing, the same as unlisted keys.
        Select Case e.KeyValue
            Case 38  'UP
                CB_IST_MAS.Focus()
            Case 40  'DOWN
                CB_PDF.Focus()
            Case 39  'RECHT
            Case 37  'LINKS
            Case 34  'BILD AB
            Case 36  'POS 1
            ' Enter advances just like Down, so the boxes can be stepped through by confirming
            ' each one.
            Case 13  'ENTER
                CB_PDF.Focus()
            Case 35  'ENDE
        End Select

    End Sub

    Private Sub CB_IST_SFA_Leave(sender As Object, e As EventArgs) Handles CB_IST_SFA.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_IST_SFA.BackColor = Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' Unlike the IST boxes, no Refresh follows, so the hint appears on the next normal repaint.
    ''' </summary>
    Private Sub CB_PDF_Enter(sender As Object, e As EventArgs) Handles CB_PDF.Enter
        iBS_SetStatusText("Aktiviert: Es wird eine PDF Datei erzeugt.")
        CB_PDF.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up returns to CB_IST_SFA, and Down or Enter advances to CB_DRD, continuing the chain.
    ''' </summary>
    Private Sub CB_PDF_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_PDF.KeyDown
        Select Case e.KeyValue
            Case 38  'UP
                CB_IST_SFA.Focus()
            Case 40  'DOWN
                CB_DRD.Focus()
            Case 39  'RECHT
            Case 37  'LINKS
            Case 34  'BILD AB
            Case 36  'POS 1
            Case 35  'ENDE
            Case 13  'ENTER
                CB_DRD.Focus()
            Case 127 'Entf
        End Select

    End Sub

    ''' <summary>
    ''' Clears the hint set in CB_PDF_Enter and restores the gray 240,240,240 background.
    ''' </summary>
    Private Sub CB_PDF_Leave(sender As Object, e As EventArgs) Handles CB_PDF.Leave
        iBS_SetStatusText("")
        CB_PDF.BackColor = Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    Private Sub CB_DRD_Enter(sender As Object, e As EventArgs) Handles CB_DRD.Enter
        iBS_SetStatusText("Aktiviert: Direkte Ausgabe auf den Drucker.")
        CB_DRD.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' CB_DRD sits between CB_PDF above and CB_VOR below in the key chain.
    ''' </summary>
    Private Sub CB_DRD_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_DRD.KeyDown
        Select Case e.KeyValue
            Case 38  'UP
                CB_PDF.Focus()
            Case 40  'DOWN
                CB_VOR.Focus()
            Case 39  'RECHT
            Case 37  'LINKS
            Case 34  'BILD AB
            Case 36  'POS 1
            Case 35  'ENDE
            Case 13  'ENTER
                CB_VOR.Focus()
            Case 127 'Entf
        End Select

    End Sub

    Private Sub CB_DRD_Leave(sender As Object, e As EventArgs) Handles CB_DRD.Leave
        iBS_SetStatusText("")
        CB_DRD.BackColor = Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    Private Sub CB_VOR_Enter(sender As Object, e As EventArgs) Handles CB_VOR.Enter
        iBS_SetStatusText("Aktiviert: Vorschau.")
        CB_VOR.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Down and Enter jump straight to F8, so these keys never land on CB_BA.
    ''' </summary>
    Private Sub CB_VOR_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_VOR.KeyDown
        Select Case e.KeyValue
            Case 38  'UP
                CB_DRD.Focus()
            Case 40  'DOWN
                F8.Focus()
            Case 39  'RECHT
            Case 37  'LINKS
            Case 34  'BILD AB
            Case 36  'POS 1
            Case 35  'ENDE
            Case 13  'ENTER
                F8.Focus()
            Case 127 'Entf
        End Select

    End Sub

    Private Sub CB_VOR_Leave(sender As Object, e As EventArgs) Handles CB_VOR.Leave
        iBS_SetStatusText("")
        CB_VOR.BackColor = Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    Private Sub CB_BA_Enter(sender As Object, e As EventArgs) Handles CB_BA.Enter
        iBS_SetStatusText("Aktiviert: Erzeugen in der Bauakte.")
        CB_BA.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up goes to CB_VOR, and Down or Enter goes to F8, the same target as CB_VOR's own Down.
    ''' </summary>
    Private Sub CB_BA_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_BA.KeyDown
        Select Case e.KeyValue
            Case 38  'UP
                CB_VOR.Focus()
            Case 40  'DOWN
                F8.Focus()
            Case 39  'RECHT
            Case 37  'LINKS
            Case 34  'BILD AB
            Case 36  'POS 1
            Case 35  'ENDE
            Case 13  'ENTER
                F8.Focus()
            Case 127 'Entf
        End Select

    End Sub

    ''' <summary>
    ''' Same gray reset as the other Leave handlers, removing the Enter highlight.
    ''' </summary>
    Private Sub CB_BA_Leave(sender As Object, e As EventArgs) Handles CB_BA.Leave
        iBS_SetStatusText("")
        CB_BA.BackColor = Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub


#End Region


End Class
