' Maintains tax keys (SL_UST): the grid ugAnzeige lists the buffered keys in dtHISL_UST, and the
' detail editors hold one key's fields. iBSEbene moves the form between browse level 1, edit level
' 2 and search level 99, each change being followed by Ebene(), while iBSVariante tells a new key
' from a change. Typing into a detail field at level 1 with a key loaded switches to level 2,
' btnSpeichern writes the key inside a transaction on cnnPGM and then copies drGLSL_UST into the
' buffer row, and btnEnde discards edits by re-reading the active row. The shared KeineEvents flag
' is raised while code fills fields so the change handlers ignore those writes, and uosNUM3 and
' uosNUM6 keep their value on entry in iBSMerkmal01 so that changing them must pass PW_OK().
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports combit.ListLabel27
Imports Infragistics.Win
Imports CYLARIA.ENTW.iBS
Imports System.Data
Partial Public Class FISTEUERSCHLUESSEL : Inherits iBSForm

#Region "Click Events"
    ''' <summary>
    ''' Leaves the current level: closes the form from browse mode, otherwise returns to level 1 and
    ''' shows the record of the active grid row again.
    ''' </summary>
    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        Dim SL_UST As Integer = 0
        Try
            Select Case Me.iBSEbene
                Case Is = 1
                    Me.Close()
                Case Is = 2
                    ' With no active row SL_UST stays 0 and LeseGLSL_UST(0) is called, so the
                    ' result for an empty grid depends on how that method treats key 0.
                    If Not (ugAnzeige.ActiveRow Is Nothing) Then
                        SL_UST = iBSInt(ugAnzeige.ActiveRow.Cells("SL_UST").Value)
                    End If
                    ' Re-reading the record throws away any unsaved edits made at level 2, and it
                    ' happens before the level is set back to 1 so the field fills are not taken
                    ' as new edits.
                    LeseGLSL_UST(SL_UST)
                    Me.iBSEbene = 1
                    Me.Ebene()
                Case Is = 99
                    ' The search is cancelled and the level reset before re-reading, in the
                    ' reverse order of level 2, so that Init_Suchen can first restore the mask it
                    ' prepared for searching.
                    Init_Suchen("ABBRUCH")
                    Me.iBSEbene = 1
                    Me.Ebene()
                    If Not (ugAnzeige.ActiveRow Is Nothing) Then
                        SL_UST = iBSInt(ugAnzeige.ActiveRow.Cells("SL_UST").Value)
                    End If
                    LeseGLSL_UST(SL_UST)
            End Select
        Catch ex As Exception
            ' The exception is not rethrown; a Fehlermeldung is built from the current stack trace
            ' and the exception, and the handler then ends. The same pattern closes every handler
            ' in this class.
            Dim st As New StackTrace()
            Dim fehler As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Starts a new key: marks the variant as new, drops the grid selection so no row is tied to
    ''' the form, and either keeps the shown values as a template (uchkNeuKopieren checked) or
    ''' resets every field to its defaults.
    ''' </summary>
    Private Sub btnNeu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNeu.Click
        Try
            Me.iBSVariante = iBSForm.iBSEnumVariante.Neu
            ' Clearing ActiveRow first keeps btnEnde and the save routine from treating the
            ' previously selected key as the record being edited.
            ugAnzeige.ActiveRow = Nothing
            ugAnzeige.Selected.Rows.Clear()
            ''*** Code for new steuerschlüssel///
            If uchkNeuKopieren.Checked = True Then
                ' Felder nicht löschen
            Else ' alle Felder löschen
                ' Events are suppressed so that clearing the fields does not reach
                ' uFelder_ValueChanged, which at level 1 would otherwise switch levels or wipe the
                ' fields again.
                Me.KeineEvents = True
                uneSL_UST.Value = vbNullString
                uteBEZ.Value = vbNullString
                uneKTO_STEUER.Value = vbNullString
                uneBELA_STEUER.Value = vbNullString
                uneNUM1.Value = vbNullString
                uneKTO_ANZ.Value = vbNullString
                uneBELA_ANZ.Value = vbNullString
                uneKTO_ANF.Value = vbNullString
                uneBELA_ANF.Value = vbNullString
                uneKTO_WERW_EUST.Value = vbNullString
                uneBELA_WERW_EUST.Value = vbNullString
                uneNUM4.Value = vbNullString
                uneNUM5.Value = vbNullString
                uneKTO_SKONTO.Value = vbNullString
                uneBELA_SKONTO.Value = vbNullString
                uneKTO_AB.Value = vbNullString
                uneBELA_AB.Value = vbNullString
                unePROZ_AB.Value = vbNullString
                uneSATZ.Value = vbNullString
                ' The defaults are type 1 and rank 1 in the combos, 0 in the option sets, "N" for
                ' KZ_SPERRE and KZ_ERKL_ST checked; all other fields start empty.
                ucboART.Value = 1
                ucboRNG.Value = 1
                uosNUM2.Value = 0
                uosKZ_SPERRE.Value = "N"
                uosNUM6.Value = 0
                uosNUM3.Value = 0
                uneKZ_VOR_BG.Value = vbNullString
                uneKZ_VOR_BG_PAR17.Value = vbNullString
                uneKZ_VOR_MWST.Value = vbNullString
                uneKZ_VOR_VST.Value = vbNullString
                uneKZ_VOR_VST_PAR17.Value = vbNullString
                uchkKZ_VOR_ST.Checked = False
                uchkKZ_VOR_NUR_GRUNDLAGE.Checked = False
                uneKZ_ERKL_BG.Value = vbNullString
                uneKZ_ERKL_MWST.Value = vbNullString
                uneKZ_ERKL_VST.Value = vbNullString
                uchkKZ_ERKL_ST.Checked = True
                ucboZM_UMSATZART.Value = vbNullString
                uchkFUER_KASSENBUCH.Checked = False

                '*****Code für USTNachschaSLT///
                'beim Anklicken des Buttons Neu  
                'muss der Inhalt des 
                'Feldes für Abzugsmarke wieder frei geschaltet werden.
                '*****
                unePROZ_AB.ReadOnly = False
                uneSATZ.ReadOnly = False
                ' Empty markers mean that the password check in uFelder_ValueChanged is not
                ' triggered for these option sets while a new key is being entered.
                uosNUM6.iBSMerkmal01 = ""
                uosNUM3.iBSMerkmal01 = ""
                Me.KeineEvents = False
            End If
            ' Edit level 2 is entered in both branches, so a copied key can be saved under a new
            ' number after only SL_UST is changed.
            Me.iBSEbene = 2
            Me.Ebene()
            uneSL_UST.Focus()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fehler As New Fehlermeldung(st, ex, False, "")
        Finally
            ' Resetting the flag here as well means that an exception during clearing cannot leave
            ' every change handler switched off.
            Me.KeineEvents = False
        End Try
    End Sub
#End Region

#Region "ValueChanged Events"
    ''' <summary>
    ''' Fills the description box beside an account field when that field loses focus. The sender is
    ''' mapped to its paired text editor, and the description is looked up by SACH_KTO_BEZ with the
    ''' value converted to Long.
    ''' </summary>
    Private Sub uneKTO_Felder_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
uneKTO_STEUER.Validated, _
uneKTO_ANZ.Validated, _
uneKTO_ANF.Validated, _
uneKTO_WERW_EUST.Validated, _
uneNUM4.Validated, _
uneKTO_SKONTO.Validated, _
uneKTO_AB.Validated
        Try
            ' DirectCast throws if a handled control is not an iBSuNumericEditor; the Catch block
            ' then reports it and the description is left unchanged.
            Dim lOSCCA As iBSuNumericEditor = DirectCast(sender, iBSuNumericEditor)
            Dim lOSBCA As iBSuTextEditor = Nothing
            If sender Is uneKTO_STEUER Then
                lOSBCA = uteKTO_STEUER_BEZ
            ElseIf sender Is uneKTO_ANZ Then
                lOSBCA = uteKTO_ANZ_BEZ
            ElseIf sender Is uneKTO_ANF Then
                lOSBCA = uteKTO_ANF_BEZ
            ElseIf sender Is uneKTO_WERW_EUST Then
                lOSBCA = uteKTO_WERW_EUST_BEZ
            ElseIf sender Is uneNUM4 Then
                lOSBCA = uteNUM4_BEZ
            ElseIf sender Is uneKTO_SKONTO Then
                lOSBCA = uteKTO_SKONTO_BEZ
            ElseIf sender Is uneKTO_AB Then
                lOSBCA = uteKTO_AB_BEZ
            End If

            ' Only the seven listed editors have a partner, so for any other sender nothing is
            ' written.
            If Not lOSBCA Is Nothing Then
                lOSBCA.Text = SACH_KTO_BEZ(iBSLng(lOSCCA.Value))
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fehler As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Counterpart of the account handler for the BELA fields, including uneNUM1 and uneNUM5. Here
    ''' the lookup is BELA_BEZ with the value converted to Integer rather than Long.
    ''' </summary>
    Private Sub uneBELA_Felder_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
uneBELA_STEUER.Validated, _
uneNUM1.Validated, _
uneBELA_ANZ.Validated, _
uneBELA_ANF.Validated, _
uneBELA_WERW_EUST.Validated, _
uneNUM5.Validated, _
uneBELA_SKONTO.Validated, _
uneBELA_AB.Validated
        Try
            Dim lOSCCA As iBSuNumericEditor = DirectCast(sender, iBSuNumericEditor)
            Dim lOSBCA As iBSuTextEditor = Nothing
            If sender Is uneBELA_STEUER Then
                lOSBCA = uteBELA_STEUER_BEZ
            ElseIf sender Is uneNUM1 Then
                lOSBCA = uteNUM1_BEZ
            ElseIf sender Is uneBELA_ANZ Then
                lOSBCA = uteBELA_ANZ_BEZ
            ElseIf sender Is uneBELA_ANF Then
                lOSBCA = uteBELA_ANF_BEZ
            ElseIf sender Is uneBELA_WERW_EUST Then
                lOSBCA = uteBELA_WERW_EUST_BEZ
            ElseIf sender Is uneNUM5 Then
                lOSBCA = uteNUM5_BEZ
            ElseIf sender Is uneBELA_SKONTO Then
                lOSBCA = uteBELA_SKONTO_BEZ
            ElseIf sender Is uneBELA_AB Then
                lOSBCA = uteBELA_AB_BEZ
            End If

            If Not lOSBCA Is Nothing Then
                lOSBCA.Text = BELA_BEZ(iBSInt(lOSCCA.Value))
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fehler As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Stores the option value held on entry in iBSMerkmal01, which uFelder_ValueChanged treats as
    ''' the original value to protect. For a new key the marker stays empty, so no password is
    ''' asked.
    ''' </summary>
    Private Sub uosNUM3_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uosNUM3.Enter
        Try
            uosNUM3.iBSMerkmal01 = ""
            If Not (Me.iBSVariante = iBSForm.iBSEnumVariante.Neu) Then
                uosNUM3.iBSMerkmal01 = iBSStr(uosNUM3.Value)
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fehler As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same entry handler for uosNUM6: it saves the current value as the protected original unless
    ''' a new key is being entered.
    ''' </summary>
    Private Sub uosNUM6_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uosNUM6.Enter
        Try
            uosNUM6.iBSMerkmal01 = ""
            If Not (Me.iBSVariante = iBSForm.iBSEnumVariante.Neu) Then
                uosNUM6.iBSMerkmal01 = iBSStr(uosNUM6.Value)
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fehler As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Common change handler for all detail fields. It first enforces the password guard on uosNUM3
    ''' and uosNUM6. At level 1 it then either switches to edit mode when a key is loaded, or undoes
    ''' the input when there is none.
    ''' </summary>
    Private Sub uFelder_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles uteBEZ.ValueChanged _
    , uneKTO_ANZ.ValueChanged _
    , uneKTO_ANF.ValueChanged _
    , uneKTO_WERW_EUST.ValueChanged _
    , uneNUM4.ValueChanged _
    , uneKTO_SKONTO.ValueChanged _
    , uneKTO_STEUER.ValueChanged _
    , uneKTO_AB.ValueChanged _
    , uosNUM3.ValueChanged _
    , uosNUM6.ValueChanged _
    , uosKZ_SPERRE.ValueChanged _
    , uosNUM2.ValueChanged _
    , uneNUM1.ValueChanged _
    , uneBELA_AB.ValueChanged _
    , uneBELA_ANZ.ValueChanged _
    , uneBELA_ANF.ValueChanged _
    , uneBELA_WERW_EUST.ValueChanged _
    , uneNUM5.ValueChanged _
    , uneBELA_SKONTO.ValueChanged _
    , uneBELA_STEUER.ValueChanged _
        , uneSATZ.ValueChanged _
        , unePROZ_AB.ValueChanged _
        , ucboRNG.ValueChanged _
        , ucboART.ValueChanged _
        , uneKZ_VOR_MWST.ValueChanged _
        , uneKZ_VOR_VST.ValueChanged _
        , uneKZ_VOR_BG.ValueChanged _
        , uneKZ_ERKL_MWST.ValueChanged _
        , uneKZ_ERKL_VST.ValueChanged _
        , uneKZ_ERKL_BG.ValueChanged _
        , ucboZM_UMSATZART.ValueChanged _
        , uneKZ_VOR_VST_PAR17.ValueChanged _
        , uneKZ_VOR_BG_PAR17.ValueChanged
        Dim lOSCCA As iBSuNumericEditor = Nothing
        Try
            ' Changes made by code under KeineEvents return here, before the password check and
            ' the level switch.
            If Me.KeineEvents Then Exit Sub
            ' A non-empty marker means the field held a stored value when it was entered, so the
            ' change needs a password.
            If sender Is uosNUM6 AndAlso iBSStr(Me.uosNUM6.iBSMerkmal01) <> "" Then
                ' If PW_OK() fails, the saved original is written back with events off so that
                ' this handler does not run again for the restore. For example, with marker "1"
                ' and the user choosing 0, the value returns to 1.
                If PW_OK() = False Then
                    Me.KeineEvents = True
                    uosNUM6.Value = iBSInt(uosNUM6.iBSMerkmal01)
                    Me.KeineEvents = False
                Else
                    ' After a successful password the marker is cleared, so further changes to
                    ' this field do not ask again until the field is entered anew.
                    uosNUM6.iBSMerkmal01 = ""
                End If
            ElseIf sender Is uosNUM3 AndAlso iBSStr(Me.uosNUM3.iBSMerkmal01) <> "" Then
                If PW_OK() = False Then
                    Me.KeineEvents = True
                    uosNUM3.Value = iBSInt(uosNUM3.iBSMerkmal01)
                    Me.KeineEvents = False
                Else
                    uosNUM3.iBSMerkmal01 = ""
                End If
            End If
            '*****Code für USTNachschaSLT///
            'In Neuanlage der Steuerschlüssel
            'muss der Gruppenschlüssel im Klappfeld so wie
            'die vollständige Abzugsmarke im entsprechenden Klappschlüssel auswählbar sein.
            '*****

            If Me.iBSEbene < 2 Then
                ' A key greater than 0 counts as a loaded record; the first edit then moves the
                ' form to level 2.
                If iBSInt(uneSL_UST.Value) > 0 Then
                    Me.iBSEbene = 2
                    Ebene()
                    If TypeOf (sender) Is iBSuNumericEditor Then
                        lOSCCA = DirectCast(sender, iBSuNumericEditor)
                    End If
                    ' The description beside the edited account or BELA field is cleared because
                    ' it no longer matches the new number; the Validated handlers fill it again
                    ' when the field is left.
                    If sender Is uneKTO_STEUER Then
                        uteKTO_STEUER_BEZ.Text = ""
                    ElseIf sender Is uneBELA_STEUER Then
                        uteBELA_STEUER_BEZ.Text = ""
                    ElseIf sender Is uneNUM1 Then
                        uteNUM1_BEZ.Text = ""
                    ElseIf sender Is uneKTO_ANZ Then
                        uteKTO_ANZ_BEZ.Text = ""
                    ElseIf sender Is uneBELA_ANZ Then
                        uteBELA_ANZ_BEZ.Text = ""
                    ElseIf sender Is uneKTO_ANF Then
                        uteKTO_ANF_BEZ.Text = ""
                    ElseIf sender Is uneBELA_ANF Then
                        uteBELA_ANF_BEZ.Text = ""
                    ElseIf sender Is uneKTO_WERW_EUST Then
                        uteKTO_WERW_EUST_BEZ.Text = ""
                    ElseIf sender Is uneBELA_WERW_EUST Then
                        uteBELA_WERW_EUST_BEZ.Text = ""
                    ElseIf sender Is uneNUM4 Then
                        uteNUM4_BEZ.Text = ""
                    ElseIf sender Is uneNUM5 Then
                        uteNUM5_BEZ.Text = ""
                    ElseIf sender Is uneKTO_SKONTO Then
                        uteKTO_SKONTO_BEZ.Text = ""
                    ElseIf sender Is uneBELA_SKONTO Then
                        uteBELA_SKONTO_BEZ.Text = ""
                    ElseIf sender Is uneKTO_AB Then
                        uteKTO_AB_BEZ.Text = ""
                    ElseIf sender Is uneBELA_AB Then
                        uteBELA_AB_BEZ.Text = ""
                    End If
                Else
                    ' With no key loaded, the input is wiped at once, which makes the detail
                    ' fields effectively read-only in browse mode until a key is shown.
                    If TypeOf (sender) Is iBSuNumericEditor Then
                        lOSCCA = DirectCast(sender, iBSuNumericEditor)
                        ' Resetting the editor raises ValueChanged again, and that call takes this
                        ' same branch while the level is still below 2.
                        lOSCCA.Text = Nothing
                    ElseIf TypeOf (sender) Is iBSuTextEditor Then
                        Dim lOSTCA As iBSuTextEditor = DirectCast(sender, iBSuTextEditor)
                        lOSTCA.Text = ""
                    ElseIf TypeOf (sender) Is iBSuDateTimeEditor Then
                        Dim lOSDCA As iBSuDateTimeEditor = DirectCast(sender, iBSuDateTimeEditor)
                        lOSDCA.Value = vbNullString
                    ElseIf TypeOf (sender) Is iBSuOptionSet Then
                        Dim lOSOCA As iBSuOptionSet = DirectCast(sender, iBSuOptionSet)
                        lOSOCA.Value = vbNullString
                    ElseIf TypeOf (sender) Is iBSuCombo Then
                        Dim lOSCMB As iBSuCombo = DirectCast(sender, iBSuCombo)
                        lOSCMB.Value = vbNullString
                    End If
                End If
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fehler As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Check-box version of the level switch: at level 1 a change enters edit mode if a key is
    ''' loaded, and otherwise the box is unchecked again.
    ''' </summary>
    Private Sub uchkFelder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uchkKZ_VOR_NUR_GRUNDLAGE.CheckedChanged, uchkKZ_VOR_ST.CheckedChanged, uchkKZ_ERKL_ST.CheckedChanged, uchkFUER_KASSENBUCH.CheckedChanged
        Try
            If KeineEvents Then Exit Sub
            If Me.iBSEbene < 2 Then
                If iBSInt(uneSL_UST.Value) > 0 Then
                    Me.iBSEbene = 2
                    Ebene()
                Else
                    ' Unchecking raises CheckedChanged again, and that call also ends here. An
                    ' attempt to check a box without a key therefore leaves it unchecked.
                    Dim lOSXCA As iBSuCheckEditor = DirectCast(sender, iBSuCheckEditor)
                    lOSXCA.Checked = False
                End If
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fehler As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

#End Region

#Region "Speichern"
    ''' <summary>
    ''' Save button: at level 2 it validates, writes the key in a transaction, updates the buffer
    ''' dtHISL_UST and the grid, re-reads the key and returns to level 1. At level 99 it runs the
    ''' search instead.
    ''' </summary>
    Private Sub btnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click
        Dim HIGlSl As DataRow = Nothing
        Dim ADDok As Boolean = True
        Dim SL_UST As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Only new and changed records are written; other variants at level 2 get the
            ' "Ungültige Funktion" message but still fall through to reselecting the row and
            ' leaving edit mode.
            If Me.iBSEbene = 2 Then ' Ebene 2 => Neuanlage,Änderung
                If Me.iBSVariante = iBSEnumVariante.Neu OrElse Me.iBSVariante = iBSEnumVariante.Aendern Then
                    ' A failed check leaves the form at level 2 with the input intact. The Finally
                    ' block still restores the cursor.
                    If Not (Pruefungen()) Then Exit Sub
                    ' The transaction must exist before SchreibeGLSL_UST runs, and it is committed
                    ' or rolled back here according to that method's Boolean result.
                    transPGM = Me.cnnPGM.BeginTransaction

                    If SchreibeGLSL_UST(iBSInt(uneSL_UST.Value)) Then
                        transPGM.Commit()
                    Else
                        ' On a failed write the form stays in edit mode with focus on the key, so
                        ' the user can correct the number and save again.
                        transPGM.Rollback()
                        uneSL_UST.Focus()
                        Exit Sub
                    End If

                    If ADDok = True Then
                        ' After a successful write, a new key gets its own buffer row whose SL_UST
                        ' is taken from drGLSL_UST, and the grid sort is refreshed so the row
                        ' moves to its sorted place.
                        If Me.iBSVariante = iBSEnumVariante.Neu Then
                            ' neuen SL_UST in DB-Puffer einsortieren
                            HIGlSl = Me.dtHISL_UST.NewRow
                            HIGlSl.Item("SL_UST") = iBSInt(drGLSL_UST.Item("SL_UST"))

                            Me.dtHISL_UST.Rows.Add(HIGlSl)

                            Dim lOBND As UltraGridBand = Me.ugAnzeige.DisplayLayout.Bands(0)
                            lOBND.SortedColumns.RefreshSort(False)
                        ElseIf Me.iBSVariante = iBSEnumVariante.Aendern Then
                            ' For a change, the buffer row with the same SL_UST as the key field
                            ' is searched linearly. Only the first match is used.
                            For I As Integer = 0 To Me.dtHISL_UST.Rows.Count - 1
                                If iBSInt(Me.dtHISL_UST.Rows(I).Item("SL_UST")) = iBSInt(uneSL_UST.Value) Then
                                    HIGlSl = Me.dtHISL_UST.Rows(I)
                                    Exit For
                                End If
                            Next
                        End If

                        ' Datenpuffer aktualisieren
                        Dim loDCO As DataColumn
                        ' Only the columns that exist in both dtHISL_UST and dtGLSL_UST are
                        ' copied, so buffer-only columns keep their values.
                        For Each loDCO In dtHISL_UST.Columns
                            If dtGLSL_UST.Columns.Contains(loDCO.ColumnName) Then
                                HIGlSl.Item(loDCO.ColumnName) = drGLSL_UST.Item(loDCO.ColumnName)
                            End If
                        Next
                    Else
                        MessageBox.Show("Der Satz wurde nicht gespeichert. Bitte wiederholen Sie den Vorgang", Me.Text, MessageBoxButtons.OK)
                    End If

                Else
                    MessageBox.Show("Ungültige Funktion", Me.Text, MessageBoxButtons.OK)
                End If
                ' The saved key is reselected in the grid by matching SL_UST, so that btnEnde and
                ' later edits refer to the right row.
                ugAnzeige.ActiveRow = Nothing
                ugAnzeige.Selected.Rows.Clear()
                For I As Integer = 0 To ugAnzeige.Rows.Count - 1
                    If iBSInt(ugAnzeige.Rows(I).Cells("SL_UST").Value) = iBSInt(uneSL_UST.Value) Then
                        ugAnzeige.Rows(I).Activated = True
                        ugAnzeige.ActiveRow.Selected = True
                        Exit For
                    End If
                Next
                ' The record is re-read after saving, so the form shows what LeseGLSL_UST returns
                ' for the key rather than the values that were typed.
                If Me.iBSVariante = iBSEnumVariante.Aendern OrElse Me.iBSVariante = iBSEnumVariante.Neu Then
                    LeseGLSL_UST(iBSInt(uneSL_UST.Value))
                End If

                Me.iBSEbene = 1
                Me.Ebene()
                uneSL_UST.Focus()
            ElseIf Me.iBSEbene = 99 Then
                'Suchen
                LadeHISL_UST()
                ' The search results are loaded first, then the search mask is cancelled and
                ' browse mode restored, and finally the first row of the re-sorted grid is
                ' activated if any rows were found.
                Init_Suchen("ABBRUCH")
                Me.iBSEbene = 1
                Me.Ebene()
                If ugAnzeige.Rows.Count > 0 Then
                    Dim loUBA As UltraGridBand = ugAnzeige.DisplayLayout.Bands(0)
                    loUBA.SortedColumns.RefreshSort(False)
                    ugAnzeige.Rows(0).Activate()
                    ugAnzeige.ActiveRow.Selected = True
                End If
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fehler As New Fehlermeldung(st, ex, False, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region "Menu Items"
    ''' <summary>
    ''' Puts the form into search mode (level 99): the key field is emptied and
    ''' Init_Suchen("SUCHEN") prepares the mask before Ebene() applies the new level.
    ''' </summary>
    Private Sub tsmiMaskeSuchen_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles tsmiMaskeSuchen.Click
        Try
            ' Events stay off while the key is cleared; otherwise the ValueChanged handlers could
            ' react to the empty key at the old level.
            Me.KeineEvents = True
            Me.iBSEbene = 99
            uneSL_UST.Value = Nothing
            Me.Init_Suchen("SUCHEN")
            Me.Ebene()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fehler As New Fehlermeldung(st, ex, False, "")
        Finally
            Me.KeineEvents = False
        End Try

    End Sub
#End Region

#Region "ToolStrip Click Event"

    ''' <summary>
    ''' The toolbar button delegates to the menu item, so both entry points share one code path.
    ''' </summary>
    Private Sub tsbSuchen_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles tsbSuchen.Click
        Try
            Me.tsmiMaskeSuchen.PerformClick()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fehler As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

#End Region

#Region "Combo Initialize Layout"
    ''' <summary>
    ''' Sets up the tax-type combo: headers are hidden, the numeric ART value is shown through a
    ''' value list as a type name, and every other column is hidden.
    ''' </summary>
    Private Sub ucboART_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboART.InitializeLayout
        Dim lvlLofilter As ValueList

        e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
        e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Bands(0).ColHeadersVisible = False
        e.Layout.Bands(0).HeaderVisible = False
        e.Layout.Override.HeaderStyle = HeaderStyle.Standard
        lvlLofilter = New Infragistics.Win.ValueList

        ' Stored codes 1 to 6 map to the names shown; a stored code outside this range has no
        ' entry in the list.
        lvlLofilter.ValueListItems.Add(1, "Mehrwertsteuer")
        lvlLofilter.ValueListItems.Add(2, "Vorsteuer")
        lvlLofilter.ValueListItems.Add(3, "Warenerwerbssteuer")
        lvlLofilter.ValueListItems.Add(4, "Mehrwertsteuer aus Bauleistungen")
        lvlLofilter.ValueListItems.Add(5, "Mehrwertsteuer ohne Buchung")
        lvlLofilter.ValueListItems.Add(6, "Vorsteuer ohne Buchung")

        Dim lOSCCA As UltraGridColumn
        For Each lOSCCA In e.Layout.Bands(0).Columns
            Select Case lOSCCA.Key.ToUpper
                Case "ART"
                    ' The width is set to 1 before auto-resize, so the final width follows the
                    ' text of the visible rows rather than any earlier width.
                    lOSCCA.Width = 1
                    lOSCCA.ValueList = lvlLofilter
                    lOSCCA.PerformAutoResize(PerformAutoSizeType.VisibleRows)
                    lOSCCA.CellAppearance.TextHAlign = HAlign.Left
                    lOSCCA.Header.Appearance.TextHAlign = HAlign.Left
                Case Else
                    ' All columns except ART are hidden, so the drop-down shows a single column of
                    ' type names.
                    lOSCCA.Hidden = True
            End Select
        Next
        Dim lINX As Integer = 0
        ' Position den einzelnen Spalten zuweisen
        e.Layout.Bands(0).Columns("ART").Header.VisiblePosition = lINX
        lINX += 1

    End Sub
#End Region


End Class
