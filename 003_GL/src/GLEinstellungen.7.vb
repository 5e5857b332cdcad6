' Collects settings from the form's controls and stores them as one text value per section in
' dtGLPARAM, with one save function each for ELO, ELO_KUNDE, ELSTER and ENAIO. Each function takes
' the first row of dtGLPARAM, or creates one when the table is empty, and builds KEY=value pairs.
' Every pair ends with the escape control character U+001B, and the finished text goes into the
' DATEN column. The function then calls VerwalteGLTABCHANGE.SchreibeGLTABCHANGE with a section
' label and the table, and returns the Boolean from SchreibeGLPARAM. All four share dtGLPARAM, so
' each one writes into whatever row the table holds when it is called.
Imports System.Diagnostics
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinTabControl

Partial Public Class GLEinstellungen
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Methode"

#Region "speichern"

#Region "ELO"

    ''' <summary>
    ''' Returns True only when SchreibeGLPARAM does. Any exception along the way gives False.
    ''' </summary>
    Private Function SpeichernELO() As Boolean
        Try
            Dim DataRow As DataRow
            If dtGLPARAM.Rows.Count = 0 Then     'Zeile muss angelegt werden
                DataRow = dtGLPARAM.NewRow()
                ' The key columns are set only on a newly created row. An existing first row keeps
                ' its own FIRMA, IDENT and SO_NR, and only its DATEN is replaced.
                DataRow("FIRMA") = 0
                DataRow("IDENT") = "ELO"
                DataRow("SO_NR") = "#"
                DataRow("U_VERSION") = "!"
                dtGLPARAM.Rows.Add(DataRow)
            Else
                ' Only row 0 is read or changed here. Any further rows in the table are not
                ' touched by this function.
                DataRow = dtGLPARAM.Rows(0)
            End If

            ' Every pair, including the last, ends with ChrW(&H1B). For a timeout editor holding
            ' 30, the text gains "ELO_RESTTIMEOUT=30" followed by that character.
            Dim sParam As String = ""
            ' An empty option-set value is stored as ELO_DMS=NEIN, never as an empty value. Any
            ' other value is stored as it comes from iBSStr, without trimming.
            If iBSStr(uosELO.Value) <> "" Then sParam += "ELO_DMS=" + iBSStr(uosELO.Value) + ChrW(&H1B) Else sParam += "ELO_DMS=NEIN" + ChrW(&H1B)
            ' Unlike the JA/NEIN flags below, this flag is written as NEU when checked and as an
            ' empty value when not.
            If uchkELO_NWBC.Checked Then
                sParam += "ELO_NWBC=NEU" + ChrW(&H1B)
            Else
                sParam += "ELO_NWBC=" + ChrW(&H1B)
            End If
            sParam += "ELO_JAVACLIENT=" + iBSStr(uosELO_JavaClient.Value) + ChrW(&H1B)
            ' Text fields in this section are trimmed at both ends before they are stored.
            ' ELO_PASSWORT is stored as the trimmed text of its field.
            sParam += "ELO_INDEXSERVERURL=" + uteELO_IndexserverURL.Text.Trim + ChrW(&H1B)
            sParam += "ELO_BENUTZER=" + uteELO_Benutzer.Text.Trim + ChrW(&H1B)
            sParam += "ELO_PASSWORT=" + uteELO_Passwort.Text.Trim + ChrW(&H1B)
            If uchkELO_IndexserverRunAs.Checked Then
                sParam += "ELO_RUNAS=JA" + ChrW(&H1B)
            Else
                sParam += "ELO_RUNAS=NEIN" + ChrW(&H1B)
            End If
            sParam += "ELO_HTTPREQUEST=" + uteELO_HTTPrequest.Text.Trim + ChrW(&H1B)
            sParam += "ELO_RESTLANG=" + uteELO_RESTlang.Text.Trim + ChrW(&H1B)
            ' The numeric editor's value is converted by iBSInt and written as its decimal text.
            sParam += "ELO_RESTTIMEOUT=" + iBSInt(uneELO_RESTtimeout.Value).ToString + ChrW(&H1B)
            If uchkELO_ProtokollErweitert.Checked Then
                sParam += "ELO_PROTOKOLLERWEITERT=JA" + ChrW(&H1B)
            Else
                sParam += "ELO_PROTOKOLLERWEITERT=NEIN" + ChrW(&H1B)
            End If
            sParam += "ELO_DOKUMENTENVERZEICHNIS=" + uteELO_DokumentenVerzeichnis.Text.Trim + ChrW(&H1B)
            ' These two REGU keys carry no ELO_ prefix, unlike the other keys in this section.
            sParam += "REGU_ORDNER_ID=" + uteElo_Regu_Ordner_Id.Text.Trim + ChrW(&H1B)
            sParam += "REGU_MASK_ID=" + uteElo_Regu_Mask_Id.Text.Trim + ChrW(&H1B)
            ' The whole DATEN value is rebuilt on each save. Keys not written here are dropped
            ' from the row.
            DataRow("DATEN") = sParam
            ' DATEN is already set when the table is passed to SchreibeGLTABCHANGE.
            ' SchreibeGLPARAM runs only after that call returns without an exception.
            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, "ParameterELO", "GLPARAM", dtGLPARAM, Nothing)
            Return SchreibeGLPARAM()
        Catch ex As Exception
            ' The Fehlermeldung object is created only for its constructor and is not used
            ' afterwards. A row that was already added or changed stays in dtGLPARAM when this
            ' path returns False.
            Dim Fehler = New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        End Try
    End Function
#End Region
#Region "ELO_KUNDE"

    ''' <summary>
    ''' Works like SpeichernELO. The difference is that the keys come from the branch chosen by
    ''' iBSVariable.GLDLLVar.KundenKuerzel.
    ''' </summary>
    Private Function SpeichernELO_KUNDE() As Boolean
        Try
            Dim DataRow As DataRow
            If dtGLPARAM.Rows.Count = 0 Then     'Zeile muss angelegt werden
                DataRow = dtGLPARAM.NewRow()
                DataRow("FIRMA") = 0
                DataRow("IDENT") = "ELO"
                ' A new row gets IDENT ELO, as in SpeichernELO, but SO_NR KUNDE instead of #.
                DataRow("SO_NR") = "KUNDE"
                DataRow("U_VERSION") = "!"
                dtGLPARAM.Rows.Add(DataRow)
            Else
                DataRow = dtGLPARAM.Rows(0)
            End If

            Dim sParam As String = ""

            ' Only the branch for the current customer code is written. An unknown code, and
            ' OBLALIA_HL, leave sParam empty, and the empty text replaces any earlier DATEN.
            Select Case iBSVariable.GLDLLVar.KundenKuerzel
                ' Branches differ in which keys they write and in which controls they read. For
                ' example, VELRENIX and HLT both write AUSGABEVERZEICHNIS and FIRMEN, but from
                ' different text fields.
                Case "VELRENIX"
                    sParam += "AUSGABEVERZEICHNIS=" + uteEloVelreNixAusgabeVerzeichnis.Text.Trim + ChrW(&H1B)
                    sParam += "FIRMEN=" + uteEloVelreNixFirmen.Text.Trim + ChrW(&H1B)
                    sParam += "EINRNG_ORDNER_ID=" + uteEloDuSEINRNG_Ordner_Id.Text.Trim + ChrW(&H1B)
                    sParam += "EINRNG_MASK_ID=" + uteEloDuSEINRNG_Mask_Id.Text.Trim + ChrW(&H1B)
                Case "HLT"
                    sParam += "AUSGABEVERZEICHNIS=" + uteEloHLTAusgabeVerzeichnis.Text.Trim + ChrW(&H1B)
                    sParam += "FIRMEN=" + uteEloHLTFirmen.Text.Trim + ChrW(&H1B)
                ' This branch writes no AUSGABEVERZEICHNIS or FIRMEN key. Its folder settings are
                ' split into DEB, KRED and SAMMEL entries.
                Case "EDV-PRIVITO"
                    sParam += "DEB_ORDNER_ID=" + uteEloPrivitoDEB_Ordner_Id.Text.Trim + ChrW(&H1B)
                    sParam += "KRED_ORDNER_ID=" + uteEloPrivitoKRED_Ordner_Id.Text.Trim + ChrW(&H1B)
                    sParam += "SAMMEL_ORDNER_ID=" + uteEloPrivitoSAMMEL_Ordner_Id.Text.Trim + ChrW(&H1B)
                    sParam += "FELD_DKSUCHE=" + uteEloPrivitoFeld_DKSuche.Text.Trim + ChrW(&H1B)
                    sParam += "TGA_MASK_ID=" + uteEloPrivitoTGA_Mask_Id.Text.Trim + ChrW(&H1B)
                    sParam += "SW_MASK_ID=" + uteEloPrivitoSW_Mask_Id.Text.Trim + ChrW(&H1B)
                    sParam += "VERZEICHNISER=" + uteEloPrivitoVerzeichnisER.Text.Trim + ChrW(&H1B)
                    sParam += "STEMPEL_BEZAHLT=" + uteEloPrivitoStempelBezahlt.Text.Trim + ChrW(&H1B)
                    ' The stamp X and Y positions go through iBSInt. An empty editor is therefore
                    ' written as whatever number iBSInt returns for it, never as an empty value.
                    sParam += "STEMPEL_BEZAHLT_X=" + iBSInt(uneEloPrivitoStempelBezahltX.Value).ToString + ChrW(&H1B)
                    sParam += "STEMPEL_BEZAHLT_Y=" + iBSInt(uneEloPrivitoStempelBezahltY.Value).ToString + ChrW(&H1B)
                Case "RENTEZO"
                    ' RENTEZO and SOLDEVEL read the same uteEloKunde controls for the keys they
                    ' share, so both store the same values for those keys.
                    sParam += "AUSGABEVERZEICHNIS=" + uteEloKundeAusgabeVerzeichnis.Text.Trim + ChrW(&H1B)
                    sParam += "FIRMEN=" + uteEloKundeFirmen.Text.Trim + ChrW(&H1B)
                    sParam += "EINRNG_ORDNER_ID=" + uteEloKundeEINRNG_Ordner_Id.Text.Trim + ChrW(&H1B)
                    sParam += "EINRNG_MASK_ID=" + uteEloKundeEINRNG_Mask_Id.Text.Trim + ChrW(&H1B)
                    sParam += "EINRNG_FELDNAMEFIRMA=" + uteEloKundeEINRNG_FeldNameFirma.Text.Trim + ChrW(&H1B)
                    sParam += "EINRNG_FELDNAMEBELEGNR=" + uteEloKundeEINRNG_FeldNameBelegNr.Text.Trim + ChrW(&H1B)
                    sParam += "AUSRNG_ORDNER_ID=" + uteEloKundeAUSRNG_Ordner_Id.Text.Trim + ChrW(&H1B)
                    sParam += "AUSRNG_MASK_ID=" + uteEloKundeAUSRNG_Mask_Id.Text.Trim + ChrW(&H1B)
                    sParam += "AUSRNG_FELDNAMEFIRMA=" + uteEloKundeAUSRNG_FeldNameFirma.Text.Trim + ChrW(&H1B)
                    sParam += "AUSRNG_FELDNAMEBELEGNR=" + uteEloKundeAUSRNG_FeldNameBelegNr.Text.Trim + ChrW(&H1B)
                ' Only this branch writes EINRNG_ORDNER_ID_GEBUCHT and the STEMPEL_FIRECHBU2FIBUCH
                ' keys with their X and Y positions.
                Case "RENBELIO"
                    sParam += "EINRNG_ORDNER_ID=" + uteEloRenbelioEINRNG_Ordner_Id.Text.Trim + ChrW(&H1B)
                    sParam += "EINRNG_ORDNER_ID_GEBUCHT=" + uteEloRenbelioEINRNG_Ordner_Id_gebucht.Text.Trim + ChrW(&H1B)
                    sParam += "EINRNG_MASK_ID=" + uteEloRenbelioEINRNG_Mask_Id.Text.Trim + ChrW(&H1B)
                    sParam += "AUSRNG_ORDNER_ID=" + uteEloRenbelioAUSRNG_Ordner_Id.Text.Trim + ChrW(&H1B)
                    sParam += "AUSRNG_MASK_ID=" + uteEloRenbelioAUSRNG_Mask_Id.Text.Trim + ChrW(&H1B)
                    sParam += "STEMPEL_FIRECHBU2FIBUCH=" + uteEloRenbelioStempelFIRECHBU2FIBUCH.Text.Trim + ChrW(&H1B)
                    sParam += "STEMPEL_FIRECHBU2FIBUCH_X=" + iBSInt(uneEloRenbelioStempelFIRECHBU2FIBUCHX.Value).ToString + ChrW(&H1B)
                    sParam += "STEMPEL_FIRECHBU2FIBUCH_Y=" + iBSInt(uneEloRenbelioStempelFIRECHBU2FIBUCHY.Value).ToString + ChrW(&H1B)
                Case "MELLAVIO"
                    sParam += "AUSGABEVERZEICHNIS=" + uteEloMELLAVIOAusgabeVerzeichnis.Text.Trim + ChrW(&H1B)
                    sParam += "FIRMEN=" + uteEloMELLAVIOFirmen.Text.Trim + ChrW(&H1B)
                    sParam += "BAUSTELLE_MASK_ID=" + uteEloMellavioBAUSTELLE_Mask_Id.Text.Trim + ChrW(&H1B)
                    sParam += "ANGEBOT_ORDNER_ID=" + uteEloMellavioANGEBOT_Ordner_Id.Text.Trim + ChrW(&H1B)
                    sParam += "ANGEBOT_MASK_ID=" + uteEloMellavioANGEBOT_Mask_Id.Text.Trim + ChrW(&H1B)
                    sParam += "EINRNG_ORDNER_ID=" + uteEloMellavioEINRNG_Ordner_Id.Text.Trim + ChrW(&H1B)
                    sParam += "EINRNG_MASK_ID=" + uteEloMellavioEINRNG_Mask_Id.Text.Trim + ChrW(&H1B)
                    sParam += "AUSRNG_ORDNER_ID=" + uteEloMellavioAUSRNG_Ordner_Id.Text.Trim + ChrW(&H1B)
                    sParam += "AUSRNG_MASK_ID=" + uteEloMellavioAUSRNG_Mask_Id.Text.Trim + ChrW(&H1B)
                    sParam += "MAHNUNG_ORDNER_ID=" + uteEloMellavioMAHNUNG_Ordner_Id.Text.Trim + ChrW(&H1B)
                    sParam += "MAHNUNG_MASK_ID=" + uteEloMellavioMAHNUNG_Mask_Id.Text.Trim + ChrW(&H1B)
                ' OAT is the only branch that writes SONDERBENUTZERLOESEN.
                Case "OAT"
                    sParam += "AUSGABEVERZEICHNIS=" + uteEloOATAusgabeVerzeichnis.Text.Trim + ChrW(&H1B)
                    sParam += "FIRMEN=" + uteEloOATFirmen.Text.Trim + ChrW(&H1B)
                    sParam += "EINRNG_ORDNER_ID=" + uteEloOATEINRNG_Ordner_Id.Text.Trim + ChrW(&H1B)
                    sParam += "EINRNG_MASK_ID=" + uteEloOATEINRNG_Mask_Id.Text.Trim + ChrW(&H1B)
                    sParam += "AUSRNG_ORDNER_ID=" + uteEloOATAUSRNG_Ordner_Id.Text.Trim + ChrW(&H1B)
                    sParam += "AUSRNG_MASK_ID=" + uteEloOATAUSRNG_Mask_Id.Text.Trim + ChrW(&H1B)
                    sParam += "ANGEBOT_ORDNER_ID=" + uteEloOATANGEBOT_Ordner_Id.Text.Trim + ChrW(&H1B)
                    sParam += "ANGEBOT_MASK_ID=" + uteEloOATANGEBOT_Mask_Id.Text.Trim + ChrW(&H1B)
                    sParam += "SONDERBENUTZERLOESEN=" + uteEloOATSonderBenutzerLoesen.Text.Trim + ChrW(&H1B)

                ' TORTATIX combines the invoice folder and mask keys with the STEMPEL_BEZAHLT
                ' stamp and its X and Y positions.
                Case "TORTATIX"
                    sParam += "AUSGABEVERZEICHNIS=" + uteEloTortatixAusgabeVerzeichnis.Text.Trim + ChrW(&H1B)
                    sParam += "FIRMEN=" + uteEloTortatixFirmen.Text.Trim + ChrW(&H1B)
                    sParam += "EINRNG_ORDNER_ID=" + uteEloTortatixEINRNG_Ordner_Id.Text.Trim + ChrW(&H1B)
                    sParam += "EINRNG_MASK_ID=" + uteEloTortatixEINRNG_Mask_Id.Text.Trim + ChrW(&H1B)
                    sParam += "AUSRNG_ORDNER_ID=" + uteEloTortatixAUSRNG_Ordner_Id.Text.Trim + ChrW(&H1B)
                    sParam += "AUSRNG_MASK_ID=" + uteEloTortatixAUSRNG_Mask_Id.Text.Trim + ChrW(&H1B)
                    sParam += "STEMPEL_BEZAHLT=" + uteEloTortatixStempelBezahlt.Text.Trim + ChrW(&H1B)
                    sParam += "STEMPEL_BEZAHLT_X=" + iBSInt(uneEloTortatixStempelBezahltX.Value).ToString + ChrW(&H1B)
                    sParam += "STEMPEL_BEZAHLT_Y=" + iBSInt(uneEloTortatixStempelBezahltY.Value).ToString + ChrW(&H1B)

                Case "OBLALIA_HL"
                    'Nur eine sehr einfache Kundeneinstellung in der ELO-Vorerfassung. Alle andere Einstellungen werden in IBS Ansicht vorgenommen
                Case "SOLDEVEL"
                    ' These are the same uteEloKunde controls as in the RENTEZO branch, with the
                    ' LAGER_AB and REBUFIBU keys added.
                    sParam += "AUSGABEVERZEICHNIS=" + uteEloKundeAusgabeVerzeichnis.Text.Trim + ChrW(&H1B)
                    sParam += "FIRMEN=" + uteEloKundeFirmen.Text.Trim + ChrW(&H1B)
                    sParam += "EINRNG_ORDNER_ID=" + uteEloKundeEINRNG_Ordner_Id.Text.Trim + ChrW(&H1B)
                    sParam += "EINRNG_MASK_ID=" + uteEloKundeEINRNG_Mask_Id.Text.Trim + ChrW(&H1B)
                    sParam += "AUSRNG_ORDNER_ID=" + uteEloKundeAUSRNG_Ordner_Id.Text.Trim + ChrW(&H1B)
                    sParam += "AUSRNG_MASK_ID=" + uteEloKundeAUSRNG_Mask_Id.Text.Trim + ChrW(&H1B)
                    sParam += "LAGER_AB_ORDNER_ID=" + uteEloKundeLAGER_AB_Ordner_Id.Text.Trim + ChrW(&H1B)
                    sParam += "LAGER_AB_MASK_ID=" + uteEloKundeLAGER_AB_Mask_Id.Text.Trim + ChrW(&H1B)
                    sParam += "STEMPEL_BEZAHLT=" + uteEloKundeStempelBezahlt.Text.Trim + ChrW(&H1B)
                    sParam += "STEMPEL_BEZAHLT_X=" + iBSInt(uneEloKundeStempelBezahltX.Value).ToString + ChrW(&H1B)
                    sParam += "STEMPEL_BEZAHLT_Y=" + iBSInt(uneEloKundeStempelBezahltY.Value).ToString + ChrW(&H1B)
                    sParam += "STEMPEL_REBUFIBU=" + uteEloKundeStempelRebuFibu.Text.Trim + ChrW(&H1B)
                    sParam += "STEMPEL_REBUFIBU_X=" + iBSInt(uneEloKundeStempelRebuFibuX.Value).ToString + ChrW(&H1B)
                    sParam += "STEMPEL_REBUFIBU_Y=" + iBSInt(uneEloKundeStempelRebuFibuY.Value).ToString + ChrW(&H1B)
            End Select
            ' DATEN is assigned after the Select, so an empty sParam also overwrites the row's
            ' earlier text.
            DataRow("DATEN") = sParam
            ' The label ParameterELO_KUNDE separates this save from ParameterELO in the call,
            ' although both use IDENT ELO on a new row.
            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, "ParameterELO_KUNDE", "GLPARAM", dtGLPARAM, Nothing)
            Return SchreibeGLPARAM()
        Catch ex As Exception
            Dim Fehler = New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        End Try
    End Function

#End Region
#Region "ELSTER"

    ''' <summary>
    ''' Same pattern as SpeichernELO. A new row gets IDENT ELSTER and SO_NR *.
    ''' </summary>
    Private Function SpeichernELSTER() As Boolean
        Try
            Dim DataRow As DataRow
            If dtGLPARAM.Rows.Count = 0 Then     'Zeile muss angelegt werden
                DataRow = dtGLPARAM.NewRow()
                DataRow("FIRMA") = 0
                DataRow("IDENT") = "ELSTER"
                DataRow("SO_NR") = "*"
                DataRow("U_VERSION") = "!"
                dtGLPARAM.Rows.Add(DataRow)
            Else
                DataRow = dtGLPARAM.Rows(0)
            End If

            Dim sParam As String = ""
            ' ELSTER values are written exactly as typed, without Trim. Leading or trailing spaces
            ' in a path stay in the stored text.
            sParam += "PFADDLL=" + uteELSTER_PfadDLL.Text + ChrW(&H1B)
            If uchkELSTER_PATHerweitern.Checked Then
                sParam += "PATHERWEITERN=JA" + ChrW(&H1B)
            Else
                sParam += "PATHERWEITERN=NEIN" + ChrW(&H1B)
            End If
            sParam += "PFADDATEN=" + uteELSTER_PfadDaten.Text + ChrW(&H1B)
            sParam += "PFADZERTIFIKAT=" + uteELSTER_PfadZertifikat.Text + ChrW(&H1B)
            ' Only the certificate password is passed through _PassWort.PWD before it is stored.
            ' PROXY_PWD is written as the field's text.
            sParam += "PASSWORTZERTIFIKAT=" + _PassWort.PWD(uteELSTER_PasswortZertifikat.Text) + ChrW(&H1B)
            sParam += "PROXY_IP=" + uteELSTER_PROXY_IP.Text + ChrW(&H1B)
            ' The port is stored as the field's text, so no number conversion happens here, unlike
            ' the iBSInt values in the ELO sections.
            sParam += "PROXY_PORT=" + uteELSTER_PROXY_PORT.Text + ChrW(&H1B)
            sParam += "PROXY_USER=" + uteELSTER_PROXY_USER.Text + ChrW(&H1B)
            sParam += "PROXY_PWD=" + uteELSTER_PROXY_PWD.Text + ChrW(&H1B)
            DataRow("DATEN") = sParam
            ' The label ParameterELSTER is the one passed to SchreibeGLTABCHANGE. The rest of the
            ' sequence matches the other sections.
            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, "ParameterELSTER", "GLPARAM", dtGLPARAM, Nothing)
            Return SchreibeGLPARAM()
        Catch ex As Exception
            Dim Fehler = New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        End Try
    End Function
#End Region
#Region "ENAIO"

    ''' <summary>
    ''' Writes two keys, ENAIO_DMS and ENAIO_AUFRUF. A new row gets IDENT ENAIO and SO_NR #, the
    ''' same SO_NR as ELO.
    ''' </summary>
    Private Function SpeichernENAIO() As Boolean
        Try
            Dim DataRow As DataRow
            If dtGLPARAM.Rows.Count = 0 Then     'Zeile muss angelegt werden
                DataRow = dtGLPARAM.NewRow()
                DataRow("FIRMA") = 0
                DataRow("IDENT") = "ENAIO"
                DataRow("SO_NR") = "#"
                DataRow("U_VERSION") = "!"
                dtGLPARAM.Rows.Add(DataRow)
            Else
                DataRow = dtGLPARAM.Rows(0)
            End If

            Dim sParam As String = ""
            ' The checkbox state is always written as JA or NEIN, so ENAIO_DMS never has an empty
            ' value.
            If uchkENAIO.Checked Then
                sParam += "ENAIO_DMS=JA" + ChrW(&H1B)
            Else
                sParam += "ENAIO_DMS=NEIN" + ChrW(&H1B)
            End If
            ' Only trailing spaces are removed. Leading spaces in the text stay part of the stored
            ' value.
            sParam += "ENAIO_AUFRUF=" + uteENAIO_Aufruf.Text.TrimEnd + ChrW(&H1B)

            DataRow("DATEN") = sParam
            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, "ParameterENAIO", "GLPARAM", dtGLPARAM, Nothing)
            ' The result is False when SchreibeGLPARAM returns False, and also when any earlier
            ' step throws.
            Return SchreibeGLPARAM()
        Catch ex As Exception
            Dim Fehler = New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        End Try
    End Function

#End Region

#End Region

#End Region
End Class
