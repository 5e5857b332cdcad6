' Writes the exemption rows of the print dataset to a sequential text file and passes it on for
' spreadsheet output, and handles the form's lifecycle: loading, closing, resizing, menu and
' toolbar routing, and address-grid selection. Load checks feature licences, opens the form's own
' database connection and runs InitPGM. The handlers share the form state AktIDENT, iBSEbene,
' MitSB and KeineEvents. Toolbar and menu items forward to btnNeu, btnSpeichern, btnEnde or the
' tab-specific delete methods, so each action's logic stays in one place. The Ende button steps
' back from the edit level to the list level before it closes the form.
Imports System.IO
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTree
Imports telleRioWindowsControls2.Office2003

Partial Public Class GLSUBVERW
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' XLS File

    Private Function EndeDruckenXLS_FS(ByVal ue_Drudat As String) As Boolean
        ' Builds one sequential-file record at a time. Each record starts with a record type
        ' (BEGINN, FREISTELLUNG, ENDE) followed by "Key=Value" pairs, each pair preceded by the
        ' "¿" separator.
        Dim ls_SATZ As String = ""
        Dim lb_Winword97 As Boolean = False
        Dim LLDr As System.Data.DataRow
        Dim x As XLS_Aufrufe
        Try

            ' A given print path is used as the target file. Otherwise a unique temp file is
            ' created, and lb_Winword97 is set to True for the call below.
            If Not ue_Drudat = "" Then
                Me.SEQPfad = ue_Drudat
                lb_Winword97 = False
            Else
                ' SEQFile erzeugen
                Me.SEQPfad = System.IO.Path.GetTempFileName
                lb_Winword97 = True
            End If
            ' Opens the file for overwriting (append False) in the system default encoding. sw is
            ' a form-level field, which lets the Catch block close it.
            sw = New StreamWriter(Me.SEQPfad, False, System.Text.Encoding.Default)

            ls_SATZ = "BEGINN"
            ' gemeinsame Felder
            ls_SATZ = ls_SATZ & "" & "¿" & "Firma=" & iBSVariable.GLDLLVar.Firma.ToString("000") & ""
            ls_SATZ = ls_SATZ & "" & "¿" & "Firmenbezeichnung=" & iBSVariable.GLDLLVar.Firmenname & ""
            ls_SATZ = ls_SATZ & "" & "¿" & "Benutzer=" & iBSVariable.GLDLLVar.Benutzer & ""
            ls_SATZ = ls_SATZ & "" & "¿" & "Benutzername=" & iBSVariable.GLDLLVar.Benutzername & ""
            sw.WriteLine(ls_SATZ)

            ' Writes one FREISTELLUNG record per row of the "Freistellung" table. An empty table
            ' yields only the BEGINN and ENDE records.
            For iZeile As Integer = 0 To (Me.LLdsDRUCK.Tables("Freistellung").Rows.Count - 1)
                LLDr = Me.LLdsDRUCK.Tables("Freistellung").Rows(iZeile)
                ls_SATZ = "FREISTELLUNG"
                ' The column "Kontenart" is written under the key "Kontenart_kurz". All other keys
                ' match their column names.
                ls_SATZ = ls_SATZ & "" & "¿" & "Kontenart_kurz=" & GLModule.iBSStr(LLDr.Item("Kontenart")) & ""
                ls_SATZ = ls_SATZ & "" & "¿" & "Konto=" & GLModule.iBSStr(LLDr.Item("Konto")) & ""
                ls_SATZ = ls_SATZ & "" & "¿" & "AdresseNummer=" & GLModule.iBSStr(LLDr.Item("AdresseNummer")) & ""
                ls_SATZ = ls_SATZ & "" & "¿" & "AdresseName1=" & GLModule.iBSStr(LLDr.Item("AdresseName1")) & ""
                ls_SATZ = ls_SATZ & "" & "¿" & "AdresseName2=" & GLModule.iBSStr(LLDr.Item("AdresseName2")) & ""
                ls_SATZ = ls_SATZ & "" & "¿" & "AdresseStrasse=" & GLModule.iBSStr(LLDr.Item("AdresseStrasse")) & ""
                ls_SATZ = ls_SATZ & "" & "¿" & "AdressePLZ=" & GLModule.iBSStr(LLDr.Item("AdressePLZ")) & ""
                ls_SATZ = ls_SATZ & "" & "¿" & "AdresseOrt=" & GLModule.iBSStr(LLDr.Item("AdresseOrt")) & ""
                ' Validity dates are written as dd.MM.yyyy after conversion by iBSDate. Text
                ' columns go through iBSStr.
                ls_SATZ = ls_SATZ & "" & "¿" & "gültig_von=" & GLModule.iBSDate(LLDr.Item("gültig_von")).ToString("dd.MM.yyyy") & ""
                ls_SATZ = ls_SATZ & "" & "¿" & "gültig_bis=" & GLModule.iBSDate(LLDr.Item("gültig_bis")).ToString("dd.MM.yyyy") & ""
                ls_SATZ = ls_SATZ & "" & "¿" & "FinanzamtNummer=" & GLModule.iBSStr(LLDr.Item("FinanzamtNummer")) & ""
                ls_SATZ = ls_SATZ & "" & "¿" & "FinanzamtName=" & GLModule.iBSStr(LLDr.Item("FinanzamtName")) & ""
                ls_SATZ = ls_SATZ & "" & "¿" & "SteuerNummer=" & GLModule.iBSStr(LLDr.Item("SteuerNummer")) & ""
                ls_SATZ = ls_SATZ & "" & "¿" & "SicherheitsNummer=" & GLModule.iBSStr(LLDr.Item("SicherheitsNummer")) & ""
                sw.WriteLine(ls_SATZ)
            Next

            ' The ENDE record closes the file. It must be written before the writer is closed so
            ' it reaches the file.
            ls_SATZ = "ENDE"
            sw.WriteLine(ls_SATZ)

            ' The writer must be closed before XLS_Aufrufe is constructed so that the file
            ' contents are flushed to disk first.
            sw.Close()
            sw.Dispose()

            ' Receives the spreadsheet path, the sequential file path and the flag chosen above,
            ' and is disposed right after construction.
            x = New XLS_Aufrufe(Me.XLSPfad, Me.SEQPfad, lb_Winword97)
            x.Dispose()
            Return True

        Catch ex As Exception
            ' On any error the writer is closed and the error is reported. The function then
            ' returns False, the default value of a Boolean function that reaches its end without
            ' Return.
            If Not sw Is Nothing Then
                sw.Close()
            End If
            Dim st As StackTrace = New StackTrace()
            Dim FM As Fehlermeldung
            FM = New Fehlermeldung(st, ex)
        End Try
    End Function
    ''' <summary>
    ''' Ladeereignis
    ''' </summary>
    ''' <param name="sender">Standard</param>
    ''' <param name="e">Standard</param>
    ''' <remarks>
    ''' Eigene Datenbankverbindung für das Programm
    ''' </remarks>
    Private Sub GLSUBVERW_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Without the UST1TG licence its tab is hidden. With the licence the tab keeps its
            ' designer visibility.
            If GLModule.LizenzOK("GLSUBVERW", "UST1TG") Then
                Me.MitUST1TG = True
            Else
                Me.MitUST1TG = False
                Me.utcPGM.Tabs("UST1TG").Visible = Me.MitUST1TG
            End If
            ' The SBSTAMM licence sets MitSB, which other handlers such as the context menu read,
            ' and controls the matching parameter menu item and the three SB-related tabs.
            If GLModule.LizenzOK("GLSUBVERW", "SBSTAMM") Then
                Me.MitSB = True
                Me.tsmiPAR_GLBESCHART.Visible = True
            Else
                Me.MitSB = False
                Me.tsmiPAR_GLBESCHART.Visible = False
                Me.utcPGM.Tabs("LEERvorSB").Visible = Me.MitSB
                Me.utcPGM.Tabs("SB").Visible = Me.MitSB
                Me.utcPGM.Tabs("SBdrucken").Visible = Me.MitSB
            End If

            ' The archive ident fields on the FS and SB pages are shown only for one specific
            ' customer abbreviation.
            If iBSVariable.GLDLLVar.KundenKuerzel = "MUSTERFIRMA_NORD" Then
                Me.lblFS_IDENT_ARCHIV.Visible = True
                Me.uteFS_IDENT_ARCHIV.Visible = True
                Me.lblSB_IDENT_ARCHIV.Visible = True
                Me.uteSB_IDENT_ARCHIV.Visible = True
            Else
                Me.lblFS_IDENT_ARCHIV.Visible = False
                Me.uteFS_IDENT_ARCHIV.Visible = False
                Me.lblSB_IDENT_ARCHIV.Visible = False
                Me.uteSB_IDENT_ARCHIV.Visible = False
            End If

            ' A non-modal form started from the menu program is moved to the start position kept
            ' in StartPosX and StartPosY.
            If Not Me.Modal Then
                If iBSVariable.GLDLLVar.MitMenueProgramm Then
                    Me.SetDesktopLocation(StartPosX, StartPosY)
                End If
            End If

            Me.tipFTaste.SetToolTip(btnEnde, "F7")
            Me.tipFTaste.SetToolTip(btnSpeichern, "F8")

            ' The form uses its own connection, built from the shared connection string. It is
            ' opened here before InitPGM, which may need it, and closed in FormClosing.
            cnnPGMDBIBS.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            ' On a failed initialisation the form is closed (disposed when not a dialog), but the Finally block
            ' below still runs.
            If Not InitPGM() Then
                Me.Close()
                If Not Me.Modal Then Me.Dispose()
                Exit Sub
            End If

            ' Translation runs only after a successful InitPGM.
            iBSTranslateControl(Me)

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim FM As Fehlermeldung
            FM = New Fehlermeldung(st, ex)
        Finally
            ' KeineEvents is cleared whether initialisation succeeds, fails or throws. FormClosing
            ' checks this flag.
            Me.KeineEvents = False
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Closing-Ereignis
    ''' </summary>
    Private Sub GLSUBVERW_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' While KeineEvents is set, closing skips the viewer cleanup, the end notification and
            ' the closing of the connection.
            If Me.KeineEvents Then Exit Sub
            ' SDS TELLERIO_CloseViewer
            If iBSVariable.GLDLLVar.SDSArchiv = "JA" Then
                SDSModule.TELLERIO_CloseViewer(iBSVariable.GLDLLVar.SDSHandle, Me.SDSViewer_Handle)
            End If
            ' Only a non-modal form reports its end to the menu program, and only when the
            ' myPGMEnde callback is set.
            If Not Me.Modal Then
                If Not myPGMEnde Is Nothing Then
                    GLModule.myPGMEnde(Me.Name)
                End If
            End If

            cnnPGMDBIBS.Close()

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim FM As Fehlermeldung
            FM = New Fehlermeldung(st, ex)


        End Try


    End Sub

    Private Sub GLSUBVERW_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        Try
            ' A minimized form is hidden instead of being left in the taskbar.
            If Me.WindowState = FormWindowState.Minimized Then
                Me.Hide()
            End If

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim FM As Fehlermeldung
            FM = New Fehlermeldung(st, ex)

        End Try
    End Sub

    Private Sub cmnFunktionen_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmnFunktionen.Opening
        Try
            ' The context menu opens only for a real data row in the top band of the address grid.
            ' Group-by rows, child-band rows and the case of no active row cancel it.
            If Me.ugAdressen.ActiveRow Is Nothing OrElse Me.ugAdressen.ActiveRow.Band.Index <> 0 OrElse Not Me.ugAdressen.ActiveRow.IsDataRow Then
                e.Cancel = True
                Exit Sub
            End If
            ' nur die ZUGEWIESENEN Funktionen freigeben
            If Not Me.MitSB Then
                Me.tsmiFKTBescheinigung.Visible = Me.MitSB
            End If
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim FM As Fehlermeldung
            FM = New Fehlermeldung(st, ex)
        End Try
    End Sub

    Private Sub tsmiFKT_FibuKonten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiFKT_FibuKonten.Click
        Dim frmADRESSENKONTEN As GLADRESSENKONTEN = Nothing
        Try
            ' The accounts dialog needs an active address. Its IDENT, NAME1 and MC are handed over
            ' before it is shown modally.
            If Me.ugAdressen.ActiveRow Is Nothing Then
                Exit Sub
            End If
            frmADRESSENKONTEN = New GLADRESSENKONTEN
            frmADRESSENKONTEN.EinIDENT = iBSLng(Me.ugAdressen.ActiveRow.Cells("IDENT").Value)
            frmADRESSENKONTEN.EinNAME1 = Me.ugAdressen.ActiveRow.Cells("NAME1").Value.ToString
            frmADRESSENKONTEN.EinMC = Me.ugAdressen.ActiveRow.Cells("MC").Value.ToString
            frmADRESSENKONTEN.ShowDialog()

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim FM As Fehlermeldung
            FM = New Fehlermeldung(st, ex)
        Finally
            ' The dialog is closed and disposed in every case, including when ShowDialog or a cell
            ' access throws.
            If Not frmADRESSENKONTEN Is Nothing Then
                frmADRESSENKONTEN.Close()
                frmADRESSENKONTEN.Dispose()
            End If
        End Try
    End Sub
    Private Sub tsmiFKTFreistellung_Click(sender As Object, e As System.EventArgs) Handles tsmiFKTFreistellung.Click
        Try
            If Me.ugAdressen.ActiveRow Is Nothing Then
                Exit Sub
            End If
            ' Switches to the exemption tab. The tab works on the address already taken over by
            ' AfterRowActivate.
            Me.utcPGM.Tabs("FS").Active = True
            Me.utcPGM.ActiveTab.Selected = True
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim FM As Fehlermeldung
            FM = New Fehlermeldung(st, ex)

        End Try
    End Sub

    Private Sub tsmiFKTBescheinigung_Click(sender As Object, e As System.EventArgs) Handles tsmiFKTBescheinigung.Click
        Try
            If Me.ugAdressen.ActiveRow Is Nothing Then
                Exit Sub
            End If
            ' Switches to the certificate tab for the current address.
            Me.utcPGM.Tabs("SB").Active = True
            Me.utcPGM.ActiveTab.Selected = True
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim FM As Fehlermeldung
            FM = New Fehlermeldung(st, ex)

        End Try
    End Sub

    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        Try
            ' iBSEbene 1 is the list level and 2 is the edit level. Level 1 ends the form, and
            ' level 2 returns to the list of the active tab.
            Select Case Me.iBSEbene
                Case 1
                    If Me.Modal Then
                        Me.Close()
                        Me.Dispose()
                    Else
                        ' A non-modal form closes only from the address tab. From any other tab
                        ' the first press returns to the address tab.
                        If Me.utcPGM.ActiveTab.Key.ToUpper = "ADRESSEN" Then
                            Me.Close()
                            Me.Dispose()
                        Else
                            Me.utcPGM.Tabs("ADRESSEN").Active = True
                            Me.utcPGM.Tabs("ADRESSEN").Selected = True
                        End If
                    End If
                Case 2
                    ' Ebene() is called after the level is reset to 1, so it works with the list
                    ' level.
                    Me.iBSEbene = 1
                    Ebene()
                    Select Case Me.utcPGM.ActiveTab.Key.ToUpper
                        Case "FS"
                            ' Remembers the LFDNR of the active row, or 0 when no row is active,
                            ' and passes it to LeseGLFREISTELLUNG when the list is read again.
                            Dim lAktiveFS_LFDNR As Integer = 0
                            If Not Me.ugFS.ActiveRow Is Nothing Then
                                lAktiveFS_LFDNR = iBSInt(Me.ugFS.ActiveRow.Cells("LFDNR").Value)
                            End If
                            Me.LeseGLFREISTELLUNG(lAktiveFS_LFDNR)
                            Me.uosFS_ART.Focus()
                        Case "UST1TG"
                            Dim lAktiveUST1TG_LFDNR As Integer = 0
                            If Not Me.ugUST1TG.ActiveRow Is Nothing Then
                                lAktiveUST1TG_LFDNR = iBSInt(Me.ugUST1TG.ActiveRow.Cells("LFDNR").Value)
                            End If
                            Me.LeseUST1TG(lAktiveUST1TG_LFDNR)
                            Me.udteUST1TG_GUELTIG_VON.Focus()
                        Case "SB"
                            Dim lAktiveSB_LFDNR As Integer = 0
                            ' In the SB grid only band 1 rows carry an LFDNR. Rows of other bands
                            ' pass 0.
                            If Not Me.ugSB.ActiveRow Is Nothing AndAlso Me.ugSB.ActiveRow.Band.Index = 1 Then
                                lAktiveSB_LFDNR = iBSInt(Me.ugSB.ActiveRow.Cells("LFDNR").Value)
                            End If
                            Me.LeseGLBESCHEINIGUNG(lAktiveSB_LFDNR)
                            Me.ucboSB_ART.Focus()
                    End Select
            End Select
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim FM As Fehlermeldung
            FM = New Fehlermeldung(st, ex)

        End Try
    End Sub

    Private Sub tsmiMaskeNeuerSatz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeNeuerSatz.Click
        ' New, save and the matching toolbar buttons act only on the FS, UST1TG and SB tabs. On
        ' any other tab they do nothing.
        Select Case Me.utcPGM.ActiveTab.Key.ToUpper
            Case "FS", "UST1TG", "SB"
                Me.btnNeu.PerformClick()
            Case Else
                Exit Sub
        End Select
    End Sub
    Private Sub tsmiMaskeSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeSpeichern.Click
        Select Case Me.utcPGM.ActiveTab.Key.ToUpper
            Case "FS", "UST1TG", "SB"
                Me.btnSpeichern.PerformClick()
            Case Else
                Exit Sub
        End Select
    End Sub

    Private Sub tsmiMaskeLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeLoeschen.Click
        ' Menu delete goes through tsbLoeschen, which picks the delete method for the active tab.
        Me.tsbLoeschen.PerformClick()
    End Sub

    Private Sub tsmiMaskeBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeBeenden.Click
        Me.btnEnde.PerformClick()
    End Sub

    Private Sub tsmiFZHilfe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiFZHilfe.Click
        ' Sends an F1 keystroke to the focused control so the help works as if F1 had been
        ' pressed.
        SendKeys.Send("{F1}")

    End Sub

    Private Sub tsbNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNeu.Click
        Select Case Me.utcPGM.ActiveTab.Key.ToUpper
            Case "FS", "UST1TG", "SB"
                Me.btnNeu.PerformClick()
            Case Else
                Exit Sub
        End Select
    End Sub
    Private Sub tsbSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSpeichern.Click
        Select Case Me.utcPGM.ActiveTab.Key.ToUpper
            Case "FS", "UST1TG", "SB"
                Me.btnSpeichern.PerformClick()
            Case Else
                Exit Sub
        End Select
    End Sub
    Private Sub tsbLoeschen_Click(sender As System.Object, e As System.EventArgs) Handles tsbLoeschen.Click
        ' Tabs other than FS, UST1TG and SB have no delete action.
        Select Case Me.utcPGM.ActiveTab.Key.ToUpper
            Case "FS"
                Me.LoeschenFS()
            Case "UST1TG"
                Me.LoeschenUST1TG()
            Case "SB"
                Me.LoeschenSB()
        End Select
    End Sub
    Private Sub tsbEnde_Click(sender As System.Object, e As System.EventArgs) Handles tsbEnde.Click
        Me.btnEnde.PerformClick()
    End Sub

    Private Sub tsbHardCopy_Click(sender As System.Object, e As System.EventArgs) Handles tsbHardCopy.Click
    End Sub
    Private Sub txtSuchtext_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSuchtext.TextChanged
        Try
            ' The search runs again on every change of the search text.
            Suchen()
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim FM As Fehlermeldung
            FM = New Fehlermeldung(st, ex)

        End Try
    End Sub

    Private Sub ugAdressen_AfterRowActivate(sender As Object, e As System.EventArgs) Handles ugAdressen.AfterRowActivate
        Try
            ' For a data row, AktIDENT and the address display fields are taken from the row.
            ' Values are trimmed at the end so padded database values show without trailing
            ' blanks.
            If Me.ugAdressen.ActiveRow.IsDataRow Then
                Me.AktIDENT = iBSLng(Me.ugAdressen.ActiveRow.Cells("IDENT").Value)
                Me.ugAdressen.ActiveRow.Selected = True
                Me.uneIDENT.Value = Me.AktIDENT
                Me.uteNAME1.Text = Me.ugAdressen.ActiveRow.Cells("NAME1").Value.ToString.TrimEnd
                Me.uteNAME2.Text = Me.ugAdressen.ActiveRow.Cells("NAME2").Value.ToString.TrimEnd
                Me.uteSTR.Text = Me.ugAdressen.ActiveRow.Cells("STR").Value.ToString.TrimEnd
                Me.uteLKZ.Text = Me.ugAdressen.ActiveRow.Cells("LKZ").Value.ToString.TrimEnd
                Me.utePLZ_STR.Text = Me.ugAdressen.ActiveRow.Cells("PLZ_STR").Value.ToString.TrimEnd
                Me.uteORT.Text = Me.ugAdressen.ActiveRow.Cells("ORT").Value.ToString.TrimEnd
            Else
                ' For any non-data row the selection and all display fields are cleared, and
                ' AktIDENT is set to 0.
                Me.AktIDENT = 0
                Me.ugAdressen.Selected.Rows.Clear()
                Me.uneIDENT.Value = Me.AktIDENT
                Me.uteNAME1.Text = ""
                Me.uteNAME2.Text = ""
                Me.uteSTR.Text = ""
                Me.uteLKZ.Text = ""
                Me.utePLZ_STR.Text = ""
                Me.uteORT.Text = ""
            End If

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim FM As Fehlermeldung
            FM = New Fehlermeldung(st, ex)


        End Try
    End Sub
End Class
