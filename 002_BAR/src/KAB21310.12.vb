' Fills the FOEIN grid on this form with address rows for a sheet, either from stored KABMED
' records or as an empty entry grid, and switches one grid column between editable and locked when
' the grid is re-sorted. L_ME_ANZ_00 looks up the record at KABME310_ADR and follows its ADRVOR
' links back to the first address of the chain. It then reads forward from there until a record
' with a blank ADRNAE ends the chain, copying values or address references into dtADR. L_FO_INI
' instead builds empty rows, starting at KABME310_AAB or at the address left by L_ADR_HOCH and
' L_ADR_PLUS, with a column set chosen by KABME310_FNR. Both methods add columns to the shared
' dtADR table, set KZ, KOM_9 and FAKTOR, and pass exceptions to GL.Fehlermeldung.
Imports CYLARIA.ENTW
Imports System.Data.Odbc
Imports GL
Imports VB = Microsoft.VisualBasic
Imports Infragistics.Win.UltraWinEditors

Partial Friend Class KAB21310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '----------------------------------------------------------------------------------------
    Private Sub L_ME_ANZ_00()
        '----------------------------------------------------------------------------------------

        '-----------------------------------------------------------------------
        '   Folgeadressen einlesen
        '-----------------------------------------------------------------------
        Dim daAPVOR As OdbcCommand = New OdbcCommand
        ' Looks up the single KABMED record identified by company, project, OZ, sheet and the
        ' requested address KABME310_ADR; later steps read dtKABMED.Rows(0), so this record must
        ' exist.
        daAPVOR.Parameters.Clear()
        Try
            daAPVOR.Connection = cnnPGMKAIBS
            daAPVOR.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND BLATT = ? AND ADRESSE = ?"
            daAPVOR.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            daAPVOR.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            daAPVOR.Parameters.Add("OZ", OdbcType.Char).Value = KABME310_OZ_
            daAPVOR.Parameters.Add("BLATT", OdbcType.Char).Value = KABME310_BNR
            daAPVOR.Parameters.Add("ADRESSE", OdbcType.Char).Value = KABME310_ADR
            daAPVOR.CommandType = CommandType.Text

            daKABMED.SelectCommand = daAPVOR
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)
            ' With no record there is nothing to show: the message built here has one text line
            ' and only an OK button, DollarStatus is reset to 0, and the form closes before any
            ' grid setup.
            If dtKABMED.Rows.Count = 0 Then
                ASKText = ""
                UFModule.PutItemID(ASKText, "T0", "Ansatz an Adresse '" & KABME310_ADR & "' nicht gefunden!")
                UFModule.PutItemID(ASKText, "T1", "")
                UFModule.PutItemID(ASKText, "T2", "")
                UFModule.PutItemID(ASKText, "T3", "")
                UFModule.PutItemID(ASKText, "T4", "")
                UFModule.PutItemID(ASKText, "T5", "")
                UFModule.PutItemID(ASKText, "B0", "OK")
                UFModule.PutItemID(ASKText, "B1", "")
                UFModule.PutItemID(ASKText, "B2", "")
                UFModule.PutItemID(ASKText, "B3", "")
                UFModule.PutItemID(ASKText, "B4", "")
                UFModule.PutItemID(ASKText, "B5", "")
                UFModule.PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            ' The exception goes to GL.Fehlermeldung with the current stack trace, and the method
            ' ends before the grid is bound.
            Dim st = New System.Diagnostics.StackTrace
            Dim ex1 = New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            daAPVOR.Dispose()
        End Try
        ' The KTR value of the requested record is copied only when it is not blank, so any
        ' existing tscb_KTR text stays otherwise. This must run before the chain walk below
        ' replaces dtKABMED.
        If GL.iBSStr(dtKABMED.Rows(0).Item("KTR")).Trim <> "" Then tscb_KTR.Text = GL.iBSStr(dtKABMED.Rows(0).Item("KTR")).Trim

        '-----------------------------------------------------------------------
        '   Vorgängeradressen einlesen
        '-----------------------------------------------------------------------
        If GL.iBSStr(dtKABMED.Rows(0).Item("ADRVOR")).Trim <> "" Then
            ' Walks backwards through the chain: each pass reloads dtKABMED with the record named
            ' in the current row's ADRVOR, so the loop ends on the first record, whose ADRVOR is
            ' blank. Example: 0003 points to 0002, 0002 points to 0001, and 0001 points nowhere,
            ' so the loop ends holding 0001.
            While GL.iBSStr(dtKABMED.Rows(0).Item("ADRVOR")).Trim <> ""
                daAPVOR.Parameters.Clear()
                Try
                    daAPVOR.Connection = cnnPGMKAIBS
                    daAPVOR.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND BLATT = ? AND ADRESSE = ? ORDER BY ADRESSE ASC"
                    daAPVOR.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    daAPVOR.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    daAPVOR.Parameters.Add("OZ", OdbcType.Char).Value = KABME310_OZ_
                    daAPVOR.Parameters.Add("BLATT", OdbcType.Char).Value = KABME310_BNR
                    daAPVOR.Parameters.Add("ADRESSE", OdbcType.Char).Value = GL.iBSStr(dtKABMED.Rows(0).Item("ADRVOR")).Trim
                    daAPVOR.CommandType = CommandType.Text

                    daKABMED.SelectCommand = daAPVOR
                    dtKABMED = New DataTable
                    daKABMED.Fill(dtKABMED)
                    ' An ADRVOR that names an address with no record is handled like a missing
                    ' start record; the message still names the originally requested address, not
                    ' the missing predecessor.
                    If dtKABMED.Rows.Count = 0 Then
                        ASKText = ""
                        UFModule.PutItemID(ASKText, "T0", "Ansatz an Adresse '" & KABME310_ADR & "' nicht gefunden!")
                        UFModule.PutItemID(ASKText, "T1", "")
                        UFModule.PutItemID(ASKText, "T2", "")
                        UFModule.PutItemID(ASKText, "T3", "")
                        UFModule.PutItemID(ASKText, "T4", "")
                        UFModule.PutItemID(ASKText, "T5", "")
                        UFModule.PutItemID(ASKText, "B0", "OK")
                        UFModule.PutItemID(ASKText, "B1", "")
                        UFModule.PutItemID(ASKText, "B2", "")
                        UFModule.PutItemID(ASKText, "B3", "")
                        UFModule.PutItemID(ASKText, "B4", "")
                        UFModule.PutItemID(ASKText, "B5", "")
                        UFModule.PutItemID(ASKText, "BI", "F")
                        DollarStatus = 0
                        ASK()
                        Me.Close()
                        Exit Sub
                    End If
                Catch ex As Exception
                    Dim st = New System.Diagnostics.StackTrace
                    Dim ex1 = New GL.Fehlermeldung(st, ex, False, "")
                    Exit Sub
                Finally
                    daAPVOR.Dispose()
                End Try
            End While
        End If
        ' dtADR gets an address column, five value columns and five RZ columns, all text, which
        ' the loop below fills.
        dtADR.Columns.Add("ADR", GetType(System.String))
        dtADR.Columns.Add("WE1", GetType(System.String))
        dtADR.Columns.Add("WE2", GetType(System.String))
        dtADR.Columns.Add("WE3", GetType(System.String))
        dtADR.Columns.Add("WE4", GetType(System.String))
        dtADR.Columns.Add("WE5", GetType(System.String))
        dtADR.Columns.Add("RZ1", GetType(System.String))
        dtADR.Columns.Add("RZ2", GetType(System.String))
        dtADR.Columns.Add("RZ3", GetType(System.String))
        dtADR.Columns.Add("RZ4", GetType(System.String))
        dtADR.Columns.Add("RZ5", GetType(System.String))
        '--------------------------------------------------
        '   Folgeadressen einlesen
        '--------------------------------------------------
        daAPVOR.Parameters.Clear()
        Try
            daAPVOR.Connection = cnnPGMKAIBS
            ' Reads every record from the chain's first address upward in ascending order; the
            ' loop below stops at the chain's end, so records after it are not shown.
            daAPVOR.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND BLATT = ? AND ADRESSE >= ? ORDER BY ADRESSE ASC"
            daAPVOR.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            daAPVOR.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            daAPVOR.Parameters.Add("OZ", OdbcType.Char).Value = KABME310_OZ_
            daAPVOR.Parameters.Add("BLATT", OdbcType.Char).Value = KABME310_BNR
            daAPVOR.Parameters.Add("ADRESSE", OdbcType.Char).Value = GL.iBSStr(dtKABMED.Rows(0).Item("ADRESSE")).Trim
            daAPVOR.CommandType = CommandType.Text

            daKABMED.SelectCommand = daAPVOR
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)
            If dtKABMED.Rows.Count = 0 Then
                ASKText = ""
                UFModule.PutItemID(ASKText, "T0", "Ansatz an Adresse '" & KABME310_ADR & "' nicht gefunden!")
                UFModule.PutItemID(ASKText, "T1", "")
                UFModule.PutItemID(ASKText, "T2", "")
                UFModule.PutItemID(ASKText, "T3", "")
                UFModule.PutItemID(ASKText, "T4", "")
                UFModule.PutItemID(ASKText, "T5", "")
                UFModule.PutItemID(ASKText, "B0", "OK")
                UFModule.PutItemID(ASKText, "B1", "")
                UFModule.PutItemID(ASKText, "B2", "")
                UFModule.PutItemID(ASKText, "B3", "")
                UFModule.PutItemID(ASKText, "B4", "")
                UFModule.PutItemID(ASKText, "B5", "")
                UFModule.PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            ' This handler does not leave the method, so the grid is still bound with whatever
            ' rows dtKABMED holds at this point.
            Dim st = New System.Diagnostics.StackTrace
            Dim ex1 = New GL.Fehlermeldung(st, ex, False, "")
        Finally
            daAPVOR.Dispose()
        End Try

        ' EERG counts the rows added to dtADR; it is zero only on the first pass.
        Dim EERG As Integer = 0
        For i As Integer = 0 To dtKABMED.Rows.Count - 1
            Dim dr As DataRow = dtADR.NewRow
            Try
                ' If ADRESSE cannot be read, the loop stops and the rows added so far are still
                ' bound.
                dr("ADR") = GL.iBSStr(dtKABMED.Rows(i).Item("ADRESSE")).Trim
            Catch ex As Exception
                Exit For
            End Try
            If EERG = 0 Then
                KZ.Value = GL.iBSStr(dtKABMED.Rows(i).Item("KZ")).Trim
                KOM_9.Value = GL.iBSStr(dtKABMED.Rows(i).Item("KOMMENTAR")).Trim
                ' The "####0.000" format gives three decimals, e.g. 2.5 becomes "2,500" where the
                ' culture uses a decimal comma; a zero factor then gives "0,000", which is shown
                ' as blank.
                FAKTOR.Value = GL.iBSDec(dtKABMED.Rows(i).Item("FAKTOR")).ToString("####0.000")
                If FAKTOR.Value = "0,000" Then FAKTOR.Value = ""

                ' A "-" in VZ flips the sign of the displayed factor; the text is multiplied by -1
                ' through Visual Basic's implicit conversion, so the result is a number rather
                ' than the formatted string.
                If GL.iBSStr(dtKABMED.Rows(i).Item("VZ")).Trim = "-" AndAlso FAKTOR.Value <> "" Then
                    FAKTOR.Value = FAKTOR.Value * -1
                End If
            End If
            If dtKABMED.Rows.Count - 1 = i Then
                KZ.Value = GL.iBSStr(dtKABMED.Rows(i).Item("KZ")).Trim
                KOM_9.Value = GL.iBSStr(dtKABMED.Rows(i).Item("KOMMENTAR")).Trim
                FAKTOR.Value = GL.iBSDec(dtKABMED.Rows(i).Item("FAKTOR")).ToString("####0.000")
                If FAKTOR.Value = "0,000" Then FAKTOR.Value = ""

                If GL.iBSStr(dtKABMED.Rows(i).Item("VZ")).Trim = "-" AndAlso FAKTOR.Value <> "" Then
                    FAKTOR.Value = FAKTOR.Value * -1
                End If
            End If
            '--------------
            If GL.iBSStr(dtKABMED.Rows(i).Item("ADR1")).Trim = "" Then
                dr("WE1") = GL.iBSDec(dtKABMED.Rows(i).Item("WERT1")).ToString("####0.000")
                If dr("WE1") = "0,000" Then dr("WE1") = ""
            Else
                dr("WE1") = GL.iBSStr(dtKABMED.Rows(i).Item("ADR1")).Trim
            End If
            If GL.iBSStr(dtKABMED.Rows(i).Item("ADR2")).Trim = "" Then
                dr("WE2") = GL.iBSDec(dtKABMED.Rows(i).Item("WERT2")).ToString("####0.000")
                If dr("WE2") = "0,000" Then dr("WE2") = ""
            Else
                dr("WE2") = GL.iBSStr(dtKABMED.Rows(i).Item("ADR2")).Trim
            End If
            If GL.iBSStr(dtKABMED.Rows(i).Item("ADR3")).Trim = "" Then
                dr("WE3") = GL.iBSDec(dtKABMED.Rows(i).Item("WERT3")).ToString("####0.000")
                If dr("WE3") = "0,000" Then dr("WE3") = ""
            Else
                dr("WE3") = GL.iBSStr(dtKABMED.Rows(i).Item("ADR3")).Trim
            End If
            If GL.iBSStr(dtKABMED.Rows(i).Item("ADR4")).Trim = "" Then
                dr("WE4") = GL.iBSDec(dtKABMED.Rows(i).Item("WERT4")).ToString("####0.000")
                If dr("WE4") = "0,000" Then dr("WE4") = ""
            Else
                dr("WE4") = GL.iBSStr(dtKABMED.Rows(i).Item("ADR4")).Trim
            End If
            If GL.iBSStr(dtKABMED.Rows(i).Item("ADR5")).Trim = "" Then
                dr("WE5") = GL.iBSDec(dtKABMED.Rows(i).Item("WERT5")).ToString("####0.000")
                If dr("WE5") = "0,000" Then dr("WE5") = ""
            Else
                dr("WE5") = GL.iBSStr(dtKABMED.Rows(i).Item("ADR5")).Trim
            End If
            '--------------
            dr("RZ1") = GL.iBSStr(dtKABMED.Rows(i).Item("RZ1")).Trim
            dr("RZ2") = GL.iBSStr(dtKABMED.Rows(i).Item("RZ2")).Trim
            dr("RZ3") = GL.iBSStr(dtKABMED.Rows(i).Item("RZ3")).Trim
            dr("RZ4") = GL.iBSStr(dtKABMED.Rows(i).Item("RZ4")).Trim
            dr("RZ5") = GL.iBSStr(dtKABMED.Rows(i).Item("RZ5")).Trim
            ' A row is added for every record read, including the one that ends the chain.
            dtADR.Rows.Add(dr)
            EERG = EERG + 1
            ' A blank ADRNAE marks the last record of the chain, so the loop stops right after
            ' adding it.
            If GL.iBSStr(dtKABMED.Rows(i).Item("ADRNAE")).Trim = "" Then Exit For
        Next
        ' Value lists are cleared before binding so the grid does not keep lists from an earlier
        ' layout.
        Me.FOEIN.DisplayLayout.ValueLists.Clear()
        Me.FOEIN.DataSource = dtADR
    End Sub
    '----------------------------------------------------------------------------------------
    Private Sub L_FO_INI()
        '----------------------------------------------------------------------------------------

        Me.FOEIN.DisplayLayout.ValueLists.Clear()
        ' The header fields start from the KABME310 values passed to the form.
        KZ.Value = KABME310_KZ
        KOM_9.Value = KABME310_K09
        FAKTOR.Value = KABME310_FAK
        ' Without a start address in KABME310_AAB, L_ADR_HOCH runs, followed by L_ADR_PLUS if
        ' DollarStatus stays 0; the loop below takes its start address from ADRESSE.Value.
        If KABME310_AAB = "" Then
            DollarStatus = 0
            L_ADR_HOCH()
            If DollarStatus = 0 Then L_ADR_PLUS()
        Else
            ADRESSE.Value = KABME310_AAB
        End If
        ' ERG is added for every sheet kind. The remaining columns depend on KABME310_FNR: 0 gets
        ' RZ1 to RZ5, 23 gets FAK and RZ5, and any other value gets none.
        dtADR.Columns.Add("ADR", GetType(System.String))
        dtADR.Columns.Add("WE1", GetType(System.String))
        dtADR.Columns.Add("WE2", GetType(System.String))
        dtADR.Columns.Add("WE3", GetType(System.String))
        dtADR.Columns.Add("WE4", GetType(System.String))
        dtADR.Columns.Add("WE5", GetType(System.String))
        dtADR.Columns.Add("ERG", GetType(System.String))
        If KABME310_FNR = 0 Then
            dtADR.Columns.Add("RZ1", GetType(System.String))
            dtADR.Columns.Add("RZ2", GetType(System.String))
            dtADR.Columns.Add("RZ3", GetType(System.String))
            dtADR.Columns.Add("RZ4", GetType(System.String))
            dtADR.Columns.Add("RZ5", GetType(System.String))
        ElseIf KABME310_FNR = 23 Then
            dtADR.Columns.Add("FAK", GetType(System.String))
            dtADR.Columns.Add("RZ5", GetType(System.String))
        End If
        Try
            ' Builds up to 199 blank rows, each holding the current ADRESSE.Value as its address,
            ' and advances the address through L_ADR_PLUS after each row.
            For i As Integer = 1 To 199
                Dim dr As DataRow = dtADR.NewRow
                dr("ADR") = ADRESSE.Value
                dr("WE1") = ""
                dr("WE2") = ""
                dr("WE3") = ""
                dr("WE4") = ""
                dr("WE5") = ""
                dr("ERG") = ""
                If KABME310_FNR = 0 Then
                    dr("RZ1") = ""
                    dr("RZ2") = ""
                    dr("RZ3") = ""
                    dr("RZ4") = ""
                    dr("RZ5") = ""
                    ' The first row is prefilled from the passed values only when all five WE
                    ' values are non-empty. And evaluates every operand, which has no side effects
                    ' here because each is a plain comparison.
                    If i = 1 And KABME310_WE1 <> "" And KABME310_WE2 <> "" And KABME310_WE3 <> "" And KABME310_WE4 <> "" And KABME310_WE5 <> "" Then
                        dr("WE1") = KABME310_WE1
                        dr("WE2") = KABME310_WE2
                        dr("WE3") = KABME310_WE3
                        dr("WE4") = KABME310_WE4
                        dr("WE5") = KABME310_WE5
                        dr("RZ1") = KABME310_RZ1
                        dr("RZ2") = KABME310_RZ2
                        dr("RZ3") = KABME310_RZ3
                        dr("RZ4") = KABME310_RZ4
                        dr("RZ5") = KABME310_RZ5
                        KOM_9.Value = KABME310_K09
                        FAKTOR.Value = KABME310_FAK
                    End If
                ElseIf KABME310_FNR = 23 Then
                    dr("FAK") = ""
                    dr("RZ5") = ""
                End If
                dtADR.Rows.Add(dr)
                ' For KABME310_FNR 0 the grid stops at six rows; this check comes before
                ' L_ADR_PLUS, so the address is not advanced past the sixth row.
                If KABME310_FNR = 0 And i = 6 Then Exit For
                L_ADR_PLUS()
                ' The address is compared as a string. Once L_ADR_PLUS moves it past "9999X0", for
                ' example to "9999X1", the loop ends before adding a row for it.
                If ADRESSE.Value > "9999X0" Then Exit For
            Next
            Me.FOEIN.DataSource = dtADR

        Catch ex As Exception
            Dim st = New System.Diagnostics.StackTrace
            Dim ex1 = New GL.Fehlermeldung(st, ex, False, "")
            DollarStatus = -1
            Exit Sub
        Finally
        End Try
        ' ADRESSE is emptied after the grid is built, so the input field does not keep the address
        ' the loop ended on.
        ADRESSE.Value = ""
    End Sub

    ''' <summary>
    ''' For sheet kind 52, each sort change toggles column WE3. w3_akt records whether it is
    ''' editable, and the next sort makes it read-only with a black header and caption "xxxxx", or
    ''' editable again with HeaderFarbe and caption W3. An even number of sort changes therefore
    ''' leaves the column as it started.
    ''' </summary>
    Private Sub FOEIN_AfterSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BandEventArgs) Handles FOEIN.AfterSortChange
        If KABME310_FNR = 52 Then
            If w3_akt = True Then
                e.Band.Columns("WE3").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                e.Band.Columns("WE3").Header.Appearance.BackColor = Color.Black
                e.Band.Columns("WE3").Header.Caption = "xxxxx"
                w3_akt = False
            Else
                e.Band.Columns("WE3").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                e.Band.Columns("WE3").Header.Appearance.BackColor = HeaderFarbe
                e.Band.Columns("WE3").Header.Caption = W3
                w3_akt = True
            End If
        End If

    End Sub

End Class
