' Imports translation entries into the GLTRANSLATE table from an Excel sheet or an XML file, and
' exports the entries currently visible in the grid back to XML. Einlesen picks a file and loads
' it into a DataSet, either through EinlesenXLS_F or through ReadXml. It shows that data in
' GLTRANSLATE_EXTEIN for confirmation, then inserts it row by row through daGLTRANSLATE, with one
' transaction on cnnPGMDBIBS per row. The export handler writes only the columns that the non-UF
' import path reads, using the same 1252 code page, so an exported file can be read back in.
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl

Imports System.IO
Imports System.Collections.Generic

Partial Public Class GLTRANSLATE
    'Datenbankzugriffe     '
    Inherits CYLARIA.ENTW.iBS.iBSForm     '

    ''' <summary>
    ''' Variante selects the source. "XLS_F" loads an Excel file and any other value loads XML. "UF"
    ''' also switches the column mapping to MFT_KEY/MFT_F and asks the user what to do after a
    ''' failed insert.
    ''' </summary>
    Private Sub Einlesen(ByVal Variante As String)
        Dim dsEin As DataSet = Nothing
        Try
            Dim EXTEinOF As New OpenFileDialog
            EXTEinOF.InitialDirectory = iBSVariable.GLDLLVar.Verfahren_HOME
            EXTEinOF.CheckFileExists = True
            If Variante = "XLS_F" Then
                EXTEinOF.Filter = "Übersetzungen|*.xls*|Alle Dateien|*.*"
            Else
                EXTEinOF.Filter = "Übersetzungen|*.xml|Alle Dateien|*.*"
            End If
            Dim Datei As String = ""
            If EXTEinOF.ShowDialog = Windows.Forms.DialogResult.OK Then
                'Datei gewählt 
                Datei = EXTEinOF.FileName
                If Variante = "XLS_F" Then
                    dsEin = New DataSet()
                    If EinlesenXLS_F(dsEin, Datei) = False Then
                        Exit Sub
                    End If
                Else
                    ' Code page 1252 matches the encoding the export handler writes, so umlauts
                    ' survive a round trip.
                    Using EXTEinSR As New StreamReader(Datei, System.Text.Encoding.GetEncoding(1252))
                        dsEin = New DataSet
                        dsEin.ReadXml(EXTEinSR)
                    End Using
                End If


                'Einlesen 
                Dim EXTein As New GLTRANSLATE_EXTEIN
                EXTein.u_Variante = Variante

                ' The dialog only displays the loaded rows. If the user cancels (u_Abbruch =
                ' True), nothing is inserted, but the input line is still cleared and the save
                ' call below still runs.
                EXTein.udgExtEin.DataSource = dsEin
                EXTein.ShowDialog()
                If EXTein.u_Abbruch = False Then
                    ' Only the first table of the loaded DataSet is imported, and AnzZeilen counts
                    ' all of its rows, including those that later fail.
                    Dim AnzZeilen As Integer = dsEin.Tables(0).Rows.Count
                    Dim AnzOk As Integer = 0

                    Dim dtGLTRANSLATE_EIN As New Data.DataTable
                    ' Clone copies the schema without rows, including each column's MaxLength,
                    ' which the truncation checks below rely on.
                    dtGLTRANSLATE_EIN = dsPGM.Tables("GLTRANSLATE_EIN").Clone

                    For Each rowDT As DataRow In dsEin.Tables(0).Rows
                        'Einfügen

                        Dim Meldung As String = ""

                        ' The table is emptied on each pass, so each Update sends exactly one new
                        ' row and a failing insert affects only that row.
                        dtGLTRANSLATE_EIN.Rows.Clear()
                        Dim rowGTE_N As DataRow = dtGLTRANSLATE_EIN.NewRow()
                        'SPEZ Übersetzung 
                        If Variante = "UF" Then
                            rowGTE_N.Item("ART") = "TEXT"
                            ' Meldung collects the key fields for the error prompt, and only the
                            ' UF branch fills it.
                            Meldung = " ART = TEXT,  "
                            rowGTE_N.Item("PROGRAMM") = "*"
                            Meldung = Meldung & " PROGRAMM = *,"
                            ' The key is trimmed, cut to the ID column's MaxLength and
                            ' lower-cased. For example, a 60-character key with MaxLength 50 keeps
                            ' its first 50 characters.
                            If rowDT.Item("MFT_KEY").ToString.Trim.Length > rowGTE_N.Table.Columns("ID").MaxLength Then
                                rowGTE_N.Item("ID") = rowDT.Item("MFT_KEY").ToString.Trim.Substring(0, rowGTE_N.Table.Columns("ID").MaxLength).ToLower
                            Else
                                rowGTE_N.Item("ID") = rowDT.Item("MFT_KEY").ToString.Trim.ToLower
                            End If
                            Meldung = Meldung & " ID = " & rowGTE_N.Item("ID").ToString & ","
                            rowGTE_N.Item("SPRACHE") = "F"
                            Meldung = Meldung & " SPRACHE = F,"
                            rowGTE_N.Item("EBENE") = "I"
                            Meldung = Meldung & " EBENE = I,"
                            If rowDT.Item("MFT_F").ToString.Trim.Length > rowGTE_N.Table.Columns("WERT").MaxLength Then
                                rowGTE_N.Item("WERT") = rowDT.Item("MFT_F").ToString.Trim.Substring(0, rowGTE_N.Table.Columns("WERT").MaxLength)
                            Else
                                rowGTE_N.Item("WERT") = rowDT.Item("MFT_F").ToString.Trim
                            End If
                        Else
                            ' This branch also serves XLS_F, whose table carries the same six
                            ' columns as an exported XML file, with ART, PROGRAMM, SPRACHE and
                            ' EBENE filled from column defaults. Every field is trimmed and cut to
                            ' its target column's MaxLength.
                            If rowDT.Item("ART").ToString.Trim.Length > rowGTE_N.Table.Columns("ART").MaxLength Then
                                rowGTE_N.Item("ART") = rowDT.Item("ART").ToString.Trim.Substring(0, rowGTE_N.Table.Columns("ART").MaxLength)
                            Else
                                rowGTE_N.Item("ART") = rowDT.Item("ART").ToString.Trim
                            End If
                            If rowDT.Item("PROGRAMM").ToString.Trim.Length > rowGTE_N.Table.Columns("PROGRAMM").MaxLength Then
                                rowGTE_N.Item("PROGRAMM") = rowDT.Item("PROGRAMM").ToString.Trim.Substring(0, rowGTE_N.Table.Columns("PROGRAMM").MaxLength)
                            Else
                                rowGTE_N.Item("PROGRAMM") = rowDT.Item("PROGRAMM").ToString.Trim
                            End If
                            If rowDT.Item("ID").ToString.Trim.Length > rowGTE_N.Table.Columns("ID").MaxLength Then
                                rowGTE_N.Item("ID") = rowDT.Item("ID").ToString.Trim.Substring(0, rowGTE_N.Table.Columns("ID").MaxLength)
                            Else
                                rowGTE_N.Item("ID") = rowDT.Item("ID").ToString.Trim
                            End If
                            If rowDT.Item("SPRACHE").ToString.Trim.Length > rowGTE_N.Table.Columns("SPRACHE").MaxLength Then
                                rowGTE_N.Item("SPRACHE") = rowDT.Item("SPRACHE").ToString.Trim.Substring(0, rowGTE_N.Table.Columns("SPRACHE").MaxLength)
                            Else
                                rowGTE_N.Item("SPRACHE") = rowDT.Item("SPRACHE").ToString.Trim
                            End If
                            If rowDT.Item("EBENE").ToString.Trim.Length > rowGTE_N.Table.Columns("EBENE").MaxLength Then
                                rowGTE_N.Item("EBENE") = rowDT.Item("EBENE").ToString.Trim.Substring(0, rowGTE_N.Table.Columns("EBENE").MaxLength)
                            Else
                                rowGTE_N.Item("EBENE") = rowDT.Item("EBENE").ToString.Trim
                            End If
                            If rowDT.Item("WERT").ToString.Trim.Length > rowGTE_N.Table.Columns("WERT").MaxLength Then
                                rowGTE_N.Item("WERT") = rowDT.Item("WERT").ToString.Trim.Substring(0, rowGTE_N.Table.Columns("WERT").MaxLength)
                            Else
                                rowGTE_N.Item("WERT") = rowDT.Item("WERT").ToString.Trim
                            End If
                        End If


                        ' Both the creation and change audit fields get the current user and
                        ' timestamp, because each imported row is a fresh insert.
                        rowGTE_N.Item("USER_ANL") = iBSVariable.GLDLLVar.Benutzer
                        rowGTE_N.Item("USER_AEND") = iBSVariable.GLDLLVar.Benutzer
                        rowGTE_N.Item("DAT_ANL") = ZeitMarke()
                        rowGTE_N.Item("DAT_AEND") = ZeitMarke()
                        dtGLTRANSLATE_EIN.Rows.Add(rowGTE_N)

                        ' Each row gets its own transaction, so committed rows stay in the table
                        ' even if later rows fail or the loop is left.
                        transPGM = cnnPGMDBIBS.BeginTransaction()
                        daGLTRANSLATE.InsertCommand.Transaction = transPGM

                        Try
                            daGLTRANSLATE.Update(dtGLTRANSLATE_EIN)
                        Catch ex As Exception
                            ' In UF mode the user decides after a failed insert. Yes rolls back
                            ' that row and continues with the next one, and No rolls back and
                            ' stops the import. Other variants roll back and skip the row
                            ' silently.
                            If Variante = "UF" Then
                                If MessageBox.Show("Fehler beim Einfügen Satz " & Meldung & "! [ " & ex.Message & "] Soll trotzdem eingelesen werden ? ", "Achtung !", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                                    transPGM.Rollback()
                                    Continue For
                                Else
                                    transPGM.Rollback()
                                    Exit For
                                End If
                            Else
                                transPGM.Rollback()
                                Continue For
                            End If
                        End Try
                        transPGM.Commit()
                        ' AnzOk counts only committed rows. For example, 10 input rows with 2
                        ' failures report "8 Sätze von 10".
                        AnzOk += 1
                    Next
                    MessageBox.Show(AnzOk.ToString & " Sätze von " & AnzZeilen.ToString & " eingelesen !", "Einlesen beendet !", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                EXTein.Dispose()


                Eingabezeile_leeren()
                ucboArt.Value = ""

                ' KeineEvents is set only around the btnSpeichern_Click call and reset right after
                ' it.
                iBSEbene = 99
                KeineEvents = True
                Call btnSpeichern_Click(Me, Nothing)
                KeineEvents = False

            End If
        Catch ex As Exception
            Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Builds the import table for the XLS_F variant in ue_dsEin. Only the ID and WERT columns come
    ''' from the sheet, and the other four columns come from defaults. It returns False after
    ''' reporting any exception, which makes Einlesen stop before the confirmation dialog.
    ''' </summary>
    Private Function EinlesenXLS_F(ByRef ue_dsEin As DataSet, ByVal ue_XLSDatei As String) As Boolean
        Dim Workbook1 As Infragistics.Documents.Excel.Workbook = Nothing
        Dim WorkSheet1 As Infragistics.Documents.Excel.Worksheet = Nothing

        Try
            Dim dt As New DataTable
            dt.TableName = "GLTRANSLATE"
            ue_dsEin.Tables.Add(dt)
            dt.Columns.Add("ART", GetType(System.String))
            dt.Columns.Add("PROGRAMM", GetType(System.String))
            dt.Columns.Add("ID", GetType(System.String))
            dt.Columns.Add("SPRACHE", GetType(System.String))
            dt.Columns.Add("EBENE", GetType(System.String))
            dt.Columns.Add("WERT", GetType(System.String))

            ' DefaultValue is applied by NewRow, so every row read from the sheet gets ART TEXT,
            ' PROGRAMM *, SPRACHE F and EBENE I.
            dt.Columns("ART").DefaultValue = "TEXT"
            dt.Columns("PROGRAMM").DefaultValue = "*"
            dt.Columns("SPRACHE").DefaultValue = "F"
            dt.Columns("EBENE").DefaultValue = "I"

            Workbook1 = Infragistics.Documents.Excel.Workbook.Load(ue_XLSDatei)
            WorkSheet1 = Workbook1.Worksheets(0)
            Dim rowZ As Integer = 3	 '4. Zeile (wg. 0=based)
            Dim row As DataRow

            ' Rows 4 through 10001 of the first worksheet are scanned. Rows with an empty column B
            ' are skipped without ending the scan, and anything below row 10001 is ignored.
            For rowZ = 3 To 10000

                'Spalte B	1=Spalte-2	-->	deutsch 
                'Spalte C	2=Spalte-3	-->	franzoesisch 

                If iBSStr(WorkSheet1.Rows(rowZ).Cells(1).Value).Trim <> "" Then



                    row = dt.NewRow

                    ' The key is lower-cased the same way the UF branch lower-cases MFT_KEY.
                    row.Item("ID") = iBSStr(WorkSheet1.Rows(rowZ).Cells(1).Value).ToLower.Trim
                    row.Item("WERT") = iBSStr(WorkSheet1.Rows(rowZ).Cells(2).Value).Trim
                    dt.Rows.Add(row)
                End If
            Next
            Return True
        Catch ex As Exception
            Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return False
        End Try


    End Function

    'Menüpunkt Anzeige ausgeben
    Private Sub tsmiFktAusgeben_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiFktAusgeben.Click
        ' The writer is declared outside the Try so the Finally block can close it.
        Dim EXTextSR As StreamWriter = Nothing
        Try
            Dim Ausgabedatei As New OpenFileDialog
            Ausgabedatei.InitialDirectory = iBSVariable.GLDLLVar.Verfahren_HOME
            Ausgabedatei.CheckFileExists = False
            Ausgabedatei.Filter = "Übersetzungen(xml)|*.xml|Alle Dateien|*.*"
            Dim Datei As String = ""
            If Ausgabedatei.ShowDialog = Windows.Forms.DialogResult.OK Then
                Datei = Ausgabedatei.FileName

                ' Passing False for append overwrites an existing file. The file dialog allows a
                ' new name because CheckFileExists is off.
                EXTextSR = New StreamWriter(Datei, False, System.Text.Encoding.GetEncoding(1252))

                ' ToTable gives a separate copy of the view's rows, so deleting rows below does
                ' not touch the displayed data.
                Dim dt As DataTable = dvHIGLTRANSLATE.ToTable
                dt.TableName = "GLTRANSLATE"
                'Nur gefilterte Zeilen übernehmen !
                For i As Integer = dt.Rows.Count - 1 To 0 Step -1
                    Dim row As DataRow = dt.Rows.Item(i)
                    For Each gzeile As UltraGridRow In udgAnzeige.Rows
                        ' A table row is matched to its grid row by the five key columns. Table
                        ' rows with no matching grid row are kept, and only matches that are
                        ' filtered out are dropped.
                        If gzeile.Cells.Item("ART").Value.ToString = row.Item("ART").ToString _
                            AndAlso gzeile.Cells.Item("PROGRAMM").Value.ToString = row.Item("PROGRAMM").ToString _
                            AndAlso gzeile.Cells.Item("ID").Value.ToString = row.Item("ID").ToString _
                            AndAlso gzeile.Cells.Item("SPRACHE").Value.ToString = row.Item("SPRACHE").ToString _
                            AndAlso gzeile.Cells.Item("EBENE").Value.ToString = row.Item("EBENE").ToString Then
                            If gzeile.IsFilteredOut = True Then
                                row.Delete()
                                Exit For
                            End If
                        End If
                    Next
                Next
                Dim dsExt As New DataSet

                ' Removing the audit and helper columns leaves ART, PROGRAMM, ID, SPRACHE, EBENE
                ' and WERT, the columns the non-UF import reads. Remove throws if a column is
                ' absent, and the Catch then reports the error.
                dt.Columns.Remove("DAT_ANL")
                dt.Columns.Remove("USER_ANL")
                dt.Columns.Remove("DAT_AEND")
                dt.Columns.Remove("USER_AEND")
                dt.Columns.Remove("XALLES")
                dt.Columns.Remove("ANZPROGBEZ")

                dsExt.Tables.Add(dt)

                ' WriteSchema embeds the table schema, so ReadXml on import restores the table
                ' name and column types rather than inferring them.
                dsExt.WriteXml(EXTextSR, XmlWriteMode.WriteSchema)
                MessageBox.Show("Ausgabe beendet !", "Achtung !", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
        Finally
            ' The writer is closed on both success and error, which flushes the file and releases
            ' it.
            If EXTextSR Is Nothing = False Then EXTextSR.Close()
        End Try

    End Sub

    Public Enum LLFkt
        none = 0
        print = 1
        design = 2
    End Enum

End Class
