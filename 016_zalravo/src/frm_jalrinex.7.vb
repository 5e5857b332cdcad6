' Loads the project rows of KABPON, KABTL, kabekt and kabgoz for the current firma and nummer into
' DataTables, with one variant for an Oracle connection and one for ODBC, and both variants of a
' table fill the same DataTable field. Each loader builds a new command in a field shared by all
' loaders and binds it to an adapter that keeps its own reference to that command. kabpro_laden
' then copies form input into the rows of dtkabpro, and fertig reports the finished XML import
' through a chain of confirmation dialogs. The da84 functions read and write DA84 unit prices
' according to the three Boolean flags.
Imports System.Data.OracleClient
Imports System.Data.Odbc
Partial Public Class frm_jalrinex
    Inherits System.Windows.Forms.Form

    '================================================================== ODBC--Schnittstelle

    '================================================================== ODBC--Schnittstelle

    '================================================================== ORACLE--Schnittstelle

    Public da84_ep_POS As Boolean
    ''' <summary>
    ''' With da84_ep_POS, these flags decide what da84_einlesen reads and which branch of da84_in_DB
    ''' writes.
    ''' </summary>
    Public da84_ep_ekt As Boolean
    Public da84_ep_gew As Boolean

    ''' <summary>
    ''' Returns True when the fill succeeds and False after an error dialog, and in either case
    ''' dtkabpon is replaced by a new table.
    ''' </summary>
    Public Function kabpon_ora() As Boolean
        Dim fehlertext As String
        Dim titel As String
        Dim Frage As MsgBoxResult, style As MsgBoxStyle = MsgBoxStyle.YesNo
        ' The title names the service and user so that an error dialog shows which connection
        ' failed.
        titel = "ORACLE-Datenzugriff-->Service:" & Me.Service_ibs & " User:" & KA_BENUTZER
        cmdsql_ora = New OracleCommand
        cmdsql_ora.Connection = ibs_ORA
        ' Oracle binds parameters by name with a colon prefix, so the names added below must match
        ' the markers in the text.
        cmdsql_ora.CommandText = "Select * from KABPOn where firma = :firma " & _
                "and projekt = :nummer"
        cmdsql_ora.Parameters.Clear()
        ' firma is bound as a number and nummer as a fixed-length char to match the firma and
        ' projekt columns.
        cmdsql_ora.Parameters.Add(":FIRMA", OracleType.Number).Value = firma
        cmdsql_ora.Parameters.Add(":nummer", OracleType.Char).Value = nummer

        dakabpon_ora = New OracleDataAdapter
        dakabpon_ora.SelectCommand = cmdsql_ora
        ' AddWithKey loads primary key information with the schema, which a command builder needs
        ' to generate update statements on an adapter filled this way.
        dakabpon_ora.MissingSchemaAction = MissingSchemaAction.AddWithKey

        ' A new table on each call makes a repeated load replace earlier rows instead of adding to
        ' them.
        dtkabpon = New DataTable

        Try
            dakabpon_ora.Fill(dtkabpon)

            kabpon_ora = True
        Catch ex As Exception
            fehlertext = "kabpon: " & " J=Stop " & ex.Message
            ' The YesNo style lets the user choose Yes to reach the Stop statement, which halts in
            ' the debugger, while No only returns False.
            Frage = MsgBox(fehlertext, style, titel)
            If Frage = MsgBoxResult.Yes Then
                Stop
            End If
            Return False
        End Try

    End Function

    ''' <summary>
    ''' ODBC counterpart of kabpon_ora, filling the same dtkabpon through dakabpon_odbc.
    ''' </summary>
    Public Function kabpon_odbc() As Boolean
        Dim fehlertext As String
        Dim titel As String
        Dim Frage As DialogResult, style As MsgBoxStyle
        titel = "ODBC-Datenzugriff-->Service:" & Me.Service_ibs & " User:" & KA_BENUTZER
        cmdsql = New OdbcCommand
        cmdsql.Connection = ibsODBC
        ' ODBC uses positional ? markers, so the order of the Add calls below and not their names
        ' decides which value fills which marker: FIRMA first, then PROJEKT.
        cmdsql.CommandText = "Select * from KABPON where firma = ? " & _
                "and projekt = ?"
        cmdsql.Parameters.Clear()
        ' firma is bound as Int here, unlike the Number type on the Oracle path.
        cmdsql.Parameters.Add("FIRMA", OdbcType.Int).Value = firma
        cmdsql.Parameters.Add("PROJEKT", OdbcType.Char).Value = nummer

        dakabpon_odbc = New OdbcDataAdapter
        dakabpon_odbc.SelectCommand = cmdsql
        dakabpon_odbc.MissingSchemaAction = MissingSchemaAction.AddWithKey

        dtkabpon = New DataTable

        Try
            dakabpon_odbc.Fill(dtkabpon)

            kabpon_odbc = True
        Catch ex As Exception
            fehlertext = "kabpon: " & "J=stop " & ex.Message
            ' The error dialog uses MessageBox with Yes and No, and Yes reaches Stop as on the
            ' Oracle path.
            Frage = MessageBox.Show(fehlertext, titel, MessageBoxButtons.YesNo)
            If Frage = DialogResult.Yes Then
                Stop
            End If
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Same pattern as kabpon_ora for table KABTL, storing the adapter in dakabtl_ora and the rows
    ''' in dtkabtl.
    ''' </summary>
    Public Function kabtl_ora() As Boolean
        Dim fehlertext As String
        Dim titel As String
        Dim Frage As MsgBoxResult, style As MsgBoxStyle = MsgBoxStyle.YesNo
        titel = "ORACLE-Datenzugriff-->Service:" & Me.Service_ibs & " User:" & KA_BENUTZER
        cmdsql_ora = New OracleCommand
        cmdsql_ora.Connection = ibs_ORA
        cmdsql_ora.CommandText = "Select * from KABTL where firma = :firma " &
                "and projekt = :nummer"
        cmdsql_ora.Parameters.Clear()
        cmdsql_ora.Parameters.Add(":FIRMA", OracleType.Number).Value = firma
        cmdsql_ora.Parameters.Add(":nummer", OracleType.Char).Value = nummer

        dakabtl_ora = New OracleDataAdapter
        dakabtl_ora.SelectCommand = cmdsql_ora
        dakabtl_ora.MissingSchemaAction = MissingSchemaAction.AddWithKey

        dtkabtl = New DataTable

        Try
            dakabtl_ora.Fill(dtkabtl)

            kabtl_ora = True
        Catch ex As Exception
            fehlertext = "kabtl: " & " J=Stop " & ex.Message
            Frage = MsgBox(fehlertext, style, titel)
            If Frage = MsgBoxResult.Yes Then
                Stop
            End If
            Return False
        End Try

    End Function

    ''' <summary>
    ''' ODBC version of kabtl_ora, filling the same dtkabtl.
    ''' </summary>
    Public Function kabtl_odbc() As Boolean
        Dim fehlertext As String
        Dim titel As String
        Dim Frage As DialogResult, style As MsgBoxStyle
        titel = "ODBC-Datenzugriff-->Service:" & Me.Service_ibs & " User:" & KA_BENUTZER
        cmdsql = New OdbcCommand
        cmdsql.Connection = ibsODBC
        cmdsql.CommandText = "Select * from KABTL where firma = ? " & _
                "and projekt = ?"
        cmdsql.Parameters.Clear()
        cmdsql.Parameters.Add("FIRMA", OdbcType.Int).Value = firma
        cmdsql.Parameters.Add("PROJEKT", OdbcType.Char).Value = nummer

        dakabtl_odbc = New OdbcDataAdapter
        dakabtl_odbc.SelectCommand = cmdsql
        dakabtl_odbc.MissingSchemaAction = MissingSchemaAction.AddWithKey

        dtkabtl = New DataTable

        Try
            dakabtl_odbc.Fill(dtkabtl)

            kabtl_odbc = True
        Catch ex As Exception
            fehlertext = "kabtl: " & "J=stop " & ex.Message
            Frage = MessageBox.Show(fehlertext, titel, MessageBoxButtons.YesNo)
            If Frage = DialogResult.Yes Then
                Stop
            End If
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Loads kabekt rows into dtkabEKT, with the same binding and error handling as the other
    ''' Oracle loaders.
    ''' </summary>
    Public Function kabekt_ora() As Boolean
        Dim fehlertext As String
        Dim titel As String
        Dim Frage As MsgBoxResult, style As MsgBoxStyle = MsgBoxStyle.YesNo
        titel = "ORACLE-Datenzugriff-->Service:" & Me.Service_ibs & " User:" & KA_BENUTZER
        cmdsql_ora = New OracleCommand
        cmdsql_ora.Connection = ibs_ORA
        cmdsql_ora.CommandText = "Select * from kabekt where firma = :firma " &
                "and projekt = :nummer"
        cmdsql_ora.Parameters.Clear()
        cmdsql_ora.Parameters.Add(":FIRMA", OracleType.Number).Value = firma
        cmdsql_ora.Parameters.Add(":nummer", OracleType.Char).Value = nummer

        dakabEKT_ora = New OracleDataAdapter
        dakabEKT_ora.SelectCommand = cmdsql_ora
        dakabEKT_ora.MissingSchemaAction = MissingSchemaAction.AddWithKey

        dtkabEKT = New DataTable

        Try
            dakabEKT_ora.Fill(dtkabEKT)

            kabekt_ora = True
        Catch ex As Exception
            fehlertext = "kabekt: " & " J=Stop " & ex.Message
            Frage = MsgBox(fehlertext, style, titel)
            If Frage = MsgBoxResult.Yes Then
                Stop
            End If
            Return False
        End Try

    End Function

    ''' <summary>
    ''' ODBC version of kabekt_ora, with FIRMA bound before PROJEKT to match the marker order.
    ''' </summary>
    Public Function kabekt_odbc() As Boolean
        Dim fehlertext As String
        Dim titel As String
        Dim Frage As DialogResult, style As MsgBoxStyle
        titel = "ODBC-Datenzugriff-->Service:" & Me.Service_ibs & " User:" & KA_BENUTZER
        cmdsql = New OdbcCommand
        cmdsql.Connection = ibsODBC
        cmdsql.CommandText = "Select * from kabekt where firma = ? " & _
                "and projekt = ?"
        cmdsql.Parameters.Clear()
        cmdsql.Parameters.Add("FIRMA", OdbcType.Int).Value = firma
        cmdsql.Parameters.Add("PROJEKT", OdbcType.Char).Value = nummer

        dakabEKT_odbc = New OdbcDataAdapter
        dakabEKT_odbc.SelectCommand = cmdsql
        dakabEKT_odbc.MissingSchemaAction = MissingSchemaAction.AddWithKey

        dtkabEKT = New DataTable

        Try
            dakabEKT_odbc.Fill(dtkabEKT)

            kabekt_odbc = True
        Catch ex As Exception
            fehlertext = "kabekt: " & "J=stop " & ex.Message
            Frage = MessageBox.Show(fehlertext, titel, MessageBoxButtons.YesNo)
            If Frage = DialogResult.Yes Then
                Stop
            End If
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Loads kabgoz rows into dtkabgoz through dakabgoz_ora.
    ''' </summary>
    Public Function kabgoz_ora() As Boolean
        Dim fehlertext As String
        Dim titel As String
        Dim Frage As MsgBoxResult, style As MsgBoxStyle = MsgBoxStyle.YesNo
        titel = "ORACLE-Datenzugriff-->Service:" & Me.Service_ibs & " User:" & KA_BENUTZER
        cmdsql_ora = New OracleCommand
        cmdsql_ora.Connection = ibs_ORA
        cmdsql_ora.CommandText = "Select * from kabgoz where firma = :firma " &
                "and projekt = :nummer"
        cmdsql_ora.Parameters.Clear()
        cmdsql_ora.Parameters.Add(":FIRMA", OracleType.Number).Value = firma
        cmdsql_ora.Parameters.Add(":nummer", OracleType.Char).Value = nummer

        dakabgoz_ora = New OracleDataAdapter
        dakabgoz_ora.SelectCommand = cmdsql_ora
        dakabgoz_ora.MissingSchemaAction = MissingSchemaAction.AddWithKey

        dtkabgoz = New DataTable

        Try
            dakabgoz_ora.Fill(dtkabgoz)

            kabgoz_ora = True
        Catch ex As Exception
            fehlertext = "kabgoz: " & " J=Stop " & ex.Message
            Frage = MsgBox(fehlertext, style, titel)
            If Frage = MsgBoxResult.Yes Then
                Stop
            End If
            Return False
        End Try

    End Function

    ''' <summary>
    ''' ODBC version of kabgoz_ora, writing into the same dtkabgoz.
    ''' </summary>
    Public Function kabgoz_odbc() As Boolean
        Dim fehlertext As String
        Dim titel As String
        Dim Frage As DialogResult, style As MsgBoxStyle
        titel = "ODBC-Datenzugriff-->Service:" & Me.Service_ibs & " User:" & KA_BENUTZER
        cmdsql = New OdbcCommand
        cmdsql.Connection = ibsODBC
        cmdsql.CommandText = "Select * from kabgoz where firma = ? " & _
                "and projekt = ?"
        cmdsql.Parameters.Clear()
        cmdsql.Parameters.Add("FIRMA", OdbcType.Int).Value = firma
        cmdsql.Parameters.Add("PROJEKT", OdbcType.Char).Value = nummer

        dakabgoz_odbc = New OdbcDataAdapter
        dakabgoz_odbc.SelectCommand = cmdsql
        dakabgoz_odbc.MissingSchemaAction = MissingSchemaAction.AddWithKey

        dtkabgoz = New DataTable

        Try
            dakabgoz_odbc.Fill(dtkabgoz)

            kabgoz_odbc = True
        Catch ex As Exception
            fehlertext = "kabgoz: " & "J=stop " & ex.Message
            Frage = MessageBox.Show(fehlertext, titel, MessageBoxButtons.YesNo)
            If Frage = DialogResult.Yes Then
                Stop
            End If
            Return False
        End Try

    End Function

    '================================================================== ORACLE- und ODBC Schnittstelle

    '================================================================== einlesen der Daten in DATATABLES

    '================================================================== neue Daten in DATATABLES
    Public Function kabpro_laden() As Boolean
        ' Overwrites header fields of every row in dtkabpro from the form. It returns False only
        ' when the user cancels an OZ mask conflict, and by then earlier columns of that row have
        ' already been changed.
        Dim DR As DataRow
        For Each DR In dtkabpro.Rows
            ' Mid with a length beyond the text returns the whole text, so the short name is cut
            ' only when it is longer than 15 characters.
            DR("KUERZEL") = Mid(Me.tb_proj_kuerzel.Text, 1, 15)
            ' The length is capped at 50 before Mid, so a 73-character description stores its
            ' first 50 characters and a 20-character one stores all 20.
            len = tb_proj_bez.Text.Length
            If len > 50 Then len = 50
            DR("KUBEZ1") = Mid(Me.tb_proj_bez.Text, 1, len)
            len = tb_BoQ_Art.Text.Length
            If len > 50 Then len = 50
            DR("KUBEZ2") = Mid(Me.tb_BoQ_Art.Text, 1, len)
            ' DateDiff counts days from today to the submission date, which is negative for past
            ' dates. A date 20 days ago gives -20, which is below -14, so the date is cleared and
            ' not written, while a date 10 days ago gives -10 and is stored with its time.
            If submissions_datum <> Nothing Then
                Dim differenz As Integer = DateDiff(DateInterval.Day, Today, submissions_datum)
                If differenz < -14 Then
                    submissions_datum = Nothing
                Else
                    DR("SUBMISSION") = submissions_datum
                    DR("UHRZEIT") = submissions_zeit
                End If
            End If

            ' When merging into existing positions, the stored mask (right-trimmed of padding) is
            ' compared with the mask in the text box, and a difference needs explicit
            ' confirmation.
            If kabpos_merge Then
                Dim os_zeile As String = RTrim(DR.Item("OZ_MASKE").ToString)
                If os_zeile <> Me.tb_ozm.Text Then
                    Dim text_box_msg As String
                    text_box_msg = "Die vorhandenen Positionen haben eine " & vbCrLf & _
                    "andere" & vbTab & "OZ-Maske: " & os_zeile & vbCrLf & _
                    "Aktuelle" & vbTab & "OZ-Maske: " & Me.tb_ozm.Text & vbCrLf & vbCrLf & _
                    "OK schreibt die Positionen in das Projekt, " & _
                    "Abbrechen nicht !!"
                    Dim z As DialogResult = _
                    MessageBox.Show(text_box_msg, Me.Text, MessageBoxButtons.OKCancel, _
                     MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    ' Cancel stops the whole load and skips the remaining rows, and the caller
                    ' gets False.
                    If z = Windows.Forms.DialogResult.Cancel Then
                        Return False
                    End If
                End If
            End If
            ' OZ_MASKE comes from the text box, while the per-level digit columns below come from
            ' the oz_maske field.
            DR("OZ_MASKE") = Me.tb_ozm.Text

            ' Characters 1 to 6 of oz_maske map to levels S5 down to S1 and then the position
            ' part, so a mask of "112241" puts "1" into S5 and "1" into the position column.
            DR("OZ_S5_STELLEN") = Mid(oz_maske, 1, 1)
            DR("OZ_S4_STELLEN") = Mid(oz_maske, 2, 1)
            DR("OZ_S3_STELLEN") = Mid(oz_maske, 3, 1)
            DR("OZ_S2_STELLEN") = Mid(oz_maske, 4, 1)
            DR("OZ_S1_STELLEN") = Mid(oz_maske, 5, 1)
            DR("OZ_PO_STELLEN") = Mid(oz_maske, 6, 1)
            ' The seventh character is used only when OZ_index is positive, and otherwise the
            ' index column is set to 0 even if the mask has a seventh character.
            If OZ_index > 0 Then
                DR("OZ_IX_STELLEN") = Mid(oz_maske, 7, 1)
            Else
                DR("OZ_IX_STELLEN") = 0
            End If

        Next
        Return True
    End Function

    ''' <summary>
    ''' Summarises the import and returns the result of the last dialog shown, where Cancel in any
    ''' of the first three dialogs returns at once and no later checks run.
    ''' </summary>
    Public Function fertig() As Windows.Forms.DialogResult
        Dim text_box_msg As String
        Dim art_liste As String
        Dim s As Integer
        Dim x As Windows.Forms.DialogResult
        Dim fertig_zeit As DateTime = Now
        Dim sx As String
        xml_lesen = Now.Subtract(beginn)
        ' The rate is records per second times 60, so 3000 records read in 40 seconds gives 3000 /
        ' 40 * 60 = 4500 per minute.
        s = CInt(kabpos_anz / xml_lesen.TotalSeconds * 60)

        sx = "ca. " & s & " Sätze je Min. eingelesen."
        ' The source label only changes the wording of the prompt, "per ODBC" or an arrow.
        Dim quelle As String = IIf(ODBC, " per ODBC ", "->")
        art_liste = ""

        text_box_msg = "Einlesen der GAEB-2000 XML-Datei ist beendet ! " & vbCrLf & _
        sx & vbCrLf & _
        "insgesamt: " & kabpos_anz & " Sätze, davon: " & _
        positionen_anz & " Positionen" & vbCrLf & vbCrLf & _
        "OK schreibt die Positionen" & quelle & "in das Projekt, Abbrechen nicht !!"

        ' The missing-type note is added only when pos_arten_fehlen_anz is positive.
        If pos_arten_fehlen_anz > 0 Then
            text_box_msg &= vbCrLf & "mit " & pos_art_anz & " verschiedenen Positionsarten" & _
                            vbCrLf & "in " & positionen_mit_posart_fehlt & " Positionen fehlt die Positionsart !"
        End If

        x = MessageBox.Show(text_box_msg, Me.Text, _
                       MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        If x = Windows.Forms.DialogResult.Cancel Then
            Return x
        Else
            ' Every level from 1 to stufen - 1 must hold at least one entry, and a level with zero
            ' entries marks the numbering as not continuous.
            If Me.stufen > 0 Then
                'ermittle die unbelegten Fehlstufen
                Dim y As Integer = 0
                Dim b As Integer = Me.stufen - 1
                Dim durchgehend As Boolean = True
                Dim obligo As String = ":keine Stufen"
                Dim unbelegte As Integer = 0
                For y = 1 To b
                    If stufen_anzahl(y) = 0 Then durchgehend = False
                Next
                If Not durchgehend Then
                    Dim staf As String
                    ' The list is built from S1 upward and each higher level is put in front, so
                    ' with stufen = 4 and counts 12, 0 and 5 it reads "S3:5", "S2:keine Stufen",
                    ' "S1:12", separated by tabs.
                    staf = IIf(stufen_anzahl(1) > 0, "S1:" & stufen_anzahl(1), "S1" & obligo)
                    If b > 1 Then staf = IIf(stufen_anzahl(2) > 0, "S2:" & stufen_anzahl(2), "S2" & obligo) & vbTab & staf
                    If b > 2 Then staf = IIf(stufen_anzahl(3) > 0, "S3:" & stufen_anzahl(3), "S3" & obligo) & vbTab & staf
                    If b > 3 Then staf = IIf(stufen_anzahl(4) > 0, "S4:" & stufen_anzahl(4), "S4" & obligo) & vbTab & staf
                    If b > 4 Then staf = IIf(stufen_anzahl(5) > 0, "S5:" & stufen_anzahl(5), "S5" & obligo) & vbTab & staf
                    text_box_msg = "Es liegen unbelegte Fehlstufen vor!!." & vbCrLf &
"Vermutlich ist die OZ-Maske falsch definiert ! " & vbCrLf &
"==================================" & vbCrLf & staf &
                    vbCrLf & "==================================" & vbCrLf & "-->Die OZ-Maske sollte evtl. angepasst werden...<--" & vbCrLf &
                    vbCrLf & "Dazu die Datei per E-Mail an lv-support@example.example senden " & vbCrLf &
                    "Trotzdem schreiben ? -->OK schreibt die Positionen in das Projekt, " & _
                    "Abbrechen nicht-->Email !!"
                    ' Cancel here returns before the position-type and lump-sum checks run.
                    x = MessageBox.Show(text_box_msg, Me.Text, _
                       MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    If x = Windows.Forms.DialogResult.Cancel Then Return x
                End If
            End If
            Dim i As Integer = 0
            Dim j = 0
            Try
                ' A single-entry array gives that entry without a trailing ";", while longer
                ' arrays join every entry with ";". In VB an empty string equals Nothing, so empty
                ' entries are not counted in j.
                If pos_arten_fehlen.Length = 1 Then
                    art_liste = pos_arten_fehlen(i)
                    If pos_arten_fehlen(i) <> Nothing Then j = 1
                    Exit Try
                End If
                ' Any exception in this block is swallowed and leaves j as far as it got, and with
                ' j at zero no position-type message is shown.
                For i = 0 To pos_arten_fehlen.Length - 1
                    If pos_arten_fehlen(i) <> Nothing Then
                        art_liste = art_liste & pos_arten_fehlen(i) & ";"
                        j += 1
                    End If
                Next

            Catch ex As Exception

            End Try

            'Positionsart fehlt
            If j > 0 Then
                text_box_msg = "Die folgenden Positionsarten wurden eingelesen: " & art_liste &
                              vbCrLf & "UND müssen im Projekt (113-->Positionsverwaltung) angepasst werden !!!"
                ' The result of this dialog is not tested, but it becomes the return value unless
                ' the lump-sum dialog below replaces it.
                x = MessageBox.Show(text_box_msg, Me.Text, _
                       MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                ' The loop runs pos_arten_fehlen_anz times and leaves the counter at zero, and it
                ' calls Show on frm_posart on each pass while pos_art_fehlt is set.
                While pos_arten_fehlen_anz > 0
                    pos_arten_fehlen_anz -= 1
                    If pos_art_fehlt Then frm_posart.Show()
                End While
            End If

            'Mengen = 0,0 bei Pauschalposition
            If pos_lv_menge_null_psch <> 0 Then
                ' This reports how many lump-sum positions were read with quantity zero and were
                ' changed to 1.00, and then shows the bt_S_P button.
                text_box_msg = "Es sind " & pos_lv_menge_null_psch.ToString & " Pauschalposition " & _
                 "mit Menge = 0,0 eingelesen worden. " & vbCrLf & "bei " & _
                 "diesen Positionen wurde die Menge in 1,00 geändert !"
                x = MessageBox.Show(text_box_msg, Me.Text, _
                       MessageBoxButtons.OK, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                bt_S_P.Visible = True
            End If
            ' warten holds the time spent in these dialogs since fertig_zeit, and schreiben marks
            ' the start of the write phase.
            warten = Now.Subtract(fertig_zeit)
            schreiben = Now

        End If
        Return x
    End Function


    '================================================================== Daumen
    Public Function da84_einlesen() As Boolean
        ' The result comes from TL_EKT_GOZ_lesen, which is called once per set flag. With neither
        ' flag set, the function returns the Boolean default False.
        If da84_ep_ekt Then
            Dim Lesen As Boolean = TL_EKT_GOZ_lesen()
            da84_einlesen = Lesen
        End If
        If da84_ep_gew Then
            Dim Lesen As Boolean = TL_EKT_GOZ_lesen()
            ' The second read decides the result only when the first did not run or returned True.
            ' With both flags, reads of True then False give False, and a first False stays False.
            If Not da84_ep_ekt OrElse da84_einlesen Then da84_einlesen = Lesen
        End If
    End Function


    '================================================================== DA84-Einheitspreise und Gewerte der TL einfügen
    Public Function da84_in_DB() As Boolean

        If da84_ep_gew Then Stop


        ' Only the position flag leads to a write here, and Me.ora picks the Oracle or the ODBC
        ' writer. If the flag is clear, the result is False.
        If da84_ep_POS Then
            If Me.ora Then
                da84_in_DB = ibs_upd_KABPOS_EP84_ORA()
            Else
                da84_in_DB = ibs_upd_KABPOS_EP84_ODBC()
            End If
        End If
        If da84_ep_ekt Then Stop

    End Function
    '================================================================== DA84-Einheitspreise aus der Datei einfügen
    Public Function ibs_upd_KABPOS_EP84_ORA() As Boolean
        Dim fehlertext As String
        Dim titel As String
        Dim Frage As MsgBoxResult, style As MsgBoxStyle

        titel = "ORACLE-->Schreiben der DA84 - EP'S in Positionen -->Service:" & _
        Me.Service_ibs & " User:" & KA_BENUTZER
        ' OkCancel (1) Or AbortRetryIgnore (2) gives 3, the value of YesNoCancel, and
        ' DefaultButton2 makes No the default, so the error dialog shows Yes, No and Cancel.
        style = MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.DefaultButton2

        ' The builder generates insert, update and delete commands from the select command of
        ' dakabpos_ora, so that adapter must already hold a select that returns the key columns.
        cmdbuilder_ora = New OracleCommandBuilder
        cmdbuilder_ora.DataAdapter = dakabpos_ora
        Try
            ' Update sends only the rows whose RowState marks them as added, changed or deleted in
            ' dtkabpos.
            dakabpos_ora.Update(dtkabpos)
            Return True
        Catch ex As Exception
            ' ORA-00001 is Oracle's unique constraint violation, so duplicate position numbers get
            ' a readable message in place of the raw driver text.
            If ex.Message Like "*ORA-00001*" Then
                fehlertext = "Es existieren Positionen mit gleicher Nummer --> " & vbCrLf & "Doppelte Positionen können nicht eingefügt werden !!!"
            Else
                fehlertext = ex.Message
            End If
            Frage = MsgBox("kabpos: " & " J=Stop " & " " & fehlertext, style, titel)
            If Frage = MsgBoxResult.Yes Then
                Stop
            End If
            Return False
        End Try

    End Function

    Public Function ibs_upd_KABPOS_EP84_ODBC() As Boolean
        Dim titel As String
        Dim Frage As MsgBoxResult, style As MsgBoxStyle

        titel = "ORACLE-->Schreiben der DA84 - EP'S in Positionen -->Service:" & _
                Me.Service_ibs & " User:" & KA_BENUTZER
        style = MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.DefaultButton2


    End Function


End Class
