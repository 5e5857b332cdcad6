' Saves the edited header of one invoice record back to the KABRKO table. First, for one group of
' customers, it checks a few required fields and stops with a message on the first one that fails.
' It then loads the single KABRKO row matching firm, type, year, BKR and invoice number into
' dtKABRKO and copies the form controls into that row. Next it runs advisory lookups against
' FIPERS, BBKSTK, FISACH, FISTAMM and GLSL_UST, which warn through ASK. It writes the row with
' daKABRKO.Update, patches the matching row of the RKANZ grid and hands over to L_ANZ_RK and
' L_SCHALTEN. The GLSL_UST lookup must run before the §13 check, because that check reads the
' dtGLSL_US1 field it fills.
Imports VB = Microsoft.VisualBasic
Imports System.Data.Odbc
Imports System.Drawing.Text
Imports System.Math
Imports System.Runtime.InteropServices

Imports Infragistics.Win.UltraWinGrid

Imports GL
Imports GL.iBSVariable.GLDLLVar
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid.WordWriter

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Any early Exit Sub before daKABRKO.Update leaves the database row unchanged, because the
    ''' values copied so far exist only in the in-memory dtKABRKO. Those exits also skip the grid
    ''' update and the L_ANZ_RK and L_SCHALTEN calls.
    ''' </summary>
    Public Sub L_SPEICHERN_RK()

        ' These hold the year and BKR parsed from DD_BKR. They stay 0 unless the invoice type is
        ' "R", and they become the JAHR and BKR key values of the header query.
        Dim xJAHR_R, xBKR_R As Integer
        Dim xERLKO As Integer
        ' This receives the parts of DD_BKR split at the dot. Index 0 is the year and index 1 is
        ' the BKR.
        Dim placeholder() As String

        '*** Notbremse 09.06.2015 ***
        If GLDLLVar.KundenKuerzel.ToUpper.IndexOf("TELVOMEX") >= 0 Then
            ' These blocking checks run only when KundenKuerzel contains the marker text, compared
            ' in upper case. On failure each one shows a message, moves focus to the offending
            ' control and leaves before any database access.
            If iBSInt(GEWERK_NR.Value) = 0 Then
                ' ASKText is rebuilt from empty for each message. T0 to T5 and B0 to B5 are all
                ' set explicitly, and here only T0 (the text) and B0 (the OK button) carry
                ' content. DollarStatus is reset to 0 before ASK is called.
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Gewerkenummer darf nicht '0' sein!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                ' Focus goes back to the field that failed, so the user can correct it and trigger
                ' the save again.
                GEWERK_NR.Focus()
                Exit Sub
            End If

            ' USTNR 6 forces CB_P13 on, and USTNR 219 or 29 forces it off. This happens before
            ' GEBUCHT is derived from CB_P13 and before the later §13 rate check, so both see the
            ' adjusted checkbox.
            If iBSInt(USTNR.Value) = 6 Then
                CB_P13.Checked = True
            End If
            If iBSInt(USTNR.Value) = 219 Or iBSInt(USTNR.Value) = 29 Then
                CB_P13.Checked = False
            End If

            ' The revenue-account restriction applies only when DD_ART is not "A". For example,
            ' ELKO 985160 with DD_ART "B" is rejected, while the same account with DD_ART "A"
            ' passes.
            If DD_ART.Value <> "A" Then
                ' CInt converts the control value before it is compared with the three listed
                ' account numbers. The number is formatted without separators in the message.
                xERLKO = CInt(ELKO.Value)
                If xERLKO = 985000 Or xERLKO = 985160 Or xERLKO = 985190 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Das Erlöskonto '" & xERLKO.ToString("#####0") & "' darf nur bei Abschlagsrechnungen verwendet werden!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "F")
                    DollarStatus = 0
                    ASK()
                    ELKO.Focus()
                    Exit Sub
                End If
            End If

            ' A payment-terms value that converts to 0 blocks the save.
            If iBSInt(ZB.Value) = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben keine Zahlungsbedingung eingegeben!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                ZB.Focus()
                Exit Sub
            End If

            ' Because of Trim, a TEXT_03 holding only spaces counts as empty and blocks the save.
            If iBSStr(TEXT_03.Value).Trim = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben keinen Leistungszeitraum (=Zusatztext) eingegeben!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                TEXT_03.Focus()
                Exit Sub
            End If

        End If

        ' *** erweitert 11.10.2011 wegen Mehrfirmensystem ***
        xJAHR_R = 0
        ' Both key parts default to 0, so for any type other than "R" the header query looks for
        ' JAHR = 0 and BKR = 0.
        xBKR_R = 0
        ' For type "R", DD_BKR must contain a dot, because both parts are read unconditionally.
        ' For example, "24.3" gives JAHR 24 and BKR 3.
        If DD_TYP.Value = "R" Then
            placeholder = DD_BKR.Value.split("."c)
            xJAHR_R = iBSInt(placeholder(0))
            xBKR_R = iBSInt(placeholder(1))
        End If

        '*** Eventuelle Umbenennung des Betreffs durchführen - 03.05.2011 ***

        ' Kopfdaten der Rechnung holen
        Dim odcCn As OdbcCommand = New OdbcCommand
        ' The ODBC driver binds ? placeholders by position, so the parameters must be added in the
        ' same order as they appear in the WHERE clause.
        Try
            odcCn.Parameters.Clear()
            odcCn.Connection = cnnPGMKAIBS
            ' FIRMA-Filter beachten, weil ansonsten bei der Abfrage anderer Firmen die Auszeichnung durch Sternchen (*1, *2, ... )kommen
            odcCn.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER = ?"
            ' The firm key comes from ALF_FNR. The later lookups in FIPERS, BBKSTK and FISACH use
            ' AppVar.FIRMA instead.
            odcCn.Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
            odcCn.Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
            odcCn.Parameters.Add("JAHR", OdbcType.Char).Value = xJAHR_R
            odcCn.Parameters.Add("BKR", OdbcType.Char).Value = xBKR_R
            odcCn.Parameters.Add("NUMMER", OdbcType.Char).Value = H_RNR.Value
            odcCn.CommandType = CommandType.Text
            ' The select command is attached to daKABRKO, and daKABRKO.Update later writes the
            ' changed row back. A new DataTable on each call keeps rows from an earlier save out
            ' of the table.
            daKABRKO.SelectCommand = odcCn
            dtKABRKO = New DataTable
            daKABRKO.Fill(dtKABRKO)
        Catch ex As Exception
            ' If loading fails, the error goes to Fehlermeldung and the method leaves without
            ' saving. The command is disposed here because this Finally block is empty.
            Dim MyStackTrace As StackTrace
            Dim myFehlermeldung As Fehlermeldung
            MyStackTrace = New Diagnostics.StackTrace
            myFehlermeldung = New Fehlermeldung(MyStackTrace, ex, False, "")
            If Not odcCn Is Nothing Then odcCn.Dispose()
            Exit Sub
        Finally
        End Try

        ' vorab schon einmal die Kopfdaten des Rechnungskopfes befüllen
        Try
            ' Every assignment below assumes that row 0 exists. If the query returned no row, the
            ' first access throws, and the outer Catch reports it and leaves without saving.
            dtKABRKO.Rows(0).Item("KD") = iBSInt(KD.Value)
            dtKABRKO.Rows(0).Item("AG") = iBSInt(AG.Value)
            dtKABRKO.Rows(0).Item("AG_ANREDE") = AG_ANREDE.Value
            dtKABRKO.Rows(0).Item("AG_NAME1") = AG_NAME1.Value
            dtKABRKO.Rows(0).Item("AG_NAME2") = AG_NAME2.Value
            dtKABRKO.Rows(0).Item("AG_NAME3") = AG_NAME3.Value
            dtKABRKO.Rows(0).Item("AG_NAME4") = AG_NAME4.Value
            dtKABRKO.Rows(0).Item("AG_STR") = AG_STR.Value
            dtKABRKO.Rows(0).Item("AG_LKZ") = AG_LKZ.Value
            dtKABRKO.Rows(0).Item("AG_PLZ") = AG_PLZ.Value
            dtKABRKO.Rows(0).Item("AG_ORT") = AG_ORT.Value
            dtKABRKO.Rows(0).Item("FAKT_E_MAIL") = AG_MAIL.Value

            dtKABRKO.Rows(0).Item("PL_ANREDE") = PL_ANREDE.Value
            dtKABRKO.Rows(0).Item("PL_NAME1") = PL_NAME1.Value
            dtKABRKO.Rows(0).Item("PL_NAME2") = PL_NAME2.Value
            dtKABRKO.Rows(0).Item("PL_NAME3") = PL_NAME3.Value
            dtKABRKO.Rows(0).Item("PL_NAME4") = PL_NAME4.Value
            dtKABRKO.Rows(0).Item("PL_STR") = PL_STR.Value
            dtKABRKO.Rows(0).Item("PL_LKZ") = PL_LKZ.Value
            dtKABRKO.Rows(0).Item("PL_PLZ") = PL_PLZ.Value
            dtKABRKO.Rows(0).Item("PL_ORT") = PL_ORT.Value

            ' A subject longer than 4000 characters gives a warning but does not stop the save.
            ' For example, 4500 characters are reported as 4500 and only the first 4000 are
            ' stored.
            If TEXT_01.TextLength > 4000 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Der Betrefftext ist zu lang [" & TEXT_01.TextLength & " Zeichen]!")
                PutItemID(ASKText, "T1", "Es werden nur die ersten 4000 Zeichen gespeichert.")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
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
                ' The truncation uses the Text property, while the short-text branch stores Value.
                dtKABRKO.Rows(0).Item("TEXT_01") = TEXT_01.Text.Substring(0, 4000)
            Else
                dtKABRKO.Rows(0).Item("TEXT_01") = TEXT_01.Value
            End If
            ' If reading the editor's RTF fails, the exception is ignored and RTF_TEXT keeps
            ' whatever it held before.
            Try
                dtKABRKO.Rows(0).Item("RTF_TEXT") = RichTextBox.Rtf
            Catch ex As Exception
            End Try
            ' RTB is used only as a probe. It loads the stored RTF, and if that RTF shows no plain
            ' text or fails to load, RTF_TEXT is replaced by a minimal RTF document.
            Try
                RTB.Rtf = dtKABRKO.Rows(0).Item("RTF_TEXT")
                If RTB.Text = "" Then
                    ' The fallback wraps the trimmed TEXT_01 in underlined Arial. In RTF, \fs20
                    ' means 20 half-points, which is 10 pt, and \lang1031 marks German.
                    dtKABRKO.Rows(0).Item("RTF_TEXT") = ("{\rtf1\ansi\ansicpg1252\deff0{\fonttbl{\f0\fswiss\fprq2\fcharset0 Arial;}} " + " \viewkind4\uc1\pard\lang1031\ul\f0\fs20" + iBSStr(dtKABRKO.Rows(0).Item("TEXT_01")).Trim + "\ulnone\fs16\par " + " }")
                End If
            Catch ex As Exception
                dtKABRKO.Rows(0).Item("RTF_TEXT") = ("{\rtf1\ansi\ansicpg1252\deff0{\fonttbl{\f0\fswiss\fprq2\fcharset0 Arial;}} " + " \viewkind4\uc1\pard\lang1031\ul\f0\fs20" + iBSStr(dtKABRKO.Rows(0).Item("TEXT_01")).Trim + "\ulnone\fs16\par " + " }")
            End Try
            dtKABRKO.Rows(0).Item("TEXT_02") = TEXT_02.Value
            dtKABRKO.Rows(0).Item("TEXT_03") = TEXT_03.Value
            dtKABRKO.Rows(0).Item("TEXT_04") = TEXT_04.Value
            dtKABRKO.Rows(0).Item("TEXT_05") = TEXT_05.Value
            dtKABRKO.Rows(0).Item("TEXT_06") = TEXT_06.Value
            dtKABRKO.Rows(0).Item("TEXT_07") = TEXT_07.Value
            dtKABRKO.Rows(0).Item("TEXT_08") = TEXT_08.Value

            dtKABRKO.Rows(0).Item("ART") = DD_ART.Value
            dtKABRKO.Rows(0).Item("ART_TEXT") = ART_TEXT.Value
            dtKABRKO.Rows(0).Item("AZNR") = iBSInt(AZNR.Value)
            dtKABRKO.Rows(0).Item("USTNR") = iBSInt(USTNR.Value)
            dtKABRKO.Rows(0).Item("ZB") = iBSInt(ZB.Value)
            dtKABRKO.Rows(0).Item("SAKO") = iBSInt(ELKO.Value)
            dtKABRKO.Rows(0).Item("KOST") = iBSInt(KOST.Value)
            dtKABRKO.Rows(0).Item("PROJEKT") = PROJEKT.Value
            dtKABRKO.Rows(0).Item("KATALOG") = KATALOG.Value
            dtKABRKO.Rows(0).Item("KZ") = KZ.Value
            dtKABRKO.Rows(0).Item("BABZUG") = iBSDec(BABZUG.Value)
            ' The value of the NACHLASS control is stored in the ZUSCHLAG_PR column.
            dtKABRKO.Rows(0).Item("ZUSCHLAG_PR") = iBSDec(NACHLASS.Value)
            Try
                ' KUERZEL records the user name and today's date, cut to 20 characters. For
                ' example, a 12-character name plus a space plus a 10-character date makes 23
                ' characters, of which the first 20 are kept. The date text follows the current
                ' culture.
                Dim BenutzerInfo As String = AppVar.BENUTZER & " " & Today
                If BenutzerInfo.Length < 21 Then
                    dtKABRKO.Rows(0).Item("KUERZEL") = BenutzerInfo
                Else
                    dtKABRKO.Rows(0).Item("KUERZEL") = BenutzerInfo.Substring(0, 20)
                End If
            Catch ex As Exception
            End Try
            Try
                ' An empty date converts to Date.MinValue and leaves the stored RDATUM unchanged
                ' rather than clearing it. Conversion errors are ignored in the same way.
                If iBSDate(RDATUM.Value) = Date.MinValue Then
                Else
                    dtKABRKO.Rows(0).Item("RDATUM") = iBSDate(RDATUM.Value)
                End If
            Catch ex As Exception
            End Try
            ' GEBUCHT encodes both checkboxes in one character: "Z" for both, "X" for CB_P13 only,
            ' "Y" for CB_P14 only, and an empty string for neither.
            If CB_P13.Checked = True And CB_P14.Checked = True Then
                dtKABRKO.Rows(0).Item("GEBUCHT") = "Z"
            ElseIf CB_P13.Checked = True Then
                dtKABRKO.Rows(0).Item("GEBUCHT") = "X"
            ElseIf CB_P14.Checked = True Then
                dtKABRKO.Rows(0).Item("GEBUCHT") = "Y"
            Else
                dtKABRKO.Rows(0).Item("GEBUCHT") = ""
            End If
            ' KZ_SAMMEL is "M" when CB_MONAT is checked and "E" otherwise.
            If CB_MONAT.Checked = True Then
                dtKABRKO.Rows(0).Item("KZ_SAMMEL") = "M"
            Else
                dtKABRKO.Rows(0).Item("KZ_SAMMEL") = "E"
            End If
            dtKABRKO.Rows(0).Item("BRIEFBOGEN") = BRIEFBOGEN.Value
            dtKABRKO.Rows(0).Item("KSTR") = iBSInt(KSTR.Value)
            dtKABRKO.Rows(0).Item("GEWERK_NR") = iBSInt(GEWERK_NR.Value)
            ' Each of the three period checkboxes is stored as "T" or "F".
            If CB_M03.Checked = True Then
                dtKABRKO.Rows(0).Item("KZ_M03") = "T"
            Else
                dtKABRKO.Rows(0).Item("KZ_M03") = "F"
            End If
            If CB_M06.Checked = True Then
                dtKABRKO.Rows(0).Item("KZ_M06") = "T"
            Else
                dtKABRKO.Rows(0).Item("KZ_M06") = "F"
            End If
            If CB_M12.Checked = True Then
                dtKABRKO.Rows(0).Item("KZ_M12") = "T"
            Else
                dtKABRKO.Rows(0).Item("KZ_M12") = "F"
            End If
            dtKABRKO.Rows(0).Item("WE") = iBSStr(WE.Value).Trim

            ' These lookups also run only for the marker customer group. They never stop the save:
            ' each one can only show a warning and then carry on.
            If GLDLLVar.KundenKuerzel.ToUpper.IndexOf("TELVOMEX") >= 0 Then
                '*** Prüfen ob der Kunde schon eine Buchungssperre hat - 01.07.2015 ***
                If iBSInt(KD.Value) > 0 Then
                    ' Each command is created per lookup and disposed in its own Finally block.
                    Dim comFIPERS As OdbcCommand = New OdbcCommand
                    Dim dtDatum, dtHeute As String
                    comFIPERS.Parameters.Clear()
                    comFIPERS.Connection = cnnPGMDBIBS
                    Try
                        comFIPERS.Connection = cnnPGMDBIBS
                        comFIPERS.CommandText = "SELECT * FROM FIPERS WHERE FIRMA = ? AND KTOA = ? AND KTO = ? ORDER BY KTO"
                        comFIPERS.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                        comFIPERS.Parameters.Add("KTOA", OdbcType.Char).Value = "D"
                        comFIPERS.Parameters.Add("KTO", OdbcType.Int).Value = iBSInt(KD.Value)
                        comFIPERS.CommandType = CommandType.Text
                        daFIPER1.SelectCommand = comFIPERS
                        dtFIPER1 = New DataTable
                        dtFIPER1.Clear()
                        daFIPER1.Fill(dtFIPER1)
                        If dtFIPER1.Rows.Count > 0 Then
                            ' Any non-blank KZ_BU_SPERRE on the customer account produces a
                            ' warning.
                            If iBSStr(dtFIPER1.Rows(0).Item("KZ_BU_SPERRE")).Trim <> "" Then
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Hinweis: Das eingegebene Personenkonto '" & iBSInt(KD.Value) & "' hat eine Buchungssperre!")
                                PutItemID(ASKText, "T1", "")
                                PutItemID(ASKText, "T2", "")
                                PutItemID(ASKText, "T3", "")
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
                            End If
                            ' The stored date is taken as dd.mm.yyyy and rearranged to yyyymmdd,
                            ' so that a plain string comparison orders dates correctly. Today's
                            ' date is sliced the same way, which assumes the current culture
                            ' formats dates with that layout.
                            If iBSStr(dtFIPER1.Rows(0).Item("DATUM1")).Trim <> "" Then
                                '*** Prüfen, ob ein Buchungsdatum hinterlegt ist ***
                                dtDatum = iBSStr(dtFIPER1.Rows(0).Item("DATUM1")).Trim.Substring(6, 4) & iBSStr(dtFIPER1.Rows(0).Item("DATUM1")).Trim.Substring(3, 2) & iBSStr(dtFIPER1.Rows(0).Item("DATUM1")).Trim.Substring(0, 2)
                                dtHeute = Today.ToString.Substring(6, 4) & Today.ToString.Substring(3, 2) & Today.ToString.Substring(0, 2)
                                ' The warning appears only when today is strictly after the stored
                                ' date, so there is no warning on the day itself.
                                If dtHeute > dtDatum Then
                                    ASKText = ""
                                    PutItemID(ASKText, "T0", "Hinweis: In dem eingegebenen Personenkonto '" & iBSInt(KD.Value) & "' ist die Buchungssperre (ab Datum...) gesetzt!")
                                    PutItemID(ASKText, "T1", "")
                                    PutItemID(ASKText, "T2", "")
                                    PutItemID(ASKText, "T3", "")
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
                                End If
                            End If
                        End If
                    Catch ex As Exception
                    Finally
                        If Not comFIPERS Is Nothing Then comFIPERS.Dispose()
                    End Try
                End If

                '*** Prüfen ob die Kostenstelle eine Buchungssperre hat - 01.07.2015 ***
                If iBSInt(KOST.Value) > 0 Then
                    Dim comBBKSTK As OdbcCommand = New OdbcCommand
                    Dim dtDatum, dtHeute As String
                    comBBKSTK.Parameters.Clear()
                    comBBKSTK.Connection = cnnPGMDBIBS
                    Try
                        comBBKSTK.Connection = cnnPGMDBIBS
                        comBBKSTK.CommandText = "SELECT * FROM BBKSTK WHERE FIRMA = ? AND KST = ? ORDER BY KST"
                        comBBKSTK.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                        comBBKSTK.Parameters.Add("KST", OdbcType.Int).Value = iBSInt(KOST.Value)
                        comBBKSTK.CommandType = CommandType.Text
                        daBBKST1.SelectCommand = comBBKSTK
                        dtBBKST1 = New DataTable
                        dtBBKST1.Clear()
                        daBBKST1.Fill(dtBBKST1)
                        If dtBBKST1.Rows.Count > 0 Then
                            ' For a cost centre, a true KZ_BUCSP flag warns immediately. A
                            ' BUCSP_AB date in the past warns separately, so both messages can
                            ' appear.
                            If iBSBool(dtBBKST1.Rows(0).Item("KZ_BUCSP")) = True Then
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Hinweis: Die eingegebene Kostenstelle '" & iBSInt(KOST.Value) & "' hat eine Buchungssperre!")
                                PutItemID(ASKText, "T1", "")
                                PutItemID(ASKText, "T2", "")
                                PutItemID(ASKText, "T3", "")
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
                            End If
                        End If
                        If dtBBKST1.Rows.Count > 0 Then
                            If iBSStr(dtBBKST1.Rows(0).Item("BUCSP_AB")).Trim <> "" Then
                                '*** Prüfen, ob ein Buchungsdatum hinterlegt ist ***
                                dtDatum = iBSStr(dtBBKST1.Rows(0).Item("BUCSP_AB")).Trim.Substring(6, 4) & iBSStr(dtBBKST1.Rows(0).Item("BUCSP_AB")).Trim.Substring(3, 2) & iBSStr(dtBBKST1.Rows(0).Item("BUCSP_AB")).Trim.Substring(0, 2)
                                dtHeute = Today.ToString.Substring(6, 4) & Today.ToString.Substring(3, 2) & Today.ToString.Substring(0, 2)
                                If dtHeute > dtDatum Then
                                    ASKText = ""
                                    PutItemID(ASKText, "T0", "Hinweis: In der eingegebenen Kostenstelle '" & iBSInt(KOST.Value) & "' ist die Buchungssperre (ab Datum...) gesetzt!")
                                    PutItemID(ASKText, "T1", "")
                                    PutItemID(ASKText, "T2", "")
                                    PutItemID(ASKText, "T3", "")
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
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        Dim MyStackTrace As StackTrace
                        Dim myFehlermeldung As Fehlermeldung
                        MyStackTrace = New Diagnostics.StackTrace
                        myFehlermeldung = New Fehlermeldung(MyStackTrace, ex, False, "")
                    Finally
                        If Not comBBKSTK Is Nothing Then comBBKSTK.Dispose()
                    End Try
                End If

                '*** Prüfen ob das Sachkonto eine Buchungssperre hat - 01.07.2015 ***
                If iBSInt(ELKO.Value) > 0 Then
                    Dim comFISACH As OdbcCommand = New OdbcCommand
                    comFISACH.Parameters.Clear()
                    Try
                        comFISACH.Connection = cnnPGMDBIBS
                        comFISACH.CommandText = "SELECT * FROM FISACH WHERE FIRMA = ? AND KTO = ? ORDER BY KTO"
                        comFISACH.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                        comFISACH.Parameters.Add("KTO", OdbcType.Int).Value = iBSInt(ELKO.Value)
                        comFISACH.CommandType = CommandType.Text
                        daFISAC1.SelectCommand = comFISACH
                        dtFISAC1 = New DataTable
                        dtFISAC1.Clear()
                        daFISAC1.Fill(dtFISAC1)
                        If dtFISAC1.Rows.Count > 0 Then
                            If iBSStr(dtFISAC1.Rows(0).Item("DATUM1")).Trim <> "" Then
                                '*** Prüfen, ob ein Buchungsdatum hinterlegt ist ***
                                Dim dtDatum = iBSStr(dtFISAC1.Rows(0).Item("DATUM1")).Trim.Substring(6, 4) & iBSStr(dtFISAC1.Rows(0).Item("DATUM1")).Trim.Substring(3, 2) & iBSStr(dtFISAC1.Rows(0).Item("DATUM1")).Trim.Substring(0, 2)
                                Dim dtHeute = Today.ToString.Substring(6, 4) & Today.ToString.Substring(3, 2) & Today.ToString.Substring(0, 2)
                                If dtHeute > dtDatum Then
                                    ASKText = ""
                                    PutItemID(ASKText, "T0", "Hinweis: In dem eingegebenen Sachkonto '" & iBSInt(ELKO.Value) & "' ist die Buchungssperre (ab Datum...) gesetzt!")
                                    PutItemID(ASKText, "T1", "")
                                    PutItemID(ASKText, "T2", "")
                                    PutItemID(ASKText, "T3", "")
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
                                End If
                            End If

                            '*** Hinterlegten UStSch aus Sachkontomodul übernehmen - 01.07.2015 ***
                            StartMerker = True
                            ' A positive SL_UST on the account overrides the tax key both on the
                            ' form and in dtKABRKO. This happens after the USTNR-based CB_P13
                            ' rules near the top have run, so those rules do not see the new key.
                            ' The GLSL_UST check below uses the new key.
                            If iBSInt(dtFISAC1.Rows(0).Item("SL_UST")) > 0 Then
                                USTNR.Value = iBSInt(dtFISAC1.Rows(0).Item("SL_UST"))
                                dtKABRKO.Rows(0).Item("USTNR") = iBSInt(USTNR.Value)
                            End If
                            StartMerker = False
                        End If
                    Catch ex As Exception
                    Finally
                        If Not comFISACH Is Nothing Then comFISACH.Dispose()
                    End Try
                End If
            End If

            '*** Prüfen ob der MwSt-Wert der Rechnung auch gültig ist - 01.07.2015 ***
            Dim GEscha3 As Boolean
            Dim SlUst As String
            GEscha3 = False
            SlUst = ""
            Dim GlobFirma As Integer = US_FIRMA
            Dim strGlobFirma As String = "GLOBAL"
            Dim comFISTAM As OdbcCommand = New OdbcCommand

            Try
                comFISTAM.Parameters.Clear()
                comFISTAM.Connection = cnnPGMDBIBS
                comFISTAM.CommandText = "SELECT * FROM FISTAMM WHERE FIRMA = ? AND IDENT = ? AND SO_NR = ? AND BENUTZER = ?"
                comFISTAM.Parameters.Add("FIRMA", OdbcType.Int).Value = GlobFirma
                comFISTAM.Parameters.Add("IDENT", OdbcType.Char).Value = "PARA"
                comFISTAM.Parameters.Add("SO_NR", OdbcType.Char).Value = "FIGLOBAL"
                comFISTAM.Parameters.Add("BENUTZER", OdbcType.Char).Value = "*"
                comFISTAM.CommandType = CommandType.Text
                daFISTAM1.SelectCommand = comFISTAM
                dtFISTAM1 = New DataTable
                daFISTAM1.Fill(dtFISTAM1)
                If dtFISTAM1.Rows.Count > 0 Then
                    ' DATEN is read as keyed items through GetItemID. If no parameter row exists,
                    ' or the read fails, the defaults set above stay in place.
                    Dim temp As String = dtFISTAM1.Rows(0).Item("DATEN")
                    If iBSStr(GetItemID(temp, "GLOBAL")).Trim = "T" Then
                        GEscha3 = True
                    Else
                        GEscha3 = False
                    End If
                    SlUst = iBSStr(GetItemID(temp, "SL_UST")).Trim
                    ' Only when GLOBAL is "T" and SL_UST is "G" does the lookup move to firm 0 and
                    ' the group named in SL_UST_GRP.
                    If GEscha3 = True And SlUst = "G" Then
                        strGlobFirma = iBSStr(GetItemID(temp, "SL_UST_GRP")).Trim
                        GlobFirma = 0
                    End If
                End If
            Catch ex As Exception
            Finally
                If Not comFISTAM Is Nothing Then comFISTAM.Dispose()
            End Try

            ' This lookup runs for every customer, not just the marker group. Its result stays in
            ' dtGLSL_US1 for the §13 rate check further down.
            Dim comGLSL_US As OdbcCommand = New OdbcCommand
            Try
                comGLSL_US.Parameters.Clear()
                comGLSL_US.Connection = cnnPGMDBIBS
                comGLSL_US.CommandText = "SELECT * FROM GLSL_UST WHERE FIRMA = ? AND GRP = ? AND SL_UST = ?"
                comGLSL_US.Parameters.Add("FIRMA", OdbcType.Int).Value = GlobFirma
                comGLSL_US.Parameters.Add("GRP", OdbcType.Char).Value = strGlobFirma
                comGLSL_US.Parameters.Add("SL_UST", OdbcType.Int).Value = iBSInt(USTNR.Value)
                comGLSL_US.CommandType = CommandType.Text
                daGLSL_US1.SelectCommand = comGLSL_US
                dtGLSL_US1 = New DataTable
                daGLSL_US1.Fill(dtGLSL_US1)
                If dtGLSL_US1.Rows.Count > 0 Then
                    ' A tax key whose ART is neither 1 nor 4 gives a warning only.
                    If iBSInt(dtGLSL_US1.Rows(0).Item("ART")) <> 1 And iBSInt(dtGLSL_US1.Rows(0).Item("ART")) <> 4 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Hinweis: Der eingegebene Mehrwertsteuerschlüssel '" & iBSInt(USTNR.Value) & "' ist keine Mehrwertsteuer!")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "")
                        PutItemID(ASKText, "T3", "")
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
                    End If
                    ' KZ_SPERRE "J" gives a warning, but the save is not stopped.
                    If iBSStr(dtGLSL_US1.Rows(0).Item("KZ_SPERRE")).Trim = "J" Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Hinweis: Der eingegebene Mehrwertsteuerschlüssel '" & iBSInt(USTNR.Value) & "' ist gesperrt!")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "")
                        PutItemID(ASKText, "T3", "")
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
                    End If
                    ' This uses the same dd.mm.yyyy to yyyymmdd comparison as the other
                    ' booking-block dates, again warning only when today is strictly later.
                    If iBSStr(dtGLSL_US1.Rows(0).Item("KZ_SPERRE_AB")).Trim <> "" Then
                        '*** Prüfen, ob ein Buchungsdatum hinterlegt ist ***
                        Dim dtDatum = iBSStr(dtGLSL_US1.Rows(0).Item("KZ_SPERRE_AB")).Trim.Substring(6, 4) & iBSStr(dtGLSL_US1.Rows(0).Item("KZ_SPERRE_AB")).Trim.Substring(3, 2) & iBSStr(dtGLSL_US1.Rows(0).Item("KZ_SPERRE_AB")).Trim.Substring(0, 2)
                        Dim dtHeute = Today.ToString.Substring(6, 4) & Today.ToString.Substring(3, 2) & Today.ToString.Substring(0, 2)
                        If dtHeute > dtDatum Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Hinweis: In dem eingegebenen Umsatzsteuerschlüssel '" & iBSInt(USTNR.Value) & "' ist die Buchungssperre (ab Datum...) gesetzt!")
                            PutItemID(ASKText, "T1", "")
                            PutItemID(ASKText, "T2", "")
                            PutItemID(ASKText, "T3", "")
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
                        End If
                    End If
                End If
            Catch ex As Exception
            Finally
                If Not comGLSL_US Is Nothing Then comGLSL_US.Dispose()
            End Try

            If CB_BAULEITER.Checked = True Then
                dtKABRKO.Rows(0).Item("KZ_BAULEITER") = "T"
            Else
                dtKABRKO.Rows(0).Item("KZ_BAULEITER") = "F"
            End If
            ' The amount in GEZAHLT is stored as ZSUMME. An empty payment date leaves ZDATUM
            ' unchanged, as with RDATUM.
            dtKABRKO.Rows(0).Item("ZSUMME") = iBSDec(GEZAHLT.Value)
            Try
                If iBSDate(GEZAHLT_AM.Value) = Date.MinValue Then
                Else
                    dtKABRKO.Rows(0).Item("ZDATUM") = iBSDate(GEZAHLT_AM.Value)
                End If
            Catch ex As Exception
            End Try
            dtKABRKO.Rows(0).Item("ANLAGE") = ANLAGE.Value

            ' The tax rate is taken from the GLSL_UST row. If there is no row or the read fails,
            ' the rate becomes 0, and the §13 check below cannot fire.
            Dim UmstzS_Satz As Integer = 0
            Try
                If iBSInt(dtGLSL_US1.Rows(0).Item("SATZ")) > 0 Then
                    UmstzS_Satz = iBSInt(dtGLSL_US1.Rows(0).Item("SATZ"))
                End If
            Catch ex As Exception
                UmstzS_Satz = 0
            End Try
            ' This check applies to every customer and does block the save. With CB_P13 checked
            ' and a rate of, say, 19, the message shows "19.00%" and the method leaves before
            ' Update, so none of the header edits are written. The Finally block still disposes
            ' odcCn.
            If CB_P13.Checked = True And UmstzS_Satz > 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben §13 aktiviert, im Umsatzsteuerschlüssel sind aber '" & iBSDec(dtGLSL_US1.Rows(0).Item("SATZ")).ToString("##0.00") & "%' hinterlegt!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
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
                USTNR.Focus()
                Exit Sub
            End If

            ' KZ_RECHNUNG is "T" when CB_RKZ is checked and "F" otherwise.
            If CB_RKZ.Checked = True Then
                dtKABRKO.Rows(0).Item("KZ_RECHNUNG") = "T"
            Else
                dtKABRKO.Rows(0).Item("KZ_RECHNUNG") = "F"
            End If
            ' This is reached only after every blocking check has passed. It writes the single
            ' changed row through the same adapter that loaded it.
            daKABRKO.Update(dtKABRKO)
        Catch e_sp As Exception
            Dim MyStackTrace As StackTrace
            Dim myFehlermeldung As Fehlermeldung
            MyStackTrace = New Diagnostics.StackTrace
            myFehlermeldung = New Fehlermeldung(MyStackTrace, e_sp, False, "")
            Exit Sub
        Finally
            ' This disposes the header select command on every path out of the Try block,
            ' including the exits inside it.
            If Not odcCn Is Nothing Then odcCn.Dispose()
        End Try

        'ende 03.05.2011

        For Each ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In RKANZ.Rows
            ' Only the first grid row whose trimmed RENR equals H_RNR is updated, and Exit For
            ' stops the search. If no row matches, the grid is left as it is.
            If iBSStr(ROW.Cells("RENR").Value).Trim = H_RNR.Value Then
                Try
                    ROW.Cells("AG01").Value = AG_NAME1.Value
                    ROW.Cells("TE01").Value = TEXT_01.Value
                    ROW.Cells("TE08").Value = TEXT_08.Value
                    ' In a .NET format string, "/" is the culture's date separator, so the
                    ' displayed separator depends on the current culture.
                    ROW.Cells("RDAT").Value = iBSDate(RDATUM.Value).ToString("dd/MM/yyyy")
                    ' When DD_ART differs from ART_org, the sign of the displayed sum is flipped
                    ' and reformatted. For example, 100 becomes "-100.00", with group and decimal
                    ' separators taken from the culture.
                    If DD_ART.Value <> ART_org Then
                        ROW.Cells("RSUM").Value = iBSDec(ROW.Cells("RSUM").Value * -1).ToString("###,###,##0.00")
                    End If
                    Try
                        ROW.Cells("KD__").Value = iBSInt(KD.Value)
                    Catch ex As Exception
                    End Try
                    Try
                        ' MAIL is cleared first, so it stays blank when there is no customer
                        ' number or no FIPERS row. Otherwise it shows FAKT_E_MAIL from the
                        ' customer account, not the AG_MAIL value stored in the header.
                        ROW.Cells("MAIL").Value = ""
                        If iBSInt(KD.Value) > 0 Then
                            Dim commandFIPERS As OdbcCommand = New OdbcCommand
                            commandFIPERS.Parameters.Clear()
                            Try
                                commandFIPERS.Connection = cnnPGMDBIBS
                                commandFIPERS.CommandText = "SELECT FIRMA, KTOA, KTO, FAKT_E_MAIL FROM FIPERS WHERE FIRMA = ? AND KTOA = ? AND KTO = ?"
                                commandFIPERS.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                                commandFIPERS.Parameters.Add("KTOA", OdbcType.Char).Value = "D"
                                commandFIPERS.Parameters.Add("KTO", OdbcType.Int).Value = iBSInt(KD.Value)
                                commandFIPERS.CommandType = CommandType.Text
                                daFIPERS1.SelectCommand = commandFIPERS
                                ' dtFIPERS1 is reused rather than recreated. Clear is needed
                                ' because Fill adds to an existing table, and without it row 0
                                ' could belong to an earlier customer.
                                dtFIPERS1.Clear()
                                daFIPERS1.Fill(dtFIPERS1)
                                If dtFIPERS1.Rows.Count > 0 Then
                                    ROW.Cells("MAIL").Value = iBSStr(dtFIPERS1.Rows(0).Item("FAKT_E_MAIL")).Trim
                                End If
                            Catch ex As Exception
                            Finally
                                If Not commandFIPERS Is Nothing Then commandFIPERS.Dispose()
                            End Try
                        End If
                    Catch ex As Exception
                    End Try
                Catch ex As Exception
                End Try
                Exit For
            End If
        Next

        ' These calls run only after a successful Update. L_ANZ_RK receives the invoice number,
        ' and ebene is set to 1 before L_SCHALTEN is called.
        Call L_ANZ_RK(H_RNR.Value)

        ebene = 1
        Call L_SCHALTEN()

    End Sub

End Class
