' Loads one record from the KABRKO table into the form and sets up the form's fields, colours and
' buttons for showing it. L_ANZ_RK first looks the number up in the current Belegkreis (DD_BKR)
' and document type (DD_TYP). If nothing is found, it runs a dialog chain through ASKText,
' PutItemID, ASK and the shared DollarStatus value. That chain can create a new record, cancel, or
' search all Belegkreise and switch to the one that holds the number. Once a row sits in dtKABRKO,
' the method copies its columns into the controls and records the loaded values (ORGRNR, KD_org,
' ART_org, KZOriginal). It then updates the matching RKANZ grid row, reads the customer remark
' from FIPERS and finishes by calling L_ANZ_RD.
Imports CYLARIA.ENTW.iBS.iBSX
Imports Aloaha_ZUGFeRD
Partial Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Shows the record with number _nummer. The row it works from is left in the shared dtKABRKO
    ''' table, and DollarStatus ends as -1 on the cancel paths.
    ''' </summary>
    Public Sub L_ANZ_RK(_nummer As String)

        ' Clears RNR_DoKlick on every call, before any lookup is attempted.
        RNR_DoKlick = ""
        Dim cmdDB As Odbc.OdbcCommand

        ' The loop only repeats through Continue Do, after DD_BKR has been switched to the
        ' Belegkreis where the number was found. The next pass then runs the exact lookup again
        ' with the new year and circle. Every other path leaves the loop via Exit Do or Exit Sub.
        Do
            H_RNR.Value = _nummer

            ' Resets DollarStatus so that a value left over from an earlier dialog cannot steer
            ' the branches below.
            DollarStatus = 0

            Dim JAHR As Integer = 0
            Dim BKR As Integer = 0

            ' Only type "R" uses a year and circle. For other types JAHR and BKR stay 0 and the
            ' query matches rows stored with 0 in both columns.
            If DD_TYP.Value = "R" Then
                ' DD_BKR is expected as "year.circle", for example "2024.3", which gives JAHR 2024
                ' and BKR 3. These lines run before the Try, so a value without a dot or with
                ' non-numeric parts raises out of the method instead of reaching the error report
                ' below.
                Dim xSPLIT() As String = DD_BKR.Value.split(CChar("."))
                JAHR = iBSInt(xSPLIT(0))
                BKR = iBSInt(xSPLIT(1))
            End If

            cmdDB = New Odbc.OdbcCommand

            Try
                cmdDB.Parameters.Clear()
                cmdDB.Connection = cnnPGMKAIBS

                cmdDB.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? " _
                                  & "AND JAHR = ? AND BKR = ? AND NUMMER = ?"

                ' ODBC binds the ? placeholders by position, not by parameter name, so the order
                ' of these Add calls must match the order of the columns in the WHERE clause.
                cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ALF_FNR
                cmdDB.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = DD_TYP.Value
                cmdDB.Parameters.Add("JAHR", Odbc.OdbcType.Char).Value = JAHR
                cmdDB.Parameters.Add("BKR", Odbc.OdbcType.Char).Value = BKR
                cmdDB.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_RNR.Value

                cmdDB.CommandType = CommandType.Text
                daKABRKO.SelectCommand = cmdDB

                ' A new table is created each time because Fill appends to any rows already
                ' present. Reusing the old table would mix in rows from the previous record.
                dtKABRKO = New DataTable
                ' A failed Fill is passed on to the outer handler, which reports it and ends the
                ' method.
                Try
                    daKABRKO.Fill(dtKABRKO)
                Catch ex As Exception
                    Throw
                End Try

                If dtKABRKO.Rows.Count = 0 Then
                    ' With B_OP showing this colour, a missing record ends the method silently: no
                    ' dialog is shown and DollarStatus stays 0.
                    If B_OP.BackColor = System.Drawing.Color.LightSeaGreen Then Exit Sub
                    ' Installations with this customer code get a plain notice instead of the
                    ' create or search choices, and leave with DollarStatus -1.
                    If GLDLLVar.KundenKuerzel = "SOLDEVEL" Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Der Datensatz mit der Nummer '" & H_RNR.Value & "' existiert nicht!")
                        PutItemID(ASKText, "T1", "Legen Sie bitte eine neue Rechnung über das '+' Zeichen an!")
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
                        PutItemID(ASKText, "BI", "I")

                        DollarStatus = 0
                        ASK()
                        DollarStatus = -1
                        Exit Sub
                    End If
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Datensatz mit der Nummer '" & H_RNR.Value & "' existiert nicht")
                    PutItemID(ASKText, "T1", "in dem aktuellen Belegkreis '" & DD_BKR.Text & "'!")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "Anlegen")
                    PutItemID(ASKText, "B1", "Abbruch")
                    PutItemID(ASKText, "B2", "Überall suchen")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "I")

                    DollarStatus = 0
                    ASK()
                    ' After ASK, the code reads 2 as cancel and 3 as search in every Belegkreis.
                    ' Any other value falls through to creating a new record at the end of this
                    ' block.
                    If DollarStatus = 2 Then
                        DollarStatus = -1
                        Exit Sub
                    ElseIf DollarStatus = 3 Then

                        Dim cmdDB_BKR As New Odbc.OdbcCommand

                        Try
                            cmdDB_BKR.Parameters.Clear()
                            cmdDB_BKR.Connection = cnnPGMKAIBS

                            ' Same lookup without JAHR and BKR, so it finds the number in any
                            ' circle of this company and type. As above, the Add order must follow
                            ' the placeholder order.
                            cmdDB_BKR.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? " _
                                              & "AND NUMMER = ?"

                            cmdDB_BKR.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ALF_FNR
                            cmdDB_BKR.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = DD_TYP.Value
                            cmdDB_BKR.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_RNR.Value

                            cmdDB_BKR.CommandType = CommandType.Text
                            daKABRKO.SelectCommand = cmdDB_BKR

                            dtKABRKO = New DataTable
                            ' A failure here is passed on to the outer handler, which reports it
                            ' and ends the method.
                            daKABRKO.Fill(dtKABRKO)
                        Catch ex As Exception
                            Throw
                        End Try

                        ' Nothing found in any circle ends the method after a notice. DollarStatus
                        ' keeps whatever ASK set; it is not forced to -1 on this path.
                        If dtKABRKO.Rows.Count = 0 Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Der Datensatz mit der Nummer '" & H_RNR.Value & "' existiert in keinem Belegkreis!")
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
                            PutItemID(ASKText, "BI", "I")

                            DollarStatus = 0
                            ASK()
                            Exit Sub
                        Else
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Der Datensatz mit der Nummer '" & H_RNR.Value & "' existiert in diesem Belegkreis!")
                            ' The query has no ORDER BY, so if the number exists in several
                            ' circles, only the first row the database returns is offered. Its
                            ' JAHR and BKR are shown in the same "year.circle" form that DD_BKR
                            ' uses.
                            PutItemID(ASKText, "T1", CStr(iBSInt(dtKABRKO.Rows(0).Item("JAHR"))) & "." & CStr(iBSInt(dtKABRKO.Rows(0).Item("BKR"))))
                            PutItemID(ASKText, "T2", "")
                            PutItemID(ASKText, "T3", "")
                            PutItemID(ASKText, "T4", "")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "Belegkreis wechseln")
                            PutItemID(ASKText, "B1", "Abbruch")
                            PutItemID(ASKText, "B2", "")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "I")

                            DollarStatus = 0
                            ASK()

                            ' Only DollarStatus 1 switches circles. The Finally below disposes
                            ' this pass's command, and the next pass builds a new one.
                            If DollarStatus = 1 Then
                                DD_BKR.Value = CStr(iBSInt(dtKABRKO.Rows(0).Item("JAHR"))) & "." & CStr(iBSInt(dtKABRKO.Rows(0).Item("BKR")))
                                Continue Do
                            Else
                                Exit Sub
                            End If
                        End If
                    End If

                    ' anlage_auto is cleared before L_ANL_RK runs. Once L_ANL_RK returns, the loop
                    ' is left and the code below reads dtKABRKO.Rows(0).
                    anlage_auto = False
                    L_ANL_RK()

                End If

            Catch ex As Exception
                ' Every failure inside the lookup, including the rethrown Fill errors, is reported
                ' through Fehlermeldung. The method then stops before touching any field.
                Dim ErrorDt As New StackTrace
                Dim Fehler As New Fehlermeldung(ErrorDt, ex, False, "")
                Exit Sub
            Finally
                If Not cmdDB Is Nothing Then
                    cmdDB.Dispose()
                End If
            End Try

            Exit Do
        Loop

        ' From here on, every field comes from dtKABRKO.Rows(0), whether that row came from the
        ' exact lookup or from the pass after a circle switch.
        ORGRNR = CStr(H_RNR.Value)

        KD.Appearance.ForeColor = FARBE_ANZ_V
        KD.Appearance.BackColor = FARBE_ANZ_H
        ' A customer number of 0 is shown as an empty field, and KD_org then holds "" rather than
        ' "0".
        If iBSInt(dtKABRKO.Rows(0).Item("KD")) = 0 Then
            KD.Value = ""
        Else
            KD.Value = iBSInt(dtKABRKO.Rows(0).Item("KD"))
        End If
        KD_org = CStr(KD.Value)

        ' Each tsm_WIF_* menu flag that is checked overrides the normal background with
        ' BAR_Global.WIFFarbe for its field. This always happens after the standard colours have
        ' been set.
        If tsm_WIF_KUN.Checked = True Then
            KD.Appearance.BackColor = BAR_Global.WIFFarbe
        End If

        AG.Value = iBSInt(dtKABRKO.Rows(0).Item("AG"))
        AG_ANREDE.Appearance.ForeColor = FARBE_ANZ_V
        AG_ANREDE.Appearance.BackColor = FARBE_ANZ_H
        AG_ANREDE.Value = iBSStr(dtKABRKO.Rows(0).Item("AG_ANREDE")).Trim
        AG_NAME1.Appearance.ForeColor = FARBE_ANZ_V
        AG_NAME1.Appearance.BackColor = FARBE_ANZ_H
        AG_NAME1.Value = iBSStr(dtKABRKO.Rows(0).Item("AG_NAME1")).Trim
        AG_NAME2.Appearance.ForeColor = FARBE_ANZ_V
        AG_NAME2.Appearance.BackColor = FARBE_ANZ_H
        AG_NAME2.Value = iBSStr(dtKABRKO.Rows(0).Item("AG_NAME2")).Trim
        AG_NAME3.Appearance.ForeColor = FARBE_ANZ_V
        AG_NAME3.Appearance.BackColor = FARBE_ANZ_H
        AG_NAME3.Value = iBSStr(dtKABRKO.Rows(0).Item("AG_NAME3")).Trim
        AG_NAME4.Appearance.ForeColor = FARBE_ANZ_V
        AG_NAME4.Appearance.BackColor = FARBE_ANZ_H
        AG_NAME4.Value = iBSStr(dtKABRKO.Rows(0).Item("AG_NAME4")).Trim
        AG_STR.Appearance.ForeColor = FARBE_ANZ_V
        AG_STR.Appearance.BackColor = FARBE_ANZ_H
        AG_STR.Value = iBSStr(dtKABRKO.Rows(0).Item("AG_STR")).Trim
        AG_LKZ.Appearance.ForeColor = FARBE_ANZ_V
        AG_LKZ.Appearance.BackColor = FARBE_ANZ_H
        AG_LKZ.Value = iBSStr(dtKABRKO.Rows(0).Item("AG_LKZ")).Trim
        AG_PLZ.Appearance.ForeColor = FARBE_ANZ_V
        AG_PLZ.Appearance.BackColor = FARBE_ANZ_H
        AG_PLZ.Value = iBSStr(dtKABRKO.Rows(0).Item("AG_PLZ")).Trim
        AG_ORT.Appearance.ForeColor = FARBE_ANZ_V
        AG_ORT.Appearance.BackColor = FARBE_ANZ_H
        AG_ORT.Value = iBSStr(dtKABRKO.Rows(0).Item("AG_ORT")).Trim
        AG_MAIL.Appearance.ForeColor = FARBE_ANZ_V
        AG_MAIL.Appearance.BackColor = FARBE_ANZ_H
        ' The mail field is filled from the FAKT_E_MAIL column, not from a column with the AG_
        ' prefix.
        AG_MAIL.Value = iBSStr(dtKABRKO.Rows(0).Item("FAKT_E_MAIL")).Trim

        PL_ANREDE.Value = iBSStr(dtKABRKO.Rows(0).Item("PL_ANREDE")).Trim
        PL_NAME1.Value = iBSStr(dtKABRKO.Rows(0).Item("PL_NAME1")).Trim
        PL_NAME2.Value = iBSStr(dtKABRKO.Rows(0).Item("PL_NAME2")).Trim
        PL_NAME3.Value = iBSStr(dtKABRKO.Rows(0).Item("PL_NAME3")).Trim
        PL_NAME4.Value = iBSStr(dtKABRKO.Rows(0).Item("PL_NAME4")).Trim

        PL_STR.Value = iBSStr(dtKABRKO.Rows(0).Item("PL_STR")).Trim
        PL_LKZ.Value = iBSStr(dtKABRKO.Rows(0).Item("PL_LKZ")).Trim
        PL_PLZ.Value = iBSStr(dtKABRKO.Rows(0).Item("PL_PLZ")).Trim
        PL_ORT.Value = iBSStr(dtKABRKO.Rows(0).Item("PL_ORT")).Trim

        TEXT_01.Appearance.ForeColor = FARBE_ANZ_V
        TEXT_01.Appearance.BackColor = FARBE_ANZ_H
        TEXT_01.Value = iBSStr(dtKABRKO.Rows(0).Item("TEXT_01")).Trim

        If tsm_WIF_TX1.Checked = True Then
            TEXT_01.Appearance.BackColor = BAR_Global.WIFFarbe
        End If

        Try
            ' Any failure while assigning the stored RTF text is ignored, so the rest of the
            ' record still loads.
            RichTextBox.Rtf = iBSStr(dtKABRKO.Rows(0).Item("RTF_TEXT")).Trim
        Catch ex As Exception
        End Try

        ' The info box appears only when tsm_BT1X is off and tsm_BT1X_ANZ is on. It is placed at a
        ' fixed position and size and shows TEXT_01.
        If tsm_BT1X.Checked = False And tsm_BT1X_ANZ.Checked = True Then
            B_ERW_INFO.Visible = True
            B_ERW_INFO.Width = 212
            B_ERW_INFO.Height = 150
            B_ERW_INFO.Location = New Point(567, 112)
            B_ERW_INFO.Text = CStr(TEXT_01.Value)
        End If

        TEXT_02.Appearance.ForeColor = FARBE_ANZ_V
        TEXT_02.Appearance.BackColor = FARBE_ANZ_H
        TEXT_02.Value = iBSStr(dtKABRKO.Rows(0).Item("TEXT_02")).Trim

        TEXT_03.Appearance.ForeColor = FARBE_ANZ_V
        TEXT_03.Appearance.BackColor = FARBE_ANZ_H
        TEXT_03.Value = iBSStr(dtKABRKO.Rows(0).Item("TEXT_03")).Trim
        If tsm_WIF_TX3.Checked = True Then
            TEXT_03.Appearance.BackColor = BAR_Global.WIFFarbe
        End If
        TEXT_04.Appearance.ForeColor = FARBE_ANZ_V
        TEXT_04.Appearance.BackColor = FARBE_ANZ_H
        TEXT_04.Value = iBSStr(dtKABRKO.Rows(0).Item("TEXT_04")).Trim
        TEXT_05.Appearance.ForeColor = FARBE_ANZ_V
        TEXT_05.Appearance.BackColor = FARBE_ANZ_H
        TEXT_05.Value = iBSStr(dtKABRKO.Rows(0).Item("TEXT_05")).Trim
        TEXT_06.Appearance.ForeColor = FARBE_ANZ_V
        TEXT_06.Appearance.BackColor = FARBE_ANZ_H
        TEXT_06.Value = iBSStr(dtKABRKO.Rows(0).Item("TEXT_06")).Trim
        TEXT_07.Appearance.ForeColor = FARBE_ANZ_V
        TEXT_07.Appearance.BackColor = FARBE_ANZ_H
        TEXT_07.Value = iBSStr(dtKABRKO.Rows(0).Item("TEXT_07")).Trim
        TEXT_08.Appearance.ForeColor = FARBE_ANZ_V
        TEXT_08.Appearance.BackColor = FARBE_ANZ_H
        TEXT_08.Value = iBSStr(dtKABRKO.Rows(0).Item("TEXT_08")).Trim

        If tsm_WIF_TX8.Checked = True Then
            TEXT_08.Appearance.BackColor = BAR_Global.WIFFarbe
        End If

        RDATUM.Appearance.ForeColor = FARBE_ANZ_V
        RDATUM.Appearance.BackColor = FARBE_ANZ_H
        Try
            ' An empty stored date clears the control with DBNull. Conversion errors are
            ' swallowed, so a bad date does not stop the load.
            If iBSStr(dtKABRKO.Rows(0).Item("RDATUM")).Trim = "" Then
                RDATUM.Value = DBNull.Value
            Else
                RDATUM.Value = iBSDate(dtKABRKO.Rows(0).Item("RDATUM"))
            End If
        Catch ex As Exception
        End Try

        DD_ART.Appearance.ForeColor = FARBE_ANZ_V
        DD_ART.Appearance.BackColor = FARBE_ANZ_H
        DD_ART.Value = iBSStr(dtKABRKO.Rows(0).Item("ART")).Trim
        ' ART_org keeps the loaded type so that later code can compare it with DD_ART.
        ART_org = CStr(iBSStr(dtKABRKO.Rows(0).Item("ART"))).Trim
        If tsm_WIF_ART.Checked = True Then
            DD_ART.Appearance.BackColor = BAR_Global.WIFFarbe
        End If


        ART_TEXT.Appearance.ForeColor = FARBE_ANZ_V
        ART_TEXT.Appearance.BackColor = FARBE_ANZ_H
        ART_TEXT.Value = iBSStr(dtKABRKO.Rows(0).Item("ART_TEXT")).Trim
        ' Stored ART_TEXT wins. Only when it is empty is a default chosen from DD_ART, and AZNR is
        ' enabled only in the "A" case of that fallback.
        If ART_TEXT.Value = "" Then
            If DD_ART.Value = "N" Then
                ART_TEXT.Value = ART_N
            ElseIf DD_ART.Value = "A" Then
                ART_TEXT.Value = ART_A
                AZNR.Enabled = True
            ElseIf DD_ART.Value = "T" Then
                ART_TEXT.Value = ART_T
            ElseIf DD_ART.Value = "S" Then
                ART_TEXT.Value = ART_S
            ElseIf DD_ART.Value = "G" Then
                ART_TEXT.Value = ART_G
            ElseIf DD_ART.Value = "X" Then
                ART_TEXT.Value = ART_X
            End If
        End If

        ' For types "A" and "W", the text is replaced by ART_O or ART_W even when ART_TEXT was
        ' stored or set just above.
        If DD_TYP.Value = "A" Then
            ART_TEXT.Value = ART_O
        End If

        If DD_TYP.Value = "W" Then
            ART_TEXT.Value = ART_W
        End If

        AZNR.ForeColor = FARBE_ANZ_V
        AZNR.BackColor = FARBE_ANZ_H
        AZNR.Value = iBSInt(dtKABRKO.Rows(0).Item("AZNR"))

        USTNR.Appearance.ForeColor = FARBE_ANZ_V
        USTNR.Appearance.BackColor = FARBE_ANZ_H
        USTNR.Value = iBSInt(dtKABRKO.Rows(0).Item("USTNR"))
        If tsm_WIF_UNR.Checked = True Then
            USTNR.Appearance.BackColor = BAR_Global.WIFFarbe
        End If
        ZB.Appearance.ForeColor = FARBE_ANZ_V
        ZB.Appearance.BackColor = FARBE_ANZ_H
        ZB.Value = iBSInt(dtKABRKO.Rows(0).Item("ZB"))
        If tsm_WIF_ZNR.Checked = True Then
            ZB.Appearance.BackColor = BAR_Global.WIFFarbe
        End If

        ELKO.Appearance.ForeColor = FARBE_ANZ_V
        ELKO.Appearance.BackColor = FARBE_ANZ_H
        ' ELKO is filled from the SAKO column.
        ELKO.Value = iBSInt(dtKABRKO.Rows(0).Item("SAKO"))
        If tsm_WIF_EKO.Checked = True Then
            ELKO.Appearance.BackColor = BAR_Global.WIFFarbe
        End If
        KOST.Appearance.ForeColor = FARBE_ANZ_V
        KOST.Appearance.BackColor = FARBE_ANZ_H
        KOST.Value = iBSInt(dtKABRKO.Rows(0).Item("KOST"))
        If tsm_WIF_KST.Checked = True Then
            KOST.Appearance.BackColor = BAR_Global.WIFFarbe
        End If

        ' Both boxes are cleared first and then set from GEBUCHT. "X" ticks P13 only, "Y" ticks
        ' P14 only, "Z" ticks both, and any other value leaves both clear.
        CB_P13.Checked = False
        CB_P14.Checked = False
        If iBSStr(dtKABRKO.Rows(0).Item("GEBUCHT")).Trim = "X" Or iBSStr(dtKABRKO.Rows(0).Item("GEBUCHT")).Trim = "Z" Then
            CB_P13.Checked = True
        End If
        If tsm_WIF_P13.Checked = True Then
            CB_P13.BackColor = BAR_Global.WIFFarbe
        End If

        If iBSStr(dtKABRKO.Rows(0).Item("GEBUCHT")).Trim = "Y" Or iBSStr(dtKABRKO.Rows(0).Item("GEBUCHT")).Trim = "Z" Then
            CB_P14.Checked = True
        End If
        If tsm_WIF_P14.Checked = True Then
            CB_P14.BackColor = BAR_Global.WIFFarbe
        End If


        If iBSStr(dtKABRKO.Rows(0).Item("KZ_SAMMEL")).Trim = "M" Then
            CB_MONAT.Checked = True
        Else
            CB_MONAT.Checked = False
        End If

        PROJEKT.Appearance.ForeColor = FARBE_ANZ_V
        PROJEKT.Appearance.BackColor = FARBE_ANZ_H
        PROJEKT.Value = iBSStr(dtKABRKO.Rows(0).Item("PROJEKT")).Trim
        ' An empty PROJEKT hides A_PROJEKT. Otherwise the label is shown and L_LESE_PR is called
        ' with the trimmed key. The KATALOG block below follows the same pattern with L_LESE_KT.
        If iBSStr(dtKABRKO.Rows(0).Item("PROJEKT")).Trim = "" Then
            A_PROJEKT.Visible = False
        Else
            A_PROJEKT.Visible = True
            L_LESE_PR(iBSStr(dtKABRKO.Rows(0).Item("PROJEKT")).Trim)
        End If
        KATALOG.Appearance.ForeColor = FARBE_ANZ_V
        KATALOG.Appearance.BackColor = FARBE_ANZ_H
        KATALOG.Value = iBSStr(dtKABRKO.Rows(0).Item("KATALOG")).Trim
        If iBSStr(dtKABRKO.Rows(0).Item("KATALOG")).Trim = "" Then
            A_KATALOG.Visible = False
        Else
            A_KATALOG.Visible = True
            L_LESE_KT(iBSStr(dtKABRKO.Rows(0).Item("KATALOG")).Trim)
        End If

        BRIEFBOGEN.Appearance.ForeColor = FARBE_ANZ_V
        BRIEFBOGEN.Appearance.BackColor = FARBE_ANZ_H
        BRIEFBOGEN.Value = iBSStr(dtKABRKO.Rows(0).Item("BRIEFBOGEN")).Trim
        If tsm_WIF_BBO.Checked = True Then
            BRIEFBOGEN.Appearance.BackColor = BAR_Global.WIFFarbe
        End If
        BABZUG.Appearance.ForeColor = FARBE_ANZ_V
        BABZUG.Appearance.BackColor = FARBE_ANZ_H

        ' Under a culture with a comma as decimal separator, 1234.5 becomes "1.234,50" and zero
        ' becomes "0,00". That zero text is what the next check blanks out.
        BABZUG.Value = iBSDec(dtKABRKO.Rows(0).Item("BABZUG")).ToString("###,###,##0.00")
        If BABZUG.Value = "0,00" Then
            BABZUG.Value = ""
        End If

        NACHLASS.Appearance.ForeColor = FARBE_ANZ_V
        NACHLASS.Appearance.BackColor = FARBE_ANZ_H

        ' NACHLASS is filled from the ZUSCHLAG_PR column. As with BABZUG, a formatted zero is
        ' shown as empty.
        NACHLASS.Value = iBSDec(dtKABRKO.Rows(0).Item("ZUSCHLAG_PR")).ToString("##0.00")
        If NACHLASS.Value = "0,00" Then
            NACHLASS.Value = ""
        End If

        KSTR.Appearance.ForeColor = FARBE_ANZ_V
        KSTR.Appearance.BackColor = FARBE_ANZ_H
        ' This format prints 0 as "0", so unlike the amounts above, a zero cost unit is not
        ' blanked.
        KSTR.Value = iBSInt(dtKABRKO.Rows(0).Item("KSTR")).ToString("#########0")

        GEWERK_NR.Appearance.ForeColor = FARBE_ANZ_V
        GEWERK_NR.Appearance.BackColor = FARBE_ANZ_H
        GEWERK_NR.Value = iBSInt(dtKABRKO.Rows(0).Item("GEWERK_NR")).ToString("##0")

        Dim TXT_Sachbearbeiter As String = " [" & iBSStr(dtKABRKO.Rows(0).Item("KUERZEL")).Trim & "]"


        A_STATUS.Appearance.ForeColor = System.Drawing.Color.Black
        ' A paid amount above zero takes priority over KZ, so a paid record shows "Bezahlt:
        ' <date>" whatever its KZ is. A KZ other than N, D, B, S or A leaves A_STATUS.Text as it
        ' was before this call.
        If iBSDec(dtKABRKO.Rows(0).Item("ZSUMME")) > 0 Then
            A_STATUS.Text = "Bezahlt: " & iBSDate(dtKABRKO.Rows(0).Item("ZDATUM")) & TXT_Sachbearbeiter
        ElseIf iBSStr(dtKABRKO.Rows(0).Item("KZ")).Trim = "N" Then
            A_STATUS.Text = "Neu" & TXT_Sachbearbeiter
        ElseIf iBSStr(dtKABRKO.Rows(0).Item("KZ")).Trim = "D" Then
            A_STATUS.Text = "Gedruckt: " & TXT_Sachbearbeiter
        ElseIf iBSStr(dtKABRKO.Rows(0).Item("KZ")).Trim = "B" Then
            A_STATUS.Text = "Gebucht" & TXT_Sachbearbeiter
        ElseIf iBSStr(dtKABRKO.Rows(0).Item("KZ")).Trim = "S" Then
            A_STATUS.Text = "Storniert" & TXT_Sachbearbeiter
        ElseIf iBSStr(dtKABRKO.Rows(0).Item("KZ")).Trim = "A" Then
            A_STATUS.Text = "Abgeschlossen" & TXT_Sachbearbeiter
        End If

        KZ.Appearance.ForeColor = FARBE_ANZ_V
        KZ.Appearance.BackColor = FARBE_ANZ_H
        KZ.Value = iBSStr(dtKABRKO.Rows(0).Item("KZ")).Trim
        ' KZOriginal keeps the loaded status for later comparison with KZ.
        KZOriginal = CStr(KZ.Value)
        If B_KOST.Enabled = False Then
            KOST.Enabled = False
        End If

        ' The three checkboxes are ticked only when their column holds exactly "T" after trimming.
        If iBSStr(dtKABRKO.Rows(0).Item("KZ_M03")).Trim = "T" Then
            CB_M03.Checked = True
        Else
            CB_M03.Checked = False
        End If
        If iBSStr(dtKABRKO.Rows(0).Item("KZ_M06")).Trim = "T" Then
            CB_M06.Checked = True
        Else
            CB_M06.Checked = False
        End If
        If iBSStr(dtKABRKO.Rows(0).Item("KZ_M12")).Trim = "T" Then
            CB_M12.Checked = True
        Else
            CB_M12.Checked = False
        End If

        WE.Appearance.ForeColor = FARBE_ANZ_V
        WE.Appearance.BackColor = FARBE_ANZ_H
        WE.Value = iBSStr(dtKABRKO.Rows(0).Item("WE")).Trim

        GEZAHLT.Appearance.ForeColor = FARBE_ANZ_V
        GEZAHLT.Appearance.BackColor = FARBE_ANZ_H
        GEZAHLT.Value = iBSDec(dtKABRKO.Rows(0).Item("ZSUMME")).ToString("###,###,##0.00")
        ' A zero payment clears both the amount and the date. The date is then set again below
        ' from ZDATUM either way.
        If GEZAHLT.Value = "0,00" Then
            GEZAHLT.Value = ""
            GEZAHLT_AM.Value = ""
        End If

        GEZAHLT_AM.Appearance.ForeColor = FARBE_ANZ_V
        GEZAHLT_AM.Appearance.BackColor = FARBE_ANZ_H
        Try
            If iBSStr(dtKABRKO.Rows(0).Item("ZDATUM")).Trim = "" Then
                GEZAHLT_AM.Value = DBNull.Value
            Else
                GEZAHLT_AM.Value = iBSDate(dtKABRKO.Rows(0).Item("ZDATUM"))
            End If
        Catch ex As Exception
        End Try

        ANLAGE.Appearance.ForeColor = FARBE_ANZ_V
        ANLAGE.Appearance.BackColor = FARBE_ANZ_H
        ANLAGE.Value = iBSStr(dtKABRKO.Rows(0).Item("ANLAGE")).Trim

        ' L_HOLE_UFAK is called with the record's USTNR value.
        L_HOLE_UFAK(iBSInt(dtKABRKO.Rows(0).Item("USTNR")))

        ' Stops at the first grid row for which L_HOLE_RK returns True.
        For Each ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In RKANZ.Rows
            If L_HOLE_RK(ROW) Then
                Exit For
            End If
        Next

        If DD_TYP.Value = "A" Then
            F5.Text = "F5 (˄): Angebot -"
            F6.Text = "F6 (˅): Angebot +"
        ElseIf DD_TYP.Value = "W" Then
            F5.Text = "F5 (˄): Wartesaal -"
            F6.Text = "F6 (˅): Wartesaal +"
        Else
            F5.Text = "F5 (˄): Rechnung -"
            F6.Text = "F6 (˅): Rechnung +"
        End If

        For Each ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In RKANZ.Rows
            ' Only the first grid row whose RENR matches the number is refreshed with the values
            ' just loaded. Errors while writing the cells are ignored.
            If iBSStr(ROW.Cells("RENR").Value).Trim = H_RNR.Value Then
                Try
                    ROW.Cells("AG01").Value = AG_NAME1.Value
                    ROW.Cells("TE01").Value = TEXT_01.Value
                    ROW.Cells("TE08").Value = TEXT_08.Value
                    ' In a custom .NET format, "/" stands for the culture's date separator, so
                    ' under a German culture 5 March 2024 becomes "05.03.2024".
                    ROW.Cells("RDAT").Value = iBSDate(RDATUM.Value).ToString("dd/MM/yyyy")
                    ROW.Cells("KZ__").Value = KZ.Value
                Catch ex As Exception
                End Try
                Exit For
            End If
        Next


        ' Every field is re-enabled first, because the form is reused from record to record and a
        ' lock from the previous record would otherwise remain.
        KZ.Enabled = True
        RDATUM.Enabled = True
        ELKO.Enabled = True
        B_ELKO.Enabled = True
        KOST.Enabled = True
        B_KOST.Enabled = True
        USTNR.Enabled = True
        B_USTNR.Enabled = True
        ' For status "B", these fields are locked unless ADMINISTRATOR is True.
        If KZ.Value = "B" Then
            If ADMINISTRATOR = True Then
            Else
                KZ.Enabled = False
                RDATUM.Enabled = False
                ELKO.Enabled = False
                B_ELKO.Enabled = False
                KOST.Enabled = False
                B_KOST.Enabled = False
                USTNR.Enabled = False
                B_USTNR.Enabled = False
            End If
        End If

        ' The default icon is set before the remark lookup so that an icon from the previous
        ' customer does not carry over.
        B_BEM.Image = My.Resources.paste_32

        ' Only type "R" records with a customer number above 0 read the customer remark. This
        ' lookup uses cnnPGMDBIBS and FIRMA rather than cnnPGMKAIBS and ALF_FNR.
        If DD_TYP.Value = "R" And iBSInt(KD.Value) > 0 Then
            Dim cmdDBI As New Odbc.OdbcCommand
            cmdDBI.Parameters.Clear()

            Try
                cmdDBI.Connection = cnnPGMDBIBS

                cmdDBI.CommandText = "SELECT * FROM FIPERS WHERE FIRMA = ? AND KTOA = ? AND KTO = ?"

                cmdDBI.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = FIRMA
                cmdDBI.Parameters.Add("KTOA", Odbc.OdbcType.Char).Value = "D"
                cmdDBI.Parameters.Add("KTO", Odbc.OdbcType.Int).Value = iBSInt(KD.Value)


                cmdDBI.CommandType = CommandType.Text
                daFIPERS1.SelectCommand = cmdDBI

                ' dtFIPERS1 is shared between calls, so it is cleared before Fill, which would
                ' otherwise append to the old rows.
                dtFIPERS1.Clear()
                daFIPERS1.Fill(dtFIPERS1)

                If dtFIPERS1.Rows.Count > 0 Then
                    RichTextBox1.Rtf = iBSStr(dtFIPERS1.Rows(0).Item("BEMERKUNG")).Trim
                    ' The remark icon changes only when the loaded remark has visible text.
                    ' Failures in this block are ignored and leave the default icon.
                    If iBSStr(RichTextBox1.Text).Trim <> "" Then
                        B_BEM.Image = My.Resources.opts_16
                    End If
                End If

            Catch ex As Exception
            Finally
                If Not cmdDBI Is Nothing Then
                    cmdDBI.Dispose()
                End If
            End Try

        End If

        ' L_ANZ_RD runs after all header fields are filled.
        L_ANZ_RD()

        ' Focus returns to the search field with the caret after its last character, but only when
        ' it holds text and SUEIN_AKTIV is set.
        If SUEIN.Value <> "" And SUEIN_AKTIV = True Then
            SUEIN.Focus()
            SUEIN.SelectionStart = SUEIN.TextLength
        End If

        ' If the tsb_XR button is visible, it is unchecked and GB_XR is hidden for each newly
        ' loaded record.
        If tsb_XR.Visible = True Then
            tsb_XR.Checked = False
            GB_XR.Visible = False
        End If


        ' KZ_BAULEITER and KZ_RECHNUNG tick their boxes only for an exact "T".
        If iBSStr(dtKABRKO.Rows(0).Item("KZ_BAULEITER")).Trim = "T" Then
            CB_BAULEITER.Checked = True
        Else
            CB_BAULEITER.Checked = False
        End If

        If iBSStr(dtKABRKO.Rows(0).Item("KZ_RECHNUNG")).Trim = "T" Then
            CB_RKZ.Checked = True
        Else
            CB_RKZ.Checked = False
        End If


    End Sub


End Class
