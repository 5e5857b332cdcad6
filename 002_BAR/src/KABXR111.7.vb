' Handles keyboard navigation and highlighting for a vertical chain of input fields on the
' KABXR111 form: DB_Ort, DB_BST, DB_KNR, DB_STNR, DB_HRNR, DB_VON and DB_BIS. Each field except
' DB_Ort, whose only handler here is Leave, has an Enter handler. It sets the FARBE_AKT colour
' pair, passes a help text to the base class's iBS_SetStatusText, repaints the form and stores the
' field's name in AKT_FELD. Every Leave handler restores the FARBE_ANZ pair and passes an empty
' text. KeyDown handlers move focus: Up goes to the previous field, while Down and Enter go to the
' next one, and from DB_BIS to F8.
Partial Friend Class KABXR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Ort"
    '#######################################################################################
    '################# Ort
    Private Sub DB_Ort_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DB_Ort.Leave
        ' DB_Ort gets only its Leave reset in this class part; within this chain it is reached
        ' again by pressing Up in DB_BST.
        DB_Ort.Appearance.ForeColor = FARBE_ANZ_V
        DB_Ort.Appearance.BackColor = FARBE_ANZ_H
        MyBase.iBS_SetStatusText("")
        ' Refresh repaints the form and its children at once, so the restored colours show before
        ' the next control's Enter handler runs, since WinForms raises Leave before the new
        ' control's Enter.
        Me.Refresh()
    End Sub

#End Region

#Region "Bestellnummer"
    '#######################################################################################
    '################# Bestellnummer

    Private Sub DB_BST_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DB_BST.Enter
        DB_BST.Appearance.ForeColor = FARBE_AKT_V
        DB_BST.Appearance.BackColor = FARBE_AKT_H
        ' The hint asks for only the last 8 positions of the number; nothing in this handler trims
        ' the input or checks its length.
        MyBase.iBS_SetStatusText("Die letzten 8 Stellen der Bestellnummer.")
        Me.Refresh()
        ' AKT_FELD holds the control's name as a literal string, so any comparison against it must
        ' use exactly these spellings. Leave never clears it, so after focus moves on to F8 it
        ' still names the last field that was entered.
        AKT_FELD = "DB_BST"
    End Sub

    Private Sub DB_BST_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DB_BST.KeyDown
        ' The key is matched on e.KeyValue against Keys members. Because e.Handled is never set,
        ' every key, including those acted on, still reaches the control's own processing after
        ' focus has been moved.
        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                DB_Ort.Focus()
            Case Windows.Forms.Keys.Down
                DB_KNR.Focus()
            ' Right, Left, PageDown, Home and End further down are listed with no action, so they
            ' behave exactly like keys that are not listed at all.
            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.Home
            Case Windows.Forms.Keys.Enter
                DB_KNR.Focus()
            ' F16 in any field of this chain raises F7's Click handlers through PerformClick,
            ' whichever field currently has focus.
            Case Windows.Forms.Keys.F16
                F7.PerformClick()
            Case Windows.Forms.Keys.End
        End Select
    End Sub

    Private Sub DB_BST_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DB_BST.Leave
        DB_BST.Appearance.ForeColor = FARBE_ANZ_V
        DB_BST.Appearance.BackColor = FARBE_ANZ_H
        MyBase.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

#End Region

#Region "Kundennummer"
    '#######################################################################################
    '################# Kundennummer

    Private Sub DB_KNR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DB_KNR.Enter
        DB_KNR.Appearance.ForeColor = FARBE_AKT_V
        DB_KNR.Appearance.BackColor = FARBE_AKT_H
        MyBase.iBS_SetStatusText("Kundennummer.")
        Me.Refresh()
        AKT_FELD = "DB_KNR"
    End Sub

    ''' <summary>
    ''' This handler uses the same key layout as the DB_BST handler, with DB_BST as the previous
    ''' field and DB_STNR as the next.
    ''' </summary>
    Private Sub DB_KNR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DB_KNR.KeyDown
        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                DB_BST.Focus()
            Case Windows.Forms.Keys.Down
                DB_STNR.Focus()
            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.Home
            Case Windows.Forms.Keys.Enter
                DB_STNR.Focus()
            Case Windows.Forms.Keys.F16
                F7.PerformClick()
            Case Windows.Forms.Keys.End
        End Select
    End Sub

    Private Sub DB_KNR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DB_KNR.Leave
        DB_KNR.Appearance.ForeColor = FARBE_ANZ_V
        DB_KNR.Appearance.BackColor = FARBE_ANZ_H
        MyBase.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

#End Region

#Region "Steuernummer"
    '#######################################################################################
    '################# Steuernummer

    Private Sub DB_STNR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DB_STNR.Enter
        DB_STNR.Appearance.ForeColor = FARBE_AKT_V
        DB_STNR.Appearance.BackColor = FARBE_AKT_H
        ' Only the help text and the stored name differ from the other Enter handlers; the colour
        ' and repaint sequence is the same.
        MyBase.iBS_SetStatusText("Umsatzsteueridentnummer (AG).")
        Me.Refresh()
        AKT_FELD = "DB_STNR"
    End Sub

    Private Sub DB_STNR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DB_STNR.KeyDown
        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                DB_KNR.Focus()
            Case Windows.Forms.Keys.Down
                DB_HRNR.Focus()
            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.Home
            Case Windows.Forms.Keys.Enter
                DB_HRNR.Focus()
            Case Windows.Forms.Keys.F16
                F7.PerformClick()
            Case Windows.Forms.Keys.End
        End Select
    End Sub

    Private Sub DB_STNR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DB_STNR.Leave
        DB_STNR.Appearance.ForeColor = FARBE_ANZ_V
        DB_STNR.Appearance.BackColor = FARBE_ANZ_H
        MyBase.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

#End Region

#Region "Handelsregisternummer"
    '#######################################################################################
    '################# Handelsregisternummer

    Private Sub DB_HRNR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DB_HRNR.Enter
        DB_HRNR.Appearance.ForeColor = FARBE_AKT_V
        DB_HRNR.Appearance.BackColor = FARBE_AKT_H
        MyBase.iBS_SetStatusText("Handelsregisternummer.")
        Me.Refresh()
        AKT_FELD = "DB_HRNR"
    End Sub

    ''' <summary>
    ''' Down and Enter both advance to DB_VON, the start of the execution date range, and Up returns
    ''' to DB_STNR.
    ''' </summary>
    Private Sub DB_HRNR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DB_HRNR.KeyDown
        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                DB_STNR.Focus()
            Case Windows.Forms.Keys.Down
                DB_VON.Focus()
            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.Home
            Case Windows.Forms.Keys.Enter
                DB_VON.Focus()
            Case Windows.Forms.Keys.F16
                F7.PerformClick()
            Case Windows.Forms.Keys.End
        End Select
    End Sub

    Private Sub DB_HRNR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DB_HRNR.Leave
        ' The Me. qualifier refers to the same control as the bare names used in the other Leave
        ' handlers.
        Me.DB_HRNR.Appearance.ForeColor = FARBE_ANZ_V
        Me.DB_HRNR.Appearance.BackColor = FARBE_ANZ_H
        MyBase.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

#End Region


#Region "Ausführung von bis"
    '####################################################################################################################################
    Private Sub DB_VON_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DB_VON.Enter
        DB_VON.Appearance.ForeColor = FARBE_AKT_V
        DB_VON.Appearance.BackColor = FARBE_AKT_H
        MyBase.iBS_SetStatusText("Ausführung Von.")
        Me.Refresh()
        AKT_FELD = "DB_VON"
    End Sub

    ''' <summary>
    ''' DB_VON sits between DB_HRNR and DB_BIS, so a user types the start value before the end
    ''' value. No handler in this class part compares the two.
    ''' </summary>
    Private Sub DB_VON_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DB_VON.KeyDown
        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                DB_HRNR.Focus()
            Case Windows.Forms.Keys.Down
                DB_BIS.Focus()
            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.Home
            Case Windows.Forms.Keys.Enter
                DB_BIS.Focus()
            Case Windows.Forms.Keys.F16
                F7.PerformClick()
            Case Windows.Forms.Keys.End
        End Select
    End Sub
    Private Sub DB_VON_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DB_VON.Leave
        DB_VON.Appearance.ForeColor = FARBE_ANZ_V
        DB_VON.Appearance.BackColor = FARBE_ANZ_H
        MyBase.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' DB_BIS is reached from DB_VON by Down or Enter and repeats the same sequence of colour,
    ''' hint, repaint and AKT_FELD.
    ''' </summary>
    Private Sub DB_BIS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DB_BIS.Enter
        DB_BIS.Appearance.ForeColor = FARBE_AKT_V
        DB_BIS.Appearance.BackColor = FARBE_AKT_H
        MyBase.iBS_SetStatusText("Ausführung Bis.")
        Me.Refresh()
        AKT_FELD = "DB_BIS"
    End Sub

    Private Sub DB_BIS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DB_BIS.KeyDown
        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up
                DB_VON.Focus()
            Case Windows.Forms.Keys.Down
                ' From the last field, Down and Enter leave the chain for F8 instead of wrapping
                ' round to DB_Ort.
                F8.Focus()
            Case Windows.Forms.Keys.Right
            Case Windows.Forms.Keys.Left
            Case Windows.Forms.Keys.PageDown
            Case Windows.Forms.Keys.Home
            Case Windows.Forms.Keys.Enter
                F8.Focus()
            Case Windows.Forms.Keys.F16
                F7.PerformClick()
            Case Windows.Forms.Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' When focus goes from here to F8, these reset colours and the empty status text stay in
    ''' place, because no Enter handler of another field in this chain runs.
    ''' </summary>
    Private Sub DB_BIS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DB_BIS.Leave
        DB_BIS.Appearance.ForeColor = FARBE_ANZ_V
        DB_BIS.Appearance.BackColor = FARBE_ANZ_H
        MyBase.iBS_SetStatusText("")
        Me.Refresh()
    End Sub
#End Region

End Class
