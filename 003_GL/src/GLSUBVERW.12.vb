' Manages three kinds of records on a tabbed form: exemption certificates (FS), UST1TG records and
' other certificates (SB). Activating a grid row reads that record by its LFDNR, sets the form
' level to 1 and, when the archive is enabled, points the shared document viewer at the linked
' archive document. New clears the active tab's fields and sets level 2, and Save dispatches on
' the same tab key. The tax office number fields offer a lookup dialog and, once validated, fill
' in the office name and federal state. The form level MyBase.iBSEbene gates the row handlers, and
' every handler passes exceptions to Fehlermeldung instead of rethrowing.
Imports iBSVariable

Partial Public Class GLSUBVERW : Inherits CYLARIA.ENTW.iBS.iBSForm

#Disable Warning IDE0051 ' Nicht verwendete private Member entfernen
    Private Sub ugFS_AfterRowActivate(sender As Object, e As EventArgs) Handles ugFS.AfterRowActivate
        ' Level 2 is set by New, so while a record is being entered, activating a row must not
        ' overwrite the fields being edited.
        If MyBase.iBSEbene > 1 Then Exit Sub
        ' The filter row holds no record, so it has no LFDNR to read.
        If ugFS.ActiveRow.IsFilterRow = True Then Exit Sub
        Try
            LeseGLFREISTELLUNG(iBSInt(ugFS.ActiveRow.Cells("LFDNR").Value))
            MyBase.iBSEbene = 1
            Ebene()                 ' neu bei Datenbankanwendung
            ' The viewer is used when the SDS archive flag is "JA", or when ELO is the archive
            ' system with SDS enabled.
            If (GLDLLVar.SDSArchiv = "JA") OrElse (GLDLLVar.Archivsystem = enumArchivsystem.ELO AndAlso GLDLLVar.ELO_mitSDS) Then
                ' A result of 0 counts as a connected document for the trimmed IDENT_ARCHIV. The
                ' grid is then marked "ja" and the viewer opens that document. Otherwise the
                ' marker is cleared and the viewer opens empty.
                If SDSModule.TELLERIO_GetViewerConnection(GLDLLVar.SDSHandle, ugFS.ActiveRow.Cells("IDENT_ARCHIV").Value.ToString.Trim) = 0 Then
                    ugFS.ActiveRow.Cells("XIDENT_ARCHIV").Value = "ja"
                    ' The current SDSViewer_Handle is passed in and replaced by the returned one,
                    ' so later activations reuse this handle.
                    SDSViewer_Handle = SDSModule.TELLERIO_OpenViewer(GLDLLVar.SDSHandle, SDSViewer_Handle, ugFS.ActiveRow.Cells("IDENT_ARCHIV").Value.ToString.Trim, 0, 0, 1, 0)
                    SDSModule.TELLERIO_SetViewerTitle(GLDLLVar.SDSHandle, SDSViewer_Handle, "Freistellungs-Bescheinigung anzeigen")
                Else
                    ugFS.ActiveRow.Cells("XIDENT_ARCHIV").Value = DBNull.Value
                    SDSViewer_Handle = SDSModule.TELLERIO_OpenViewer(GLDLLVar.SDSHandle, SDSViewer_Handle, "", 0, 0, 0, 0)
                    SDSModule.TELLERIO_SetViewerTitle(GLDLLVar.SDSHandle, SDSViewer_Handle, "Keine Freistellungs-Bescheinigung verbunden")
                End If
                ' Commits the XIDENT_ARCHIV change to the row's data source, so the marker stays
                ' after the row loses focus.
                ugFS.ActiveRow.Update()
            End If
        Catch ex As Exception
            ' The object is built only to report the error, with a stack trace taken at this
            ' point. The handler then returns normally.
            Dim neueMeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub


    Private Sub ugUST1TG_AfterRowActivate(sender As Object, e As EventArgs) Handles ugUST1TG.AfterRowActivate
        If MyBase.iBSEbene > 1 Then Exit Sub
        If ugUST1TG.ActiveRow.IsFilterRow = True Then Exit Sub
        Try
            LeseUST1TG(iBSInt(ugUST1TG.ActiveRow.Cells("LFDNR").Value))
            MyBase.iBSEbene = 1
            Ebene()                 ' neu bei Datenbankanwendung
            ' Unlike the FS and SB tabs, only the SDS archive flag is checked here, so an
            ' ELO-with-SDS setup does not open the viewer for this tab.
            If GLDLLVar.SDSArchiv = "JA" Then
                If SDSModule.TELLERIO_GetViewerConnection(GLDLLVar.SDSHandle, ugUST1TG.ActiveRow.Cells("IDENT_ARCHIV").Value.ToString.Trim) = 0 Then
                    ugUST1TG.ActiveRow.Cells("XIDENT_ARCHIV").Value = "ja"
                    SDSViewer_Handle = SDSModule.TELLERIO_OpenViewer(GLDLLVar.SDSHandle, SDSViewer_Handle, ugUST1TG.ActiveRow.Cells("IDENT_ARCHIV").Value.ToString.Trim, 0, 0, 1, 0)
                    SDSModule.TELLERIO_SetViewerTitle(GLDLLVar.SDSHandle, SDSViewer_Handle, "Freistellungs-Bescheinigung anzeigen")
                Else
                    ugUST1TG.ActiveRow.Cells("XIDENT_ARCHIV").Value = DBNull.Value
                    SDSViewer_Handle = SDSModule.TELLERIO_OpenViewer(GLDLLVar.SDSHandle, SDSViewer_Handle, "", 0, 0, 0, 0)
                    SDSModule.TELLERIO_SetViewerTitle(GLDLLVar.SDSHandle, SDSViewer_Handle, "Keine Freistellungs-Bescheinigung verbunden")
                End If
                ugUST1TG.ActiveRow.Update()
            End If
        Catch ex As Exception
            Dim neueMeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub


    Private Sub ugSB_AfterRowActivate(sender As Object, e As EventArgs) Handles ugSB.AfterRowActivate
        If MyBase.iBSEbene > 1 Then Exit Sub
        ' Band 0 rows and the filter row carry no certificate, so the detail fields are blanked
        ' instead of being read. Only child-band rows have an LFDNR to load.
        If ugSB.ActiveRow.Band.Index = 0 OrElse ugSB.ActiveRow.IsFilterRow = True Then
            uneSB_LFDNR.Value = Nothing
            udteSB_GUELTIG_VON.Value = Nothing
            udteSB_GUELTIG_BIS.Value = Nothing
            ucboSB_ART.Value = Nothing
            uteSB_KTEXT.Text = ""
            uneSB_BETRAG1.Value = Nothing
            udteSB_DAT_WIEDERVORLAGE.Value = Nothing
            uteSB_BEANTRAGT_VON.Text = ""
            udteSB_BEANTRAGT_AM.Value = Nothing
            udteSB_ERHALTEN_AM.Value = Nothing
            uteSB_LTEXT.Text = ""
            ' The creation and change date and user fields belong to this tab and are cleared with
            ' the rest.
            udteDAT_ANL.Value = Nothing
            uteUSER_ANL.Text = ""
            udteDAT_AEND.Value = Nothing
            uteUSER_AEND.Text = ""
        Else
            Try
                LeseGLBESCHEINIGUNG(iBSInt(ugSB.ActiveRow.Cells("LFDNR").Value))
                MyBase.iBSEbene = 1
                Ebene()                 ' neu bei Datenbankanwendung
                ' Same archive condition as the FS tab: SDS "JA", or ELO with SDS.
                If (GLDLLVar.SDSArchiv = "JA") OrElse (GLDLLVar.Archivsystem = enumArchivsystem.ELO AndAlso GLDLLVar.ELO_mitSDS) Then
                    If SDSModule.TELLERIO_GetViewerConnection(GLDLLVar.SDSHandle, ugSB.ActiveRow.Cells("IDENT_ARCHIV").Value.ToString.Trim) = 0 Then
                        ugSB.ActiveRow.Cells("XIDENT_ARCHIV").Value = "ja"
                        SDSViewer_Handle = SDSModule.TELLERIO_OpenViewer(GLDLLVar.SDSHandle, SDSViewer_Handle, ugSB.ActiveRow.Cells("IDENT_ARCHIV").Value.ToString.Trim, 0, 0, 1, 0)
                        SDSModule.TELLERIO_SetViewerTitle(GLDLLVar.SDSHandle, SDSViewer_Handle, "Sonstige Bescheinigung anzeigen")
                    Else
                        ugSB.ActiveRow.Cells("XIDENT_ARCHIV").Value = DBNull.Value
                        SDSViewer_Handle = SDSModule.TELLERIO_OpenViewer(GLDLLVar.SDSHandle, SDSViewer_Handle, "", 0, 0, 0, 0)
                        SDSModule.TELLERIO_SetViewerTitle(GLDLLVar.SDSHandle, SDSViewer_Handle, "Keine Sonstige Bescheinigung verbunden")
                    End If
                    ugSB.ActiveRow.Update()
                End If
            Catch ex As Exception
                Dim neueMeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            End Try
        End If
    End Sub


    Private Sub btnNeu_Click(sender As System.Object, e As System.EventArgs) Handles btnNeu.Click
        Try
            ' --- '
            ' Neu '
            ' --- '
            MyBase.iBSVariante = iBSEnumVariante.Korrekturmodus
            ' Blanks the viewer and its title so that no document from the previously selected row
            ' stays visible while a new record is entered.
            If GLDLLVar.SDSArchiv = "JA" Then
                SDSViewer_Handle = SDSModule.TELLERIO_OpenViewer(GLDLLVar.SDSHandle, SDSViewer_Handle, "", 0, 0, 0, 0)
                SDSModule.TELLERIO_SetViewerTitle(GLDLLVar.SDSHandle, SDSViewer_Handle, "")
            End If
            ' --- '
            dtGLFREISTELLUNG.Rows.Clear()
            dtGLBESCHEINIGUNG.Rows.Clear()
            ' The key is upper-cased, so tab keys match regardless of case. An unknown key only
            ' leaves the mode changed and the tables cleared.
            Select Case utcPGM.ActiveTab.Key.ToUpper
                Case "FS"
                    uneFS_LFDNR.Value = Nothing
                    udteFS_GUELTIG_VON.Value = Nothing
                    udteFS_GUELTIG_BIS.Value = Nothing
                    uteFS_IDENT_ARCHIV.Text = ""
                    uosFS_ART.Value = Nothing
                    uneFS_FIN_NR.Value = Nothing
                    uteFS_T_FIN_NR.Text = "" ' Finanzamt
                    ucboFS_BUNDESLAND.Value = Nothing
                    uteFS_STEUER_NR.Text = "" ' Steuernummer
                    uteFS_SICHERHEITS_NR.Text = "" ' Sicherheitsnummer
                    ' The firm combo is reset to 0 rather than Nothing, unlike the other combos.
                    ucboFS_FIRMA.Value = 0
                    ucboFS_FREIBETRAG.Value = Nothing
                    uneR_BETRAG.Value = Nothing
                    uneZ_BETRAG.Value = Nothing
                    uneAB_STEUER.Value = Nothing
                    ' Level 2 makes the row-activation handlers return early until the level is
                    ' lowered again.
                    MyBase.iBSEbene = 2
                    Ebene()
                    ' Focus goes to the first field to fill in for this record type.
                    uosFS_ART.Focus()
                Case "UST1TG"
                    uneUST1TG_LFDNR.Value = Nothing
                    udteUST1TG_GUELTIG_VON.Value = Nothing
                    udteUST1TG_GUELTIG_BIS.Value = Nothing
                    uneUST1TG_FIN_NR.Value = Nothing
                    uteUST1TG_T_FIN_NR.Text = "" ' Finanzamt
                    ucboUST1TG_BUNDESLAND.Value = Nothing
                    uteUST1TG_STEUER_NR.Text = "" ' Steuernummer
                    MyBase.iBSEbene = 2
                    Ebene()
                    udteUST1TG_GUELTIG_VON.Focus()
                Case "SB"
                    uneSB_LFDNR.Value = Nothing
                    udteSB_GUELTIG_VON.Value = Nothing
                    udteSB_GUELTIG_BIS.Value = Nothing
                    uteSB_IDENT_ARCHIV.Text = ""
                    ucboSB_ART.Value = Nothing
                    uteSB_KTEXT.Text = ""
                    uneSB_BETRAG1.Value = Nothing
                    udteSB_DAT_WIEDERVORLAGE.Value = Nothing
                    uteSB_BEANTRAGT_VON.Text = ""
                    udteSB_BEANTRAGT_AM.Value = Nothing
                    udteSB_ERHALTEN_AM.Value = Nothing
                    uteSB_LTEXT.Text = ""
                    udteDAT_ANL.Value = Nothing
                    uteUSER_ANL.Text = ""
                    udteDAT_AEND.Value = Nothing
                    uteUSER_AEND.Text = ""
                    MyBase.iBSEbene = 2
                    Ebene()
                    ucboSB_ART.Focus()
                Case Else
            End Select
        Catch ex As Exception
            Dim neueMeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub


    Private Sub btnSpeichern_Click(sender As System.Object, e As System.EventArgs) Handles btnSpeichern.Click
        Try
            ' --- '
            ' Speichern '
            ' --- '
            Select Case utcPGM.ActiveTab.Key.ToUpper
                Case "FS"
                    SpeichernFS()
                Case "UST1TG"
                    SpeichernUST1TG()
                Case "SB"
                    SpeichernSB()
                Case Else
            End Select
        Catch ex As Exception
            Dim neueMeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub


    Private Sub uneFS_FIN_NR_DoubleClick(sender As Object, e As EventArgs) Handles uneFS_FIN_NR.DoubleClick
        Dim FrmABFRAGEFINANZAMT As GLABFRAGEFINANZAMT = Nothing
        Try
            FrmABFRAGEFINANZAMT = New GLABFRAGEFINANZAMT
            ' The number is passed as at least four digits, e.g. 312 becomes "0312" and 12345
            ' stays "12345".
            FrmABFRAGEFINANZAMT.EinBUFA_NR = iBSInt(uneFS_FIN_NR.Value).ToString("0000")
            FrmABFRAGEFINANZAMT.ShowDialog()
        Catch ex As Exception
            Dim neueMeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            If FrmABFRAGEFINANZAMT IsNot Nothing Then
                FrmABFRAGEFINANZAMT.Close()
                FrmABFRAGEFINANZAMT.Dispose()
            End If
        End Try
    End Sub


    Private Sub uneUST1TG_FIN_NR_DoubleClick(sender As Object, e As EventArgs) Handles uneUST1TG_FIN_NR.DoubleClick
        Dim FrmABFRAGEFINANZAMT As GLABFRAGEFINANZAMT = Nothing
        Try
            FrmABFRAGEFINANZAMT = New GLABFRAGEFINANZAMT
            ' Same four-digit formatting as the FS lookup, e.g. 45 becomes "0045".
            FrmABFRAGEFINANZAMT.EinBUFA_NR = iBSInt(uneUST1TG_FIN_NR.Value).ToString("0000")
            FrmABFRAGEFINANZAMT.ShowDialog()
        Catch ex As Exception
            Dim neueMeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            If FrmABFRAGEFINANZAMT IsNot Nothing Then
                FrmABFRAGEFINANZAMT.Close()
                FrmABFRAGEFINANZAMT.Dispose()
            End If
        End Try
    End Sub


    Private Sub uneFS_FIN_NR_Enter(sender As Object, e As EventArgs) Handles uneFS_FIN_NR.Enter
        ' F2 is enabled only while this field has focus. The Leave handler switches it off again,
        ' so the two must stay paired.
        MyBase.iBS_F2TasteEin()
    End Sub

    Private Sub uneFS_FIN_NR_Leave(sender As Object, e As EventArgs) Handles uneFS_FIN_NR.Leave
        MyBase.iBS_F2TasteAus()
    End Sub


    Private Sub uneFS_FIN_NR_Validated(sender As Object, e As EventArgs) Handles uneFS_FIN_NR.Validated
        Try
            ' When no tax office row is found, the name and federal state fields keep their
            ' previous values.
            Dim tDR As DataRow = GET_FIFIAMT_1ROW(iBSInt(uneFS_FIN_NR.Value))
            If tDR IsNot Nothing Then
                ' Trailing blanks from the data row are removed before display.
                uteFS_T_FIN_NR.Text = tDR.Item("FINANZAMT").ToString.TrimEnd
                Dim tRow As Infragistics.Win.UltraWinGrid.UltraGridRow
                ' The first combo row whose T_BUNDESLAND equals the office's BL, ignoring case,
                ' wins. Only BL is trimmed, so "Bayern  " matches "bayern" but a combo text with
                ' trailing blanks would not.
                For Each tRow In ucboFS_BUNDESLAND.Rows
                    If tRow.Cells("T_BUNDESLAND").Value.ToString.ToLower = tDR.Item("BL").ToString.TrimEnd.ToLower Then
                        ' The combo takes the numeric BUNDESLAND key, not the displayed name.
                        ucboFS_BUNDESLAND.Value = iBSInt(tRow.Cells("BUNDESLAND").Value)
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            Dim neueMeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub


    Private Sub uneUST1TG_FIN_NR_Validated(sender As Object, e As EventArgs) Handles uneUST1TG_FIN_NR.Validated
        Try
            ' Same lookup as the FS field: nothing is changed when no tax office row comes back.
            Dim tDR As DataRow = GET_FIFIAMT_1ROW(iBSInt(uneUST1TG_FIN_NR.Value))
            If tDR IsNot Nothing Then
                uteUST1TG_T_FIN_NR.Text = tDR.Item("FINANZAMT").ToString.TrimEnd
                Dim tRow As Infragistics.Win.UltraWinGrid.UltraGridRow
                For Each tRow In ucboUST1TG_BUNDESLAND.Rows
                    ' Case-insensitive comparison with BL trimmed. The first match ends the loop.
                    If tRow.Cells("T_BUNDESLAND").Value.ToString.ToLower = tDR.Item("BL").ToString.TrimEnd.ToLower Then
                        ' Stores the numeric key of the matched state in the UST1TG combo.
                        ucboUST1TG_BUNDESLAND.Value = iBSInt(tRow.Cells("BUNDESLAND").Value)
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            Dim neueMeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

End Class
