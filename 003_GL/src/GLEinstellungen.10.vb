' Event handlers for a settings form. Browse buttons on path editors open a folder or file dialog
' and write the chosen path back into that editor. Edits to the listed inputs, and to the proxy
' login option, set iBSEbene to 2 and call Ebene(), while switching tabs loads that tab's values
' through its Anzeigen method and sets iBSEbene back to 1. A test button sends a mail with the
' entered SMTP test fields, and two grid events lay out the sender combo used by that test.
Option Explicit On
Option Strict On

Imports Infragistics.Win.UltraWinEditors

Partial Public Class GLEinstellungen

    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Event-Handler "

    ''' <summary>
    ''' Shared browse handler for the folder editors. It picks the dialog prompt by comparing the
    ''' sender's identity with each editor, then opens the dialog only for the button keyed "PFAD".
    ''' Buttons with any other key do nothing. An editor that matches none of the comparisons keeps
    ''' the empty prompt. Each editor listed here is also wired to uteFelder_ValueChanged, so a
    ''' newly chosen path also reaches that handler.
    ''' </summary>
    Private Sub uteFelderVerzeichnis_EditorButtonClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles uteELSTER_PfadDLL.EditorButtonClick, uteELSTER_PfadDaten.EditorButtonClick, uteEloPrivitoVerzeichnisER.EditorButtonClick, uteEloHLTAusgabeVerzeichnis.EditorButtonClick, uteEloKundeAusgabeVerzeichnis.EditorButtonClick, uteEloVelreNixAusgabeVerzeichnis.EditorButtonClick, uteEloMELLAVIOAusgabeVerzeichnis.EditorButtonClick, uteEloOATAusgabeVerzeichnis.EditorButtonClick, uteEloTortatixAusgabeVerzeichnis.EditorButtonClick, uteELO_DokumentenVerzeichnis.EditorButtonClick, _
                        uteDOKUBIT_Verzeichnis.EditorButtonClick, utetabyaProtVerzeichnis.EditorButtonClick

        ' DirectCast runs before the Try, so the sender must be an iBSuTextEditor. Any other
        ' sender type raises InvalidCastException, and the Catch below never sees it.
        Dim e_Tex As CYLARIA.ENTW.iBS.iBSuTextEditor = DirectCast(sender, CYLARIA.ENTW.iBS.iBSuTextEditor)
        Dim frm_dia As FolderBrowserDialog = Nothing
        Dim s_Prompt As String = ""

        Try

            If e_Tex Is uteELSTER_PfadDLL Then
                s_Prompt = "Verzeichnis mit den Elster-DLL's [ERICAPI.DLL]"
            ElseIf e_Tex Is uteELSTER_PfadDaten Then
                s_Prompt = "Verzeichnis für die Elster-Listen"
            ElseIf e_Tex Is uteELO_DokumentenVerzeichnis Then
                s_Prompt = "Verzeichnis mit Dokumenten"
            ElseIf e_Tex Is uteEloKundeAusgabeVerzeichnis OrElse e_Tex Is uteEloVelreNixAusgabeVerzeichnis OrElse e_Tex Is uteEloHLTAusgabeVerzeichnis OrElse e_Tex Is uteEloMELLAVIOAusgabeVerzeichnis OrElse e_Tex Is uteEloOATAusgabeVerzeichnis OrElse e_Tex Is uteEloTortatixAusgabeVerzeichnis Then
                s_Prompt = "Verzeichnis mit Matchingdaten"
            ElseIf e_Tex Is uteEloPrivitoVerzeichnisER Then
                s_Prompt = "Verzeichnis mit Eingangsrechnungen"
            ElseIf e_Tex Is uteDOKUBIT_Verzeichnis Then
                s_Prompt = "Verzeichnis für die Ablage von CSV-Dateien"
            ElseIf e_Tex Is utetabyaProtVerzeichnis Then
                s_Prompt = "Verzeichnis für die Protokolle aus dratenex-Abgleich"
            End If

            ' ToUpper makes the key check case-insensitive, so a button keyed "Pfad" or "pfad"
            ' matches as well.
            Select Case e.Button.Key.ToUpper
                Case "PFAD"

                    frm_dia = New FolderBrowserDialog()

                    frm_dia.Description = s_Prompt
                    ' The dialog opens at the editor's current text, so an existing setting is the
                    ' starting point for browsing.
                    frm_dia.SelectedPath = e_Tex.Text

                    ' Only OK overwrites the editor. Cancel or closing the dialog leaves the
                    ' previous path untouched.
                    If frm_dia.ShowDialog() = DialogResult.OK Then
                        e_Tex.Text = frm_dia.SelectedPath
                    End If

                Case Else

            End Select

        Catch ex As Exception
            ' Exceptions are not rethrown. A new StackTrace taken inside this handler and the
            ' exception are passed to Fehlermeldung, with the remaining arguments as shown, and
            ' the handler then ends normally.
            Dim objStackTrace As New StackTrace()
            Dim objFehlermeldung As New Fehlermeldung(objStackTrace, ex, False, "")
        Finally
            ' frm_dia stays Nothing when the key is not "PFAD" or when creation fails, hence the
            ' check. Otherwise Finally disposes the dialog even if ShowDialog throws.
            If frm_dia IsNot Nothing Then frm_dia.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' File picker for uteELSTER_PfadZertifikat. Unlike the folder handlers, it checks no button
    ''' key, so every editor button on this control opens the dialog. No filter or title is set
    ''' here.
    ''' </summary>
    Private Sub uteELSTER_PfadZertifikat_EditorButtonClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles uteELSTER_PfadZertifikat.EditorButtonClick

        Dim frm_dia As OpenFileDialog = Nothing

        Try

            frm_dia = New OpenFileDialog()

            ' The Trim test treats whitespace-only text such as "   " as empty, so the dialog
            ' opens without a preset file name instead of with the blanks.
            If Not uteELSTER_PfadZertifikat.Text.Trim = "" Then
                frm_dia.FileName = uteELSTER_PfadZertifikat.Text
            End If

            ' The full path returned in FileName replaces the editor text only on OK.
            If frm_dia.ShowDialog() = DialogResult.OK Then
                uteELSTER_PfadZertifikat.Text = frm_dia.FileName
            End If

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objFehlermeldung As New Fehlermeldung(objStackTrace, ex, False, "")
        Finally
            If frm_dia IsNot Nothing Then frm_dia.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Same pick-and-write-back pattern for uteSDS_PFAD_INI. Any button opens the dialog, the
    ''' current non-blank text presets FileName, and the dialog is disposed in Finally.
    ''' </summary>
    Private Sub uteSDS_PFAD_INI_EditorButtonClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles uteSDS_PFAD_INI.EditorButtonClick

        Dim frm_dia As OpenFileDialog = Nothing

        Try

            frm_dia = New OpenFileDialog()

            ' A blank value such as "" or "  " leaves FileName unset, so the dialog starts without
            ' a suggested file.
            If Not uteSDS_PFAD_INI.Text.Trim = "" Then
                frm_dia.FileName = uteSDS_PFAD_INI.Text
            End If

            If frm_dia.ShowDialog() = DialogResult.OK Then
                uteSDS_PFAD_INI.Text = frm_dia.FileName
            End If

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objFehlermeldung As New Fehlermeldung(objStackTrace, ex, False, "")
        Finally
            If frm_dia IsNot Nothing Then frm_dia.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern for uteSONST_LOGO. The selected file is stored as a path string only, and this
    ''' handler does not open or check the file.
    ''' </summary>
    Private Sub uteSONST_LOGO_EditorButtonClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles uteSONST_LOGO.EditorButtonClick

        Dim frm_dia As OpenFileDialog = Nothing

        Try

            frm_dia = New OpenFileDialog()

            If Not uteSONST_LOGO.Text.Trim = "" Then
                frm_dia.FileName = uteSONST_LOGO.Text
            End If

            If frm_dia.ShowDialog() = DialogResult.OK Then
                uteSONST_LOGO.Text = frm_dia.FileName
            End If

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objFehlermeldung As New Fehlermeldung(objStackTrace, ex, False, "")
        Finally
            If frm_dia IsNot Nothing Then frm_dia.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern for uteDocuWare_AufrufEXE. The dialog does not restrict the selection to
    ''' executables because no filter is assigned.
    ''' </summary>
    Private Sub uteDocuWare_AufrufEXE_EditorButtonClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles uteDocuWare_AufrufEXE.EditorButtonClick

        Dim frm_dia As OpenFileDialog = Nothing

        Try

            frm_dia = New OpenFileDialog()

            If Not uteDocuWare_AufrufEXE.Text.Trim = "" Then
                frm_dia.FileName = uteDocuWare_AufrufEXE.Text
            End If

            If frm_dia.ShowDialog() = DialogResult.OK Then
                uteDocuWare_AufrufEXE.Text = frm_dia.FileName
            End If

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objFehlermeldung As New Fehlermeldung(objStackTrace, ex, False, "")
        Finally
            If frm_dia IsNot Nothing Then frm_dia.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern for uteWINDREAM_AufrufEXE. This editor is also in uteFelder_ValueChanged's
    ''' Handles list, so a newly chosen path also reaches that handler.
    ''' </summary>
    Private Sub uteWINDREAM_AufrufEXE_EditorButtonClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles uteWINDREAM_AufrufEXE.EditorButtonClick

        Dim frm_dia As OpenFileDialog = Nothing

        Try

            frm_dia = New OpenFileDialog()

            If Not uteWINDREAM_AufrufEXE.Text.Trim = "" Then
                frm_dia.FileName = uteWINDREAM_AufrufEXE.Text
            End If

            If frm_dia.ShowDialog() = DialogResult.OK Then
                uteWINDREAM_AufrufEXE.Text = frm_dia.FileName
            End If

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objFehlermeldung As New Fehlermeldung(objStackTrace, ex, False, "")
        Finally
            If frm_dia IsNot Nothing Then frm_dia.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern for uteSTARKE_APLoaderEXE. A failure while presetting or showing the dialog
    ''' goes to Fehlermeldung, and the editor keeps its old text.
    ''' </summary>
    Private Sub uteSTARKE_APLoaderEXE_EditorButtonClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles uteSTARKE_APLoaderEXE.EditorButtonClick

        Dim frm_dia As OpenFileDialog = Nothing

        Try

            frm_dia = New OpenFileDialog()

            If Not uteSTARKE_APLoaderEXE.Text.Trim = "" Then
                frm_dia.FileName = uteSTARKE_APLoaderEXE.Text
            End If

            If frm_dia.ShowDialog() = DialogResult.OK Then
                uteSTARKE_APLoaderEXE.Text = frm_dia.FileName
            End If

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objFehlermeldung As New Fehlermeldung(objStackTrace, ex, False, "")
        Finally
            If frm_dia IsNot Nothing Then frm_dia.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Folder browser for uteSTARKE_AutoArchivVerz. It is kept apart from the shared folder handler
    ''' and carries its own fixed description, but it applies the same "PFAD" key check.
    ''' </summary>
    Private Sub uteSTARKE_AutoArchivVerz_EditorButtonClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles uteSTARKE_AutoArchivVerz.EditorButtonClick

        Dim frm_dia As FolderBrowserDialog = Nothing

        Try

            Select Case e.Button.Key.ToUpper
                Case "PFAD"

                    frm_dia = New FolderBrowserDialog()

                    frm_dia.Description = "Verzeichnis für Autoarchivierung"
                    ' The current text becomes the start folder, so reopening the dialog shows the
                    ' folder chosen before.
                    frm_dia.SelectedPath = uteSTARKE_AutoArchivVerz.Text

                    If frm_dia.ShowDialog() = DialogResult.OK Then
                        uteSTARKE_AutoArchivVerz.Text = frm_dia.SelectedPath
                    End If

                Case Else

            End Select

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objFehlermeldung As New Fehlermeldung(objStackTrace, ex, False, "")
        Finally
            If frm_dia IsNot Nothing Then frm_dia.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Every button on utetabyaInterface passes the editor text unchanged to Process.Start. An
    ''' empty or unstartable text makes Process.Start throw, which lands in the Catch with no
    ''' further feedback from this handler.
    ''' </summary>
    Private Sub utetabyaInterface_EditorButtonClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles utetabyaInterface.EditorButtonClick

        Try
            Process.Start(utetabyaInterface.Text)

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objFehlermeldung As New Fehlermeldung(objStackTrace, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Common change handler for the inputs named in this Handles list. Every change, whether typed
    ''' or set by the browse handlers above, sets iBSEbene to 2 and calls Ebene(). A new settings
    ''' control reaches this handler only after being added to this list. The SMTP test fields are
    ''' not in the list, so filling them does not trigger it.
    ''' </summary>
    Private Sub uteFelder_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles uteELSTER_PfadZertifikat.ValueChanged, uteELSTER_PfadDLL.ValueChanged, uteELSTER_PfadDaten.ValueChanged _
                , uteELSTER_PROXY_PORT.ValueChanged, uteELSTER_PROXY_PWD.ValueChanged, uteELSTER_PROXY_USER.ValueChanged, uteELSTER_PROXY_IP.ValueChanged _
                , uteSDS_PFAD_INI.ValueChanged, uteSDS_ZV_KENNWORT.ValueChanged, uteSDS_MAHNUNG_KENNWORT.ValueChanged _
                , uteSDS_RG_KENNWORT.ValueChanged, uteSDS_NACHRICHT_KENNWORT.ValueChanged _
                , uteELSTER_PasswortZertifikat.ValueChanged, uteSDS_FSB_KENNWORT.ValueChanged, uteSDS_BV_KENNWORT.ValueChanged _
                , uneSDS_ZB_FIRMA.ValueChanged, uneSDS_ZB_KRED.ValueChanged, uneSDS_ZB_DEB.ValueChanged _
                , utePROXY_PWD.ValueChanged, utePROXY_USER.ValueChanged, utePROXY_IP.ValueChanged, utePROXY_PORT.ValueChanged _
                , uteSMTP_Passwort.ValueChanged, uteSMTP_Benutzer.ValueChanged, uteSMTP_Port.ValueChanged, uteSMTP_Server.ValueChanged, uteSMTP_EAdresse.ValueChanged, uteSMTP_EName.ValueChanged _
                , uteSONST_LOGO.ValueChanged, uteSTARKE_APLoaderEXE.ValueChanged, uteSTARKE_ServerName.ValueChanged _
                , uteDocuWare_Parameter1.ValueChanged, uteDocuWare_AufrufEXE.ValueChanged, utePHOENIX_Aufruf.ValueChanged, utePHOENIX_Parameter1.ValueChanged, uteWINDREAM_AufrufEXE.ValueChanged _
                , uteAMAGNO_Aufruf.ValueChanged _
                , uteDokuBit_Aufruf.ValueChanged, uteDokuBit_ParameterER.ValueChanged, uteDokuBit_ParameterAR.ValueChanged _
                , uteENAIO_Aufruf.ValueChanged, uteBRIRILIO_Aufruf.ValueChanged _
                , uteSDS_SB_KENNWORT.ValueChanged, uteSTARKE_AutoArchivVerz.ValueChanged _
                , uteELO_DokumentenVerzeichnis.ValueChanged, uteELO_IndexserverURL.ValueChanged, uteELO_Passwort.ValueChanged, uteELO_Benutzer.ValueChanged _
                , uteEloKundeFirmen.ValueChanged, uteEloKundeAusgabeVerzeichnis.ValueChanged _
                , uteEloKundeEINRNG_Mask_Id.ValueChanged, uteEloKundeEINRNG_Ordner_Id.ValueChanged _
                , uteEloKundeAUSRNG_Mask_Id.ValueChanged, uteEloKundeAUSRNG_Ordner_Id.ValueChanged _
                , uteEloKundeEINRNG_FeldNameBelegNr.ValueChanged, uteEloKundeEINRNG_FeldNameFirma.ValueChanged _
                , uteEloKundeAUSRNG_FeldNameBelegNr.ValueChanged, uteEloKundeAUSRNG_FeldNameFirma.ValueChanged _
                , uteEloKundeLAGER_AB_Mask_Id.ValueChanged, uteEloKundeLAGER_AB_Ordner_Id.ValueChanged _
                , uteEloKundeStempelBezahlt.ValueChanged, uneEloKundeStempelBezahltX.ValueChanged, uneEloKundeStempelBezahltY.ValueChanged _
                , uteEloKundeStempelRebuFibu.ValueChanged, uneEloKundeStempelRebuFibuX.ValueChanged _
                , uteEloDuSEINRNG_Mask_Id.ValueChanged, uteEloDuSEINRNG_Ordner_Id.ValueChanged, uteEloVelreNixAusgabeVerzeichnis.ValueChanged, uteEloVelreNixFirmen.ValueChanged _
                , uteEloPrivitoVerzeichnisER.ValueChanged, uteEloPrivitoKRED_Ordner_Id.ValueChanged, uteEloPrivitoDEB_Ordner_Id.ValueChanged, uteEloPrivitoSAMMEL_Ordner_Id.ValueChanged _
                     , uteEloPrivitoFeld_DKSuche.ValueChanged _
               , uteEloPrivitoTGA_Mask_Id.ValueChanged, uteEloPrivitoSW_Mask_Id.ValueChanged _
               , uteEloPrivitoStempelBezahlt.ValueChanged, uneEloPrivitoStempelBezahltX.ValueChanged, uneEloPrivitoStempelBezahltY.ValueChanged _
               , uteEloOATAusgabeVerzeichnis.ValueChanged, uteEloOATFirmen.ValueChanged _
               , uteEloOATEINRNG_Mask_Id.ValueChanged, uteEloOATEINRNG_Ordner_Id.ValueChanged _
               , uteEloOATAUSRNG_Mask_Id.ValueChanged, uteEloOATAUSRNG_Ordner_Id.ValueChanged, uteEloOATSonderBenutzerLoesen.ValueChanged _
               , uteEloOATANGEBOT_Mask_Id.ValueChanged, uteEloOATANGEBOT_Ordner_Id.ValueChanged _
               , uteEloMELLAVIOAusgabeVerzeichnis.ValueChanged, uteEloMELLAVIOFirmen.ValueChanged _
               , uteEloMellavioEINRNG_Mask_Id.ValueChanged, uteEloMellavioEINRNG_Ordner_Id.ValueChanged _
               , uteEloMellavioAUSRNG_Mask_Id.ValueChanged, uteEloMellavioAUSRNG_Ordner_Id.ValueChanged _
               , uteEloMellavioANGEBOT_Mask_Id.ValueChanged, uteEloMellavioANGEBOT_Ordner_Id.ValueChanged _
               , uteEloMellavioBAUSTELLE_Mask_Id.ValueChanged, uteEloMellavioMAHNUNG_Mask_Id.ValueChanged, uteEloMellavioMAHNUNG_Ordner_Id.ValueChanged _
               , uteEloTortatixEINRNG_Mask_Id.ValueChanged, uteEloTortatixEINRNG_Ordner_Id.ValueChanged _
               , uteEloTortatixAUSRNG_Mask_Id.ValueChanged, uteEloTortatixAUSRNG_Ordner_Id.ValueChanged _
               , uteEloTortatixFirmen.ValueChanged, uteEloTortatixAusgabeVerzeichnis.ValueChanged _
               , uteEloTortatixStempelBezahlt.ValueChanged, uneEloTortatixStempelBezahltX.ValueChanged _
               , uneEloTortatixStempelBezahltY.ValueChanged _
                , uteEloHLTFirmen.ValueChanged, uteEloHLTAusgabeVerzeichnis.ValueChanged _
                , uteEloRenbelioEINRNG_Mask_Id.ValueChanged, uteEloRenbelioEINRNG_Ordner_Id.ValueChanged _
                , uteEloRenbelioAUSRNG_Mask_Id.ValueChanged, uteEloRenbelioAUSRNG_Ordner_Id.ValueChanged _
                                            , uteEloRenbelioEINRNG_Ordner_Id_gebucht.ValueChanged _
                                            , uteEloRenbelioStempelFIRECHBU2FIBUCH.ValueChanged, uneEloRenbelioStempelFIRECHBU2FIBUCHX.ValueChanged, uneEloRenbelioStempelFIRECHBU2FIBUCHY.ValueChanged _
               , utetabyaInterface.ValueChanged, utetabyaUser.ValueChanged, utetabyaPassword.ValueChanged, utetabyakontrool.ValueChanged _
               , uteELO_HTTPrequest.ValueChanged, uteDOKUBIT_Verzeichnis.ValueChanged, utetabyaProtVerzeichnis.ValueChanged _
               , udtetabyaBewegungenAb.ValueChanged, utetabyaBewegungenGNR.ValueChanged, uteSTARKE_AuszugMaske.ValueChanged, uteELO_RESTlang.ValueChanged _
               , uneELO_RESTtimeout.ValueChanged _
               , unetabyaERFKREIS.ValueChanged _
                , utePW_FIBUL1.ValueChanged, utePW_FIBUL2.ValueChanged, utePW_FIBUL3.ValueChanged, utePW_FIBUL4.ValueChanged, utePW_BANKVERB.ValueChanged, uteSTARKE_NEMGFrGutMaske.ValueChanged _
               , uteElo_Regu_Ordner_Id.ValueChanged, uteElo_Regu_Mask_Id.ValueChanged _
                , uteSDS_Praefix.ValueChanged, uteSDS_Passwort.ValueChanged, utetabyaMailAn.ValueChanged

        ' iBSEbene is assigned before Ebene() is called, so Ebene() runs with the value 2 already
        ' in place.
        iBSEbene = 2
        Ebene()

    End Sub

    ''' <summary>
    ''' Runs before the tab in e.Tab becomes active and loads that tab's values through the matching
    ''' Anzeigen method. While KeineEvents is True the handler returns at once, so nothing is loaded
    ''' and iBSEbene keeps its value.
    ''' </summary>
    Private Sub utcPGM_ActiveTabChanging(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinTabControl.ActiveTabChangingEventArgs) Handles utcPGM.ActiveTabChanging

        If KeineEvents Then Exit Sub

        ' Tab keys are compared in upper case. Nine keys, from ELO-KUNDE to ELO-OBLALIA_HL, share
        ' AnzeigenELO_KUNDE. A key not listed here loads nothing but still reaches the reset of
        ' iBSEbene below.
        Select Case e.Tab.Key.ToUpper
            Case "AMAGNO" : AnzeigenAMAGNO()
            Case "DOCUWARE" : AnzeigenDOCUWARE()
            Case "DOKUBIT" : AnzeigenDOKUBIT()
            Case "ELO" : AnzeigenELO()
            Case "ELO-KUNDE", "ELO-VELRENIX", "ELO-HLT", "ELO-TORTATIX", "ELO-MELLAVIO", "ELO-OAT" : AnzeigenELO_KUNDE()
            Case "ELO-PRIVITO" : AnzeigenELO_KUNDE()
            Case "ELSTER" : AnzeigenELSTER()
            Case "ENAIO" : AnzeigenENAIO()
            Case "ELO-RENBELIO" : AnzeigenELO_KUNDE()
            Case "ELO-OBLALIA_HL" : AnzeigenELO_KUNDE()
            Case "BRIRILIO" : AnzeigenBRIRILIO()
            Case "PROXY" : AnzeigenPROXY()
            Case "PGM" : AnzeigenPGM()
            Case "PHOENIX" : AnzeigenPHOENIX()
            Case "PW" : AnzeigenPW()
            Case "PWD" : AnzeigenPWD()
            Case "SDS" : AnzeigenSDS()
            Case "SMTP" : AnzeigenSMTP()
            Case "SONST" : AnzeigenSONST()
            Case "STARKE" : AnzeigenSTARKE()
            Case "DRATENEX" : AnzeigenDRATENEX()
            Case "WINDREAM" : AnzeigenWINDREAM()
        End Select


        ' The reset follows the Anzeigen call, so any iBSEbene value of 2 set while the tab's
        ' values are shown is overwritten with 1.
        iBSEbene = 1
        Ebene()

    End Sub

    ''' <summary>
    ''' Reacts to the proxy login option. It first sets iBSEbene to 2 like the common change
    ''' handler, then unlocks the proxy user and password editors only for the value "FEST".
    ''' </summary>
    Private Sub uosPROXY_ANMELDUNG_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uosPROXY_ANMELDUNG.ValueChanged

        Dim s_wert As String

        Try

            iBSEbene = 2
            Ebene()

            s_wert = GLModule.iBSStr(uosPROXY_ANMELDUNG.Value)

            ' The comparison is exact and case-sensitive on the string from GLModule.iBSStr. Any
            ' other value, including one that yields "", sets both editors read-only but keeps
            ' their existing text.
            Select Case s_wert

                Case "FEST"

                    utePROXY_USER.ReadOnly = False
                    utePROXY_PWD.ReadOnly = False

                Case Else

                    utePROXY_USER.ReadOnly = True
                    utePROXY_PWD.ReadOnly = True

            End Select

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objFehlermeldung As New Fehlermeldung(objStackTrace, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Sends a test mail through SMTPMail.SendeEmail using the SMTP test fields and the sender
    ''' chosen in ucboSMTP_TestAls. A blank recipient stops with a warning and puts focus on the
    ''' recipient editor. A success message appears only when SendeEmail returns True, and a False
    ''' result ends without any message from this handler.
    ''' </summary>
    Private Sub btnSMTP_TestSenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSMTP_TestSenden.Click

        Try

            If uteSMTP_TestAn.Text.Trim = "" Then
                MessageBox.Show("Bitte den Empfänger angeben.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                uteSMTP_TestAn.Focus()
                Exit Sub
            End If

            Dim l_strAn As New List(Of String)
            ' The recipient list holds exactly one entry. The raw Text is added without trimming,
            ' since Trim is only used for the blank check above.
            l_strAn.Add(uteSMTP_TestAn.Text)

            ' The two branches differ only in the CC argument. A blank CC passes Nothing,
            ' otherwise a one-element list with the untrimmed CC text.
            If uteSMTP_TestCC.Text.Trim = "" Then

                Dim l_status As String = ""
                ' Arguments, in order: recipient list, no CC, subject, body, Nothing, True, the
                ' sender value from the combo via GLModule.iBSStr, two empty strings, Nothing,
                ' False, l_status by position, and 5000.
                If SMTPMail.SendeEmail(l_strAn, Nothing _
                                    , uteSMTP_TestBetreff.Text, uteSMTP_TestText.Text, Nothing, True _
                                    , GLModule.iBSStr(ucboSMTP_TestAls.Value) _
                                    , "", "", Nothing, False _
                                    , l_status, 5000) Then

                    MessageBox.Show("Die Mail wurde versandt.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)

                End If

            Else

                Dim l_strCC As New List(Of String)
                l_strCC.Add(uteSMTP_TestCC.Text)

                Dim l_status As String = ""
                ' Identical call to the branch above except that l_strCC replaces Nothing as the
                ' second argument, so changes to the other arguments must be made in both calls.
                If SMTPMail.SendeEmail(l_strAn, l_strCC _
                                    , uteSMTP_TestBetreff.Text, uteSMTP_TestText.Text, Nothing, True _
                                    , GLModule.iBSStr(ucboSMTP_TestAls.Value) _
                                    , "", "", Nothing, False _
                                    , l_status, 5000) Then

                    MessageBox.Show("Die Mail wurde versandt.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)

                End If

            End If

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objFehlermeldung As New Fehlermeldung(objStackTrace, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Configures the sender combo's drop-down grid. Only BENUTZER (80 wide) and NAME (150 wide)
    ''' stay visible, and every other column is hidden. Headers are hidden and rows are sorted by
    ''' NAME, where the False argument means ascending. AutoFitStyle.None keeps the set widths
    ''' instead of stretching the columns.
    ''' </summary>
    Private Sub ucboSMTP_TestAls_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboSMTP_TestAls.InitializeLayout

        Try

            Dim iInd As Integer

            e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None

            e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver

            e.Layout.Bands(0).ColHeadersVisible = False
            e.Layout.Bands(0).HeaderVisible = False

            e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

            e.Layout.Bands(0).SortedColumns.Add("NAME", False)

            For Each objCol As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns

                Select Case objCol.Key.ToUpper
                    Case "BENUTZER" : objCol.Width = 80 : objCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left : objCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "NAME" : objCol.Width = 150 : objCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left : objCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case Else : objCol.Hidden = True
                End Select

            Next

            ' Fixes the visible order as BENUTZER then NAME. If either column is missing, the
            ' Columns lookup throws and the exception goes to Fehlermeldung, leaving any settings
            ' applied so far in place.
            iInd = 0

            e.Layout.Bands(0).Columns("BENUTZER").Header.VisiblePosition = iInd : iInd += 1
            e.Layout.Bands(0).Columns("NAME").Header.VisiblePosition = iInd : iInd += 1

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objFehlermeldung As New Fehlermeldung(objStackTrace, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Rows whose BENUTZER converts to an empty string through GLModule.iBSStr are pinned as fixed
    ''' rows and followed by 3 units of spacing. This separates them from the name-sorted rows
    ''' below.
    ''' </summary>
    Private Sub ucboSMTP_TestAls_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ucboSMTP_TestAls.InitializeRow

        Try

            ' A missing BENUTZER cell makes Cells("BENUTZER") throw. The Catch then reports it
            ' through Fehlermeldung and the row keeps its default layout.
            If GLModule.iBSStr(e.Row.Cells("BENUTZER").Value) = "" Then
                e.Row.Fixed = True
                e.Row.RowSpacingAfter = 3
            End If

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objFehlermeldung As New Fehlermeldung(objStackTrace, ex, False, "")
        End Try

    End Sub

#End Region

End Class
