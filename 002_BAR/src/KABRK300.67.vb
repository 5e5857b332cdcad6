' Copies an invoice, meaning one header row in KABRKO and all its line rows in KABRDA, from source
' number _qnr to a new number _znr. The source is read using the firm, the type chosen on the form
' and the year/BKR from DD_BKR. The copy gets type "R", today's invoice date and a target
' year/BKR. The header copy is written first, then each line row is copied and saved one at a
' time. Settings from BAR_Global (BKR_300, UST_300, DAT_300, LEI_300) override the target period,
' the tax number, line dates and the first line's text.
Option Explicit On

Imports System.Data.Odbc
Imports infobox = iBSModule.infobox
Imports iBS = CYLARIA.ENTW.iBS.iBSModule

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Declarations"

    ' Datenfelder 

    ' Rechnungen

    ' Rechnugspositionen

#End Region

#Region "Procedures"

#Region "DB Procedures"

    ''' <summary>
    ''' _jakt and _bakt are the fallback target year and BKR, used only when BAR_Global.BKR_300 is
    ''' empty. _art "G" marks the copy as type G and keeps its USTNR. An empty _art allows a
    ''' collective source to be reset to "E".
    ''' </summary>
    Private Sub L_COPY_RK(ByVal _qnr As String, ByVal _znr As Int32, ByVal _jakt As Int32, ByVal _bakt As Int32, ByVal _art As String)

        MyBase.iBS_SetStatusText("Kopieren der Rechnung '" & _qnr & "' nach '" & CInt(_znr) & "' aktiv...")
        Me.Refresh()

        ' DD_BKR holds "year.BKR", so a value "7.2" gives _Jahr 7 and _Bkr 2. The source header
        ' and the lines are both looked up with these values.
        Dim JahrBkr() As String = DD_BKR.Value.split("."c)
        Dim _Jahr As Int32 = GL.GLModule.iBSInt(JahrBkr(0))
        Dim _Bkr As Int32 = GL.GLModule.iBSInt(JahrBkr(1))

        Dim cmdKABRKO As OdbcCommand = New OdbcCommand

        Try

            ' die daten der Belegnummer in eine DTtable laden und daten kopieren
            With cmdKABRKO
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.ALF_FNR
                .Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
                .Parameters.Add("JAHR", OdbcType.Int).Value = _Jahr
                .Parameters.Add("BKR", OdbcType.Int).Value = _Bkr
                .Parameters.Add("NUMMER", OdbcType.Char).Value = _qnr
                .CommandType = CommandType.Text
            End With

            daKABRKO.SelectCommand = cmdKABRKO
            dtKABRKO = New DataTable
            daKABRKO.Fill(dtKABRKO)

            ' A missing source header sets DollarStatus to -1 and returns before any line is
            ' copied. This is the only status value this method sets.
            If dtKABRKO.Rows.Count = 0 Then
                BAR_Global.DollarStatus = -1
                Exit Sub
            End If

            Dim r As DataRow = dtKABRKO.Rows(0)
            Dim row As DataRow

            ' The new row is built in the same table that Fill loaded. Update then inserts only
            ' this Added row and leaves the loaded source row unchanged.
            row = dtKABRKO.NewRow
            ' Spalteninhalte kopieren
            For Each column As DataColumn In dtKABRKO.Columns
                ' Skipping both date columns leaves ZDATUM empty on the copy. RDATUM is set to
                ' today further down.
                If column.ColumnName = "RDATUM" Or column.ColumnName = "ZDATUM" Then
                    ' Datum nicht übernehmen
                    Continue For
                End If

                row(column.ColumnName) = r(column.ColumnName)
            Next

            Try
                row("TYP") = "R"
                row("NUMMER") = _znr
                row("ZSUMME") = 0
                row("KZ") = "N"            ' wird so nicht mehr an FIBU weitergegeben

                ' The target period comes from BKR_300 in "year.BKR" form when it is set, and
                ' otherwise from _jakt/_bakt. The same choice is repeated for every line row, so
                ' the header and its lines agree.
                If (BAR_Global.BKR_300 = "") = True Then
                    row("BKR") = _bakt
                    row("JAHR") = _jakt
                Else
                    Dim JahrBkr2() As String = BAR_Global.BKR_300.Split("."c)
                    row("JAHR") = GL.GLModule.iBSInt(JahrBkr2(0))
                    row("BKR") = GL.GLModule.iBSInt(JahrBkr2(1))
                End If

                row("RDATUM") = Date.Today

                ' The source RTF is loaded into the RTB control to test for visible text. If the
                ' text is empty, or the RTF cannot be parsed, a default RTF is built from TEXT_01
                ' as underlined Arial text.
                Try
                    RTB.Rtf = CStr(row("RTF_TEXT"))
                    If RTB.Text = "" Then
                        row("RTF_TEXT") = "{\rtf1\ansi\ansicpg1252\deff0{\fonttbl{\f0\fswiss\fprq2\fcharset0 Arial;}}  \viewkind4\uc1\pard\lang1031\ul\f0\fs20" & GL.GLModule.iBSStr(row("TEXT_01")).Trim() & "\ulnone\fs16\par  }"
                    End If
                Catch ex As Exception
                    row("RTF_TEXT") = "{\rtf1\ansi\ansicpg1252\deff0{\fonttbl{\f0\fswiss\fprq2\fcharset0 Arial;}}  \viewkind4\uc1\pard\lang1031\ul\f0\fs20" & GL.GLModule.iBSStr(row("TEXT_01")).Trim() & "\ulnone\fs16\par  }"
                End Try

                ' A positive UST_300 replaces USTNR on the copy, except for type G copies, which
                ' keep the source value.
                If BAR_Global.UST_300 > 0 Then
                    If _art = "G" Then
                    Else
                        row("USTNR") = BAR_Global.UST_300
                    End If
                End If

                If _art = "G" Then
                    row("ART") = "G"
                    row("ART_TEXT") = ART_G
                End If

                row("KZ_SAMMEL") = "E"

                ' Nummernkreis weiterzählen
                Try
                    ' Only when the customer abbreviation contains the given code, and only for
                    ' type "A" invoices, the AZNR counter is raised by one. A failure here, such
                    ' as a DBNull AZNR, is swallowed so that the copy still goes ahead.
                    If GL.iBSVariable.GLDLLVar.KundenKuerzel.ToUpper.IndexOf("TELVOMEX") >= 0 Then
                        If row("ART") = "A" Then
                            row("AZNR") = GL.GLModule.iBSInt(row("AZNR")) + 1
                        End If
                    End If
                Catch exAZNR As Exception
                End Try

                dtKABRKO.Rows.Add(row)

                Try
                    ' A failed insert is reported but does not stop the method, so the line rows
                    ' are still copied after it.
                    daKABRKO.Update(dtKABRKO)

                Catch ex As Exception
                    Dim eFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                End Try

            Catch ex As Exception
                Dim eFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Finally
            End Try


            ' r is the source header. When the source is collective ("M") and no _art was given,
            ' the source itself is switched to "E", which matches the KZ_SAMMEL already set on the
            ' copy.
            If GL.GLModule.iBSStr(r("KZ_SAMMEL")).Trim() = "M" And _art = "" Then

                Dim cmdSave As OdbcCommand = New OdbcCommand

                With cmdSave
                    Try

                        .Parameters.Clear()
                        .Connection = cnnPGMKAIBS
                        .CommandText = "UPDATE KABRKO SET KZ_SAMMEL = 'E' WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER = ?"
                        .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.ALF_FNR
                        .Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
                        .Parameters.Add("JAHR", OdbcType.Char).Value = _Jahr
                        .Parameters.Add("BKR", OdbcType.Char).Value = _Bkr
                        .Parameters.Add("NUMMER", OdbcType.Char).Value = _qnr
                        .CommandType = CommandType.Text
                        ' Errors from this update are ignored, and the command is disposed either
                        ' way.
                        .ExecuteNonQuery()

                    Catch ex As Exception
                    Finally
                        If cmdSave IsNot Nothing Then
                            cmdSave.Dispose()
                        End If
                    End Try
                End With
            End If
        Catch ex As Exception
            Dim eFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

        Finally
            If cmdKABRKO IsNot Nothing Then
                cmdKABRKO.Dispose()
            End If
        End Try

        ' ######################################################################################################
        ' Ausgangs- und Zielrechnung ist vorhanden

        Dim cmdKABRDA As OdbcCommand = New OdbcCommand

        Try
            ' die daten der Belegnummer in eine DTtable laden und daten kopieren
            With cmdKABRDA
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                ' The lines are ordered by ZEILE, so the first row is the lowest line number, and
                ' that row is the one that gets LEI_300.
                .CommandText = "SELECT * FROM KABRDA WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER = ? ORDER BY ZEILE ASC"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.ALF_FNR
                .Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
                .Parameters.Add("JAHR", OdbcType.Int).Value = _Jahr
                .Parameters.Add("BKR", OdbcType.Int).Value = _Bkr
                .Parameters.Add("NUMMER", OdbcType.Char).Value = _qnr
                .CommandType = CommandType.Text
            End With

            daKABRDA.SelectCommand = cmdKABRDA
            dtKABRDA = New DataTable
            daKABRDA.Fill(dtKABRDA)

            If dtKABRDA.Rows.Count > 0 Then

                Dim I_CNT As Int32
                Dim r As DataRow
                Dim row_03 As DataRow

                Try
                    ' VB evaluates the loop bound once, so the rows added inside the loop are not
                    ' visited again. Each pass reads the source row at index I_CNT.
                    For I_CNT = 0 To dtKABRDA.Rows.Count - 1


                        r = dtKABRDA.Rows(I_CNT)
                        row_03 = dtKABRDA.NewRow


                        ' Spalteninhalte kopieren
                        For Each column As DataColumn In dtKABRDA.Columns
                            row_03(column.ColumnName) = r(column.ColumnName)
                        Next


                        ' DATUM is replaced only when the source line has a date and DAT_300 is
                        ' set. Lines without a date stay without one.
                        If GL.GLModule.iBSDate(row_03("DATUM")) = Date.MinValue Then
                        Else
                            If BAR_Global.DAT_300 = Date.MinValue Then
                            Else
                                row_03("DATUM") = BAR_Global.DAT_300
                            End If
                        End If


                        Try
                            row_03("TYP") = "R"
                            row_03("NUMMER") = _znr

                            If (BAR_Global.BKR_300 = "") = True Then
                                row_03("BKR") = _bakt
                                row_03("JAHR") = _jakt
                            Else
                                Dim JahrBkr3() As String = BAR_Global.BKR_300.Split("."c)
                                row_03("JAHR") = GL.GLModule.iBSInt(JahrBkr3(0))
                                row_03("BKR") = GL.GLModule.iBSInt(JahrBkr3(1))
                            End If

                            ' Wenn Text eingegeben wurde, dann diesen übernehmen
                            If I_CNT = 0 And BAR_Global.LEI_300 <> "" Then
                                ' Free text entered into LEI_300 replaces the text of the first
                                ' line only.
                                row_03("TEXT") = BAR_Global.LEI_300
                            End If

                            dtKABRDA.Rows.Add(row_03)

                            Try
                                ' Each new row is inserted right away. After Update the earlier
                                ' added rows count as unchanged, so later calls do not insert them
                                ' again. If a save fails, the method leaves without a message, and
                                ' the lines after it are not copied.
                                daKABRDA.Update(dtKABRDA)

                            Catch ex As Exception
                                Exit Sub
                            End Try

                        Catch ex As Exception
                            ' Any other failure on a line is reported and ends the copy. Lines
                            ' already saved stay in the table.
                            Dim eFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                            Exit Sub
                        Finally
                        End Try

                    Next
                Catch ex As Exception
                    Dim eFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                    Exit Sub
                Finally
                End Try
            End If
        Catch ex As Exception
            Dim eFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Exit Sub

        Finally
            If cmdKABRDA IsNot Nothing Then
                cmdKABRDA.Dispose()
            End If
        End Try

    End Sub

#End Region

#End Region

End Class
