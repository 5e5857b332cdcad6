' Fills this settings form's ELO controls from one stored parameter record. The current customer
' code decides which controls are touched. LeseGLPARAM loads the record into dtGLPARAM, and
' GetItemID pulls each value out of the DATEN column by key, such as AUSGABEVERZEICHNIS or
' EINRNG_MASK_ID. Every branch first blanks its own controls and refills them only when exactly
' one row came back, so a missing record leaves empty fields rather than values from an earlier
' load. Stamp coordinates are copied only when positive. Errors go to Fehlermeldung instead of
' being thrown to the caller.
Partial Public Class GLEinstellungen
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Methoden"

    ''' <summary>
    ''' Only the branch for the current customer code runs. There is no Case Else, so a code with no
    ''' matching Case changes no control at all.
    ''' </summary>
    Private Sub AnzeigenELO_KUNDE()
        ' The Try covers both the parameter read and every control update. A failure in
        ' LeseGLPARAM, GetItemID or a control assignment therefore ends in the Catch below.
        Try
            ' The branches read dtGLPARAM only after this call with section ELO and key KUNDE. If
            ' the call were moved below the Select Case, they would see whatever dtGLPARAM held
            ' before.
            LeseGLPARAM(0, "ELO", "KUNDE", True)
            ' The match is on the exact code strings listed below. A code not listed, for example
            ' one spelled differently, reaches no branch and leaves every ELO control as it was.
            Select Case iBSVariable.GLDLLVar.KundenKuerzel
                Case "VELRENIX"
                    ' Blanking comes before the row check. With no record, or with more than one
                    ' row, the fields therefore show empty rather than the values of an earlier
                    ' load.
                    uteEloVelreNixAusgabeVerzeichnis.Text = ""
                    uteEloVelreNixFirmen.Text = ""
                    uteEloDuSEINRNG_Ordner_Id.Text = ""
                    uteEloDuSEINRNG_Mask_Id.Text = ""
                    ' Exactly one row is required. Zero rows and two or more rows both skip
                    ' filling, so the cleared values remain. Each GetItemID call gets the whole
                    ' DATEN text again and picks out one key.
                    If Not dtGLPARAM Is Nothing AndAlso dtGLPARAM.Rows.Count = 1 Then
                        uteEloVelreNixAusgabeVerzeichnis.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "AUSGABEVERZEICHNIS")
                        uteEloVelreNixFirmen.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "FIRMEN")
                        uteEloDuSEINRNG_Ordner_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "EINRNG_ORDNER_ID")
                        uteEloDuSEINRNG_Mask_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "EINRNG_MASK_ID")
                    End If
                ' HLT reads only AUSGABEVERZEICHNIS and FIRMEN. The VELRENIX, RENTEZO, MELLAVIO,
                ' OAT, TORTATIX and SOLDEVEL branches read these two keys as well, each into their
                ' own controls.
                Case "HLT"
                    uteEloHLTAusgabeVerzeichnis.Text = ""
                    uteEloHLTFirmen.Text = ""
                    If Not dtGLPARAM Is Nothing AndAlso dtGLPARAM.Rows.Count = 1 Then
                        uteEloHLTAusgabeVerzeichnis.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "AUSGABEVERZEICHNIS")
                        uteEloHLTFirmen.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "FIRMEN")
                    End If
                ' EDV-PRIVITO reads neither an output directory nor a company list. Instead it has
                ' separate folder ids under the DEB, KRED and SAMMEL keys, two mask ids and a paid
                ' stamp with a position.
                Case "EDV-PRIVITO"
                    uteEloPrivitoDEB_Ordner_Id.Text = ""
                    uteEloPrivitoKRED_Ordner_Id.Text = ""
                    uteEloPrivitoSAMMEL_Ordner_Id.Text = ""
                    uteEloPrivitoFeld_DKSuche.Text = ""
                    uteEloPrivitoTGA_Mask_Id.Text = ""
                    uteEloPrivitoSW_Mask_Id.Text = ""
                    uteEloPrivitoVerzeichnisER.Text = ""
                    uteEloPrivitoStempelBezahlt.Text = ""
                    ' The numeric editors are reset to Nothing rather than 0. That is the value
                    ' they keep whenever the > 0 checks below reject a coordinate.
                    uneEloPrivitoStempelBezahltX.Value = Nothing
                    uneEloPrivitoStempelBezahltY.Value = Nothing
                    If Not dtGLPARAM Is Nothing AndAlso dtGLPARAM.Rows.Count = 1 Then
                        ' Values are used exactly as GetItemID returns them, with no trimming or
                        ' validation here. An empty result simply leaves the control blank.
                        uteEloPrivitoDEB_Ordner_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "DEB_ORDNER_ID")
                        uteEloPrivitoKRED_Ordner_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "KRED_ORDNER_ID")
                        uteEloPrivitoSAMMEL_Ordner_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "SAMMEL_ORDNER_ID")
                        uteEloPrivitoFeld_DKSuche.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "FELD_DKSUCHE")
                        uteEloPrivitoTGA_Mask_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "TGA_MASK_ID")
                        uteEloPrivitoSW_Mask_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "SW_MASK_ID")
                        uteEloPrivitoVerzeichnisER.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "VERZEICHNISER")
                        uteEloPrivitoStempelBezahlt.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "STEMPEL_BEZAHLT")
                        ' A coordinate is copied only when its integer value is above zero. For
                        ' example, STEMPEL_BEZAHLT_X = 150 sets X to 150, while 0 or a negative
                        ' number leaves X at Nothing from the reset above. The key is read twice,
                        ' once for the test and once for the value.
                        If iBSInt(GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "STEMPEL_BEZAHLT_X")) > 0 Then
                            uneEloPrivitoStempelBezahltX.Value = iBSInt(GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "STEMPEL_BEZAHLT_X"))
                        End If
                        If iBSInt(GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "STEMPEL_BEZAHLT_Y")) > 0 Then
                            uneEloPrivitoStempelBezahltY.Value = iBSInt(GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "STEMPEL_BEZAHLT_Y"))
                        End If
                    End If
                ' Only one of RENTEZO and SOLDEVEL runs per load. Shared controls that a branch
                ' does not clear therefore keep whatever value they had: the FeldName fields here,
                ' and the LAGER_AB and stamp fields under SOLDEVEL.
                Case "RENTEZO"
                    ' RENTEZO and SOLDEVEL share the uteEloKunde* controls. Renaming or
                    ' repurposing one of these controls changes the screen for both customers.
                    uteEloKundeAusgabeVerzeichnis.Text = ""
                    uteEloKundeFirmen.Text = ""
                    uteEloKundeEINRNG_Ordner_Id.Text = ""
                    uteEloKundeEINRNG_Mask_Id.Text = ""
                    uteEloKundeEINRNG_FeldNameFirma.Text = ""
                    uteEloKundeEINRNG_FeldNameBelegNr.Text = ""
                    uteEloKundeAUSRNG_Ordner_Id.Text = ""
                    uteEloKundeAUSRNG_Mask_Id.Text = ""
                    uteEloKundeAUSRNG_FeldNameFirma.Text = ""
                    uteEloKundeAUSRNG_FeldNameBelegNr.Text = ""
                    ' RENTEZO also reads field names for company and document number, separately
                    ' for incoming and outgoing invoices.
                    If Not dtGLPARAM Is Nothing AndAlso dtGLPARAM.Rows.Count = 1 Then
                        uteEloKundeAusgabeVerzeichnis.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "AUSGABEVERZEICHNIS")
                        uteEloKundeFirmen.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "FIRMEN")
                        uteEloKundeEINRNG_Ordner_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "EINRNG_ORDNER_ID")
                        uteEloKundeEINRNG_Mask_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "EINRNG_MASK_ID")
                        uteEloKundeEINRNG_FeldNameFirma.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "EINRNG_FELDNAMEFIRMA")
                        uteEloKundeEINRNG_FeldNameBelegNr.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "EINRNG_FELDNAMEBELEGNR")
                        uteEloKundeAUSRNG_Ordner_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "AUSRNG_ORDNER_ID")
                        uteEloKundeAUSRNG_Mask_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "AUSRNG_MASK_ID")
                        uteEloKundeAUSRNG_FeldNameFirma.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "AUSRNG_FELDNAMEFIRMA")
                        uteEloKundeAUSRNG_FeldNameBelegNr.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "AUSRNG_FELDNAMEBELEGNR")
                    End If
                ' RENBELIO has two EINRNG folder ids, one under EINRNG_ORDNER_ID and one under
                ' EINRNG_ORDNER_ID_GEBUCHT. It reads no output directory and no company list.
                Case "RENBELIO"
                    uteEloRenbelioEINRNG_Ordner_Id.Text = ""
                    uteEloRenbelioEINRNG_Ordner_Id_gebucht.Text = ""
                    uteEloRenbelioEINRNG_Mask_Id.Text = ""
                    uteEloRenbelioAUSRNG_Ordner_Id.Text = ""
                    uteEloRenbelioAUSRNG_Mask_Id.Text = ""
                    uteEloRenbelioStempelFIRECHBU2FIBUCH.Text = ""
                    uneEloRenbelioStempelFIRECHBU2FIBUCHX.Value = Nothing
                    uneEloRenbelioStempelFIRECHBU2FIBUCHY.Value = Nothing
                    ' Renbelio keeps its stamp text apart from the coordinates. The text is copied
                    ' as stored, even when empty.
                    If Not dtGLPARAM Is Nothing AndAlso dtGLPARAM.Rows.Count = 1 Then
                        uteEloRenbelioEINRNG_Ordner_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "EINRNG_ORDNER_ID")
                        uteEloRenbelioEINRNG_Ordner_Id_gebucht.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "EINRNG_ORDNER_ID_GEBUCHT")
                        uteEloRenbelioEINRNG_Mask_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "EINRNG_MASK_ID")
                        uteEloRenbelioAUSRNG_Ordner_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "AUSRNG_ORDNER_ID")
                        uteEloRenbelioAUSRNG_Mask_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "AUSRNG_MASK_ID")
                        uteEloRenbelioStempelFIRECHBU2FIBUCH.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "STEMPEL_FIRECHBU2FIBUCH")
                        ' The same positive-only rule applies as for the paid stamps.
                        ' STEMPEL_FIRECHBU2FIBUCH_X = 40 sets X to 40, while 0 keeps X at Nothing.
                        If iBSInt(GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "STEMPEL_FIRECHBU2FIBUCH_X")) > 0 Then
                            uneEloRenbelioStempelFIRECHBU2FIBUCHX.Value = iBSInt(GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "STEMPEL_FIRECHBU2FIBUCH_X"))
                        End If
                        If iBSInt(GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "STEMPEL_FIRECHBU2FIBUCH_Y")) > 0 Then
                            uneEloRenbelioStempelFIRECHBU2FIBUCHY.Value = iBSInt(GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "STEMPEL_FIRECHBU2FIBUCH_Y"))
                        End If
                    End If
                ' In MELLAVIO, BAUSTELLE gets only a mask id. ANGEBOT, EINRNG, AUSRNG and MAHNUNG
                ' each get both a folder id and a mask id.
                Case "MELLAVIO"
                    uteEloMELLAVIOAusgabeVerzeichnis.Text = ""
                    uteEloMELLAVIOFirmen.Text = ""
                    uteEloMellavioBAUSTELLE_Mask_Id.Text = ""
                    uteEloMellavioANGEBOT_Ordner_Id.Text = ""
                    uteEloMellavioANGEBOT_Mask_Id.Text = ""
                    uteEloMellavioEINRNG_Ordner_Id.Text = ""
                    uteEloMellavioEINRNG_Mask_Id.Text = ""
                    uteEloMellavioAUSRNG_Ordner_Id.Text = ""
                    uteEloMellavioAUSRNG_Mask_Id.Text = ""
                    uteEloMellavioMAHNUNG_Ordner_Id.Text = ""
                    uteEloMellavioMAHNUNG_Mask_Id.Text = ""
                    ' MELLAVIO reads the most keys of any branch. Each one is independent, so a
                    ' missing key affects only its own control.
                    If Not dtGLPARAM Is Nothing AndAlso dtGLPARAM.Rows.Count = 1 Then
                        uteEloMELLAVIOAusgabeVerzeichnis.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "AUSGABEVERZEICHNIS")
                        uteEloMELLAVIOFirmen.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "FIRMEN")
                        uteEloMellavioBAUSTELLE_Mask_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "BAUSTELLE_MASK_ID")
                        uteEloMellavioANGEBOT_Ordner_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "ANGEBOT_ORDNER_ID")
                        uteEloMellavioANGEBOT_Mask_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "ANGEBOT_MASK_ID")
                        uteEloMellavioEINRNG_Ordner_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "EINRNG_ORDNER_ID")
                        uteEloMellavioEINRNG_Mask_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "EINRNG_MASK_ID")
                        uteEloMellavioAUSRNG_Ordner_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "AUSRNG_ORDNER_ID")
                        uteEloMellavioAUSRNG_Mask_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "AUSRNG_MASK_ID")
                        uteEloMellavioMAHNUNG_Ordner_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "MAHNUNG_ORDNER_ID")
                        uteEloMellavioMAHNUNG_Mask_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "MAHNUNG_MASK_ID")
                    End If
                ' OAT reads the same EINRNG, AUSRNG and ANGEBOT folder and mask keys as MELLAVIO
                ' but fills its own uteEloOAT controls. It adds SONDERBENUTZERLOESEN, which is
                ' copied as plain text.
                Case "OAT"
                    uteEloOATAusgabeVerzeichnis.Text = ""
                    uteEloOATFirmen.Text = ""
                    uteEloOATEINRNG_Ordner_Id.Text = ""
                    uteEloOATEINRNG_Mask_Id.Text = ""
                    uteEloOATAUSRNG_Ordner_Id.Text = ""
                    uteEloOATAUSRNG_Mask_Id.Text = ""
                    uteEloOATANGEBOT_Ordner_Id.Text = ""
                    uteEloOATANGEBOT_Mask_Id.Text = ""
                    uteEloOATSonderBenutzerLoesen.Text = ""
                    If Not dtGLPARAM Is Nothing AndAlso dtGLPARAM.Rows.Count = 1 Then
                        uteEloOATAusgabeVerzeichnis.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "AUSGABEVERZEICHNIS")
                        uteEloOATFirmen.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "FIRMEN")
                        uteEloOATEINRNG_Ordner_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "EINRNG_ORDNER_ID")
                        uteEloOATEINRNG_Mask_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "EINRNG_MASK_ID")
                        uteEloOATAUSRNG_Ordner_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "AUSRNG_ORDNER_ID")
                        uteEloOATAUSRNG_Mask_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "AUSRNG_MASK_ID")
                        uteEloOATANGEBOT_Ordner_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "ANGEBOT_ORDNER_ID")
                        uteEloOATANGEBOT_Mask_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "ANGEBOT_MASK_ID")
                        uteEloOATSonderBenutzerLoesen.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "SONDERBENUTZERLOESEN")
                    End If
                ' TORTATIX reads the same paid-stamp keys as EDV-PRIVITO and SOLDEVEL
                ' (STEMPEL_BEZAHLT with _X and _Y), each branch into its own controls.
                Case "TORTATIX"
                    uteEloTortatixAusgabeVerzeichnis.Text = ""
                    uteEloTortatixFirmen.Text = ""
                    uteEloTortatixEINRNG_Ordner_Id.Text = ""
                    uteEloTortatixEINRNG_Mask_Id.Text = ""
                    uteEloTortatixAUSRNG_Ordner_Id.Text = ""
                    uteEloTortatixAUSRNG_Mask_Id.Text = ""
                    uteEloTortatixStempelBezahlt.Text = ""
                    uneEloTortatixStempelBezahltX.Value = Nothing
                    uneEloTortatixStempelBezahltY.Value = Nothing
                    ' Tortatix clears the paid stamp text and both coordinates together. A reload
                    ' without a record therefore never shows stale stamp positions.
                    If Not dtGLPARAM Is Nothing AndAlso dtGLPARAM.Rows.Count = 1 Then
                        uteEloTortatixAusgabeVerzeichnis.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "AUSGABEVERZEICHNIS")
                        uteEloTortatixFirmen.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "FIRMEN")
                        uteEloTortatixEINRNG_Ordner_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "EINRNG_ORDNER_ID")
                        uteEloTortatixEINRNG_Mask_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "EINRNG_MASK_ID")
                        uteEloTortatixAUSRNG_Ordner_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "AUSRNG_ORDNER_ID")
                        uteEloTortatixAUSRNG_Mask_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "AUSRNG_MASK_ID")
                        uteEloTortatixStempelBezahlt.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "STEMPEL_BEZAHLT")
                        ' X and Y are tested separately. A record with X = 200 and Y = 0 sets X to
                        ' 200 and leaves Y at Nothing.
                        If iBSInt(GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "STEMPEL_BEZAHLT_X")) > 0 Then
                            uneEloTortatixStempelBezahltX.Value = iBSInt(GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "STEMPEL_BEZAHLT_X"))
                        End If
                        If iBSInt(GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "STEMPEL_BEZAHLT_Y")) > 0 Then
                            uneEloTortatixStempelBezahltY.Value = iBSInt(GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "STEMPEL_BEZAHLT_Y"))
                        End If
                    End If
                ' This Case is deliberately empty. Visual Basic does not fall through to the next
                ' Case, so this customer does not run the SOLDEVEL branch below, and none of its
                ' fields are cleared or filled.
                Case "OBLALIA_HL"
                ' Fourteen controls are reset here, more than in any other branch, because each of
                ' the two stamps brings a text and two coordinates.
                Case "SOLDEVEL"
                    uteEloKundeAusgabeVerzeichnis.Text = ""
                    uteEloKundeFirmen.Text = ""
                    uteEloKundeEINRNG_Ordner_Id.Text = ""
                    uteEloKundeEINRNG_Mask_Id.Text = ""
                    uteEloKundeAUSRNG_Ordner_Id.Text = ""
                    uteEloKundeAUSRNG_Mask_Id.Text = ""
                    uteEloKundeLAGER_AB_Ordner_Id.Text = ""
                    uteEloKundeLAGER_AB_Mask_Id.Text = ""
                    uteEloKundeStempelBezahlt.Text = ""
                    uneEloKundeStempelBezahltX.Value = Nothing
                    uneEloKundeStempelBezahltY.Value = Nothing
                    uteEloKundeStempelRebuFibu.Text = ""
                    uneEloKundeStempelRebuFibuX.Value = Nothing
                    uneEloKundeStempelRebuFibuY.Value = Nothing
                    ' SOLDEVEL adds stock order folder and mask entries to the shared Kunde
                    ' controls, along with two stamps that have their own positions.
                    If Not dtGLPARAM Is Nothing AndAlso dtGLPARAM.Rows.Count = 1 Then
                        uteEloKundeAusgabeVerzeichnis.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "AUSGABEVERZEICHNIS")
                        uteEloKundeFirmen.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "FIRMEN")
                        uteEloKundeEINRNG_Ordner_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "EINRNG_ORDNER_ID")
                        uteEloKundeEINRNG_Mask_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "EINRNG_MASK_ID")
                        uteEloKundeAUSRNG_Ordner_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "AUSRNG_ORDNER_ID")
                        uteEloKundeAUSRNG_Mask_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "AUSRNG_MASK_ID")
                        uteEloKundeLAGER_AB_Ordner_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "LAGER_AB_ORDNER_ID")
                        uteEloKundeLAGER_AB_Mask_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "LAGER_AB_MASK_ID")
                        uteEloKundeStempelBezahlt.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "STEMPEL_BEZAHLT")
                        ' This is the same positive-only copy as in the other stamp branches. With
                        ' STEMPEL_BEZAHLT_X = 0, the X editor stays Nothing.
                        If iBSInt(GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "STEMPEL_BEZAHLT_X")) > 0 Then
                            uneEloKundeStempelBezahltX.Value = iBSInt(GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "STEMPEL_BEZAHLT_X"))
                        End If
                        If iBSInt(GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "STEMPEL_BEZAHLT_Y")) > 0 Then
                            uneEloKundeStempelBezahltY.Value = iBSInt(GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "STEMPEL_BEZAHLT_Y"))
                        End If
                        uteEloKundeStempelRebuFibu.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "STEMPEL_REBUFIBU")
                        ' The REBUFIBU stamp is handled independently of the paid stamp. A
                        ' positive REBUFIBU position is copied even when the paid stamp has none,
                        ' and the reverse holds as well.
                        If iBSInt(GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "STEMPEL_REBUFIBU_X")) > 0 Then
                            uneEloKundeStempelRebuFibuX.Value = iBSInt(GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "STEMPEL_REBUFIBU_X"))
                        End If
                        If iBSInt(GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "STEMPEL_REBUFIBU_Y")) > 0 Then
                            uneEloKundeStempelRebuFibuY.Value = iBSInt(GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "STEMPEL_REBUFIBU_Y"))
                        End If
                    End If
            End Select
        Catch ex As Exception
            ' The exception is not rethrown. Controls that were already blanked or filled before
            ' the error keep that state, and the caller carries on as if the load had finished.
            Dim st As New StackTrace()
            ' Fehlermeldung receives the stack trace captured here together with the exception.
            ' The variable is not used after construction.
            Dim x As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

#End Region

End Class
