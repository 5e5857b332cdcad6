' Decides whether an e-invoice (ZUGFeRD PDF and/or XRechnung XML) may be produced for the current
' invoice and records the result in the shared flag ZUGFeRD_OK. It first loads project, bank and
' address data, then deletes the per-user temporary output files, then runs a fixed series of
' completeness checks. It stops at the first failure, shows a message assembled into ASKText with
' PutItemID and displayed by ASK, and clears the flag. Only when every check passes does it reach
' the end and set the tax rate XR_UST_Satz.
Imports BAR.BAR_Global
Imports BAR.BAR_Subs

Imports GL
Imports GL.GLModule

Imports System.IO

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "ZUGFeRD nach ZUGFERD V1.0 Vorbereitungen"
    Private Sub L_ZUGFeRD_Prüfen()
        ' The flag starts True so that leaving early because neither checkbox is ticked counts as
        ' success. Every failure path below sets it back to False before exiting.
        ZUGFeRD_OK = True
        If Not CB_ZUG.Checked And Not CB_XRECHNUNG.Checked Then
            Exit Sub
        End If
        ' The loads run before any check, because the checks below read fields such as
        ' XR_Leitweg_ID, empfängerbank_iban_ and ab_ust_id. When BIETER is 0, L_LESE_FI is called
        ' instead of L_LESE_AD, but that case is still rejected further down.
        L_HOLE_PR()
        L_LESE_FIBANK()
        If iBSInt(dtKABPRO.Rows(0).Item("BIETER")) = 0 Then
            L_LESE_FI()
        Else
            L_LESE_AD(iBSInt(dtKABPRO.Rows(0).Item("BIETER")), "AB")
        End If
        ' The name is per user in TMPDIR; for example, user "MUELLER" gives TMPDIR &
        ' "KAL350_MUELLER.XML". The old file is deleted first. If the delete throws, for example
        ' because the file is locked, the catch branch tells the user to remove it manually and
        ' the check fails.
        Dim xmlDateiname As String = TMPDIR & "KAL350_" & AppVar.BENUTZER & ".XML"
        Try
            If File.Exists(xmlDateiname) Then File.Delete(xmlDateiname)
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Die 'ZUGFeRD' oder 'XRechnung' XML-Datei existiert (noch) im Verzeichnis")
            PutItemID(ASKText, "T1", TMPDIR)
            PutItemID(ASKText, "T2", "und muss (manuell) gelöscht werden, da sie momentan noch geschützt ist!")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Ins Verzeichnis wechseln")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")
            ' DollarStatus is reset before ASK so the value tested afterwards comes only from this
            ' dialog.
            DollarStatus = 0
            ASK()
            ' On status 2, the temp folder is opened by starting a process with the directory path
            ' as its file name. Any error from that start is swallowed.
            If DollarStatus = 2 Then
                Dim strProcess As New System.Diagnostics.Process()
                Try
                    strProcess.StartInfo.FileName = TMPDIR
                    strProcess.Start()
                Catch e As Exception
                End Try
            End If
            ' Both file-deletion failure paths call L_ENDE, unlike the data-check failures further
            ' down, which only clear the flag and exit.
            L_ENDE()
            ZUGFeRD_OK = False
            Exit Sub
        End Try
        ' The PDF file is only cleared when ZUGFeRD is selected. For an XRechnung-only run, just
        ' the XML file is removed.
        If CB_ZUG.Checked Then
            Dim pdfDateiname As String = TMPDIR & "350_Rechnung_ZUGFeRD_" & AppVar.BENUTZER & ".PDF"
            Try
                If File.Exists(pdfDateiname) Then File.Delete(pdfDateiname)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die 'ZUGFeRD' PDF-Datei existiert bereits im Verzeichnis")
                PutItemID(ASKText, "T1", TMPDIR)
                PutItemID(ASKText, "T2", "und muss (manuell) gelöscht werden, da sie momentan noch geschützt ist!")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "Ins Verzeichnis wechseln")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "!")
                DollarStatus = 0
                ASK()
                If DollarStatus = 2 Then
                    Dim strProcess As New System.Diagnostics.Process()
                    Try
                        strProcess.StartInfo.FileName = TMPDIR
                        strProcess.Start()
                    Catch e As Exception
                    End Try
                End If
                ZUGFeRD_OK = False
                L_ENDE()
                Exit Sub
            End Try
        End If
        ' BIETER is tested again here, after the earlier branch already chose L_LESE_FI for the 0
        ' case. A project without bidder data is refused for both formats.
        If iBSInt(dtKABPRO.Rows(0).Item("BIETER")) = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Für diese Rechnung kann keine 'XRechnung' bzw. 'ZUGFeRD' erzeugt werden!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Grund:")
            PutItemID(ASKText, "T3", "In dem Projekt fehlen die Bieterdaten (=Bieter (AN) aus der Adressverwaltung)")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()
            ZUGFeRD_OK = False
            Exit Sub
        End If
        'XML-Daten vorhanden?
        Try
            ' All four fields are tested, but fehltext names only the first empty one, in the
            ' order Leitweg_ID, Bestellnummer, Ansprechpartner, Vertragsnummer. For example, with
            ' both Bestellnummer and Vertragsnummer empty, the message says "Die Bestellnummer".
            ' The empty Catch below swallows any exception here, which skips this check and leaves
            ' ZUGFeRD_OK True.
            If XR_Ansprechpartner = "" Or XR_Bestellnummer = "" Or XR_Leitweg_ID = "" Or XR_Vertragsnummer = "" Then
                Dim fehltext = ""
                If XR_Leitweg_ID = "" Then
                    fehltext = "Die Leitweg_ID"
                ElseIf XR_Bestellnummer = "" Then
                    fehltext = "Die Bestellnummer"
                ElseIf XR_Ansprechpartner = "" Then
                    fehltext = "Der Ansprechpartner"
                ElseIf XR_Vertragsnummer = "" Then
                    fehltext = "Die Vertragsnummer"
                End If
                ' When no cost unit is chosen in DD_KTR, the message points to the project order
                ' data. Otherwise it names the cost unit whose data is incomplete.
                If iBSStr(DD_KTR.Value).Trim = "" Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Für diese Rechnung kann keine 'XRechnung' bzw. 'ZUGFeRD' erzeugt werden!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Grund:")
                    PutItemID(ASKText, "T3", "Die XRechnungsdaten sind unvollständig (-->Projektauftragsdaten-->AN Zusatzdaten)")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", fehltext + " ist nicht vorhanden!")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "!")
                    DollarStatus = 0
                    ASK()
                    ZUGFeRD_OK = False
                    Exit Sub
                Else
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Für diese Rechnung kann keine 'XRechnung' bzw. 'ZUGFeRD' erzeugt werden!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Grund:")
                    PutItemID(ASKText, "T3", "Die XRechnungsdaten des Kostenträgers '" & DD_KTR.Value & "' sind unvollständig (-->Kostenträger)")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", fehltext + " ist nicht vorhanden!")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "!")
                    DollarStatus = 0
                    ASK()
                    ZUGFeRD_OK = False
                    Exit Sub
                End If
            End If
        Catch ex As Exception
        End Try
        Try
            ' This IBAN test runs whenever either checkbox is ticked, not only for XRechnung. As
            ' with each check here, an exception inside the Try is ignored and the check is passed
            ' over.
            If empfängerbank_iban_ = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Für diese Rechnung kann keine 'XRechnung' erzeugt werden!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Grund:")
                PutItemID(ASKText, "T3", "Es ist keine Bank hinterlegt oder die Bankdaten für dieses Projekt sind unvollständig!")
                PutItemID(ASKText, "T4", "(-->Projektauftragsdaten-->Bankdaten mit der IBAN!)")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "!")
                DollarStatus = 0
                ASK()
                ZUGFeRD_OK = False
                Exit Sub
            End If
        Catch ex As Exception
        End Try
        Try
            ' The company's VAT identification number must be non-empty. Its value is not
            ' otherwise validated.
            If ab_ust_id = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Für diese Rechnung kann keine 'XRechnung' erzeugt werden!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Grund:")
                PutItemID(ASKText, "T3", "Die Umsatzsteuer Identnummer der Firma ist nicht vorhanden!")
                PutItemID(ASKText, "T4", "(-->Programme-->Einstellungen-->Firmen)")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "!")
                DollarStatus = 0
                ASK()
                ZUGFeRD_OK = False
                Exit Sub
            End If
        Catch ex As Exception
        End Try
        Try
            ' The contract date is only required when tsm_P13 is checked. With tsm_P13 unchecked,
            ' an empty XR_Vertragvom passes.
            If XR_Vertragvom = "" And tsm_P13.Checked Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Für diese Rechnung kann keine 'XRechnung' bzw. 'ZUGFeRD' erzeugt werden!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Grund:")
                PutItemID(ASKText, "T3", "In den XRechnungsdaten fehlt das Vertragsdatum (=Lieferdatum)!")
                PutItemID(ASKText, "T4", "(-->Weitere Projektdaten-->XRechnung | ZUGFeRD)")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "!")
                DollarStatus = 0
                ASK()
                ZUGFeRD_OK = False
                Exit Sub
            End If
        Catch ex As Exception
        End Try
        ' Reached only after all checks pass. The rate comes from the project; for example, a
        ' project rate of 19 stays 19 unless tsm_P13 is checked. In that case New Decimal replaces
        ' it with 0.
        XR_UST_Satz = mwst_satz_projekt
        If tsm_P13.Checked = True Then
            XR_UST_Satz = New Decimal
        End If
    End Sub
#End Region

End Class
