' Reacts to edits on the form's input fields for three record areas (FS, UST1TG, SB) and to
' archive-cell buttons in two grids. The value-change handlers share one pattern: they stop when
' KeineEvents is set or the backing table has no rows. Otherwise, below level 2, they either raise
' iBSEbene to 2 and call Ebene() when the current record's LFDNR is positive, or undo the edit by
' clearing the changed control. FS and UST1TG both check dtGLFREISTELLUNG, and SB checks
' dtGLBESCHEINIGUNG. The archive buttons choose the ELO or Starke call from GLDLLVar.Archivsystem,
' and other archive systems get no action.
Partial Public Class GLSUBVERW
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Parameter"
#Region "Public"
#End Region
#Region "Private"

#End Region
#Region "Properties"

#End Region
#End Region
#Region "Variablen"
#End Region
#Region "Controls"
#End Region
#Region "Methoden"
#End Region
#Region "Events"
#End Region
#Region "Funktionen"


    ''' <summary>
    ''' The enabling of FS controls by FS_ART runs before the KeineEvents guard, so it also applies
    ''' while KeineEvents is set.
    ''' </summary>
    Private Sub FS_Felder_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uteFS_IDENT_ARCHIV.ValueChanged, uteFS_STEUER_NR.ValueChanged, uosFS_ART.ValueChanged, uneFS_FIN_NR.ValueChanged, ucboFS_FREIBETRAG.ValueChanged, ucboFS_FIRMA.ValueChanged, udteFS_GUELTIG_VON.ValueChanged, udteFS_GUELTIG_BIS.ValueChanged, ucboFS_BUNDESLAND.ValueChanged, uteFS_SICHERHEITS_NR.ValueChanged
        Try
            ' "J" enables only uteFS_SICHERHEITS_NR, and "N" enables the company and allowance
            ' groups but not the security number. Nothing or any other value disables all three.
            If sender Is uosFS_ART Then
                If uosFS_ART.Value Is Nothing Then
                    grpFS_Firma.Enabled = False
                    uteFS_SICHERHEITS_NR.Enabled = False
                    grpFS_Freibetrag.Enabled = False
                Else
                    If uosFS_ART.Value.ToString = "J" Then
                        grpFS_Firma.Enabled = False
                        uteFS_SICHERHEITS_NR.Enabled = True
                        grpFS_Freibetrag.Enabled = False
                    ElseIf uosFS_ART.Value.ToString = "N" Then
                        grpFS_Firma.Enabled = True
                        uteFS_SICHERHEITS_NR.Enabled = False
                        grpFS_Freibetrag.Enabled = True
                    Else
                        grpFS_Firma.Enabled = False
                        uteFS_SICHERHEITS_NR.Enabled = False
                        grpFS_Freibetrag.Enabled = False
                    End If
                End If
            End If

            ' From here on, changes made while KeineEvents is true, or with no row in
            ' dtGLFREISTELLUNG, neither switch the level nor get cleared.
            If KeineEvents Then Return
            If dtGLFREISTELLUNG.Rows.Count = 0 Then Return

            ' Below level 2, an edit counts as valid only for an existing record, meaning
            ' uneFS_LFDNR converts to more than 0. Otherwise the new value is thrown away by
            ' clearing the sender, so no field keeps input without a record behind it.
            If iBSEbene < 2 Then
                If iBSInt(uneFS_LFDNR.Value) > 0 Then
                    iBSEbene = 2
                    Ebene()
                Else
                    ' Numeric and text editors are cleared through Text, and date, combo and
                    ' option controls through Value. A sender of any other type keeps its value.
                    If TypeOf sender Is CYLARIA.ENTW.iBS.iBSuNumericEditor Then
                        Dim Feld As CYLARIA.ENTW.iBS.iBSuNumericEditor = CType(sender, CYLARIA.ENTW.iBS.iBSuNumericEditor)
                        Feld.Text = Nothing
                    ElseIf TypeOf sender Is CYLARIA.ENTW.iBS.iBSuTextEditor Then
                        Dim Feld As CYLARIA.ENTW.iBS.iBSuTextEditor = CType(sender, CYLARIA.ENTW.iBS.iBSuTextEditor)
                        Feld.Text = ""
                    ElseIf TypeOf sender Is CYLARIA.ENTW.iBS.iBSuDateTimeEditor Then
                        Dim Feld As CYLARIA.ENTW.iBS.iBSuDateTimeEditor = CType(sender, CYLARIA.ENTW.iBS.iBSuDateTimeEditor)
                        Feld.Value = Nothing
                    ElseIf TypeOf sender Is CYLARIA.ENTW.iBS.iBSuCombo Then
                        Dim Feld As CYLARIA.ENTW.iBS.iBSuCombo = CType(sender, CYLARIA.ENTW.iBS.iBSuCombo)
                        Feld.Value = Nothing
                    ElseIf TypeOf sender Is CYLARIA.ENTW.iBS.iBSuOptionSet Then
                        Dim Feld As CYLARIA.ENTW.iBS.iBSuOptionSet = CType(sender, CYLARIA.ENTW.iBS.iBSuOptionSet)
                        Feld.Value = Nothing
                    End If
                End If
            End If

            ' Also runs at level 2 or higher and after a field was cleared. A new FS_ART sets the
            ' company combo to 0, and a new FIN_NR empties its text and the state combo, so stale
            ' dependent values do not remain.
            If sender Is uosFS_ART Then
                ucboFS_FIRMA.Value = 0
            ElseIf sender Is uneFS_FIN_NR Then
                uteFS_T_FIN_NR.Text = ""
                ucboFS_BUNDESLAND.Value = Nothing
            End If
        Catch ex As Exception
            ' The error goes to Fehlermeldung with the current stack trace and is not rethrown.
            ' Steps already done before the failure stay in effect.
            Dim myST As New StackTrace
            Dim Fehler As New Fehlermeldung(myST, ex, False, "")

        End Try
    End Sub

    ''' <summary>
    ''' Same guard and level logic as the FS handler, including the check on dtGLFREISTELLUNG, but
    ''' without any enabling rules. It checks uneUST1TG_LFDNR to decide whether the record exists.
    ''' </summary>
    Private Sub UST1TG_Felder_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uteUST1TG_STEUER_NR.ValueChanged, uneUST1TG_FIN_NR.ValueChanged, udteUST1TG_GUELTIG_VON.ValueChanged, udteUST1TG_GUELTIG_BIS.ValueChanged, ucboUST1TG_BUNDESLAND.ValueChanged
        Try
            If KeineEvents Then Return
            If dtGLFREISTELLUNG.Rows.Count = 0 Then Return

            If iBSEbene < 2 Then
                If iBSInt(uneUST1TG_LFDNR.Value) > 0 Then
                    iBSEbene = 2
                    Ebene()
                Else
                    If TypeOf sender Is CYLARIA.ENTW.iBS.iBSuNumericEditor Then
                        Dim Feld As CYLARIA.ENTW.iBS.iBSuNumericEditor = CType(sender, CYLARIA.ENTW.iBS.iBSuNumericEditor)
                        Feld.Text = Nothing
                    ElseIf TypeOf sender Is CYLARIA.ENTW.iBS.iBSuTextEditor Then
                        Dim Feld As CYLARIA.ENTW.iBS.iBSuTextEditor = CType(sender, CYLARIA.ENTW.iBS.iBSuTextEditor)
                        Feld.Text = ""
                    ElseIf TypeOf sender Is CYLARIA.ENTW.iBS.iBSuDateTimeEditor Then
                        Dim Feld As CYLARIA.ENTW.iBS.iBSuDateTimeEditor = CType(sender, CYLARIA.ENTW.iBS.iBSuDateTimeEditor)
                        Feld.Value = Nothing
                    ElseIf TypeOf sender Is CYLARIA.ENTW.iBS.iBSuCombo Then
                        Dim Feld As CYLARIA.ENTW.iBS.iBSuCombo = CType(sender, CYLARIA.ENTW.iBS.iBSuCombo)
                        Feld.Value = Nothing
                    ElseIf TypeOf sender Is CYLARIA.ENTW.iBS.iBSuOptionSet Then
                        Dim Feld As CYLARIA.ENTW.iBS.iBSuOptionSet = CType(sender, CYLARIA.ENTW.iBS.iBSuOptionSet)
                        Feld.Value = Nothing
                    End If
                End If
            End If

            ' Changing the UST1TG FIN_NR clears its text and state combo. This is skipped when an
            ' earlier guard returned.
            If sender Is uneUST1TG_FIN_NR Then
                uteUST1TG_T_FIN_NR.Text = ""
                ucboUST1TG_BUNDESLAND.Value = Nothing
            End If
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim Fehler As New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Filters the SB type drop-down. This happens only when EinReiter is not empty: a row whose
    ''' AKTUELLE_FIRMA converts to 0 is hidden. With an empty EinReiter, every row stays visible.
    ''' </summary>
    Private Sub ucboSB_ART_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ucboSB_ART.InitializeRow
        Try
            If EinReiter <> "" Then
                If iBSInt(e.Row.Cells("AKTUELLE_FIRMA").Value) = 0 Then
                    e.Row.Hidden = True
                End If
            End If
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim Fehler As New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same guard and level pattern as the FS handler, with the row check on dtGLBESCHEINIGUNG and
    ''' uneSB_LFDNR deciding between switching level and clearing the field.
    ''' </summary>
    Private Sub SB_Felder_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucboSB_ART.ValueChanged, uteSB_LTEXT.ValueChanged, uteSB_KTEXT.ValueChanged, udteSB_GUELTIG_VON.ValueChanged, udteSB_GUELTIG_BIS.ValueChanged, udteSB_DAT_WIEDERVORLAGE.ValueChanged, udteSB_ERHALTEN_AM.ValueChanged, uteSB_BEANTRAGT_VON.ValueChanged, udteSB_BEANTRAGT_AM.ValueChanged, uneSB_BETRAG1.ValueChanged, uteSB_IDENT_ARCHIV.ValueChanged
        Try
            ' Only in the Neu variant and only for the type combo: before any guard, ugSB rows
            ' whose ART equals the chosen type are activated and expanded, and all others are
            ' collapsed. If several rows match, each is activated in turn, leaving the last match
            ' active. An empty type leaves the grid as it is.
            If iBSVariante = iBSEnumVariante.Neu AndAlso sender Is ucboSB_ART Then
                If iBSStr(ucboSB_ART.Value) <> "" Then
                    For Each Row As Infragistics.Win.UltraWinGrid.UltraGridRow In ugSB.Rows
                        If iBSStr(Row.Cells("ART").Value) = iBSStr(ucboSB_ART.Value) Then
                            Row.Activated = True
                            Row.Expanded = True
                        Else
                            Row.Expanded = False
                        End If
                    Next
                End If
            End If
            If KeineEvents Then Return
            If dtGLBESCHEINIGUNG.Rows.Count = 0 Then Return

            If iBSEbene < 2 Then
                If iBSInt(uneSB_LFDNR.Value) > 0 Then
                    iBSEbene = 2
                    Ebene()
                Else
                    If TypeOf sender Is CYLARIA.ENTW.iBS.iBSuNumericEditor Then
                        Dim Feld As CYLARIA.ENTW.iBS.iBSuNumericEditor = CType(sender, CYLARIA.ENTW.iBS.iBSuNumericEditor)
                        Feld.Text = Nothing
                    ElseIf TypeOf sender Is CYLARIA.ENTW.iBS.iBSuTextEditor Then
                        Dim Feld As CYLARIA.ENTW.iBS.iBSuTextEditor = CType(sender, CYLARIA.ENTW.iBS.iBSuTextEditor)
                        Feld.Text = ""
                    ElseIf TypeOf sender Is CYLARIA.ENTW.iBS.iBSuDateTimeEditor Then
                        Dim Feld As CYLARIA.ENTW.iBS.iBSuDateTimeEditor = CType(sender, CYLARIA.ENTW.iBS.iBSuDateTimeEditor)
                        Feld.Value = Nothing
                    ElseIf TypeOf sender Is CYLARIA.ENTW.iBS.iBSuCombo Then
                        Dim Feld As CYLARIA.ENTW.iBS.iBSuCombo = CType(sender, CYLARIA.ENTW.iBS.iBSuCombo)
                        Feld.Value = Nothing
                    ElseIf TypeOf sender Is CYLARIA.ENTW.iBS.iBSuOptionSet Then
                        Dim Feld As CYLARIA.ENTW.iBS.iBSuOptionSet = CType(sender, CYLARIA.ENTW.iBS.iBSuOptionSet)
                        Feld.Value = Nothing
                    End If
                End If
            End If
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim Fehler As New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Only the XIDENT_ARCHIV button column is handled. The row's IDENT_ARCHIV value picks the
    ''' document.
    ''' </summary>
    Private Sub ugFS_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ugFS.ClickCellButton
        Try
            Select Case e.Cell.Column.Key.ToUpper
                Case "XIDENT_ARCHIV"
                    ' This test must stay ahead of the plain ELO branch. With ELO plus ELO_mitSDS,
                    ' an ident not starting with "DMS-" opens no document. For example, an ident
                    ' starting "DMS-" fails this test and reaches the ELO call below.
                    If iBSVariable.GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.ELO AndAlso iBSVariable.GLDLLVar.ELO_mitSDS AndAlso Not iBSStr(e.Cell.Row.Cells("IDENT_ARCHIV").Value).StartsWith("DMS-") Then
                    ElseIf iBSVariable.GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.ELO Then
                        ' For ELO, the ident is passed with zeros for the five numeric arguments
                        ' and an empty final string.
                        DMSAllgemein.DMSDokumentAnzeigen(iBSStr(e.Cell.Row.Cells("IDENT_ARCHIV").Value), 0, 0, 0, 0, 0, "")
                    ElseIf iBSVariable.GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.Starke Then
                        ' For Starke, the current company from GLDLLVar.Firma goes along with the
                        ' ident.
                        DMSStarke.DMSStarkeFSSB(iBSVariable.GLDLLVar.Firma, iBSStr(e.Cell.Row.Cells("IDENT_ARCHIV").Value))
                    End If
            End Select
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim Fehler As New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the FS grid, this handler has no ELO_mitSDS or "DMS-" check. With ELO set, any ident
    ''' goes to DMSDokumentAnzeigen.
    ''' </summary>
    Private Sub ugUST1TG_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ugUST1TG.ClickCellButton
        Try
            Select Case e.Cell.Column.Key.ToUpper
                Case "XIDENT_ARCHIV"
                    If iBSVariable.GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.ELO Then
                        DMSAllgemein.DMSDokumentAnzeigen(iBSStr(e.Cell.Row.Cells("IDENT_ARCHIV").Value), 0, 0, 0, 0, 0, "")
                    ElseIf iBSVariable.GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.Starke Then
                        DMSStarke.DMSStarkeFSSB(iBSVariable.GLDLLVar.Firma, iBSStr(e.Cell.Row.Cells("IDENT_ARCHIV").Value))
                    End If
            End Select
        Catch ex As Exception
            ' Failures are reported through Fehlermeldung and not rethrown, so a failed archive
            ' call leaves the grid usable.
            Dim myST As New StackTrace
            Dim Fehler As New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub
#End Region

End Class
