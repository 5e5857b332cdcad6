''' <summary>
''' Turns one changed DataRow into a change-log entry for GLTABCHANGE. A small FELD/NEU/ALT table
''' lists each column's current and original text; it is serialized as XML and stored in DATEN,
''' together with company, user, program, table name and a ZeitMarke timestamp.
''' ErzeugeGLTABCHANGE4FibuBuchen only appends that entry to a DataTable supplied by the caller,
''' while the SchreibeGLTABCHANGE overloads insert it over ODBC, either for one row or for every row
''' of a table. Fehlermeldung is the error handler used by the catch blocks here: it hands the
''' exception text to VerwalteADLOGBUCH.SchreibeADLOGBUCH and then either returns the text or shows
''' it.
''' </summary>
Public Module VerwalteGLTABCHANGE
    'wird für Erstellung GLTABCHANGE VERFAHREN=FI beim Buchen Storno gebraucht
    ''' <summary>
    ''' Erstellt einen Blick für das komplette DataRow. Der Blick wird in ue_dtGLTABCHANGE eingetragen.
    ''' </summary>
    ''' <param name="ue_FIRMA"></param>
    ''' <param name="ue_BENUTZER"></param>
    ''' <param name="ue_PROGRAMM"></param>
    ''' <param name="ue_TABELLE"></param>
    ''' <param name="ue_DataRow"></param>
    ''' <param name="ue_dtGLTABCHANGE"></param>
    ''' <returns></returns>
    Public Function ErzeugeGLTABCHANGE4FibuBuchen(ByVal ue_FIRMA As Integer _
                              , ByVal ue_BENUTZER As String _
                              , ByVal ue_PROGRAMM As String _
                              , ByVal ue_TABELLE As String _
                              , ByVal ue_DataRow As DataRow _
                              , ByRef ue_dtGLTABCHANGE As DataTable _
                              ) As Boolean
        ' Scratch table holding one FELD/NEU/ALT row per logged column; it lives only for this
        ' call and is disposed in Finally, on early returns as well.
        Dim dtGLTABCHANGEStamm As New DataTable("GLTABCHANGE")
        Try
            ' Work continues only for VERFAHREN "FI" with a target table supplied; otherwise False
            ' is returned and nothing is logged.
            If iBSVariable.GLDLLVar.VERFAHREN <> "FI" OrElse ue_dtGLTABCHANGE Is Nothing Then Return False
            ' Detached and Unchanged rows have nothing to record, so True is returned without
            ' adding an entry.
            If ue_DataRow.RowState = DataRowState.Detached OrElse
                ue_DataRow.RowState = DataRowState.Unchanged Then
                Return True
            End If
            dtGLTABCHANGEStamm.Columns.Add("FELD", GetType(System.String))
            dtGLTABCHANGEStamm.Columns.Add("NEU", GetType(System.String))
            dtGLTABCHANGEStamm.Columns.Add("ALT", GetType(System.String))

            ' Every column of the row's table is logged, not only the changed ones; NEU takes the
            ' Current version and ALT the Original version, each trimmed at the end.
            For Each col As DataColumn In ue_DataRow.Table.Columns
                ' U_VERSION and every column whose name starts with X, in any case, are left out
                ' of the log.
                If col.ColumnName.ToUpper = "U_VERSION" OrElse col.ColumnName.ToUpper.StartsWith("X") Then Continue For
                Dim newDtGLTABCHANGESTammRow As DataRow = dtGLTABCHANGEStamm.NewRow
                newDtGLTABCHANGESTammRow("FELD") = col.ColumnName.ToUpper
                ' A deleted row has no Current version and an added row has no Original version,
                ' so in those cases NEU or ALT stays DBNull.
                If ue_DataRow.HasVersion(DataRowVersion.Current) Then newDtGLTABCHANGESTammRow("NEU") = ue_DataRow.Item(col.ColumnName, DataRowVersion.Current).ToString.TrimEnd
                If ue_DataRow.HasVersion(DataRowVersion.Original) Then newDtGLTABCHANGESTammRow("ALT") = ue_DataRow.Item(col.ColumnName, DataRowVersion.Original).ToString.TrimEnd

                dtGLTABCHANGEStamm.Rows.Add(newDtGLTABCHANGESTammRow)

                ' For these parameter tables DATEN holds several key=value settings; besides the
                ' raw DATEN row, each setting gets its own row, with FELD prefixed by ">".
                If ue_TABELLE = "BBPARAM" OrElse
                    ue_TABELLE = "CTPARAM" OrElse
                    ue_TABELLE = "FISTAMM" OrElse
                    ue_TABELLE = "GEPARAM" OrElse
                    ue_TABELLE = "GLPARAM" Then
                    If col.ColumnName.ToUpper = "DATEN" Then
                        Dim NewValue() As String
                        ' Settings are separated by Chr(27) and each one is split at "=", e.g.
                        ' current "A=1"+Chr(27)+"B=2" and original "A=0"+Chr(27)+"C=3" give rows
                        ' >A (NEU 1, ALT 0), >B (NEU 2) and >C (ALT 3).
                        NewValue = CType(GLModule.iBSStr(newDtGLTABCHANGESTammRow("NEU")), String).Split(Chr(27))
                        Dim OldValue() As String
                        OldValue = CType(GLModule.iBSStr(newDtGLTABCHANGESTammRow("ALT")), String).Split(Chr(27))

                        ' The first pass creates one row per current setting; a setting without
                        ' "=" gets a row with FELD filled in but no NEU.
                        For i As Integer = 0 To NewValue.Length - 1
                            Dim inhalt() As String = NewValue(i).Split("="c)
                            If inhalt.Length > 0 Then
                                newDtGLTABCHANGESTammRow = dtGLTABCHANGEStamm.NewRow
                                newDtGLTABCHANGESTammRow("FELD") = ">" & inhalt(0).ToUpper
                                If inhalt.Length > 1 Then newDtGLTABCHANGESTammRow("NEU") = inhalt(1).TrimEnd
                                dtGLTABCHANGEStamm.Rows.Add(newDtGLTABCHANGESTammRow)
                            End If
                        Next
                        ' The second pass looks up each original key among the rows already
                        ' created and sets ALT there, adding a new row only for keys that no
                        ' longer appear in the current value.
                        For i As Integer = 0 To OldValue.Length - 1
                            Dim inhalt() As String = OldValue(i).Split("="c)
                            If inhalt.Length > 0 Then
                                dtGLTABCHANGEStamm.DefaultView.RowFilter = "FELD='>" & inhalt(0) & "'"
                                If dtGLTABCHANGEStamm.DefaultView.Count = 0 Then
                                    newDtGLTABCHANGESTammRow = dtGLTABCHANGEStamm.NewRow
                                    newDtGLTABCHANGESTammRow("FELD") = ">" & inhalt(0).ToUpper
                                    dtGLTABCHANGEStamm.Rows.Add(newDtGLTABCHANGESTammRow)
                                Else
                                    newDtGLTABCHANGESTammRow = dtGLTABCHANGEStamm.DefaultView(0).Row
                                End If
                                If inhalt.Length > 1 Then newDtGLTABCHANGESTammRow("ALT") = inhalt(1).TrimEnd
                            End If
                        Next
                        ' Clears the filter so that later lookups, and the view, start again from
                        ' all rows.
                        dtGLTABCHANGEStamm.DefaultView.RowFilter = ""
                    End If
                End If
            Next
            Dim dataStringWriter As New System.IO.StringWriter
            ' Only the FELD/NEU/ALT rows are serialized, and the resulting XML text becomes the
            ' DATEN value of the log entry.
            dtGLTABCHANGEStamm.WriteXml(dataStringWriter)

            ' ue_dtGLTABCHANGE must already have the columns GUID, FIRMA, BENUTZER, PROGRAMM,
            ' TABELLE, DAT_AEND and DATEN; nothing reaches the database here, because the row is
            ' only added to that table.
            Dim neudtGLTABCHANGEStammRow As DataRow = ue_dtGLTABCHANGE.NewRow
            neudtGLTABCHANGEStammRow("GUID") = Guid.NewGuid.ToString
            neudtGLTABCHANGEStammRow("FIRMA") = ue_FIRMA
            neudtGLTABCHANGEStammRow("BENUTZER") = ue_BENUTZER
            ' PROGRAMM is cut to its first 20 characters, e.g. a 25-character program name keeps
            ' characters 1 to 20.
            neudtGLTABCHANGEStammRow("PROGRAMM") = Mid(ue_PROGRAMM, 1, 20)
            neudtGLTABCHANGEStammRow("TABELLE") = ue_TABELLE
            neudtGLTABCHANGEStammRow("DAT_AEND") = ZeitMarke()
            neudtGLTABCHANGEStammRow("DATEN") = dataStringWriter.ToString
            ue_dtGLTABCHANGE.Rows.Add(neudtGLTABCHANGEStammRow)
            Return True
        Catch ex As Exception
            Dim sw As New Diagnostics.StackTrace
            '--> 07.09.09
            Dim myFehlertext As String
            myFehlertext = ""
            ' Silent mode, so the error goes to the log and no message box is shown.
            Dim myFehler As New Fehlermeldung(sw, ex, True, myFehlertext)
            Return False
        Finally
            dtGLTABCHANGEStamm.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Builds the same FELD/NEU/ALT XML as ErzeugeGLTABCHANGE4FibuBuchen, without the VERFAHREN
    ''' check, and inserts it directly into GLTABCHANGE. Returns True when the insert runs or the
    ''' row needs no entry, and False after an error, which Fehlermeldung reports with a message box
    ''' unless AufrufAusDienst is set.
    ''' </summary>
    Public Function SchreibeGLTABCHANGE(ByVal ue_FIRMA As Integer _
                              , ByVal ue_BENUTZER As String _
                              , ByVal ue_PROGRAMM As String _
                              , ByVal ue_TABELLE As String _
                              , ByVal ue_DataRow As DataRow _
                              , ByVal ue_Transaction As Odbc.OdbcTransaction) As Boolean
        ' Stays Nothing when a caller transaction is used, which tells Finally whether there is a
        ' connection of its own to close.
        Dim myOdbc_CMD As Odbc.OdbcCommand = Nothing
        Dim myOdbc_CNN As Odbc.OdbcConnection = Nothing
        Dim dtGLTABCHANGEStamm As New DataTable("GLTABCHANGE")
        Try
            If ue_DataRow.RowState = DataRowState.Detached OrElse
                ue_DataRow.RowState = DataRowState.Unchanged Then
                Return True
            End If
            dtGLTABCHANGEStamm.Columns.Add("FELD", GetType(System.String))
            dtGLTABCHANGEStamm.Columns.Add("NEU", GetType(System.String))
            dtGLTABCHANGEStamm.Columns.Add("ALT", GetType(System.String))

            For Each col As DataColumn In ue_DataRow.Table.Columns
                If col.ColumnName.ToUpper = "U_VERSION" OrElse col.ColumnName.ToUpper.StartsWith("X") Then Continue For
                Dim newDtGLTABCHANGESTammRow As DataRow = dtGLTABCHANGEStamm.NewRow
                newDtGLTABCHANGESTammRow("FELD") = col.ColumnName.ToUpper
                If ue_DataRow.HasVersion(DataRowVersion.Current) Then newDtGLTABCHANGESTammRow("NEU") = ue_DataRow.Item(col.ColumnName, DataRowVersion.Current).ToString.TrimEnd
                If ue_DataRow.HasVersion(DataRowVersion.Original) Then newDtGLTABCHANGESTammRow("ALT") = ue_DataRow.Item(col.ColumnName, DataRowVersion.Original).ToString.TrimEnd

                dtGLTABCHANGEStamm.Rows.Add(newDtGLTABCHANGESTammRow)

                ' The per-setting expansion of DATEN is the same as in
                ' ErzeugeGLTABCHANGE4FibuBuchen, so a change to one copy must be mirrored in the
                ' other.
                If ue_TABELLE = "BBPARAM" OrElse
                    ue_TABELLE = "CTPARAM" OrElse
                    ue_TABELLE = "FISTAMM" OrElse
                    ue_TABELLE = "GEPARAM" OrElse
                    ue_TABELLE = "GLPARAM" Then
                    If col.ColumnName.ToUpper = "DATEN" Then
                        Dim NewValue() As String
                        NewValue = CType(GLModule.iBSStr(newDtGLTABCHANGESTammRow("NEU")), String).Split(Chr(27))
                        Dim OldValue() As String
                        OldValue = CType(GLModule.iBSStr(newDtGLTABCHANGESTammRow("ALT")), String).Split(Chr(27))

                        For i As Integer = 0 To NewValue.Length - 1
                            Dim inhalt() As String = NewValue(i).Split("="c)
                            If inhalt.Length > 0 Then
                                newDtGLTABCHANGESTammRow = dtGLTABCHANGEStamm.NewRow
                                newDtGLTABCHANGESTammRow("FELD") = ">" & inhalt(0).ToUpper
                                If inhalt.Length > 1 Then newDtGLTABCHANGESTammRow("NEU") = inhalt(1).TrimEnd
                                dtGLTABCHANGEStamm.Rows.Add(newDtGLTABCHANGESTammRow)
                            End If
                        Next
                        For i As Integer = 0 To OldValue.Length - 1
                            Dim inhalt() As String = OldValue(i).Split("="c)
                            If inhalt.Length > 0 Then
                                dtGLTABCHANGEStamm.DefaultView.RowFilter = "FELD='>" & inhalt(0) & "'"
                                If dtGLTABCHANGEStamm.DefaultView.Count = 0 Then
                                    newDtGLTABCHANGESTammRow = dtGLTABCHANGEStamm.NewRow
                                    newDtGLTABCHANGESTammRow("FELD") = ">" & inhalt(0).ToUpper
                                    dtGLTABCHANGEStamm.Rows.Add(newDtGLTABCHANGESTammRow)
                                Else
                                    newDtGLTABCHANGESTammRow = dtGLTABCHANGEStamm.DefaultView(0).Row
                                End If
                                If inhalt.Length > 1 Then newDtGLTABCHANGESTammRow("ALT") = inhalt(1).TrimEnd
                            End If
                        Next
                        dtGLTABCHANGEStamm.DefaultView.RowFilter = ""
                    End If
                End If
            Next
            Dim dataStringWriter As New System.IO.StringWriter
            dtGLTABCHANGEStamm.WriteXml(dataStringWriter)
            myOdbc_CMD = New Odbc.OdbcCommand
            ' With a transaction, the insert runs on the caller's connection and commits or rolls
            ' back with it; without one, a separate connection is opened from cnnStrgDBIBS and the
            ' entry is written independently of the caller.
            If Not ue_Transaction Is Nothing Then
                myOdbc_CMD.Connection = ue_Transaction.Connection
                myOdbc_CMD.Transaction = ue_Transaction
            Else
                myOdbc_CNN = New Odbc.OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
                myOdbc_CNN.Open()
                myOdbc_CMD.Connection = myOdbc_CNN
            End If
            ' SQL Server uses the plain table name, while any other DBIBS_DBTYP gets the table
            ' qualified with DBIBS_USER.
            If iBSVariable.GLDLLVar.DBIBS_DBTYP = "MSS" Then
                myOdbc_CMD.CommandText = "INSERT INTO GLTABCHANGE (GUID, FIRMA, BENUTZER, PROGRAMM, TABELLE, DAT_AEND, DATEN) VALUES (?, ?, ?, ?, ?, ?, ?)"
            Else
                myOdbc_CMD.CommandText = "INSERT INTO " & iBSVariable.GLDLLVar.DBIBS_USER & ".GLTABCHANGE (GUID, FIRMA, BENUTZER, PROGRAMM, TABELLE, DAT_AEND, DATEN) VALUES (?, ?, ?, ?, ?, ?, ?)"
            End If
            myOdbc_CMD.CommandType = CommandType.Text
            ' ODBC binds the "?" markers by position, not by name, so parameters must be added in
            ' column order; the parameter named LFDNR fills GUID.
            myOdbc_CMD.Parameters.Clear()
            myOdbc_CMD.Parameters.Add("LFDNR", Odbc.OdbcType.VarChar).Value = Guid.NewGuid.ToString
            myOdbc_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ue_FIRMA
            myOdbc_CMD.Parameters.Add("BENUTZER", Odbc.OdbcType.VarChar).Value = ue_BENUTZER
            myOdbc_CMD.Parameters.Add("PROGRAMM", Odbc.OdbcType.VarChar).Value = Mid(ue_PROGRAMM, 1, 20)
            myOdbc_CMD.Parameters.Add("TABELLE", Odbc.OdbcType.VarChar).Value = ue_TABELLE
            myOdbc_CMD.Parameters.Add("DAT_AEND", Odbc.OdbcType.DateTime).Value = ZeitMarke()
            myOdbc_CMD.Parameters.Add("DATEN", Odbc.OdbcType.VarChar).Value = dataStringWriter.ToString
            myOdbc_CMD.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Dim sw As New Diagnostics.StackTrace
            '--> 07.09.09
            Dim myFehlertext As String
            myFehlertext = ""
            Dim myFehler As New Fehlermeldung(sw, ex, False, myFehlertext)
            Return False
        Finally
            dtGLTABCHANGEStamm.Dispose()
            ' Only a connection opened here is closed; a transaction's connection is left to its
            ' owner.
            If Not myOdbc_CNN Is Nothing Then
                If Not myOdbc_CNN.State = 0 Then myOdbc_CNN.Close()
                myOdbc_CNN.Dispose()
            End If
            If Not myOdbc_CMD Is Nothing Then
                myOdbc_CMD.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Writes one log entry per row of ue_DataTable, each through the single-row overload with the
    ''' same transaction. A failing row does not stop the loop, and the result is False if any row
    ''' failed.
    ''' </summary>
    Public Function SchreibeGLTABCHANGE(ByVal ue_FIRMA As Integer _
                              , ByVal ue_BENUTZER As String _
                              , ByVal ue_PROGRAMM As String _
                              , ByVal ue_TABELLE As String _
                              , ByVal ue_DataTable As DataTable _
                              , ByVal ue_Transaction As Odbc.OdbcTransaction) As Boolean
        Dim ok As Boolean = True
        Try
            ' Unchanged rows count as success, e.g. three rows with one failure still insert the
            ' other two and return False.
            For Each row As DataRow In ue_DataTable.Rows
                If Not SchreibeGLTABCHANGE(ue_FIRMA, ue_BENUTZER, ue_PROGRAMM, ue_TABELLE, row, ue_Transaction) Then ok = False
            Next
            Return ok
        Catch ex As Exception
            Dim sw As New Diagnostics.StackTrace
            '--> 07.09.09
            Dim myFehlertext As String
            myFehlertext = ""
            Dim myFehler As New Fehlermeldung(sw, ex, False, myFehlertext)
            Return False
        End Try
    End Function
End Module

'''<summary>
''' Fehlermeldung
'''</summary>
Public Class Fehlermeldung
    ''' <summary>
    ''' Fehlermeldung
    ''' </summary>
    ''' <param name="Stack"></param>
    ''' <param name="ex"></param>
    ''' <param name="ue_Silent">Fehler werden nicht angezeigt, sondern zurückgegeben</param>
    ''' <param name="ue_Fehlertext">Rückgabestring wenn ue_Slilent = True</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Stack As System.Diagnostics.StackTrace, ByVal ex As Exception, Optional ByVal ue_Silent As Boolean = False, Optional ByRef ue_Fehlertext As String = "")
        VerwalteADLOGBUCH.SchreibeADLOGBUCH("", "FEHLER", "Fehlermeldung", ex.ToString)
        If ue_Silent = True Then
            ' Silent mode puts the text into the ByRef argument instead of showing it, prefixed by
            ' SubName, e.g. "VerwalteGLTABCHANGE.SchreibeGLTABCHANGE=>" followed by the exception
            ' text.
            ue_Fehlertext = SubName(Stack) & ex.ToString
        Else
            ' No message box appears when AufrufAusDienst is set, so nothing waits for a click.
            If Not iBSVariable.GLDLLVar.AufrufAusDienst Then
                MessageBox.Show(ex.ToString, "Achtung !", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fehlermeldung
    ''' </summary>
    ''' <param name="Stack"></param>
    ''' <param name="ex"></param>
    ''' <param name="ue_Zusatztext">Fehlslog angezeigter Fehlertest </param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Stack As System.Diagnostics.StackTrace, ByVal ex As Exception, ByVal ue_Zusatztext As String)
        ' This overload has no silent mode: the extra text is logged ahead of the exception and
        ' shown the same way unless AufrufAusDienst is set.
        VerwalteADLOGBUCH.SchreibeADLOGBUCH("", "FEHLER", "Fehlermeldung", ue_Zusatztext & vbCrLf & ex.ToString)
        If Not iBSVariable.GLDLLVar.AufrufAusDienst Then
            MessageBox.Show(ue_Zusatztext & vbCrLf & ex.ToString, "Achtung !", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
    ''' <summary>
    ''' Fügt zum aktuellen Subnamen "=>" hinzu.
    ''' </summary>
    ''' <param name="Stack"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SubName(ByRef Stack As System.Diagnostics.StackTrace) As String
        ' Frame 0 of the passed trace is the method in which that StackTrace was created, that is,
        ' the method of the catch block and not the Fehlermeldung constructor.
        Return Stack.GetFrame(0).GetMethod.ReflectedType.Name & "." & Stack.GetFrame(0).GetMethod.Name & "=>"
    End Function
End Class
