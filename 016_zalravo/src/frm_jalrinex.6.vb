' Loads project data for the form through either an Oracle or an ODBC connection into form-level
' DataTables, and turns the position-type table into parallel arrays indexed by position-type
' number. The position-type loaders first read the KAVOR preset row for program KABDT111, from
' which kavor_lesen fills the ten pa fields. They then read KABPOA for the current firma and
' nummer and hand it to kabpoa_intern, which swaps each numeric pa value naming a known number for
' that type's short code. The KABPOS, OKABPOS and KABPOT loaders each fill one table and report
' failure as False; the KABPOS pair also asks whether to go on when positions already exist and
' then sets kabpos_merge. Every loader replaces the shared command, adapter and table fields, and
' every failed Fill offers to break into the debugger before carrying on.
Partial Public Class frm_jalrinex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Preset values set by kavor_lesen; after kabpoa_intern, a numeric value here is replaced by
    ''' the KURZ code of the position type with that number.
    ''' </summary>
    Public pa02 As String
    Public pa03 As String
    Public pa04 As String
    Public pa05 As String
    Public pa06 As String
    Public pa07 As String
    Public pa08 As String
    Public pa09 As String
    Public pa10 As String



    ''' <summary>
    ''' Reads dtkabpoa row by row and stores each column in an array slot whose index is the row's
    ''' NUMMER, so pa_nr, pa_kurz, pa_bez, pa_nep, pa_komm and pa_jalrinex stay aligned by number
    ''' and may have empty slots for unused numbers. Both loaders order the query by nummer, so each
    ''' ReDim Preserve only grows the arrays; a smaller number arriving after a larger one would
    ''' shrink them and drop the higher entries. It sets no return value, so it yields False.
    ''' </summary>
    Public Function kabpoa_intern() As Boolean

        For Each dr As DataRow In dtkabpoa.Rows
            ' NUMMER must be a non-null integer: CInt on DBNull throws, and this loop has no
            ' handler around it.
            Zeile = CInt(dr.Item("NUMMER"))
            ReDim Preserve pa_nr(Zeile)
            pa_nr(Zeile) = CStr(dr.Item("NUMMER"))
            ReDim Preserve pa_kurz(Zeile)
            ' A null KURZ makes CStr throw, and the handler stores a single blank as the short
            ' code instead of leaving Nothing.
            Try
                pa_kurz(Zeile) = CStr(dr.Item("KURZ"))
            Catch ex As Exception
                pa_kurz(Zeile) = " "
            End Try

            ' Number 1 is the plain position type; its short code is kept in pos_pa_kurz and shown
            ' in tb_posart.
            If CDbl(pa_nr(Zeile)) = 1 Then 'Position
                pos_pa_kurz = pa_kurz(Zeile)
                tb_posart.Text = pos_pa_kurz
            End If
            ReDim Preserve pa_bez(Zeile)
            pa_bez(Zeile) = CStr(dr.Item("BEZEICHNUNG"))

            ReDim Preserve pa_nep(Zeile)
            pa_nep(Zeile) = CStr(dr.Item("NEP"))
            ' The stored flag T becomes the display text Ja; any other value, including an empty
            ' one, becomes Nein.
            If pa_nep(Zeile) = "T" Then pa_nep(Zeile) = "Ja" Else pa_nep(Zeile) = "Nein"

            ReDim Preserve pa_komm(Zeile)
            ' A null KOMMENTAR is swallowed here and the slot stays Nothing; the Length check
            ' below then throws, and its handler sets pa_jalrinex to a blank.
            Try
                pa_komm(Zeile) = CStr(dr.Item("KOMMENTAR"))
            Catch ex As Exception
            End Try

            ' Extracts the text between the first |; and the following ;| of the comment. Example:
            ' abc|;XY;|def has its first bar at 0-based index 3, so Mid$ starts at 1-based
            ' position 6 and yields XY;|def. The bar there is at index 3, so the first 2
            ' characters, XY, are kept. A comment that is empty or lacks the pattern leaves the
            ' slot Nothing.
            ReDim Preserve pa_jalrinex(Zeile)
            Try
                If pa_komm(Zeile).Length > 0 Then
                    ' In this Like pattern only * is special, so the comment must contain the
                    ' literal |; followed somewhere later by the literal ;|.
                    Dim ss As String = "*|;*;|*"
                    If pa_komm(Zeile) Like ss Then
                        Dim s1 As Integer = 0
                        s1 = pa_komm(Zeile).IndexOfAny("|")
                        If s1 > -1 Then
                            ' s1 is 0-based while Mid$ is 1-based, so s1 + 3 skips both the bar
                            ' and the character after it; the requested length runs past the end,
                            ' and Mid$ simply stops at the end of the string.
                            ss = Mid$(pa_komm(Zeile), s1 + 3, pa_komm(Zeile).Length - (s1 + 1))
                            Dim s3 As Integer
                            s3 = ss.IndexOfAny("|")
                            ' Taking s3 - 1 characters drops the character before the bar as well
                            ' as the bar itself; if ss starts with a bar the length is -1, Mid$
                            ' throws, and the slot becomes a blank.
                            pa_jalrinex(Zeile) = Mid$(ss, 1, s3 - 1)
                        End If
                    End If
                End If

            Catch ex As Exception
                pa_jalrinex(Zeile) = " "
            End Try

        Next

        ' Füllen eines Feldes
        If Not IsNothing(pa01) Then
            ' Each of the ten preset fields is handled the same way: a numeric value is read as a
            ' position-type number and swapped for that type's short code, while a non-numeric
            ' value, or a number whose slot is empty, is left unchanged. The number must not
            ' exceed the highest NUMMER read, because pa_kurz only reaches that index.
            If IsNumeric(pa01.ToString) Then
                ' CInt rounds to even, so a value of 2.5 that passes IsNumeric becomes index 2,
                ' and 3.5 becomes index 4.
                Dim x As Integer = CInt(pa01)
                If Not IsNothing(pa_kurz(x)) Then
                    pa01 = pa_kurz(x)
                End If
            End If
        End If
        If Not IsNothing(pa02) Then
            If IsNumeric(pa02.ToString) Then
                Dim x As Integer = CInt(pa02)
                If Not IsNothing(pa_kurz(x)) Then
                    pa02 = pa_kurz(x)
                End If
            End If
        End If
        If Not IsNothing(pa03) Then
            If IsNumeric(pa03.ToString) Then
                Dim x As Integer = CInt(pa03)
                If Not IsNothing(pa_kurz(x)) Then
                    pa03 = pa_kurz(x)
                End If
            End If
        End If
        If Not IsNothing(pa04) Then
            If IsNumeric(pa04.ToString) Then
                Dim x As Integer = CInt(pa04)
                If Not IsNothing(pa_kurz(x)) Then
                    pa04 = pa_kurz(x)
                End If
            End If
        End If
        If Not IsNothing(pa05) Then
            If IsNumeric(pa05.ToString) Then
                Dim x As Integer = CInt(pa05)
                If Not IsNothing(pa_kurz(x)) Then
                    pa05 = pa_kurz(x)
                End If
            End If
        End If
        If Not IsNothing(pa06) Then
            If IsNumeric(pa06.ToString) Then
                Dim x As Integer = CInt(pa06)
                If Not IsNothing(pa_kurz(x)) Then
                    pa06 = pa_kurz(x)
                End If
            End If
        End If
        If Not IsNothing(pa07) Then
            If IsNumeric(pa07.ToString) Then
                Dim x As Integer = CInt(pa07)
                If Not IsNothing(pa_kurz(x)) Then
                    pa07 = pa_kurz(x)
                End If

            End If
        End If
        If Not IsNothing(pa08) Then
            If IsNumeric(pa08.ToString) Then
                Dim x As Integer = CInt(pa08)
                If Not IsNothing(pa_kurz(x)) Then
                    pa08 = pa_kurz(x)
                End If

            End If
        End If
        If Not IsNothing(pa09) Then
            If IsNumeric(pa09.ToString) Then
                Dim x As Integer = CInt(pa09)
                If Not IsNothing(pa_kurz(x)) Then
                    pa09 = pa_kurz(x)
                End If

            End If
        End If
        If Not IsNothing(pa10) Then
            If IsNumeric(pa10.ToString) Then
                Dim x As Integer = CInt(pa10)
                If Not IsNothing(pa_kurz(x)) Then
                    pa10 = pa_kurz(x)
                End If

            End If
        End If
        ' Zeile is form state shared with other code; it is reset to 1 here instead of being left
        ' at the last NUMMER read.
        Zeile = 1
    End Function

    ''' <summary>
    ''' Returns False only when KABPOA has no rows for the project, which includes the case of a
    ''' failed Fill; otherwise it returns True after kabpoa_intern. KAVOR must be read before
    ''' KABPOA, because kabpoa_intern translates the pa values that kavor_lesen sets.
    ''' </summary>
    Public Function kabpoa_ora() As Boolean
        Dim ret_dia As System.Windows.Forms.DialogResult
        Dim msgboxtitle As String = "ORACLE-->Einlesen der Positionsarten -->Service:" & Service_ibs & " User:" & KA_BENUTZER

        cmdsql_ora = New OracleClient.OracleCommand
        cmdsql_ora.Connection = ibs_ORA

        cmdsql_ora.CommandText = "Select * from KAVOR where  programm = :programm and benutzer = :benutzer "
        cmdsql_ora.Parameters.Clear()
        ' The preset row is looked up by fixed program and user values, not by the signed-in
        ' KA_BENUTZER, which appears only in the message title.
        cmdsql_ora.Parameters.Add(":programm", OracleClient.OracleType.Char).Value = "KABDT111"
        cmdsql_ora.Parameters.Add(":benutzer", OracleClient.OracleType.Char).Value = "PAEL"

        dakavor_ora = New OracleClient.OracleDataAdapter
        dakavor_ora.SelectCommand = cmdsql_ora
        dtkavor = New DataTable

        Try
            ' If this Fill fails, the user may break into the debugger. Either way the run goes on
            ' with an empty dtkavor, so kavor_lesen changes nothing and the pa fields keep their
            ' earlier values.
            dakavor_ora.Fill(dtkavor)
        Catch ex As Exception
            ret_dia = MessageBox.Show("kavor: J=stop " & ex.Message, msgboxtitle, MessageBoxButtons.YesNo)
            If ret_dia = Windows.Forms.DialogResult.Yes Then System.Diagnostics.Debugger.Break()
        End Try

        kavor_lesen()

        cmdsql_ora = New OracleClient.OracleCommand
        cmdsql_ora.Connection = ibs_ORA
        cmdsql_ora.CommandText = "Select * from KABPOA where firma = :firma and projekt = :nummer order by nummer"
        cmdsql_ora.Parameters.Clear()
        cmdsql_ora.Parameters.Add(":FIRMA", OracleClient.OracleType.Number).Value = firma
        cmdsql_ora.Parameters.Add(":nummer", OracleClient.OracleType.Char).Value = nummer

        dakabpoa_ora = New OracleClient.OracleDataAdapter
        dakabpoa_ora.SelectCommand = cmdsql_ora
        ' A new table is created on each call, so rows from a previous project are gone before the
        ' Fill.
        dtkabpoa = New DataTable
        Try
            dakabpoa_ora.Fill(dtkabpoa)
        Catch ex As Exception
            ret_dia = MessageBox.Show("kabpoa: J=stop " & ex.Message, msgboxtitle, MessageBoxButtons.YesNo)
            If ret_dia = Windows.Forms.DialogResult.Yes Then System.Diagnostics.Debugger.Break()
        End Try
        ' A failed Fill also ends here, since dtkabpoa was created empty just before it.
        If dtkabpoa.Rows.Count = 0 Then
            ret_dia = MessageBox.Show("Keine Positionsarten gefunden: falsche Firma ? --> Ende", msgboxtitle, MessageBoxButtons.OK)
            Return False
        End If
        kabpoa_intern()

        Return True

    End Function

    ''' <summary>
    ''' Follows the same sequence as kabpoa_ora over ODBC, but without the check for an empty KABPOA
    ''' result. It therefore always returns True and calls kabpoa_intern even when no position types
    ''' were read.
    ''' </summary>
    Public Function kabpoa_odbc() As Boolean
        Dim ret_dia As System.Windows.Forms.DialogResult
        Dim msgboxtitle As String = "ODBC-->Einlesen der Positionsarten -->Service:" & Service_ibs & " User:" & KA_BENUTZER


        cmdsql = New System.Data.Odbc.OdbcCommand
        cmdsql.Connection = ibsODBC

        ' ODBC binds the ? markers by position, so the names of the parameters added below do not
        ' matter, but their order must match the markers.
        cmdsql.CommandText = "Select * from KAVOR where  programm = ? and benutzer = ? "
        cmdsql.Parameters.Clear()
        cmdsql.Parameters.Add("programm", System.Data.Odbc.OdbcType.Char).Value = "KABDT111"
        cmdsql.Parameters.Add("benutzer", System.Data.Odbc.OdbcType.Char).Value = "PAEL"

        dakavor_odbc = New System.Data.Odbc.OdbcDataAdapter
        dakavor_odbc.SelectCommand = cmdsql
        ' AddWithKey also brings primary-key information from the source into dtkavor.
        dakavor_odbc.MissingSchemaAction = MissingSchemaAction.AddWithKey
        dtkavor = New DataTable

        Try
            dakavor_odbc.Fill(dtkavor)
        Catch ex As Exception
            ret_dia = MessageBox.Show("kavor: J=stop " & ex.Message, msgboxtitle, MessageBoxButtons.YesNo)
            If ret_dia = Windows.Forms.DialogResult.Yes Then System.Diagnostics.Debugger.Break()
        End Try

        kavor_lesen()

        cmdsql = New System.Data.Odbc.OdbcCommand
        cmdsql.Connection = ibsODBC
        cmdsql.CommandText = "Select * from KABPOA where firma = ? and projekt = ? order by nummer"
        cmdsql.Parameters.Clear()
        cmdsql.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = firma
        cmdsql.Parameters.Add("NUMMER", System.Data.Odbc.OdbcType.Char).Value = nummer

        dakabpoa_odbc = New System.Data.Odbc.OdbcDataAdapter
        dakabpoa_odbc.SelectCommand = cmdsql
        dakabpoa_odbc.MissingSchemaAction = MissingSchemaAction.AddWithKey
        dtkabpoa = New DataTable
        Try
            dakabpoa_odbc.Fill(dtkabpoa)
        Catch ex As Exception
            ret_dia = MessageBox.Show("kabpoa: J=stop " & ex.Message, msgboxtitle, MessageBoxButtons.YesNo)
            If ret_dia = Windows.Forms.DialogResult.Yes Then System.Diagnostics.Debugger.Break()
        End Try

        kabpoa_intern()

        Return True

    End Function

    ''' <summary>
    ''' Reads the DRVOR text of each KAVOR row, asks poa_vor for the entries PA01 to PA10, and
    ''' stores each result in the matching pa field. Each lookup has its own empty handler, so a
    ''' failing key leaves only that field at its previous value. With several rows, a later row
    ''' overwrites what an earlier one set. It sets no return value.
    ''' </summary>
    Public Function kavor_lesen() As Boolean

        For Each dr As DataRow In dtkavor.Rows

            kavor_posarten = dr.Item("DRVOR").ToString
            Try
                pa01 = poa_vor.GetItemID(kavor_posarten, "PA01")
            Catch ex As Exception

            End Try

            Try
                pa02 = poa_vor.GetItemID(kavor_posarten, "PA02")
            Catch ex As Exception

            End Try

            Try
                pa03 = poa_vor.GetItemID(kavor_posarten, "PA03")
            Catch ex As Exception

            End Try

            Try
                pa04 = poa_vor.GetItemID(kavor_posarten, "PA04")
            Catch ex As Exception

            End Try

            Try
                pa05 = poa_vor.GetItemID(kavor_posarten, "PA05")
            Catch ex As Exception

            End Try

            Try
                pa06 = poa_vor.GetItemID(kavor_posarten, "PA06")
            Catch ex As Exception

            End Try

            Try
                pa07 = poa_vor.GetItemID(kavor_posarten, "PA07")
            Catch ex As Exception

            End Try

            Try
                pa08 = poa_vor.GetItemID(kavor_posarten, "PA08")
            Catch ex As Exception

            End Try

            Try
                pa09 = poa_vor.GetItemID(kavor_posarten, "PA09")
            Catch ex As Exception

            End Try

            Try
                pa10 = poa_vor.GetItemID(kavor_posarten, "PA10")
            Catch ex As Exception

            End Try
        Next

    End Function

    Public Function kavor_laden() As Boolean

    End Function


    ''' <summary>
    ''' Loads the project's existing positions into dtkabpos. Returns False when the Fill fails, or
    ''' when positions exist and the user declines to continue; if the user agrees, kabpos_merge is
    ''' set to True. This method only ever sets the flag and never clears it, so a True from an
    ''' earlier call stays.
    ''' </summary>
    Public Function kabpos_ora() As Boolean
        Dim ret_dia As System.Windows.Forms.DialogResult
        Dim msgboxtitle As String = "ORACLE-Datenzugriff-->Service:" & Service_ibs & " User:" & KA_BENUTZER

        cmdsql_ora = New OracleClient.OracleCommand
        cmdsql_ora.Connection = ibs_ORA
        cmdsql_ora.CommandText = "Select * from KABPOS where firma = :firma and projekt = :nummer"

        cmdsql_ora.Parameters.Clear()
        cmdsql_ora.Parameters.Add(":FIRMA", OracleClient.OracleType.Number).Value = firma
        cmdsql_ora.Parameters.Add(":nummer", OracleClient.OracleType.Char).Value = nummer

        dakabpos_ora = New OracleClient.OracleDataAdapter
        dakabpos_ora.SelectCommand = cmdsql_ora
        dakabpos_ora.MissingSchemaAction = MissingSchemaAction.AddWithKey
        dtkabpos = New DataTable

        Try
            dakabpos_ora.Fill(dtkabpos)
        Catch ex As Exception
            ret_dia = MessageBox.Show("kabpos:  J=Stop " & ex.Message, msgboxtitle, MessageBoxButtons.YesNo)
            If ret_dia = Windows.Forms.DialogResult.Yes Then System.Diagnostics.Debugger.Break()
            Return False
        End Try
        If dtkabpos.Rows.Count > 0 Then
            ret_dia = MessageBox.Show("Es sind schon " & CStr(dtkabpos.Rows.Count) & " Positionen / Titel vorhanden." & vbCrLf & vbCrLf _
                                      & "Wollen Sie die Daten trotzdem einlesen ? ", _
                                      "Gaeb 2000 XML einlesen", MessageBoxButtons.YesNo)
            If ret_dia = Windows.Forms.DialogResult.No Then Return False
            kabpos_merge = True
            Return True
        End If

        Return True

    End Function


    ''' <summary>
    ''' Fills dtokabpos with the project's OKABPOS rows. Returns True when the Fill succeeds and
    ''' False after the error dialog, without checking the row count.
    ''' </summary>
    Public Function Okabpos_ora() As Boolean
        Dim ret_dia As MsgBoxResult
        Dim msg_style As MsgBoxStyle
        Dim msgboxtitle As String = "ORACLE-Datenzugriff-->Service:" & Service_ibs & " User:" & KA_BENUTZER

        cmdsql_ora = New OracleClient.OracleCommand
        cmdsql_ora.Connection = ibs_ORA
        cmdsql_ora.CommandText = "Select * from OKABPOS where firma = :firma and projekt = :nummer"

        cmdsql_ora.Parameters.Clear()
        cmdsql_ora.Parameters.Add(":FIRMA", OracleClient.OracleType.Number).Value = firma
        cmdsql_ora.Parameters.Add(":nummer", OracleClient.OracleType.Char).Value = nummer

        daokabpos_ora = New OracleClient.OracleDataAdapter
        daokabpos_ora.SelectCommand = cmdsql_ora
        daokabpos_ora.MissingSchemaAction = MissingSchemaAction.AddWithKey
        dtokabpos = New DataTable

        Try
            daokabpos_ora.Fill(dtokabpos)
            Return True
        Catch ex As Exception
            msg_style = MsgBoxStyle.YesNo
            ' Uses MsgBox, whose answer is compared with MsgBoxResult.Yes, instead of the
            ' MessageBox call that most other loaders use.
            ret_dia = MsgBox("okabpos:  J=Stop " & ex.Message, msg_style, msgboxtitle)
            If ret_dia = MsgBoxResult.Yes Then System.Diagnostics.Debugger.Break()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' ODBC counterpart of kabpos_ora with the same return rules. Its adapter sets no
    ''' MissingSchemaAction, so dtkabpos receives no key information from the source.
    ''' </summary>
    Public Function kabpos_odbc() As Boolean
        Dim ret_dia As System.Windows.Forms.DialogResult

        Dim msgboxtitle As String = "ODBC-Datenzugriff-->Service:" & Service_ibs & " User:" & KA_BENUTZER

        cmdsql = New System.Data.Odbc.OdbcCommand
        cmdsql.Connection = ibsODBC
        cmdsql.CommandText = "Select * from KABPOS where firma = ? and projekt = ?"
        cmdsql.CommandType = CommandType.Text

        cmdsql.Parameters.Clear()
        cmdsql.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = firma
        cmdsql.Parameters.Add("NUMMER", System.Data.Odbc.OdbcType.Char).Value = nummer

        dakabpos_odbc = New System.Data.Odbc.OdbcDataAdapter
        dakabpos_odbc.SelectCommand = cmdsql
        dtkabpos = New DataTable
        Try
            dakabpos_odbc.Fill(dtkabpos)
        Catch ex As Exception
            ret_dia = MessageBox.Show("kabpos:  J=stop  " & ex.Message, msgboxtitle, MessageBoxButtons.YesNo)
            If ret_dia = Windows.Forms.DialogResult.Yes Then System.Diagnostics.Debugger.Break()
            Return False
        End Try

        If dtkabpos.Rows.Count > 0 Then
            ret_dia = MessageBox.Show("Es sind schon " & CStr(dtkabpos.Rows.Count) & " Positionen + Titel vorhanden." & vbCrLf & vbCrLf _
                                      & "Wollen Sie die Daten trotzdem einlesen ? ", msgboxtitle, MessageBoxButtons.YesNo)
            If ret_dia = Windows.Forms.DialogResult.No Then Return False
            kabpos_merge = True
        End If
        Return True
    End Function

    ''' <summary>
    ''' ODBC counterpart of Okabpos_ora. The second marker is bound by position, so naming its
    ''' parameter PROJEKT changes nothing.
    ''' </summary>
    Public Function Okabpos_odbc() As Boolean
        Dim ret_dia As System.Windows.Forms.DialogResult

        Dim msgboxtitle As String = "ORACLE-Datenzugriff-->Service:" & Service_ibs & " User:" & KA_BENUTZER

        cmdsql = New System.Data.Odbc.OdbcCommand
        cmdsql.Connection = ibsODBC
        cmdsql.CommandText = "Select * from OKABPOS where firma = ? and projekt = ?"

        cmdsql.Parameters.Clear()
        cmdsql.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = firma
        cmdsql.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = nummer

        daokabpos_odbc = New System.Data.Odbc.OdbcDataAdapter
        daokabpos_odbc.SelectCommand = cmdsql
        dtokabpos = New DataTable

        Try
            daokabpos_odbc.Fill(dtokabpos)
            Return True
        Catch ex As Exception
            ret_dia = MessageBox.Show("okabpos: J=stop " & ex.Message, msgboxtitle, MessageBoxButtons.YesNo)
            If ret_dia = Windows.Forms.DialogResult.Yes Then System.Diagnostics.Debugger.Break()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills dtkabpot with the project's KABPOT rows and returns True, or False after the error
    ''' dialog; an empty result still counts as success.
    ''' </summary>
    Public Function kabpot_ora() As Boolean
        Dim ret_dia As MsgBoxResult
        Dim msg_style As MsgBoxStyle
        Dim msgboxtitle As String = "ORACLE-Datenzugriff-->Service:" & Service_ibs & " User:" & KA_BENUTZER

        cmdsql_ora = New OracleClient.OracleCommand
        cmdsql_ora.Connection = ibs_ORA
        cmdsql_ora.CommandText = "Select * from KABPOT where firma = :firma and projekt = :nummer"
        cmdsql_ora.Parameters.Clear()
        cmdsql_ora.Parameters.Add(":FIRMA", OracleClient.OracleType.Number).Value = firma
        cmdsql_ora.Parameters.Add(":nummer", OracleClient.OracleType.Char).Value = nummer


        dakabpot_ora = New OracleClient.OracleDataAdapter
        dakabpot_ora.SelectCommand = cmdsql_ora
        dakabpot_ora.MissingSchemaAction = MissingSchemaAction.AddWithKey
        dtkabpot = New DataTable

        Try
            dakabpot_ora.Fill(dtkabpot)
            Return True
        Catch ex As Exception
            msg_style = MsgBoxStyle.YesNo
            ret_dia = MsgBox("kabpot:  J=Stop " & ex.Message, msg_style, msgboxtitle)
            If ret_dia = MsgBoxResult.Yes Then System.Diagnostics.Debugger.Break()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' ODBC counterpart of kabpot_ora, with the same return rules and the same positional binding
    ''' of firma and nummer.
    ''' </summary>
    Public Function kabpot_odbc() As Boolean
        Dim ret_dia As System.Windows.Forms.DialogResult
        Dim msgboxtitle As String = "ODBC-Datenzugriff-->Service:" & Service_ibs & " User:" & KA_BENUTZER


        cmdsql = New System.Data.Odbc.OdbcCommand
        cmdsql.Connection = ibsODBC
        cmdsql.CommandText = "Select * from KABPOT where firma = ? and projekt = ?"

        cmdsql.Parameters.Clear()
        cmdsql.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = firma
        cmdsql.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = nummer

        dakabpot_odbc = New System.Data.Odbc.OdbcDataAdapter
        dakabpot_odbc.SelectCommand = cmdsql
        dakabpot_odbc.MissingSchemaAction = MissingSchemaAction.AddWithKey

        dtkabpot = New DataTable

        Try
            dakabpot_odbc.Fill(dtkabpot)
            Return True
        Catch ex As Exception
            ret_dia = MessageBox.Show("kabpot: J=stop " & ex.Message, msgboxtitle, MessageBoxButtons.YesNo)
            If ret_dia = Windows.Forms.DialogResult.Yes Then System.Diagnostics.Debugger.Break()
            Return False
        End Try
    End Function


End Class
