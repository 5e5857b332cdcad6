' Imports invoice header records into dtKABRKO and invoice line records into dtKABRDA, one tagged
' text record per call, and handles a set of check-marked menu items that work as a single choice.
' Both imports read fields out of the record text with UFModule.GetItemID, convert them with the
' GLModule helpers, add one row and write it at once through the matching data adapter. When
' tsm_IMPORT_DEL is checked, the header import first deletes the stored lines and header that
' share its five key fields over cnnPGMKAIBS, so a header has to be imported before its lines or
' it removes lines that were just written. A failed write is reported through ASKText, ASK and
' DollarStatus and is then passed to Fehlermeldung.
Imports System.Drawing.Printing
Imports System.Xml.Serialization
Imports GL

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Code zur Import-Funktion "
    ''' <summary>
    ''' Imports one header record from the tagged string _x. It optionally clears the old header and
    ''' its lines, fills a new dtKABRKO row field by field, and sends it with daKABRKO.Update.
    ''' Errors outside the inner Try blocks go to Fehlermeldung and end the import of this record.
    ''' </summary>
    Private Sub L_IMPORT_KABRKO(ByVal _x As String)
        Try
            ' L_IMPORT_KABRKO <1>
            ' **************************************
            ' * Import KABRKO
            ' **************************************

            Dim FIRMA As Integer
            Dim TYP As String
            Dim JAHR As Integer
            Dim BKR As Integer
            Dim NUMMER As String

            Dim DR As DataRow
            Dim X As String

            ' The firm tag carries the record prefix "TELLERIO_RKO:", while the line import reads
            ' "TELLERIO_RDA:FIRMA". These five fields form the key used by both deletes and shown
            ' in the duplicate warning.
            FIRMA = GLModule.iBSInt(UFModule.GetItemID(_x, "TELLERIO_RKO:FIRMA"))
            TYP = GLModule.iBSStr(UFModule.GetItemID(_x, "TYP")).Trim
            JAHR = GLModule.iBSInt(UFModule.GetItemID(_x, "JAHR"))
            BKR = GLModule.iBSInt(UFModule.GetItemID(_x, "BKR"))
            NUMMER = GLModule.iBSStr(UFModule.GetItemID(_x, "NUMMER")).Trim
            ' The deletes run before the new row is built, and nothing here undoes them if the
            ' insert below fails.
            If tsm_IMPORT_DEL.Checked = True Then
                Using myCMD As New Odbc.OdbcCommand()
                    ' Each delete has its own Try with an empty Catch, so a failed line delete
                    ' still lets the header delete and the insert run, and the failure is not
                    ' reported.
                    Try
                        With myCMD
                            ' Verbindung und SQL Statement aufbauen.
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            ' Lines in KABRDA are removed before the header in KABRKO, with the
                            ' same five parameter values in the same order as the placeholders.
                            .CommandText = "DELETE FROM KABRDA WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER = ?"
                            .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = FIRMA
                            .Parameters.Add("TYP", Odbc.OdbcType.Char).Value = TYP
                            .Parameters.Add("JAHR", Odbc.OdbcType.Int).Value = JAHR
                            .Parameters.Add("BKR", Odbc.OdbcType.Int).Value = BKR
                            .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = NUMMER
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        End With
                    Catch ex As Exception
                    End Try
                End Using
                Using myCMD As New Odbc.OdbcCommand()
                    Try
                        With myCMD
                            ' Verbindung und SQL Statement aufbauen.
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            .CommandText = "DELETE FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER = ?"
                            .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = FIRMA
                            .Parameters.Add("TYP", Odbc.OdbcType.Char).Value = TYP
                            .Parameters.Add("JAHR", Odbc.OdbcType.Int).Value = JAHR
                            .Parameters.Add("BKR", Odbc.OdbcType.Int).Value = BKR
                            .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = NUMMER
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        End With
                    Catch ex As Exception
                    End Try
                End Using
            End If
            ' Every text field is trimmed, and integer and decimal fields go through iBSInt and
            ' iBSDec before they are stored.
            DR = dtKABRKO.NewRow

            DR.Item("FIRMA") = FIRMA
            DR.Item("TYP") = TYP
            DR.Item("JAHR") = JAHR
            DR.Item("BKR") = BKR
            DR.Item("NUMMER") = NUMMER
            DR.Item("ART") = GLModule.iBSStr(UFModule.GetItemID(_x, "ART")).Trim
            DR.Item("AZNR") = GLModule.iBSInt(UFModule.GetItemID(_x, "AZNR"))
            DR.Item("KZ") = GLModule.iBSStr(UFModule.GetItemID(_x, "KZ")).Trim
            DR.Item("KZ_SAMMEL") = GLModule.iBSStr(UFModule.GetItemID(_x, "KZ_SAMMEL")).Trim
            DR.Item("WAE") = GLModule.iBSStr(UFModule.GetItemID(_x, "WAE")).Trim
            DR.Item("RNR_ALT") = GLModule.iBSStr(UFModule.GetItemID(_x, "RNR_ALT")).Trim
            DR.Item("KD") = GLModule.iBSInt(UFModule.GetItemID(_x, "KD"))
            DR.Item("AG") = GLModule.iBSInt(UFModule.GetItemID(_x, "AG"))
            DR.Item("AG_ANREDE") = GLModule.iBSStr(UFModule.GetItemID(_x, "AG_ANREDE")).Trim
            DR.Item("AG_NAME1") = GLModule.iBSStr(UFModule.GetItemID(_x, "AG_NAME1")).Trim
            DR.Item("AG_NAME2") = GLModule.iBSStr(UFModule.GetItemID(_x, "AG_NAME2")).Trim
            DR.Item("AG_NAME3") = GLModule.iBSStr(UFModule.GetItemID(_x, "AG_NAME3")).Trim
            DR.Item("AG_NAME4") = GLModule.iBSStr(UFModule.GetItemID(_x, "AG_NAME4")).Trim
            DR.Item("AG_STR") = GLModule.iBSStr(UFModule.GetItemID(_x, "AG_STR")).Trim
            DR.Item("AG_LKZ") = GLModule.iBSStr(UFModule.GetItemID(_x, "AG_LKZ")).Trim
            DR.Item("AG_PLZ") = GLModule.iBSStr(UFModule.GetItemID(_x, "AG_PLZ")).Trim
            DR.Item("AG_ORT") = GLModule.iBSStr(UFModule.GetItemID(_x, "AG_ORT")).Trim
            DR.Item("PROJEKT") = GLModule.iBSStr(UFModule.GetItemID(_x, "PROJEKT")).Trim
            DR.Item("KATALOG") = GLModule.iBSStr(UFModule.GetItemID(_x, "KATALOG")).Trim
            DR.Item("ANGEBOT") = GLModule.iBSStr(UFModule.GetItemID(_x, "ANGEBOT")).Trim
            ' These three percentages are stored as read, with no scaling, unlike RSUMME and
            ' ZSUMME below.
            DR.Item("ZUSCHLAG_PR") = GLModule.iBSDec(UFModule.GetItemID(_x, "ZUSCHLAG_PR"))
            DR.Item("ZUSCHLAG_AR") = GLModule.iBSDec(UFModule.GetItemID(_x, "ZUSCHLAG_AR"))
            DR.Item("ZUSCHLAG_AN") = GLModule.iBSDec(UFModule.GetItemID(_x, "ZUSCHLAG_AN"))
            DR.Item("PL_ANREDE") = GLModule.iBSStr(UFModule.GetItemID(_x, "PL_ANREDE")).Trim
            DR.Item("PL_NAME1") = GLModule.iBSStr(UFModule.GetItemID(_x, "PL_NAME1")).Trim
            DR.Item("PL_NAME2") = GLModule.iBSStr(UFModule.GetItemID(_x, "PL_NAME2")).Trim
            DR.Item("PL_NAME3") = GLModule.iBSStr(UFModule.GetItemID(_x, "PL_NAME3")).Trim
            DR.Item("PL_NAME4") = GLModule.iBSStr(UFModule.GetItemID(_x, "PL_NAME4")).Trim
            DR.Item("PL_STR") = GLModule.iBSStr(UFModule.GetItemID(_x, "PL_STR")).Trim
            DR.Item("PL_LKZ") = GLModule.iBSStr(UFModule.GetItemID(_x, "PL_LKZ")).Trim
            DR.Item("PL_PLZ") = GLModule.iBSStr(UFModule.GetItemID(_x, "PL_PLZ")).Trim
            DR.Item("PL_ORT") = GLModule.iBSStr(UFModule.GetItemID(_x, "PL_ORT")).Trim

            Try
                ' DATEN is only filled when the record text contains "leitlinien_id" in any letter
                ' case. Otherwise the column keeps whatever NewRow gave it.
                If _x.ToLower.IndexOf("leitlinien_id") >= 0 Then
                    Dim L_Pos As Integer = _x.ToLower.IndexOf("daten=")
                    Dim B_Pos As Integer = _x.ToLower.IndexOf("ldatum=")
                    ' The cut starts at "daten=" itself, so the stored text keeps that prefix and
                    ' stops one character before "ldatum=". For example, with "daten=" at 10 and
                    ' "ldatum=" at 30, the length is 30-1-10 = 19, which covers characters 10 to
                    ' 28. If either marker is missing, Substring throws and the empty Catch leaves
                    ' DATEN unset.
                    DR.Item("DATEN") = GLModule.iBSStr(_x).Trim.Substring(L_Pos, B_Pos - 1 - L_Pos).Trim
                End If
            Catch ex As Exception
            End Try
            X = GLModule.iBSStr(UFModule.GetItemID(_x, "RDATUM"))
            Try
                ' A date tag whose first eight characters equal "01010001" becomes DBNull. Any
                ' other value is read as YYYYMMDD and reordered to DD/MM/YYYY text for the column,
                ' so "YYYYMMDD" gives "DD/MM/YYYY". A value too short for the reorder is set to
                ' DBNull by the inner Catch. A value shorter than eight characters fails the test
                ' itself, and the outer empty Catch leaves the column unset.
                If UFModule.GetItemID(_x, "RDATUM").Substring(0, 8) = "01010001" Then
                    DR.Item("RDATUM") = DBNull.Value
                Else
                    Try
                        X = GLModule.iBSStr(UFModule.GetItemID(_x, "RDATUM"))
                        DR.Item("RDATUM") = X.Substring(6, 2) & "/" & X.Substring(4, 2) & "/" & X.Substring(0, 4)
                    Catch ex As Exception
                        DR.Item("RDATUM") = DBNull.Value
                    End Try
                End If
            Catch ex As Exception
            End Try
            Try
                ' ZDATUM follows the same sentinel, reorder and fallback rules as RDATUM.
                If UFModule.GetItemID(_x, "ZDATUM").Substring(0, 8) = "01010001" Then
                    DR.Item("ZDATUM") = DBNull.Value
                Else
                    Try
                        X = GLModule.iBSStr(UFModule.GetItemID(_x, "ZDATUM"))
                        DR.Item("ZDATUM") = X.Substring(6, 2) & "/" & X.Substring(4, 2) & "/" & X.Substring(0, 4)
                    Catch ex As Exception
                        DR.Item("ZDATUM") = DBNull.Value
                    End Try
                End If
            Catch ex As Exception
            End Try
            ' Amounts arrive in hundredths, so a raw 12345 is stored as 123.45.
            DR.Item("RSUMME") = GLModule.iBSDec(UFModule.GetItemID(_x, "RSUMME")) / 100
            DR.Item("ZSUMME") = GLModule.iBSDec(UFModule.GetItemID(_x, "ZSUMME")) / 100
            DR.Item("ZB") = GLModule.iBSInt(UFModule.GetItemID(_x, "ZB"))
            DR.Item("BANK") = GLModule.iBSInt(UFModule.GetItemID(_x, "BANK"))
            DR.Item("SAKO") = GLModule.iBSInt(UFModule.GetItemID(_x, "SAKO"))
            DR.Item("KOST") = GLModule.iBSInt(UFModule.GetItemID(_x, "KOST"))
            DR.Item("ZB") = GLModule.iBSInt(UFModule.GetItemID(_x, "ZB"))
            DR.Item("RABATT_1") = GLModule.iBSDec(UFModule.GetItemID(_x, "RABATT_1"))
            DR.Item("RABATT_2") = GLModule.iBSDec(UFModule.GetItemID(_x, "RABATT_2"))
            DR.Item("RABATT_3") = GLModule.iBSDec(UFModule.GetItemID(_x, "RABATT_3"))
            DR.Item("USTNR") = GLModule.iBSInt(UFModule.GetItemID(_x, "USTNR"))
            ' These two assignments are wrapped so that any failure, such as dtKABRKO lacking one
            ' of these columns, is ignored and the rest of the row is still filled.
            Try
                DR.Item("MIT_BZUS") = GLModule.iBSStr(UFModule.GetItemID(_x, "MIT_BZUS")).Trim
                DR.Item("MIT_AZUS") = GLModule.iBSStr(UFModule.GetItemID(_x, "MIT_AZUS")).Trim
            Catch ex As Exception
            End Try
            DR.Item("ZB_TEXT") = GLModule.iBSStr(UFModule.GetItemID(_x, "ZB_TEXT")).Trim
            DR.Item("ZB_TAGE") = GLModule.iBSInt(UFModule.GetItemID(_x, "ZB_TAGE"))
            DR.Item("ZB_PROZ") = GLModule.iBSDec(UFModule.GetItemID(_x, "ZB_PROZ"))
            Try
                ' VDATUM uses the same eight-character sentinel and YYYYMMDD reordering as RDATUM.
                If UFModule.GetItemID(_x, "VDATUM").Substring(0, 8) = "01010001" Then
                    DR.Item("VDATUM") = DBNull.Value
                Else
                    Try
                        X = GLModule.iBSStr(UFModule.GetItemID(_x, "VDATUM"))
                        DR.Item("VDATUM") = X.Substring(6, 2) & "/" & X.Substring(4, 2) & "/" & X.Substring(0, 4)
                    Catch ex As Exception
                        DR.Item("VDATUM") = DBNull.Value
                    End Try
                End If
            Catch ex As Exception
            End Try
            DR.Item("KUERZEL") = GLModule.iBSStr(UFModule.GetItemID(_x, "KUERZEL")).Trim
            DR.Item("GEBUCHT") = GLModule.iBSStr(UFModule.GetItemID(_x, "GEBUCHT")).Trim
            Try
                ' LEMO is handled as a date in the same way as RDATUM, even though the next two
                ' fields store month and year as separate integers.
                If UFModule.GetItemID(_x, "LEMO").Substring(0, 8) = "01010001" Then
                    DR.Item("LEMO") = DBNull.Value
                Else
                    Try
                        X = GLModule.iBSStr(UFModule.GetItemID(_x, "LEMO"))
                        DR.Item("LEMO") = X.Substring(6, 2) & "/" & X.Substring(4, 2) & "/" & X.Substring(0, 4)
                    Catch ex As Exception
                        DR.Item("LEMO") = DBNull.Value
                    End Try
                End If
            Catch ex As Exception
            End Try
            DR.Item("BUMO_MM") = GLModule.iBSInt(UFModule.GetItemID(_x, "BUMO_MM"))
            DR.Item("BUMO_JJJJ") = GLModule.iBSInt(UFModule.GetItemID(_x, "BUMO_JJJJ"))
            DR.Item("KZ_ANZAHLUNGEN") = GLModule.iBSStr(UFModule.GetItemID(_x, "KZ_ANZAHLUNGEN")).Trim
            DR.Item("TEXT_01") = GLModule.iBSStr(UFModule.GetItemID(_x, "TEXT_01")).Trim
            DR.Item("TEXT_02") = GLModule.iBSStr(UFModule.GetItemID(_x, "TEXT_02")).Trim
            DR.Item("TEXT_03") = GLModule.iBSStr(UFModule.GetItemID(_x, "TEXT_03")).Trim
            DR.Item("TEXT_04") = GLModule.iBSStr(UFModule.GetItemID(_x, "TEXT_04")).Trim
            DR.Item("TEXT_05") = GLModule.iBSStr(UFModule.GetItemID(_x, "TEXT_05")).Trim
            DR.Item("TEXT_06") = GLModule.iBSStr(UFModule.GetItemID(_x, "TEXT_06")).Trim
            DR.Item("TEXT_07") = GLModule.iBSStr(UFModule.GetItemID(_x, "TEXT_07")).Trim
            DR.Item("TEXT_08") = GLModule.iBSStr(UFModule.GetItemID(_x, "TEXT_08")).Trim
            DR.Item("U_VERSION") = GLModule.iBSStr(UFModule.GetItemID(_x, "U_VERSION")).Trim
            DR.Item("BRIEFBOGEN") = GLModule.iBSStr(UFModule.GetItemID(_x, "BRIEFBOGEN")).Trim
            DR.Item("BABZUG") = GLModule.iBSDec(UFModule.GetItemID(_x, "BABZUG"))
            DR.Item("ART_TEXT") = GLModule.iBSStr(UFModule.GetItemID(_x, "ART_TEXT")).Trim

            ' The row is added to the table, and Update writes every pending row. A row whose
            ' insert fails is taken out of the table again, so later Updates on this table do
            ' not send it.
            dtKABRKO.Rows.Add(DR)
            Try
                ' Update also sends any row still pending in dtKABRKO, not only DR.
                daKABRKO.Update(dtKABRKO)
            Catch ex As Exception
                dtKABRKO.Rows.Remove(DR)
                ' ASKText is rebuilt from an empty string, so no keys from an earlier dialog carry
                ' over. T0 to T5 hold the text lines and B0 to B5 hold the buttons, and here only
                ' OK and Abbruch are given.
                ASKText = ""
                UFModule.PutItemID(ASKText, "T0", "Fehler beim Schreiben des Kopfsatzes!")
                UFModule.PutItemID(ASKText, "T1", "")
                UFModule.PutItemID(ASKText, "T2", "Eventuell ist der Datensatz '" & NUMMER & "' bereits vorhanden?")
                UFModule.PutItemID(ASKText, "T3", "Siehe auch folgende Meldung!")
                UFModule.PutItemID(ASKText, "T4", "")
                UFModule.PutItemID(ASKText, "T5", "")

                UFModule.PutItemID(ASKText, "B0", "OK")
                UFModule.PutItemID(ASKText, "B1", "Abbruch")
                UFModule.PutItemID(ASKText, "B2", "")
                UFModule.PutItemID(ASKText, "B3", "")
                UFModule.PutItemID(ASKText, "B4", "")
                UFModule.PutItemID(ASKText, "B5", "")
                UFModule.PutItemID(ASKText, "BI", "F")
                ' DollarStatus is cleared before ASK, and a value of 2 afterwards is turned into
                ' -1 and ends the method without the Fehlermeldung report. The caller can test for
                ' that -1.
                DollarStatus = 0
                ASK()
                If DollarStatus = 2 Then
                    DollarStatus = -1
                    Exit Sub
                End If
                ' For any other answer, the exception is still handed to Fehlermeldung, and the
                ' method returns normally so the caller goes on with the next record.
                Dim F As New Fehlermeldung(New StackTrace, ex, False, "")

            End Try

        Catch ex As Exception
            ' Any error outside the inner handlers, for example one from NewRow or from a column
            ' name dtKABRKO does not have, is reported here and the row is not added.
            Dim F As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try

    End Sub
    ''' <summary>
    ''' Imports one line record from _x into dtKABRDA and writes it with daKABRDA.Update. It never
    ''' deletes anything, and clearing old lines is left to L_IMPORT_KABRKO when tsm_IMPORT_DEL is
    ''' checked. Key fields are read the same way as in the header import, so lines join their
    ''' header on FIRMA, TYP, JAHR, BKR and NUMMER.
    ''' </summary>
    Private Sub L_IMPORT_KABRDA(ByVal _x As String)
        Try
            ' L_IMPORT_KABRDA <1>
            ' **************************************
            ' * Import KABRDA
            ' **************************************

            Dim FIRMA As Integer
            Dim TYP As String
            Dim JAHR As Integer
            Dim BKR As Integer
            Dim NUMMER As String

            Dim DR As DataRow

            ' Line records use the "TELLERIO_RDA:" prefix on the firm tag. The other key tags are
            ' read unprefixed, as in the header import.
            FIRMA = GLModule.iBSInt(UFModule.GetItemID(_x, "TELLERIO_RDA:FIRMA"))
            TYP = GLModule.iBSStr(UFModule.GetItemID(_x, "TYP")).Trim
            JAHR = GLModule.iBSInt(UFModule.GetItemID(_x, "JAHR"))
            BKR = GLModule.iBSInt(UFModule.GetItemID(_x, "BKR"))
            NUMMER = GLModule.iBSStr(UFModule.GetItemID(_x, "NUMMER")).Trim
            DR = dtKABRDA.NewRow

            DR.Item("FIRMA") = FIRMA
            DR.Item("TYP") = TYP
            DR.Item("JAHR") = JAHR
            DR.Item("BKR") = BKR
            DR.Item("NUMMER") = NUMMER
            ' ZEILE is the only extra key part here, and it also appears in the duplicate message
            ' below.
            DR.Item("ZEILE") = GLModule.iBSInt(UFModule.GetItemID(_x, "ZEILE"))
            DR.Item("KZ") = GLModule.iBSStr(UFModule.GetItemID(_x, "KZ")).Trim
            DR.Item("BNR") = GLModule.iBSStr(UFModule.GetItemID(_x, "BNR")).Trim
            DR.Item("ST5") = GLModule.iBSStr(UFModule.GetItemID(_x, "ST5")).Trim
            DR.Item("ST4") = GLModule.iBSStr(UFModule.GetItemID(_x, "ST4")).Trim
            DR.Item("ST3") = GLModule.iBSStr(UFModule.GetItemID(_x, "ST3")).Trim
            DR.Item("ST2") = GLModule.iBSStr(UFModule.GetItemID(_x, "ST2")).Trim
            DR.Item("ST1") = GLModule.iBSStr(UFModule.GetItemID(_x, "ST1")).Trim
            DR.Item("POS") = GLModule.iBSStr(UFModule.GetItemID(_x, "POS")).Trim
            DR.Item("IND") = GLModule.iBSStr(UFModule.GetItemID(_x, "IND")).Trim
            DR.Item("ARTIKEL") = GLModule.iBSStr(UFModule.GetItemID(_x, "ARTIKEL")).Trim
            DR.Item("POSITION") = GLModule.iBSInt(UFModule.GetItemID(_x, "POSITION"))
            Try
                ' Line dates use the dotted 10-character form and are parsed by telleRioDate.
                ' Unlike the header dates, the "01.01.0001" value leaves DATUM unset instead of
                ' DBNull. A value shorter than 10 characters also leaves it unset.
                If UFModule.GetItemID(_x, "DATUM").Substring(0, 10) = "01.01.0001" Then
                Else
                    Try
                        DR.Item("DATUM") = GLModule.iBSDate(UFModule.GetItemID(_x, "DATUM"))
                    Catch ex As Exception
                        ' iBSDate failing on a value that passed the sentinel test stores DBNull,
                        ' which differs from the unset result of the sentinel itself.
                        DR.Item("DATUM") = DBNull.Value
                    End Try
                End If
            Catch ex As Exception
            End Try
            ' Quantities arrive in thousandths, so a raw 2500 becomes 2.5. FAKTOR and PROZENT
            ' below arrive in hundredths, so 150 becomes 1.5.
            DR.Item("MENGE") = GLModule.iBSDec(UFModule.GetItemID(_x, "MENGE")) / 1000
            DR.Item("ME") = GLModule.iBSStr(UFModule.GetItemID(_x, "ME")).Trim
            DR.Item("FAKTOR") = GLModule.iBSDec(UFModule.GetItemID(_x, "FAKTOR")) / 100
            DR.Item("PROZENT") = GLModule.iBSDec(UFModule.GetItemID(_x, "PROZENT")) / 100
            DR.Item("ANSATZ") = GLModule.iBSStr(UFModule.GetItemID(_x, "ANSATZ")).Trim
            DR.Item("U_VERSION") = GLModule.iBSStr(UFModule.GetItemID(_x, "U_VERSION")).Trim
            ' A "|" in the imported text stands for a line break and is turned into CR LF after
            ' trimming, so breaks at either end of the text are kept.
            DR.Item("TEXT") = GLModule.iBSStr(UFModule.GetItemID(_x, "TEXT")).Trim.Replace("|", vbCrLf)
            DR.Item("ELKO") = GLModule.iBSInt(UFModule.GetItemID(_x, "ELKO"))
            DR.Item("KOST") = GLModule.iBSInt(UFModule.GetItemID(_x, "KOST"))
            ' BMENGE uses the same thousandths scaling as MENGE.
            DR.Item("BMENGE") = GLModule.iBSDec(UFModule.GetItemID(_x, "BMENGE")) / 1000

            dtKABRDA.Rows.Add(DR)
            Try
                ' As with the header, Update sends every pending row of dtKABRDA.
                daKABRDA.Update(dtKABRDA)
            Catch ex As Exception
                ASKText = ""
                UFModule.PutItemID(ASKText, "T0", "Fehler beim Schreiben des Datensatzes!")
                UFModule.PutItemID(ASKText, "T1", "")
                ' The message names the record as NUMMER and ZEILE joined by " | ", for example
                ' "A100 | 3". DR is still readable here because it is removed only afterwards.
                UFModule.PutItemID(ASKText, "T2", "Eventuell ist der Datensatz '" & NUMMER & " | " & DR.Item("ZEILE") & "' bereits vorhanden?")
                UFModule.PutItemID(ASKText, "T3", "Siehe auch folgende Meldung!")
                UFModule.PutItemID(ASKText, "T4", "")
                UFModule.PutItemID(ASKText, "T5", "")

                UFModule.PutItemID(ASKText, "B0", "OK")
                UFModule.PutItemID(ASKText, "B1", "")
                UFModule.PutItemID(ASKText, "B2", "")
                UFModule.PutItemID(ASKText, "B3", "")
                UFModule.PutItemID(ASKText, "B4", "")
                UFModule.PutItemID(ASKText, "B5", "")
                UFModule.PutItemID(ASKText, "BI", "F")
                ' Here the failed row is removed before the dialog opens, while the header import
                ' removes it first of all in its Catch.
                dtKABRDA.Rows.Remove(DR)
                DollarStatus = 0
                ' This dialog offers only OK, and DollarStatus is not looked at afterwards, so the
                ' error always goes on to Fehlermeldung and the import of further lines is not
                ' stopped.
                ASK()
                Dim F As New Fehlermeldung(New StackTrace, ex, False, "")
            End Try

        Catch ex As Exception
            Dim F As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' The BT1X items act as one choice. Checking one clears the other items, including
    ''' tsm_BT1X_10, whose handler is not in this part of the class.
    ''' </summary>
    Private Sub tsm_BT1X_01_Click(sender As Object, e As EventArgs) Handles tsm_BT1X_01.Click
        If tsm_BT1X_01.Checked = True Then
            tsm_BT1X_02.Checked = False
            tsm_BT1X_05.Checked = False
            tsm_BT1X_10.Checked = False
            ' Both parent drop-downs are opened again so the menu stays visible after the click
            ' and the new check mark can be seen.
            tsm_OPTIONEN.ShowDropDown()
            tsm_BT1X.ShowDropDown()
        Else
            ' If the click left this item unchecked, it is checked again, so clicking the selected
            ' item does not leave the group with nothing chosen.
            tsm_BT1X_01.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Same single-choice handling as tsm_BT1X_01_Click, for the 02 item.
    ''' </summary>
    Private Sub tsm_BT1X_02_Click(sender As Object, e As EventArgs) Handles tsm_BT1X_02.Click
        If tsm_BT1X_02.Checked = True Then
            tsm_BT1X_01.Checked = False
            tsm_BT1X_05.Checked = False
            tsm_BT1X_10.Checked = False
            tsm_OPTIONEN.ShowDropDown()
            tsm_BT1X.ShowDropDown()
        Else
            tsm_BT1X_02.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Same single-choice handling as tsm_BT1X_01_Click, for the 05 item.
    ''' </summary>
    Private Sub tsm_BT1X_05_Click(sender As Object, e As EventArgs) Handles tsm_BT1X_05.Click
        If tsm_BT1X_05.Checked = True Then
            tsm_BT1X_01.Checked = False
            tsm_BT1X_02.Checked = False
            tsm_BT1X_10.Checked = False
            tsm_OPTIONEN.ShowDropDown()
            tsm_BT1X.ShowDropDown()
        Else
            tsm_BT1X_05.Checked = True
        End If
    End Sub

End Class
