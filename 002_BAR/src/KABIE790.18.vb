' Exports user settings from two ODBC connections to the writer sw, one text line per database
' row, and logs a row count for each export in the protocol table dtPROTO. L_EXPORT_KAUSER reads
' ADUSER and ADFAUSER through cnnPGMDBIBS, then KAUSER, KAUSERE, KAUSERZ and KAVOR through
' cnnPGMKAIBS, in that order. KAVOR is queried once per ADUSER row. When NAME_KAUSER holds a name,
' every query is narrowed to that user; when it is blank, all users are exported. Form fields
' carry the shared state: an adapter and table per source, the line buffer liste with spalte and
' satz, the progress bar UPB, and sw, which must already be open when the method runs.
Imports System.IO
Imports System.Data.Odbc
Imports GL

Partial Friend Class KABIE790
    Inherits CYLARIA.ENTW.iBS.iBSForm
#Region "Dim Declarations"

#End Region

    ''' <summary>
    ''' Runs six exports one after another. It shows a wait cursor, status text and the progress
    ''' display first, and resets them at the end. The early exit when the named user is missing
    ''' from ADUSER leaves before that reset and before anything is written.
    ''' </summary>
    Private Sub L_EXPORT_KAUSER()
        Cursor.Current = Cursors.WaitCursor
        iBS_SetStatusText("Datenbankabfrage Benutzervorgaben aktiv...")
        Refresh()
        ' Switches the progress display on. The matching L_PB_ANZ("AUS", 0) call at the end
        ' switches it off again.
        L_PB_ANZ("EIN", 6)
        'Zuerst Vorgaben lesen
        Dim cmdKAUSERVATER As New OdbcCommand
        ' A blank or whitespace-only name selects all ADUSER rows sorted by BENUTZER. Any other
        ' name selects only the rows whose BENUTZER equals the trimmed name.
        If iBSStr(NAME_KAUSER.Value).Trim = "" Then
            Using cmdKAUSERVATER
                Try
                    With cmdKAUSERVATER
                        .Parameters.Clear()
                        .Connection = cnnPGMDBIBS
                        .CommandText = "SELECT * FROM ADUSER ORDER BY BENUTZER"
                        .CommandType = CommandType.Text

                        ' The adapter gets this command, and the table is replaced by a new
                        ' instance before Fill. If Fill throws, the new table keeps whatever rows
                        ' were loaded, and the export loop below writes those, zero if none.
                        daADUSER.SelectCommand = cmdKAUSERVATER
                        dtADUSER.Clear()
                        dtADUSER = New DataTable
                        daADUSER.Fill(dtADUSER)
                    End With
                Catch ex As Exception
                    ' The exception goes to GL.Fehlermeldung together with the current stack
                    ' trace. Execution then continues, so a failed query still leads to the export
                    ' and protocol steps with the rows that were loaded.
                    Dim FM As New GL.Fehlermeldung(New StackTrace, ex, False)
                End Try
            End Using
        Else
            Using cmdKAUSERVATER
                Try
                    With cmdKAUSERVATER
                        .Parameters.Clear()
                        .Connection = cnnPGMDBIBS
                        .CommandText = "SELECT * FROM ADUSER WHERE BENUTZER = ?"
                        ' ODBC text commands bind "?" placeholders by position, so this parameter
                        ' fills the single placeholder no matter what name it has.
                        .Parameters.Add("BENUTZER", OdbcType.Char).Value = iBSStr(NAME_KAUSER.Value).Trim
                        .CommandType = CommandType.Text

                        daADUSER.SelectCommand = cmdKAUSERVATER
                        dtADUSER.Clear()
                        dtADUSER = New DataTable
                        daADUSER.Fill(dtADUSER)
                    End With
                Catch ex As Exception
                    Dim FM As New GL.Fehlermeldung(New StackTrace, ex, False)
                End Try
            End Using
            'Status prüfen!
            If dtADUSER.Rows.Count = 0 Then
                ' Reached when the named user has no ADUSER row, and also when the query threw
                ' before any row was loaded. ASKText is rebuilt from empty: T0 carries the
                ' message, T1 to T5 and B1 to B5 are set to empty text, B0 is labelled OK, and BI
                ' is set to "I".
                ASKText = ""
                PutItemID(ASKText, "T0", "Der Benutzer '" & iBSStr(NAME_KAUSER.Value).Trim & "' ist nicht vorhanden!")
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
                ' Focus goes back to the name field, and the method ends before any line is
                ' written or any protocol row is added. So a missing user exports nothing at all.
                NAME_KAUSER.Focus()
                Exit Sub
            End If
        End If

        ' Each row produces one output line and one progress step. For example, three ADUSER rows
        ' give three lines starting from "ADUSER" and advance UPB three times.
        For x As Integer = 0 To dtADUSER.Rows.Count - 1
            ' liste is reset to the table name for every row, so values from the previous row do
            ' not carry over. PutItemID then adds one entry per column, keyed by the column name.
            liste = "ADUSER"
            UPB.PerformStep()
            For Each spalte1 As DataColumn In dtADUSER.Columns
                ' Each column has its own Try. A column whose value cannot be read or stored is
                ' skipped silently, and the row is still written with its other columns.
                Try
                    spalte = spalte1.ToString
                    ' Values are trimmed, and CR/LF pairs become "|" so a multi-line value stays
                    ' on its one output line. Example: "Zeile1" & vbCrLf & "Zeile2" is written as
                    ' "Zeile1|Zeile2". A lone CR or LF becomes "|" too.
                    satz = iBSStr(dtADUSER.Rows(x).Item(spalte1)).Trim.Replace(vbCrLf, "|").Replace(vbCr, "|").Replace(vbLf, "|")
                    PutItemID(liste, spalte, satz)
                Catch ex As Exception
                End Try
            Next
            ' The finished record for this row becomes one line in the export file.
            sw.WriteLine(liste)
        Next
        ' A protocol row is added even when nothing was found, for example "Export Benutzer
        ' (ADUSER) mit '0' Datensätzen."
        drPROTO = dtPROTO.NewRow
        drPROTO.Item("TEXT") = "Export Benutzer (ADUSER) mit '" & dtADUSER.Rows.Count & "' Datensätzen."
        dtPROTO.Rows.Add(drPROTO)


        'Zuerst Vorgaben lesen
        Dim cmdKAUSERVATER7 As New OdbcCommand
        ' ADFAUSER is limited to VERFAHREN "KA" in both branches, and a given name narrows it
        ' further. Unlike ADUSER, an empty result here is not reported to the user. The export
        ' simply writes no lines and logs a count of 0.
        If iBSStr(NAME_KAUSER.Value).Trim = "" Then
            Using cmdKAUSERVATER7
                Try
                    With cmdKAUSERVATER7
                        .Parameters.Clear()
                        .Connection = cnnPGMDBIBS
                        .CommandText = "SELECT * FROM ADFAUSER WHERE VERFAHREN = ? ORDER BY BENUTZER"
                        .Parameters.Add("VERFAHREN", OdbcType.Char).Value = "KA"
                        .CommandType = CommandType.Text

                        daADFAUSER.SelectCommand = cmdKAUSERVATER7
                        dtADFAUSER.Clear()
                        dtADFAUSER = New DataTable
                        daADFAUSER.Fill(dtADFAUSER)
                    End With
                Catch ex As Exception
                    Dim FM As New GL.Fehlermeldung(New StackTrace, ex, False)
                End Try
            End Using
        Else
            Using cmdKAUSERVATER7
                Try
                    With cmdKAUSERVATER7
                        .Parameters.Clear()
                        .Connection = cnnPGMDBIBS
                        .CommandText = "SELECT * FROM ADFAUSER WHERE VERFAHREN = ? AND BENUTZER = ? ORDER BY BENUTZER"
                        ' The positional binding makes the order matter: VERFAHREN must be added
                        ' before BENUTZER to match the placeholders in the SQL text.
                        .Parameters.Add("VERFAHREN", OdbcType.Char).Value = "KA"
                        .Parameters.Add("BENUTZER", OdbcType.Char).Value = iBSStr(NAME_KAUSER.Value).Trim
                        .CommandType = CommandType.Text

                        daADFAUSER.SelectCommand = cmdKAUSERVATER7
                        dtADFAUSER.Clear()
                        dtADFAUSER = New DataTable
                        daADFAUSER.Fill(dtADFAUSER)
                    End With
                Catch ex As Exception
                    Dim FM As New GL.Fehlermeldung(New StackTrace, ex, False)
                End Try
            End Using
        End If
        For x As Integer = 0 To dtADFAUSER.Rows.Count - 1
            liste = "ADFAUSER"
            UPB.PerformStep()
            For Each spalte1 As DataColumn In dtADFAUSER.Columns
                Try
                    spalte = spalte1.ToString
                    ' Same text cleanup as for ADUSER. vbCrLf is replaced before the single vbCr
                    ' and vbLf, so a CR/LF pair becomes one "|" rather than two.
                    satz = iBSStr(dtADFAUSER.Rows(x).Item(spalte1)).Trim.Replace(vbCrLf, "|").Replace(vbCr, "|").Replace(vbLf, "|")
                    PutItemID(liste, spalte, satz)
                Catch ex As Exception
                End Try
            Next
            sw.WriteLine(liste)
        Next
        drPROTO = dtPROTO.NewRow
        drPROTO.Item("TEXT") = "Export Benutzer (ADFAUSER) mit '" & dtADFAUSER.Rows.Count & "' Datensätzen."
        dtPROTO.Rows.Add(drPROTO)



        'Zuerst Vorgaben lesen
        Dim cmdKAUSERVATER1 As New OdbcCommand
        If iBSStr(NAME_KAUSER.Value).Trim = "" Then
            Using cmdKAUSERVATER1
                Try
                    With cmdKAUSERVATER1
                        .Parameters.Clear()
                        ' The KA tables are read through cnnPGMKAIBS, not the cnnPGMDBIBS
                        ' connection used for ADUSER and ADFAUSER.
                        .Connection = cnnPGMKAIBS
                        .CommandText = "SELECT * FROM KAUSER ORDER BY BENUTZER"
                        .CommandType = CommandType.Text

                        daKAUSER.SelectCommand = cmdKAUSERVATER1
                        dtKAUSER.Clear()
                        dtKAUSER = New DataTable
                        daKAUSER.Fill(dtKAUSER)
                    End With
                Catch ex As Exception
                    Dim FM As New GL.Fehlermeldung(New StackTrace, ex, False)
                End Try
            End Using
        Else
            Using cmdKAUSERVATER1
                Try
                    With cmdKAUSERVATER1
                        .Parameters.Clear()
                        .Connection = cnnPGMKAIBS
                        .CommandText = "SELECT * FROM KAUSER WHERE BENUTZER = ?"
                        .Parameters.Add("BENUTZER", OdbcType.Char).Value = iBSStr(NAME_KAUSER.Value).Trim
                        .CommandType = CommandType.Text

                        daKAUSER.SelectCommand = cmdKAUSERVATER1
                        dtKAUSER.Clear()
                        dtKAUSER = New DataTable
                        daKAUSER.Fill(dtKAUSER)
                    End With
                Catch ex As Exception
                    Dim FM As New GL.Fehlermeldung(New StackTrace, ex, False)
                End Try
            End Using
        End If
        ' Same per-row layout as above. Each KAUSER line starts from "KAUSER", so the lines can be
        ' told apart by their source table.
        For x As Integer = 0 To dtKAUSER.Rows.Count - 1
            liste = "KAUSER"
            UPB.PerformStep()
            For Each spalte1 As DataColumn In dtKAUSER.Columns
                Try
                    spalte = spalte1.ToString
                    satz = iBSStr(dtKAUSER.Rows(x).Item(spalte1)).Trim.Replace(vbCrLf, "|").Replace(vbCr, "|").Replace(vbLf, "|")
                    PutItemID(liste, spalte, satz)
                Catch ex As Exception
                End Try
            Next
            sw.WriteLine(liste)
        Next
        drPROTO = dtPROTO.NewRow
        drPROTO.Item("TEXT") = "Export Benutzer (KAUSER) mit '" & dtKAUSER.Rows.Count & "' Datensätzen."
        dtPROTO.Rows.Add(drPROTO)

        Dim cmdKAUSERVATER6 As New OdbcCommand
        ' KAUSERE follows the same rule: all rows sorted by BENUTZER when the name is blank,
        ' otherwise only that user's rows.
        If iBSStr(NAME_KAUSER.Value).Trim = "" Then
            Using cmdKAUSERVATER6
                Try
                    With cmdKAUSERVATER6
                        .Parameters.Clear()
                        .Connection = cnnPGMKAIBS
                        .CommandText = "SELECT * FROM KAUSERE ORDER BY BENUTZER"
                        .CommandType = CommandType.Text

                        daKAUSERE.SelectCommand = cmdKAUSERVATER6
                        dtKAUSERE.Clear()
                        dtKAUSERE = New DataTable
                        daKAUSERE.Fill(dtKAUSERE)
                    End With
                Catch ex As Exception
                    Dim FM As New GL.Fehlermeldung(New StackTrace, ex, False)
                End Try
            End Using
        Else
            Using cmdKAUSERVATER6
                Try
                    With cmdKAUSERVATER6
                        .Parameters.Clear()
                        .Connection = cnnPGMKAIBS
                        .CommandText = "SELECT * FROM KAUSERE WHERE BENUTZER = ?"
                        .Parameters.Add("BENUTZER", OdbcType.Char).Value = iBSStr(NAME_KAUSER.Value).Trim
                        .CommandType = CommandType.Text

                        daKAUSERE.SelectCommand = cmdKAUSERVATER6
                        dtKAUSERE.Clear()
                        dtKAUSERE = New DataTable
                        daKAUSERE.Fill(dtKAUSERE)
                    End With
                Catch ex As Exception
                    Dim FM As New GL.Fehlermeldung(New StackTrace, ex, False)
                End Try
            End Using
        End If
        For x As Integer = 0 To dtKAUSERE.Rows.Count - 1
            liste = "KAUSERE"
            UPB.PerformStep()
            For Each spalte1 As DataColumn In dtKAUSERE.Columns
                Try
                    spalte = spalte1.ToString
                    satz = iBSStr(dtKAUSERE.Rows(x).Item(spalte1)).Trim.Replace(vbCrLf, "|").Replace(vbCr, "|").Replace(vbLf, "|")
                    PutItemID(liste, spalte, satz)
                Catch ex As Exception
                End Try
            Next
            sw.WriteLine(liste)
        Next
        drPROTO = dtPROTO.NewRow
        drPROTO.Item("TEXT") = "Export Benutzer (KAUSERE) mit '" & dtKAUSERE.Rows.Count & "' Datensätzen."
        dtPROTO.Rows.Add(drPROTO)

        'Zuerst Vorgaben lesen
        Dim cmdKAUSERVATER4 As New OdbcCommand
        ' KAUSERZ is filtered the same way. Its lines and protocol entry follow the KAUSERE ones
        ' in the file.
        If iBSStr(NAME_KAUSER.Value).Trim = "" Then
            Using cmdKAUSERVATER4
                Try
                    With cmdKAUSERVATER4
                        .Parameters.Clear()
                        .Connection = cnnPGMKAIBS
                        .CommandText = "SELECT * FROM KAUSERZ ORDER BY BENUTZER"
                        .CommandType = CommandType.Text

                        daKAUSERZ.SelectCommand = cmdKAUSERVATER4
                        dtKAUSERZ.Clear()
                        dtKAUSERZ = New DataTable
                        daKAUSERZ.Fill(dtKAUSERZ)
                    End With
                Catch ex As Exception
                    Dim FM As New GL.Fehlermeldung(New StackTrace, ex, False)
                End Try
            End Using
        Else
            Using cmdKAUSERVATER4
                Try
                    With cmdKAUSERVATER4
                        .Parameters.Clear()
                        .Connection = cnnPGMKAIBS
                        .CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
                        .Parameters.Add("BENUTZER", OdbcType.Char).Value = iBSStr(NAME_KAUSER.Value).Trim
                        .CommandType = CommandType.Text

                        daKAUSERZ.SelectCommand = cmdKAUSERVATER4
                        dtKAUSERZ.Clear()
                        dtKAUSERZ = New DataTable
                        daKAUSERZ.Fill(dtKAUSERZ)
                    End With
                Catch ex As Exception
                    Dim FM As New GL.Fehlermeldung(New StackTrace, ex, False)
                End Try
            End Using
        End If
        For x As Integer = 0 To dtKAUSERZ.Rows.Count - 1
            liste = "KAUSERZ"
            UPB.PerformStep()
            For Each spalte1 As DataColumn In dtKAUSERZ.Columns
                Try
                    spalte = spalte1.ToString
                    satz = iBSStr(dtKAUSERZ.Rows(x).Item(spalte1)).Trim.Replace(vbCrLf, "|").Replace(vbCr, "|").Replace(vbLf, "|")
                    PutItemID(liste, spalte, satz)
                Catch ex As Exception
                End Try
            Next
            sw.WriteLine(liste)
        Next
        drPROTO = dtPROTO.NewRow
        drPROTO.Item("TEXT") = "Export Benutzer (KAUSERZ) mit '" & dtKAUSERZ.Rows.Count & "' Datensätzen."
        dtPROTO.Rows.Add(drPROTO)

        ' KAVOR is exported once per ADUSER row. For example, ADUSER rows for users A and B lead
        ' to two queries and two protocol entries, "KAVOR|A" and "KAVOR|B". If ADUSER holds no
        ' rows, no KAVOR lines are written.
        For y As Integer = 0 To dtADUSER.Rows.Count - 1
            'Dann aber zuerst Vorlage lesen
            Dim cmdKAUSERVATER3 As New OdbcCommand
            ' A fresh command is created and disposed in every pass of the loop, while daKAVOR
            ' keeps a reference to it only until the next pass.
            Using cmdKAUSERVATER3
                Try
                    With cmdKAUSERVATER3
                        .Parameters.Clear()
                        .Connection = cnnPGMKAIBS
                        .CommandText = "SELECT * FROM KAVOR WHERE BENUTZER = ? ORDER BY BENUTZER"
                        ' With a blank name, the current ADUSER row supplies the user. With a name
                        ' given, ADUSER holds only rows for that name, so the name itself is
                        ' bound.
                        If iBSStr(NAME_KAUSER.Value).Trim = "" Then
                            .Parameters.Add("BENUTZER", OdbcType.Char).Value = iBSStr(dtADUSER.Rows(y).Item("BENUTZER")).Trim
                        Else
                            .Parameters.Add("BENUTZER", OdbcType.Char).Value = iBSStr(NAME_KAUSER.Value).Trim
                        End If
                        .CommandType = CommandType.Text

                        daKAVOR.SelectCommand = cmdKAUSERVATER3
                        dtKAVOR.Clear()
                        ' dtKAVOR is replaced on every pass, so the count logged below covers only
                        ' the current user's KAVOR rows.
                        dtKAVOR = New DataTable
                        daKAVOR.Fill(dtKAVOR)
                    End With
                Catch ex As Exception
                    Dim FM As New GL.Fehlermeldung(New StackTrace, ex, False)
                End Try
            End Using
            For x As Integer = 0 To dtKAVOR.Rows.Count - 1
                liste = "KAVOR"
                UPB.PerformStep()
                For Each spalte1 As DataColumn In dtKAVOR.Columns
                    Try
                        spalte = spalte1.ToString
                        satz = iBSStr(dtKAVOR.Rows(x).Item(spalte1)).Trim.Replace(vbCrLf, "|").Replace(vbCr, "|").Replace(vbLf, "|")
                        PutItemID(liste, spalte, satz)
                    Catch ex As Exception
                    End Try
                Next
                sw.WriteLine(liste)
            Next
            drPROTO = dtPROTO.NewRow
            ' The protocol text names the user from the ADUSER row, after a "|", so each per-user
            ' KAVOR export has its own protocol entry.
            drPROTO.Item("TEXT") = "Export Benutzer (KAVOR|" & iBSStr(dtADUSER.Rows(y).Item("BENUTZER")).Trim & ") mit '" & dtKAVOR.Rows.Count & "' Datensätzen."
            dtPROTO.Rows.Add(drPROTO)
        Next
        ' Clears the status text, restores the arrow cursor and switches the progress display off.
        ' These steps run only when the method did not leave early on a missing user.
        iBS_SetStatusText("")
        Refresh()
        Cursor.Current = Cursors.Arrow
        L_PB_ANZ("AUS", 0)
    End Sub
End Class
