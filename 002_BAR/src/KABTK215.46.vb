' Fills the TLEIN grid from project variable master data and supplies its unit dropdown. L_HOLE_PV
' takes a variable number: if it does not start with "#", it reads ART and POV from the active
' SUANZ row and hands POV to one of four handlers. A "#" number is instead looked up in KABTL by
' firm, project and number, and its fields go into the first blank TLEIN row. That row's cost
' columns KA1 to KA9 are then filled from KABEKT before L_RECHNEN and L_AUF_MIT run. L_HOLE_DIM
' loads the units from GLME into the value list "me_" on the TLEIN layout. The methods share the
' form-level adapters and tables (daKABTL/dtKABTL, daKABEKT/dtKABEKT, daGLME/dtGLME) and the
' ASKText/DollarStatus dialog state.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports GL
Imports GL.UFModule
Imports GL.GLModule
Imports BAR.BAR_Global
Imports BAR.BAR_Subs

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Variablen"

#End Region


#Region "Subs"
    ''' <summary>
    ''' SNR must hold at least one character: Substring(0, 1) sits outside any Try, so an empty
    ''' string or Nothing raises straight to the caller. The ByRef argument is never reassigned
    ''' here.
    ''' </summary>
    Private Sub L_HOLE_PV(ByRef SNR As String)
        ' Holen Stammdaten aus der KABTL mit der Projekt SNR

        If SNR.Substring(0, 1) = "#" Then
        Else

            '###################################################################################################
            ' Ab hier aufbauen neue PV Variante -- Siehe auch BETK
            ' Erst Ermittlung der Tabelle, daraus dann UP mit MA, ST, oder so, und das UP führt nach weiteren Abfragen dann zum Ziel
            '###################################################################################################

            Dim ART As String
            Dim POV As String

            ' Any exception while reading the active SUANZ row, for example when the column is
            ' missing, ends the method silently without dispatching.
            Try
                ART = iBSStr(SUANZ.ActiveRow.Cells("ART").Value).Trim
            Catch ex As Exception
                Exit Sub
            End Try
            Try
                POV = iBSStr(SUANZ.ActiveRow.Cells("POV").Value).Trim
            Catch ex As Exception
                Exit Sub
            End Try
            ' Only the four codes MA, ST, GE and LO are dispatched, and they receive POV rather
            ' than SNR; any other ART value falls through and the method ends with nothing done.
            If ART = "MA" Then
                ' Deckungsbeitrag
                L_HOLE_MA(POV)
            ElseIf ART = "ST" Then
                ' Stunde
                L_HOLE_TL(POV)
            ElseIf ART = "GE" Then
                ' Gesamtwert
                L_HOLE_GE(POV)
            ElseIf ART = "LO" Then
                ' Loss
                L_HOLE_LO(POV)
            End If

            ' This exit means only numbers beginning with "#" reach the direct KABTL lookup below.
            Exit Sub
        End If

        Dim zeile As String = ""
        Dim BEZ As String = ""
        Dim [ME] As String = ""
        Dim RAF As String = ""
        Dim RAL As String = ""
        ' On every path that reaches the grid, these defaults are overwritten from the KABTL row.
        Dim FAK As Decimal = 1
        Dim LEI As Decimal = 1

        Dim cmdKABTL As New Odbc.OdbcCommand

        ' This command is created once, and because of the Exit For further down it is used for at
        ' most one row.
        Dim cmdKABEKT As New Odbc.OdbcCommand

        Try

            cmdKABTL.Connection = cnnPGMKAIBS
            ' Only Rows(0) is read afterwards, so if several rows share the key, the first one
            ' returned is used.
            cmdKABTL.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? " &
                "AND PROJEKT = ? " &
                "AND STAMM = ? " &
                "ORDER BY STAMM ASC"

            ' ODBC text commands bind "?" markers by position, not by name, so the Add order must
            ' match the order of the WHERE clause.
            cmdKABTL.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABTL.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdKABTL.Parameters.Add("STAMM", OdbcType.Char).Value = SNR

            cmdKABTL.CommandType = CommandType.Text

            daKABTL.SelectCommand = cmdKABTL
            ' The table is a form field and stays filled after this method; its row supplies OZ
            ' and NR to the KABEKT query below.
            dtKABTL = New DataTable()
            dtKABTL.Clear()
            daKABTL.Fill(dtKABTL)

            If dtKABTL.Rows.Count = 0 Then
                ' Keine Daten vorhanden!
                ASKText = ""
                ' The dialog text is built by key into ASKText: T0 carries the message naming the
                ' missing number, B0 the only button, and the other slots are written empty.
                PutItemID(ASKText, "T0", "Die Projektvariable '" & SNR & "' existiert nicht!")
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

                ' Of the three dialogs in this file, only this one sets DollarStatus back to -1
                ' after ASK, so this path leaves it at -1 while the other two leave it at 0.
                DollarStatus = 0
                ASK()
                DollarStatus = -1
                Exit Sub
            Else
                BEZ = iBSStr(dtKABTL.Rows(0).Item("BEZ")).Trim
                [ME] = iBSStr(dtKABTL.Rows(0).Item("ME")).Trim
                RAF = iBSStr(dtKABTL.Rows(0).Item("RAF")).Trim
                RAL = iBSStr(dtKABTL.Rows(0).Item("RAL")).Trim
                FAK = iBSDec(dtKABTL.Rows(0).Item("FAK"))
                LEI = iBSDec(dtKABTL.Rows(0).Item("LEI"))
            End If


        Catch ex As Exception

            ' A query failure is passed to Fehlermeldung with the current stack trace, and the
            ' method ends before the grid is touched; the Finally still disposes the command.
            Dim ST As New StackTrace()
            Dim MyFehler As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally

            '###############################################################################################
            ' Aufräumen Dispose Connection Commands Adapter Tables etc
            '###############################################################################################

            If Not cmdKABTL Is Nothing Then cmdKABTL.Dispose()

        End Try


        '#######################################################################################################
        ' Lalu LVB ermitteln um die restlichen Info's zu erhalten
        '#######################################################################################################


        Try


            ' Gleich erstmal schauen ob schon vorhanden über Stamm, variable Info's sind verschieden da!

            With TLEIN
                ' The first TLEIN row judged blank receives the variable. If no row is blank,
                ' nothing is written, but L_RECHNEN and L_AUF_MIT still run.
                For Each r As UltraWinGrid.UltraGridRow In .Rows
                    ' A row counts as blank only when all 13 of these columns together give an
                    ' empty string; SNR, FAK and LEI are not part of the test. For example, a row
                    ' holding only KA1 = "1,0000" is not blank.
                    zeile = r.Cells("BEZ").Value & r.Cells("ME_").Value & r.Cells("KA1").Value & r.Cells("KA2").Value & r.Cells("KA3").Value & r.Cells("KA4").Value & r.Cells("KA5").Value & r.Cells("KA6").Value & r.Cells("KA7").Value & r.Cells("KA8").Value & r.Cells("KA9").Value & r.Cells("RAF").Value & r.Cells("RAL").Value

                    If zeile = "" Then
                        ' Leere Zeile die Variablen Info's eintragen
                        r.Cells("SNR").Value = SNR
                        r.Cells("BEZ").Value = BEZ
                        r.Cells("ME_").Value = [ME]
                        r.Cells("RAF").Value = RAF
                        r.Cells("RAL").Value = RAL
                        r.Cells("FAK").Value = FAK
                        r.Cells("LEI").Value = LEI

                        ' Jetzt noch die Kostenansätze ermitteln
                        Try
                            ' Clearing first keeps the positional parameter list at exactly four
                            ' entries.
                            cmdKABEKT.Parameters.Clear()

                            cmdKABEKT.Connection = cnnPGMKAIBS
                            cmdKABEKT.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? " &
                                "AND PROJEKT = ? " &
                                "AND OZ = ? " &
                                "AND TL = ? " &
                                "ORDER BY NR ASC"

                            cmdKABEKT.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                            cmdKABEKT.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                            ' OZ and NR come from the KABTL row loaded above, which ties the cost
                            ' rates to that variable; NR is bound to the TL column.
                            cmdKABEKT.Parameters.Add("OZ", OdbcType.Char).Value = iBSStr(dtKABTL.Rows(0).Item("OZ"))
                            cmdKABEKT.Parameters.Add("TL", OdbcType.Int).Value = iBSInt(dtKABTL.Rows(0).Item("NR"))

                            cmdKABEKT.CommandType = CommandType.Text

                            daKABEKT.SelectCommand = cmdKABEKT
                            dtKABEKT.Clear()
                            dtKABEKT = New DataTable()
                            daKABEKT.Fill(dtKABEKT)
                            Dim ANSATZ As String

                            If dtKABEKT.Rows.Count > 0 Then

                                ' Rows are mapped by their KA code. Code "1" writes STD with four
                                ' decimals into KA1, and "2" to "9" write KOS with two decimals
                                ' into KA2 to KA9, using the current culture's separators (under
                                ' en-US, 1234.5 gives "1,234.50"). A later row with the same code
                                ' overwrites an earlier one, so with ORDER BY NR the highest NR
                                ' wins.
                                For I As Integer = 0 To dtKABEKT.Rows.Count - 1
                                    ANSATZ = iBSStr(dtKABEKT.Rows(I).Item("KA")).Trim
                                    If ANSATZ = "1" Then
                                        r.Cells("KA1").Value = iBSDec(dtKABEKT.Rows(I).Item("STD")).ToString("###,###,##0.0000")
                                    ElseIf ANSATZ = "2" Then
                                        r.Cells("KA2").Value = iBSDec(dtKABEKT.Rows(I).Item("KOS")).ToString("###,###,##0.00")
                                    ElseIf ANSATZ = "3" Then
                                        r.Cells("KA3").Value = iBSDec(dtKABEKT.Rows(I).Item("KOS")).ToString("###,###,##0.00")
                                    ElseIf ANSATZ = "4" Then
                                        r.Cells("KA4").Value = iBSDec(dtKABEKT.Rows(I).Item("KOS")).ToString("###,###,##0.00")
                                    ElseIf ANSATZ = "5" Then
                                        r.Cells("KA5").Value = iBSDec(dtKABEKT.Rows(I).Item("KOS")).ToString("###,###,##0.00")
                                    ElseIf ANSATZ = "6" Then
                                        r.Cells("KA6").Value = iBSDec(dtKABEKT.Rows(I).Item("KOS")).ToString("###,###,##0.00")
                                    ElseIf ANSATZ = "7" Then
                                        r.Cells("KA7").Value = iBSDec(dtKABEKT.Rows(I).Item("KOS")).ToString("###,###,##0.00")
                                    ElseIf ANSATZ = "8" Then
                                        r.Cells("KA8").Value = iBSDec(dtKABEKT.Rows(I).Item("KOS")).ToString("###,###,##0.00")
                                    ElseIf ANSATZ = "9" Then
                                        r.Cells("KA9").Value = iBSDec(dtKABEKT.Rows(I).Item("KOS")).ToString("###,###,##0.00")
                                    Else
                                        ' Ansatz nicht erkannt!
                                        ASKText = ""
                                        ' An unknown code shows this dialog and leaves the whole
                                        ' method. The row keeps its master fields and any KA
                                        ' values already written, and the recalculation calls at
                                        ' the end are skipped.
                                        PutItemID(ASKText, "T0", "Unbekannte Kostenansatz [=" & ANSATZ & "] gefunden!")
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
                                        ' Leaving from inside the Try still runs the Finally, so
                                        ' cmdKABEKT is disposed.
                                        Exit Sub
                                    End If

                                Next
                            End If

                        Catch ex As Exception
                            ' A failure here also leaves the row half filled and skips L_RECHNEN
                            ' and L_AUF_MIT.
                            Dim ST As New StackTrace()
                            Dim MyFehler As New Fehlermeldung(ST, ex, False, "")
                            Exit Sub
                        Finally

                            If Not cmdKABEKT Is Nothing Then cmdKABEKT.Dispose()

                        End Try

                        ' Stops after the first blank row, so one call fills at most one grid row.
                        Exit For
                    End If
                Next
            End With

        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim MyFehler As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally

        End Try

        ' Rechnen wegen Einheitsänderung
        L_RECHNEN()
        ' Reached only when no lookup failed and no unknown cost code was met; the unit
        ' recalculation runs on the row values just written.
        L_AUF_MIT()

    End Sub

    ''' <summary>
    ''' Builds the "me_" value list on the TLEIN layout from the units table read over cnnPGMDBIBS,
    ''' not the project connection.
    ''' </summary>
    Private Sub L_HOLE_DIM()

        '================================================================================
        ' Holen Liste der zugelassenen Einheiten
        '================================================================================

        '----------------------------------------------------------------------------------
        ' Holen der Einheiten
        '----------------------------------------------------------------------------------
        Dim cmdGLME As New Odbc.OdbcCommand

        Try
            cmdGLME.Connection = cnnPGMDBIBS
            cmdGLME.CommandText = "SELECT * FROM GLME WHERE FIRMA = ? ORDER BY ME ASC"
            ' FIRMA is fixed at 0 rather than PR_FIRMA, so the unit list does not depend on the
            ' current firm.
            cmdGLME.Parameters.Add("FIRMA", OdbcType.Int).Value = 0
            cmdGLME.CommandType = CommandType.Text
            daGLME.SelectCommand = cmdGLME
            dtGLME = New DataTable()
            dtGLME.Clear()
            daGLME.Fill(dtGLME)

            ' With no units found, a dialog is shown and no value list is created.
            If dtGLME.Rows.Count = 0 Then
                ' Keine Daten vorhanden!     
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Mengeneinheiten vorhanden!")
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
                Exit Sub
            End If

            With TLEIN.DisplayLayout.ValueLists
                ' The list must exist before Item("me_") is looked up inside the loop.
                .Add("me_")


                Dim VLI As New Infragistics.Win.ValueListItem
                Dim VLMI As String

                ' Units are added in the query's ME order after trimming, so the dropdown is
                ' sorted ascending; duplicates are not filtered.
                For Zeile = 0 To dtGLME.Rows.Count - 1

                    With TLEIN.DisplayLayout.ValueLists.Item("me_").ValueListItems
                        VLMI = iBSStr(dtGLME.Rows(Zeile).Item("ME")).Trim
                        .Add(VLMI)

                    End With

                Next
            End With

        Catch ex As Exception

            ' A failure part way through can leave the value list partly filled.
            Dim ST As New StackTrace()
            Dim MyFehler As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally

            ' Runs on every exit from the Try, including the early Exit Sub after the empty-result
            ' dialog.
            If Not cmdGLME Is Nothing Then cmdGLME.Dispose()

        End Try


    End Sub


#End Region

End Class
