' Loads the detail lines of one document from table KABRDA and shows them as text in the RDANZ
' grid. L_ANZ_RD builds the query key from DD_TYP, DD_BKR and H_RNR and fills dtKABRDA through
' daKABRDA. It then calls L_INI_RD, which binds a table of blank string rows, and this must happen
' before the fill loop writes to RDANZ.Rows by position. Each database row is formatted into the
' grid row with the same index, and tax amounts are looked up in MWANZ by tax key. L_RECHNEN runs
' once all rows are written, between the L_PB_ANZ calls with "EIN" and "AUS".
Option Explicit On

Imports System
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinProgressBar
Imports Infragistics.Shared
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.Misc
Imports Infragistics.Documents.Report
Imports Infragistics.Win.Printing
Imports Infragistics.Documents.Report.Graphics
Imports Infragistics.Documents.Report.Text
Imports Infragistics.Documents.Report.Section
Imports Infragistics.Documents.Report.Axis
Imports Infragistics.Documents.Report.Document
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Excel
Imports System.Security.AccessControl


Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "RDANZ als iBSuGrid"

    ''' <summary>
    ''' If the query throws, the error is reported through Fehlermeldung and the method returns
    ''' before the grid is rebuilt. If the fill loop throws, the error is reported the same way and
    ''' the remaining rows, L_RECHNEN and the closing L_PB_ANZ call are skipped.
    ''' </summary>
    Public Sub L_ANZ_RD()

        Dim iJahr As Integer = 0
        Dim iBkr As Integer = 0
        Dim darr() As String

        ' DD_BKR is split at the dot only for type R, so "12.4" gives 12 for JAHR and 4 for BKR.
        ' For every other type both parameters stay 0.
        If DD_TYP.Value = "R" Then
            darr = DD_BKR.Value.split("."c)
            iJahr = GL.iBSInt(darr(0))
            iBkr = GL.iBSInt(darr(1))
        End If

        Dim cmdABGABDA As New Odbc.OdbcCommand
        Try
            cmdABGABDA.Parameters.Clear()
            cmdABGABDA.Connection = cnnPGMKAIBS
            ' ODBC placeholders are positional, so the order of the Parameters.Add calls below
            ' must match the five ? marks. Ordering by ZEILE makes grid row i1 follow the stored
            ' line order.
            cmdABGABDA.CommandText = "SELECT * " &
                        "FROM KABRDA " &
                        "WHERE FIRMA = ? AND TYP = ? " &
                              "AND JAHR = ? AND BKR = ? AND NUMMER = ? " &
                        "ORDER BY ZEILE ASC"
            cmdABGABDA.Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
            cmdABGABDA.Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
            cmdABGABDA.Parameters.Add("JAHR", OdbcType.Char).Value = iJahr
            cmdABGABDA.Parameters.Add("BKR", OdbcType.Char).Value = iBkr
            cmdABGABDA.Parameters.Add("NUMMER", OdbcType.Char).Value = H_RNR.Value
            cmdABGABDA.CommandType = CommandType.Text
            daKABRDA.SelectCommand = cmdABGABDA
            ' A new DataTable is created on each call, so Fill does not append this document's
            ' lines to rows from an earlier one.
            dtKABRDA = New DataTable

            daKABRDA.Fill(dtKABRDA)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim frage As New Fehlermeldung(st, ex, False)
            ' Returns without touching the grid. The Finally block still disposes the command.
            Exit Sub
        Finally
            If Not cmdABGABDA Is Nothing Then
                cmdABGABDA.Dispose()
            End If
        End Try

        ' Besides the loaded lines, the grid gets 100 spare blank rows, or 200 rows when nothing
        ' was found, so 37 lines give 137 rows. The loop below indexes RDANZ.Rows with the same i1
        ' as dtKABRDA, so the grid needs at least as many rows as the table.
        If dtKABRDA.Rows.Count = 0 Then
            L_INI_RD(CInt("200"))
        Else
            L_INI_RD(dtKABRDA.Rows.Count + 100)
        End If

        L_PB_ANZ("EIN", dtKABRDA.Rows.Count)

        Dim KZ As String = ""
        Dim DAT As String = ""
        ' MEN is the quantity used for pricing and may be raised to 1. MEN1 keeps the stored
        ' quantity, so the display can still recognise a stored zero.
        Dim MEN As Decimal = 0
        Dim MEN1 As Decimal = 0
        Dim FAK As Decimal = 0
        Dim PRO As Decimal = 0
        Dim i_BMenge As Integer = 0
        Dim i_Ust As Integer = 0

        Try

            For i1 As Integer = 0 To dtKABRDA.Rows.Count - 1

                UPB.PerformStep()

                KZ = GL.iBSStr(dtKABRDA.Rows(i1).Item("KZ"))
                DAT = GL.iBSStr(dtKABRDA.Rows(i1).Item("DATUM"))
                MEN = GL.iBSDec(dtKABRDA.Rows(i1).Item("MENGE"))
                MEN1 = GL.iBSDec(dtKABRDA.Rows(i1).Item("MENGE"))
                FAK = GL.iBSDec(dtKABRDA.Rows(i1).Item("FAKTOR"))
                i_Ust = GL.iBSInt(dtKABRDA.Rows(i1).Item("UST"))
                PRO = GL.iBSDec(dtKABRDA.Rows(i1).Item("PROZENT"))
                i_BMenge = GL.iBSInt(dtKABRDA.Rows(i1).Item("BMENGE"))

                ' A line with a factor but no quantity is priced as one unit, so MENGE 0 and
                ' FAKTOR 12.50 give ERG 12.50.
                If MEN = 0 And FAK <> 0 Then
                    MEN = 1
                End If

                RDANZ.Rows(i1).Cells("KZ_").Value = GL.iBSStr(dtKABRDA.Rows(i1).Item("KZ")).Trim
                RDANZ.Rows(i1).Cells("BNR").Value = GL.iBSStr(dtKABRDA.Rows(i1).Item("BNR")).Trim
                RDANZ.Rows(i1).Cells("BDA").Value = GL.iBSDate(dtKABRDA.Rows(i1).Item("DATUM"))
                ' MEN is checked after the raise to 1, so a stored zero with a factor still writes
                ' "0.000" here. That value is blanked again further down, using MEN1.
                If MEN <> 0 Then
                    RDANZ.Rows(i1).Cells("MEN").Value = GL.iBSDec(dtKABRDA.Rows(i1).Item("MENGE")).ToString("###,###,##0.000")
                End If
                RDANZ.Rows(i1).Cells("ME_").Value = GL.iBSStr(dtKABRDA.Rows(i1).Item("ME")).Trim
                RDANZ.Rows(i1).Cells("BEZ").Value = GL.iBSStr(dtKABRDA.Rows(i1).Item("TEXT")).Trim
                If FAK <> 0 Then
                    RDANZ.Rows(i1).Cells("FAK").Value = GL.iBSDec(dtKABRDA.Rows(i1).Item("FAKTOR")).ToString("###,###,##0.00")
                End If
                RDANZ.Rows(i1).Cells("PRO").Value = GL.iBSDec(dtKABRDA.Rows(i1).Item("PROZENT")).ToString("##0.00")
                ' ERG is MEN times FAK, rounded half away from zero to two places, so 3 times
                ' 1.235 is 3.705, which becomes 3.71. Like every grid value, it is stored as
                ' formatted text.
                RDANZ.Rows(i1).Cells("ERG").Value = Math.Round(MEN * FAK, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                If GL.iBSInt(dtKABRDA.Rows(i1).Item("ELKO")) > 0 Then
                    RDANZ.Rows(i1).Cells("SAK").Value = GL.iBSInt(dtKABRDA.Rows(i1).Item("ELKO"))
                End If
                If GL.iBSInt(dtKABRDA.Rows(i1).Item("KOST")) > 0 Then
                    RDANZ.Rows(i1).Cells("KST").Value = GL.iBSInt(dtKABRDA.Rows(i1).Item("KOST"))
                End If
                If i_BMenge > 0 Then
                    RDANZ.Rows(i1).Cells("KTR").Value = i_BMenge
                End If
                ' The tax key is compared with SL_UST in each MWANZ row, and the first match
                ' supplies SATZ. USB is then ERG times SATZ divided by 100, rounded like ERG, so
                ' ERG 200.00 at SATZ 19 gives 38.00. ERG is read back from the cell written just
                ' above. If no row matches, USB keeps its empty string.
                If i_Ust > 0 Then
                    RDANZ.Rows(i1).Cells("UST").Value = i_Ust
                    For Each Zeile As UltraGridRow In MWANZ.Rows
                        If GL.iBSInt(Zeile.Cells("SL_UST").Value) = i_Ust Then
                            RDANZ.Rows(i1).Cells("USB").Value = Math.Round((GL.iBSDec(RDANZ.Rows(i1).Cells("ERG").Value) * GL.iBSDec(Zeile.Cells("SATZ").Value)) / 100D, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                            Exit For
                        End If
                    Next Zeile
                End If

                RDANZ.Rows(i1).Cells("ANR").Value = GL.iBSStr(dtKABRDA.Rows(i1).Item("ARTIKEL")).Trim

                RDANZ.Rows(i1).Cells("ST5").Value = GL.iBSStr(dtKABRDA.Rows(i1).Item("ST5"))
                RDANZ.Rows(i1).Cells("ST4").Value = GL.iBSStr(dtKABRDA.Rows(i1).Item("ST4"))
                RDANZ.Rows(i1).Cells("ST3").Value = GL.iBSStr(dtKABRDA.Rows(i1).Item("ST3"))
                RDANZ.Rows(i1).Cells("ST2").Value = GL.iBSStr(dtKABRDA.Rows(i1).Item("ST2"))
                RDANZ.Rows(i1).Cells("ST1").Value = GL.iBSStr(dtKABRDA.Rows(i1).Item("ST1"))
                RDANZ.Rows(i1).Cells("POS").Value = GL.iBSStr(dtKABRDA.Rows(i1).Item("POS"))
                RDANZ.Rows(i1).Cells("IND").Value = GL.iBSStr(dtKABRDA.Rows(i1).Item("IND"))

                ' For a line with no article number but with a POS value, ANR is rebuilt from ST5
                ' to ST1, POS and IND. KAS113_RSHIFT produces outzst5, which is passed to
                ' KAS113_LSHIFT together with the G_ fields, and the resulting outzst replaces the
                ' ANR set above.
                If GL.iBSStr(dtKABRDA.Rows(i1).Item("ARTIKEL")).Trim = "" And GL.iBSStr(dtKABRDA.Rows(i1).Item("POS")) <> "" Then

                    Dim outzst5 As String = ""
                    Dim outzst As String = ""
                    Dim RC As String = ""
                    KAS113.KAS113_RSHIFT(outzst5, RC,
                                GL.iBSStr(dtKABRDA.Rows(i1).Item("ST5")),
                                GL.iBSStr(dtKABRDA.Rows(i1).Item("ST4")),
                                GL.iBSStr(dtKABRDA.Rows(i1).Item("ST3")),
                                GL.iBSStr(dtKABRDA.Rows(i1).Item("ST2")),
                                GL.iBSStr(dtKABRDA.Rows(i1).Item("ST1")),
                                GL.iBSStr(dtKABRDA.Rows(i1).Item("POS")),
                                GL.iBSStr(dtKABRDA.Rows(i1).Item("IND")))
                    KAS113.KAS113_LSHIFT(outzst5, G_OZST5, G_OZST4, G_OZST3,
                                            G_OZST2, G_OZST1, G_OZPOS, G_OZIND,
                                            G_ST5, G_ST4, G_ST3, G_ST2, G_ST1,
                                            G_POS, G_IND, outzst)

                    RDANZ.Rows(i1).Cells("ANR").Value = outzst

                End If

                ' MEN1 is tested because MEN was raised to 1 for this case. The quantity cell is
                ' blanked while ERG keeps the one-unit price.
                If MEN1 = 0 And FAK <> 0 Then
                    RDANZ.Rows(i1).Cells("MEN").Value = ""
                End If
                ' A zero percentage is shown blank instead of 0.00.
                If PRO = 0 Then
                    RDANZ.Rows(i1).Cells("PRO").Value = ""
                End If
                ' BDA was first set from the date conversion above. It is blanked when DATUM is
                ' empty, and replaced with the first ten characters of the raw text when DATUM has
                ' at least ten characters. Shorter non-empty text keeps the converted value.
                If DAT = "" Then
                    RDANZ.Rows(i1).Cells("BDA").Value = ""
                Else
                    If DAT.Length > 9 Then
                        RDANZ.Rows(i1).Cells("BDA").Value = DAT.Substring(0, 10)
                    End If
                End If

                ' For a KZ R line without TEXT, the ANSATZ column is shown as the description.
                If KZ = "R" And GL.iBSStr(dtKABRDA.Rows(i1).Item("TEXT")).Trim = "" Then
                    RDANZ.Rows(i1).Cells("BEZ").Value = GL.iBSStr(dtKABRDA.Rows(i1).Item("ANSATZ")).Trim
                End If

                ' A KZ * line keeps only KZ_, BEZ and ANR, and every other column is blanked, so
                ' the line shows as text alone.
                If KZ = "*" Then

                    RDANZ.Rows(i1).Cells("BNR").Value = ""
                    RDANZ.Rows(i1).Cells("BDA").Value = ""
                    RDANZ.Rows(i1).Cells("MEN").Value = ""
                    RDANZ.Rows(i1).Cells("ME_").Value = ""
                    RDANZ.Rows(i1).Cells("FAK").Value = ""
                    RDANZ.Rows(i1).Cells("UST").Value = ""
                    RDANZ.Rows(i1).Cells("USB").Value = ""
                    RDANZ.Rows(i1).Cells("PRO").Value = ""
                    RDANZ.Rows(i1).Cells("ERG").Value = ""
                    RDANZ.Rows(i1).Cells("SAK").Value = ""
                    RDANZ.Rows(i1).Cells("KST").Value = ""
                    RDANZ.Rows(i1).Cells("KTR").Value = ""
                    RDANZ.Rows(i1).Cells("ST5").Value = ""
                    RDANZ.Rows(i1).Cells("ST4").Value = ""
                    RDANZ.Rows(i1).Cells("ST3").Value = ""
                    RDANZ.Rows(i1).Cells("ST2").Value = ""
                    RDANZ.Rows(i1).Cells("ST1").Value = ""
                    RDANZ.Rows(i1).Cells("POS").Value = ""
                    RDANZ.Rows(i1).Cells("IND").Value = ""
                End If

            Next i1

            ' Called once, after all rows are filled and before the closing L_PB_ANZ call.
            L_RECHNEN()

            L_PB_ANZ("AUS", 0)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim frage As New Fehlermeldung(st, ex, False)
        Finally
        End Try

    End Sub
    ''' <summary>
    ''' Replaces the grid's data source with a new table of _anz rows. Every column except LKZ is a
    ''' string, so L_ANZ_RD writes numbers as formatted text and can blank any cell with an empty
    ''' string. StartMerker is True while the table is built and is reset to False once it is bound.
    ''' </summary>
    Private Sub L_INI_RD(ByRef _anz As Integer)

        StartMerker = True

        ' The old source and its value lists are detached before the new table is built, so
        ' nothing from a previous document stays bound.
        RDANZ.DataSource = Nothing
        RDANZ.DisplayLayout.ValueLists.Clear()

        Dim dtRD As New DataTable
        dtRD.Columns.Add("KZ_", GetType(String))
        dtRD.Columns.Add("BNR", GetType(String))
        dtRD.Columns.Add("BDA", GetType(String))
        dtRD.Columns.Add("MEN", GetType(String))
        dtRD.Columns.Add("ME_", GetType(String))
        dtRD.Columns.Add("BEZ", GetType(String))
        dtRD.Columns.Add("FAK", GetType(String))
        dtRD.Columns.Add("UST", GetType(String))
        dtRD.Columns.Add("USB", GetType(String))
        dtRD.Columns.Add("PRO", GetType(String))
        dtRD.Columns.Add("ERG", GetType(String))
        dtRD.Columns.Add("SAK", GetType(String))
        dtRD.Columns.Add("KST", GetType(String))
        dtRD.Columns.Add("KTR", GetType(String))
        dtRD.Columns.Add("ANR", GetType(String))
        dtRD.Columns.Add("ST5", GetType(String))
        dtRD.Columns.Add("ST4", GetType(String))
        dtRD.Columns.Add("ST3", GetType(String))
        dtRD.Columns.Add("ST2", GetType(String))
        dtRD.Columns.Add("ST1", GetType(String))
        dtRD.Columns.Add("POS", GetType(String))
        dtRD.Columns.Add("IND", GetType(String))
        dtRD.Columns.Add("LKZ", GetType(Boolean))

        Try

            ' Each cell starts as an empty string rather than DBNull, and LKZ starts as False, so
            ' a spare row that L_ANZ_RD never writes shows blank.
            For i1 As Integer = 1 To _anz
                Dim rowRD As DataRow = dtRD.NewRow

                rowRD.Item("KZ_") = ""
                rowRD.Item("BNR") = ""
                rowRD.Item("BDA") = ""
                rowRD.Item("MEN") = ""
                rowRD.Item("ME_") = ""
                rowRD.Item("BEZ") = ""
                rowRD.Item("FAK") = ""
                rowRD.Item("UST") = ""
                rowRD.Item("USB") = ""
                rowRD.Item("PRO") = ""
                rowRD.Item("ERG") = ""
                rowRD.Item("SAK") = ""
                rowRD.Item("KST") = ""
                rowRD.Item("KTR") = ""
                rowRD.Item("ANR") = ""
                rowRD.Item("ST5") = ""
                rowRD.Item("ST4") = ""
                rowRD.Item("ST3") = ""
                rowRD.Item("ST2") = ""
                rowRD.Item("ST1") = ""
                rowRD.Item("POS") = ""
                rowRD.Item("IND") = ""
                rowRD.Item("LKZ") = False

                dtRD.Rows.Add(rowRD)

            Next i1

            ' The table is bound only after all rows are added, so the grid receives the finished
            ' table in one binding.
            RDANZ.DataSource = dtRD

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim frage As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally

        End Try

        StartMerker = False

    End Sub

#End Region

End Class
