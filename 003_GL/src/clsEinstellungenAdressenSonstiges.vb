' Loads and saves one program-wide option for the address program, MC_DUPLIKAT, in the GLEINSTELL
' table under firm 0 and the user key "*", so every instance reads and writes the same row. Laden
' queries that row and keeps it in drGLEINSTELL, adding an unsaved one when none exists. It then
' takes MC_DUPLIKAT from the EINSTELLUNGEN table stored as XML in DATEN_E. Speichern writes the
' current value back the same way and needs Laden to have run first.
Imports iBSWindowsControls2

Public Class clsEinstellungenAdressenSonstiges

    Private AktFIRMA As Integer = 0
    Private AktIDENT As String = "PROGRAMM"
    Private AktPROGRAMM As String = "GLADRESSEN"
    ''' <summary>
    ''' A fixed "*" instead of a user name; the parameterless constructor never changes any of these
    ''' keys.
    ''' </summary>
    Private AktBENUTZER As String = "*"

    Private daGLEINSTELL As Odbc.OdbcDataAdapter = Nothing
    Private dtGLEINSTELL As New DataTable
    Private drGLEINSTELL As DataRow = Nothing

    Private dtEINSTELLUNGEN As DataTable = Nothing 'wird als XML im GLEINSTELL gespeichert
    Private bNeuerSatz As Boolean

    Public Sub New()

    End Sub

    'Instanzielle Properties
    Private _MC_DUPLIKAT As String = "N"
    ''' <summary>
    ''' Holds "J", "A" or "N" after a load; other values can be set here, but Speichern stores them
    ''' as "N".
    ''' </summary>
    Public Property MC_DUPLIKAT() As String
        Get
            Return _MC_DUPLIKAT
        End Get
        Set(ByVal Value As String)
            _MC_DUPLIKAT = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns True after any successful read, with or without stored XML, and False only after
    ''' showing an exception message, which can leave drGLEINSTELL as Nothing.
    ''' </summary>
    Public Function Laden() As Boolean
        Dim cnnGLEINSTELL As Odbc.OdbcConnection = Nothing
        Dim cmmGLEINSTELL As Odbc.OdbcCommand = Nothing
        Dim ds As DataSet = Nothing
        Try
            ' Fill appends, so clearing first keeps Rows(0) the freshly read row; removed rows are
            ' not deleted by Update.
            dtGLEINSTELL.Rows.Clear()
            cmmGLEINSTELL = New Odbc.OdbcCommand
            cnnGLEINSTELL = New Odbc.OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            cmmGLEINSTELL.Connection = cnnGLEINSTELL
            cmmGLEINSTELL.CommandText = "SELECT * FROM GLEINSTELL" _
                                   & " WHERE FIRMA = ?" _
                                   & "   AND IDENT = ?" _
                                   & "   AND PROGRAMM = ?" _
                                   & "   AND BENUTZER = ?"
            cmmGLEINSTELL.CommandType = CommandType.Text
            cmmGLEINSTELL.Parameters.Clear()
            ' The ? markers are positional, so the Add order must follow the WHERE clause.
            cmmGLEINSTELL.Parameters.Add("FIRMA", Odbc.OdbcType.Char).Value = AktFIRMA
            cmmGLEINSTELL.Parameters.Add("IDENT", Odbc.OdbcType.VarChar).Value = AktIDENT
            cmmGLEINSTELL.Parameters.Add("PROGRAMM", Odbc.OdbcType.VarChar).Value = AktPROGRAMM
            cmmGLEINSTELL.Parameters.Add("BENUTZER", Odbc.OdbcType.VarChar).Value = AktBENUTZER
            If daGLEINSTELL Is Nothing Then
                daGLEINSTELL = New Odbc.OdbcDataAdapter(cmmGLEINSTELL)
                Dim cmmB As New Odbc.OdbcCommandBuilder(daGLEINSTELL)
                daGLEINSTELL.InsertCommand = cmmB.GetInsertCommand(True)
                daGLEINSTELL.UpdateCommand = cmmB.GetUpdateCommand(True)
                daGLEINSTELL.DeleteCommand = cmmB.GetDeleteCommand(True)
            Else
                daGLEINSTELL.SelectCommand = cmmGLEINSTELL
            End If
            daGLEINSTELL.Fill(dtGLEINSTELL)
            ' When the row does not exist yet, the added row is inserted by the next Speichern,
            ' and MC_DUPLIKAT keeps its default "N" unless it was set before.
            If dtGLEINSTELL.Rows.Count = 0 Then
                bNeuerSatz = True
                drGLEINSTELL = dtGLEINSTELL.NewRow
                drGLEINSTELL.Item("FIRMA") = AktFIRMA
                drGLEINSTELL.Item("IDENT") = AktIDENT
                drGLEINSTELL.Item("PROGRAMM") = AktPROGRAMM
                drGLEINSTELL.Item("BENUTZER") = AktBENUTZER
                dtGLEINSTELL.Rows.Add(drGLEINSTELL)
            Else
                bNeuerSatz = False
                drGLEINSTELL = dtGLEINSTELL.Rows(0)
                Dim RC As Integer = 0
                ' The fallback calls pass Nothing, whose Item access raises an exception that the
                ' Catch turns into RC = 1, so MC_DUPLIKAT keeps its current value.
                If iBSStr(drGLEINSTELL("DATEN_E")) = "" Then
                    Properties_aus_Datensatz(Nothing, RC)
                    Return True
                End If
                '--------------------------------eingefügt  wg mehrerer Fbenutzer
                Dim daten_e As String = ""
                daten_e = iBSStr(drGLEINSTELL("DATEN_E"))
                Dim strread As New IO.StringReader(daten_e)
                '--------------------------------eingefügt  wg mehrerer fbezieher
                ds = New DataSet
                ds.ReadXml(strread, XmlReadMode.Auto)
                If ds.Tables.Contains("EINSTELLUNGEN") Then
                    If ds.Tables("EINSTELLUNGEN").Rows.Count > 0 Then
                        Properties_aus_Datensatz(ds.Tables("EINSTELLUNGEN").Rows(0), RC)
                        If RC > 0 Then
                            Properties_aus_Datensatz(Nothing, RC)
                            Return True
                        End If
                    Else
                        Properties_aus_Datensatz(Nothing, RC)
                        Return True
                    End If
                Else
                    Properties_aus_Datensatz(Nothing, RC)
                    Return True
                End If
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("Fehler in Laden:" & vbNewLine & ex.Message, Me.GetType.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            If Not ds Is Nothing Then ds.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Maps the stored text onto three values: "J" and "A" are kept, and anything else, for example
    ''' "X" or an empty value, becomes "N". A missing column sets RC to 1 and leaves the property
    ''' unchanged.
    ''' </summary>
    Private Sub Properties_aus_Datensatz(ByVal drEINSTELLUNGEN As DataRow, ByRef RC As Integer)
        Try
            If iBSStr(drEINSTELLUNGEN.Item("MC_DUPLIKAT")) = "J" Then
                MC_DUPLIKAT = "J"
            ElseIf iBSStr(drEINSTELLUNGEN.Item("MC_DUPLIKAT")) = "A" Then
                MC_DUPLIKAT = "A"
            Else
                MC_DUPLIKAT = "N"
            End If

        Catch ex As Exception
            RC = 1
        End Try

    End Sub

    Public Function Speichern() As Boolean
        Dim ds As DataSet = Nothing
        Try
            If drGLEINSTELL Is Nothing Then
                MessageBox.Show("Speichern nur nach erfolgtem Laden möglich !", Me.GetType.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            dtEINSTELLUNGEN = erzeuge_dtEinstell()
            Dim drNEU As DataRow = dtEINSTELLUNGEN.NewRow
            ' Mirrors the read-side mapping, so a value such as "X" is saved as "N".
            If MC_DUPLIKAT = "J" OrElse MC_DUPLIKAT = "A" Then
                drNEU.Item("MC_DUPLIKAT") = MC_DUPLIKAT
            Else
                drNEU.Item("MC_DUPLIKAT") = "N"
            End If
            dtEINSTELLUNGEN.Rows.Add(drNEU)

            ds = New DataSet
            ds.Tables.Add(dtEINSTELLUNGEN)
            Dim strwriter As New IO.StringWriter
            ' With the schema inline, Laden's ReadXml in Auto mode restores the EINSTELLUNGEN
            ' table and its column.
            ds.WriteXml(strwriter, XmlWriteMode.WriteSchema)
            drGLEINSTELL.Item("DATEN_E") = strwriter.ToString
            ' Inserts the row on the first save after Laden created it and updates it afterwards,
            ' since a successful Update leaves the row unchanged.
            daGLEINSTELL.Update(dtGLEINSTELL)
            Return True
        Catch ex As Exception
            MessageBox.Show("Fehler in Speichern:" & vbNewLine & ex.Message, Me.GetType.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            If Not ds Is Nothing Then ds.Dispose()
        End Try
    End Function
    Private Function erzeuge_dtEinstell() As DataTable
        Dim dt As DataTable = New DataTable
        dt.TableName = "EINSTELLUNGEN"
        dt.Columns.Add("MC_DUPLIKAT", GetType(String))
        Return dt
    End Function

End Class
