' Loads and saves one user's address-program settings as a single row of the GLEINSTELL table. The
' row is keyed by firm, the fixed IDENT and PROGRAMM values and the user name, and the settings
' themselves are held as an XML DataSet in the row's DATEN_E column. Laden must run first: it
' fills dtGLEINSTELL, keeps the row in drGLEINSTELL (adding an unsaved one if none exists) and
' copies the XML values into the properties through Properties_aus_Datensatz. Speichern then packs
' the current properties into a fresh EINSTELLUNGEN table, writes it with its schema into DATEN_E
' and saves the row through the same adapter.
Imports iBSWindowsControls2

Public Class clsEinstellungenAdressen

    ''' <summary>
    ''' Key values for the GLEINSTELL row; IDENT and PROGRAMM are fixed, while firm and user are
    ''' replaced by the constructor.
    ''' </summary>
    Private AktFIRMA As Integer = 0
    Private AktIDENT As String = "PROGRAMM"
    Private AktPROGRAMM As String = "GLADRESSEN"
    Private AktBENUTZER As String = iBSVariable.GLDLLVar.Benutzer

    ''' <summary>
    ''' Created on the first Laden and then kept, so its generated insert, update and delete
    ''' commands serve every later Speichern; dtGLEINSTELL and drGLEINSTELL hold the row those
    ''' commands write.
    ''' </summary>
    Private daGLEINSTELL As Odbc.OdbcDataAdapter = Nothing
    Private dtGLEINSTELL As New DataTable
    Private drGLEINSTELL As DataRow = Nothing

    ''' <summary>
    ''' Rebuilt on every Speichern, because a DataTable that has already been added to one DataSet
    ''' cannot be added to another.
    ''' </summary>
    Private dtEINSTELLUNGEN As DataTable = Nothing 'wird als XML im GLEINSTELL gespeichert
    Private bNeuerSatz As Boolean

    ''' <summary>
    ''' Firm and user select which GLEINSTELL row Laden reads, so two instances with different users
    ''' keep separate settings.
    ''' </summary>
    Public Sub New(ByVal pFIRMA As Integer, ByVal pBENUTZER As String)
        AktFIRMA = pFIRMA : AktBENUTZER = pBENUTZER
    End Sub

    'Instanzielle Properties
    Private _SortAdressen As String = "IDENT"
    Public Property SortAdressen() As String
        Get
            Return _SortAdressen
        End Get
        Set(ByVal Value As String)
            _SortAdressen = Value
        End Set
    End Property
    Private _ADAPnichtAutomatisch As Boolean = False
    Public Property ADAPnichtAutomatisch() As Boolean
        Get
            Return _ADAPnichtAutomatisch
        End Get
        Set(ByVal Value As Boolean)
            _ADAPnichtAutomatisch = Value
        End Set
    End Property
    Private _Nur1ADAP As Boolean = False
    Public Property Nur1ADAP() As Boolean
        Get
            Return _Nur1ADAP
        End Get
        Set(ByVal Value As Boolean)
            _Nur1ADAP = Value
        End Set
    End Property
    Private _SortGruppen As String = ""
    Public Property SortGruppen() As String
        Get
            Return _SortGruppen
        End Get
        Set(ByVal Value As String)
            _SortGruppen = Value
        End Set
    End Property
    ''' <summary>
    ''' The True default holds only until a stored row is read; a stored value other than "J",
    ''' including an empty one, then yields False.
    ''' </summary>
    Private _GruppenOeffnen As Boolean = True
    Public Property GruppenOeffnen() As Boolean
        Get
            Return _GruppenOeffnen
        End Get
        Set(ByVal Value As Boolean)
            _GruppenOeffnen = Value
        End Set
    End Property
    Private _SortUntergruppen As String = ""
    Public Property SortUntergruppen() As String
        Get
            Return _SortUntergruppen
        End Get
        Set(ByVal Value As String)
            _SortUntergruppen = Value
        End Set
    End Property
    ''' <summary>
    ''' Only "LAND" and "LKZ" come out of a load: Properties_aus_Datensatz maps any other stored
    ''' value, for example an empty one, to "LKZ".
    ''' </summary>
    Private _Postanschrift As String = "LKZ"
    Public Property Postanschrift() As String
        Get
            Return _Postanschrift
        End Get
        Set(ByVal Value As String)
            _Postanschrift = Value
        End Set
    End Property
    Private _PostanschriftOhneLand As String = "" 'postanschrift ohne Land
    Public Property PostanschriftOhneLand() As String
        Get
            Return _PostanschriftOhneLand
        End Get
        Set(ByVal Value As String)
            _PostanschriftOhneLand = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns True whenever the query and the XML read succeed, even if there is no row or no
    ''' usable XML. It returns False only after showing a message for an exception, in which case
    ''' drGLEINSTELL may still be Nothing and Speichern refuses to run.
    ''' </summary>
    Public Function Laden() As Boolean
        Dim cnnGLEINSTELL As Odbc.OdbcConnection = Nothing
        Dim cmmGLEINSTELL As Odbc.OdbcCommand = Nothing
        Dim ds As DataSet = Nothing
        Try
            ' Cleared first because Fill appends to existing rows and Rows(0) below must be the
            ' freshly read row; cleared rows are removed, not marked deleted, so Update does not
            ' delete them.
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
            ' ODBC binds the ? markers by position, so these four Add calls must stay in the same
            ' order as the WHERE clause.
            cmmGLEINSTELL.Parameters.Add("FIRMA", Odbc.OdbcType.Char).Value = AktFIRMA
            cmmGLEINSTELL.Parameters.Add("IDENT", Odbc.OdbcType.VarChar).Value = AktIDENT
            cmmGLEINSTELL.Parameters.Add("PROGRAMM", Odbc.OdbcType.VarChar).Value = AktPROGRAMM
            cmmGLEINSTELL.Parameters.Add("BENUTZER", Odbc.OdbcType.VarChar).Value = AktBENUTZER
            ' The command builder derives its commands from the first SELECT; on later calls only
            ' SelectCommand is swapped and the generated write commands stay.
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
            ' With no stored row, a new row with the four key values is added in the Added state,
            ' so the next Speichern inserts it; the properties keep their current values.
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
                ' Empty XML, a missing EINSTELLUNGEN table, an empty table and a read error in
                ' Properties_aus_Datensatz all end in the call with Nothing, which clears only the
                ' two group sort fields.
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
                ' XmlReadMode.Auto picks up the inline schema that Speichern writes, so
                ' EINSTELLUNGEN is rebuilt with its string columns.
                ds.ReadXml(strread, XmlReadMode.Auto)
                If ds.Tables.Contains("EINSTELLUNGEN") Then
                    If ds.Tables("EINSTELLUNGEN").Rows.Count > 0 Then
                        Properties_aus_Datensatz(ds.Tables("EINSTELLUNGEN").Rows(0), RC)
                        ' RC > 0 means a column was missing or unreadable; values assigned before
                        ' the failure stay, and only the group sorts are then cleared.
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
    ''' Flags are True only for the text "J"; anything else, including an empty value, gives False.
    ''' Example: an XML lacking POSTANSCHRIFTOHNELAND sets every value through Postanschrift, then
    ''' the lookup on the last line throws. RC becomes 1, and Laden's follow-up call with Nothing
    ''' clears SortGruppen and SortUntergruppen while the other loaded values remain.
    ''' </summary>
    Private Sub Properties_aus_Datensatz(ByVal drEINSTELLUNGEN As DataRow, ByRef RC As Integer)
        ' With Nothing, SortAdressen, the flags and the address fields keep whatever values they
        ' already hold.
        If drEINSTELLUNGEN Is Nothing Then
            '---instanzielle properties
            SortGruppen = ""
            SortUntergruppen = ""
        Else
            Try
                SortAdressen = iBSStr(drEINSTELLUNGEN.Item("SORTADRESSEN"))
                If iBSStr(drEINSTELLUNGEN.Item("NUR1ADAP")) = "J" Then
                    Nur1ADAP = True
                Else
                    Nur1ADAP = False
                End If
                If iBSStr(drEINSTELLUNGEN.Item("ADAPNICHTAUTOMATISCH")) = "J" Then
                    ADAPnichtAutomatisch = True
                Else
                    ADAPnichtAutomatisch = False
                End If
                SortGruppen = iBSStr(drEINSTELLUNGEN.Item("SORTGRUPPEN"))
                If iBSStr(drEINSTELLUNGEN.Item("GRUPPENOEFFNEN")) = "J" Then
                    GruppenOeffnen = True
                Else
                    GruppenOeffnen = False
                End If
                SortUntergruppen = iBSStr(drEINSTELLUNGEN.Item("SORTUNTERGRUPPEN"))
                If iBSStr(drEINSTELLUNGEN.Item("POSTANSCHRIFT")) = "LAND" Then
                    Postanschrift = "LAND"
                Else
                    Postanschrift = "LKZ"
                End If
                PostanschriftOhneLand = iBSStr(drEINSTELLUNGEN.Item("POSTANSCHRIFTOHNELAND"))
            Catch ex As Exception
                RC = 1
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Needs a prior successful Laden for drGLEINSTELL and the adapter. Flags are written as "J" or
    ''' "N", matching what Properties_aus_Datensatz reads back; the string properties are written
    ''' unchanged.
    ''' </summary>
    Public Function Speichern() As Boolean
        Dim ds As DataSet = Nothing
        Try
            If drGLEINSTELL Is Nothing Then
                MessageBox.Show("Speichern nur nach erfolgtem Laden möglich !", Me.GetType.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            dtEINSTELLUNGEN = erzeuge_dtEinstell()
            Dim drNEU As DataRow = dtEINSTELLUNGEN.NewRow
            drNEU.Item("SORTADRESSEN") = SortAdressen
            If ADAPnichtAutomatisch = True Then
                drNEU.Item("ADAPNICHTAUTOMATISCH") = "J"
            Else
                drNEU.Item("ADAPNICHTAUTOMATISCH") = "N"
            End If
            If Nur1ADAP = True Then
                drNEU.Item("NUR1ADAP") = "J"
            Else
                drNEU.Item("NUR1ADAP") = "N"
            End If
            drNEU.Item("SORTGRUPPEN") = SortGruppen
            If GruppenOeffnen = True Then
                drNEU.Item("GRUPPENOEFFNEN") = "J"
            Else
                drNEU.Item("GRUPPENOEFFNEN") = "N"
            End If
            drNEU.Item("SORTUNTERGRUPPEN") = SortUntergruppen
            ' Written as held, so a value other than "LAND" or "LKZ" is stored but turns into
            ' "LKZ" on the next Laden.
            drNEU.Item("POSTANSCHRIFT") = Postanschrift
            drNEU.Item("POSTANSCHRIFTOHNELAND") = PostanschriftOhneLand
            dtEINSTELLUNGEN.Rows.Add(drNEU)

            ds = New DataSet
            ds.Tables.Add(dtEINSTELLUNGEN)
            Dim strwriter As New IO.StringWriter
            ' WriteSchema embeds the column definitions, so Laden's ReadXml can recreate the table
            ' without a separate schema.
            ds.WriteXml(strwriter, XmlWriteMode.WriteSchema)
            drGLEINSTELL.Item("DATEN_E") = strwriter.ToString
            ' Inserts the row if Laden created it, otherwise updates it. After a successful Update
            ' the row counts as unchanged, so a second Speichern issues an update.
            daGLEINSTELL.Update(dtGLEINSTELL)
            Return True
        Catch ex As Exception
            MessageBox.Show("Fehler in Speichern:" & vbNewLine & ex.Message, Me.GetType.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            If Not ds Is Nothing Then ds.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Column names here must match the Item keys in Speichern and Properties_aus_Datensatz; a name
    ''' missing from stored XML makes the read side set RC to 1.
    ''' </summary>
    Private Function erzeuge_dtEinstell() As DataTable
        Dim dt As DataTable = New DataTable
        dt.TableName = "EINSTELLUNGEN"
        dt.Columns.Add("SORTADRESSEN", GetType(String))
        dt.Columns.Add("ADAPNICHTAUTOMATISCH", GetType(String))
        dt.Columns.Add("NUR1ADAP", GetType(String))
        dt.Columns.Add("SORTGRUPPEN", GetType(String))
        dt.Columns.Add("GRUPPENOEFFNEN", GetType(String))
        dt.Columns.Add("SORTUNTERGRUPPEN", GetType(String))
        dt.Columns.Add("POSTANSCHRIFT", GetType(String))
        dt.Columns.Add("POSTANSCHRIFTOHNELAND", GetType(String))
        Return dt
    End Function

End Class
