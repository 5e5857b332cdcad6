' Validates a GAEB XML input file against its schema, opens the ibs database and writes the
' project data back to it, over either OracleClient or ODBC as chosen by the shared ora flag.
' ibs_db_connect chooses the connection; the Pos_Poa_lesen and TL_EKT_GOZ_lesen readers and
' Daten_in_DB_XML_ZIP pick their Oracle or ODBC variant by the same flag, so it must not change
' between connecting and writing. Each write pass saves its tables in a fixed order through
' command builders and stops at the first failed table. Debug and RTF trace output go to VB file
' numbers 2 and 3, opened by deb_tr_open.
Imports System.Xml
Imports System.Xml.Schema
Imports System.IO
Imports fin = System.Diagnostics.FileVersionInfo
Imports System.Data.OracleClient

Partial Public Class frm_jalrinex
    Inherits System.Windows.Forms.Form

    'trace and control 
    'Ubergabe von der Komandozeile

    Public conn_string_ibs As String
    'For pwd

    Private ibsODBC As System.Data.Odbc.OdbcConnection

    ''' <summary>
    ''' Set by ibsora_conn and used as the connection for the KABPRO and KAVOR selects in
    ''' ibs_update_ora, so a connect must run before that update.
    ''' </summary>
    Public ibs_ORA As System.Data.OracleClient.OracleConnection

    'Für kabpro
    'kavor

    'Für kabpoa
    'Für kabpos

    'Für kabpot
    'Für kabpon

    'Debug Modus 

    'Function benutzer auswerten und Gaeb-Daten prüfen
    Public Function gaeb_pruefung(ByVal _jalrinex_path As String, ByVal _jalrinex_xsd As String) As Boolean

        Try
Code:
            Dim settings As XmlReaderSettings = New XmlReaderSettings
            ' The schema is registered for the GAEB DA XML 2004/07 namespace, so only elements in
            ' that namespace are checked against _jalrinex_xsd.
            settings.Schemas.Add("http://www.gaeb.de/GAEB_DA_XML/200407", _jalrinex_xsd)
            settings.ValidationType = ValidationType.Schema

            Dim doc As XmlDocument = New XmlDocument()
            ' Because the reader validates while loading and no handler is attached to the
            ' settings, the first schema error throws here and lands in the Catch below.
            Using reader As XmlReader = XmlReader.Create(_jalrinex_path, settings)
                doc.Load(reader)
            End Using

            ' After a clean load, Validate re-checks the whole document through this handler;
            ' since the handler only shows messages, errors found here do not change the True
            ' result.
            Dim eventHandler As System.Xml.Schema.ValidationEventHandler = AddressOf ValidationEventHandler

            doc.Validate(eventHandler)
            Return True

        Catch ex As Exception
            ' Any failure (missing file, bad XML, schema error) lets the user decide: Yes
            ' continues as if the check passed, No returns False so the caller can abort.
            Dim n As DialogResult = MessageBox.Show(ex.Message & vbNewLine & "Weiter oder Abbruch", "Überprüfung der Gaeb-Eingabedatei: " & _jalrinex_path, MessageBoxButtons.YesNo)
            If n = Windows.Forms.DialogResult.Yes Then
                Return True
            Else
                Return False

            End If

        End Try
    End Function

    ''' <summary>
    ''' Shows one message box per reported error or warning and lets validation carry on; Severity
    ''' has only these two values, so every event is shown.
    ''' </summary>
    Shared Sub ValidationEventHandler(ByVal sender As Object, ByVal e As ValidationEventArgs)
        Select Case e.Severity
            Case XmlSeverityType.Error
                MessageBox.Show("Fehler :" & e.Message)
            Case XmlSeverityType.Warning
                MessageBox.Show("Warnung :" & e.Message)
        End Select
    End Sub

    '****************************** RTF-File management***************************
    Public Function deb_tr_open() As Boolean
        ' File number 2 is opened only when at least one debug flag is set; deb_tr_close uses the
        ' same condition to decide whether to close it.
        If deb Or deb_phaseSTUFE Or deb_phaseOZ Or deb_phasePOS Or deb_phasePOSTEXT Or deb_phaseSTUFETEXT Or deb_phaseVORTEXT Or deb_rtf_umsetzen Then
            Try
                FileOpen(2, jalrinex_Pfad & "ok.txt", OpenMode.Output)
            Catch ex As Exception
                ' If the debug file cannot be created, all debug flags are cleared so the
                ' condition in deb_tr_close is False and file number 2 is not closed without
                ' having been opened.
                deb = False
                deb_phaseSTUFE = False
                deb_phaseOZ = False
                deb_phasePOS = False
                deb_phasePOSTEXT = False
                deb_phaseSTUFETEXT = False
                deb_phaseVORTEXT = False
                deb_rtf_umsetzen = False
            End Try
        End If
        If rtf_trace Then
            ' The RTF trace is opened on file number 3 outside any Try, so a failure to create
            ' rtf.txt propagates to the caller.
            FileOpen(3, jalrinex_Pfad & "rtf.txt", OpenMode.Output)
        End If

    End Function

    Public Function deb_tr_close() As Boolean

        If deb Or deb_phaseSTUFE Or deb_phaseOZ Or deb_phasePOS Or deb_phasePOSTEXT Or deb_phaseSTUFETEXT Or deb_phaseVORTEXT Or deb_rtf_umsetzen Then
            FileClose(2)
        End If

    End Function

    '********************************************************************************

    ''' <summary>
    ''' Opens the ibs database over the access chosen by the ASN entry or parameter 5: OracleClient
    ''' when ora is set, ODBC otherwise. _ok tells GAEB whether the connection is open.
    ''' </summary>
    Public Sub ibs_db_connect(ByRef _ok As Boolean)
        ' ora decides the access path for the whole run; the read and write functions below branch
        ' on the same flag and use the matching connection.
        If ora Then
            _ok = ibsora_conn()
        Else
            _ok = ibs_odbc_conn()
        End If
    End Sub

    ''' <summary>
    ''' Builds the connection string with OracleConnectionStringBuilder from Service_ibs,
    ''' KA_BENUTZER and pwd, replaces ibs_ORA with a new connection and returns whether Open
    ''' succeeded; on failure the message box is shown and False is returned whatever button is
    ''' pressed.
    ''' </summary>
    Public Function ibsora_conn() As Boolean
E_Code:
        Dim MsgTitel As String = "ORACLE-Datenzugriff-->Service:" & Service_ibs & " User:" & KA_BENUTZER
        Dim Style4Button As MsgBoxStyle = MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.DefaultButton2  ' Konstanten anschauen ctrl + J
        Dim msgres As MsgBoxResult
        oradb = "Data Source=" & Service_ibs & ";User ID=" & KA_BENUTZER & ";Password=" & pwd
        Dim connStringBuilder As OracleConnectionStringBuilder = New OracleConnectionStringBuilder
        connStringBuilder.Item("Data Source") = Service_ibs
        connStringBuilder.Item("User ID") = KA_BENUTZER
        connStringBuilder.Item("Password") = pwd
        ibs_ORA = New OracleConnection(connStringBuilder.ConnectionString)
        Try
            ibs_ORA.Open()
            Return True
        Catch ex As Exception
            msgres = MsgBox("ORACLE-Datenbank öffnen: " & ex.Message, Style4Button, MsgTitel)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Connects through a user DSN named Service_ibs; on failure the message explains which DSN and
    ''' network name have to be set up.
    ''' </summary>
    Public Function ibs_odbc_conn() As Boolean
E_Code:
        Dim MsgTitel As String = "ODBC-Datenzugriff-->Service:" & Service_ibs & " User:" & KA_BENUTZER
        Dim Msg As String
        Msg = "als Admin installieren : ODBC-Datenquellen-->Benutzer-DSN-->Name(Data source Name) =" & Chr(34) & Service_ibs & Chr(34) & Chr(13) & Chr(10) & _
            " Network Name: " & Chr(34) & conn_string_ibs & Chr(34) & " !!" & Chr(13) & Chr(10)
        Dim Style4Button As MsgBoxStyle = MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.DefaultButton2  ' Konstanten anschauen ctrl + J
        Dim msgres As MsgBoxResult

        ibsODBC = New System.Data.Odbc.OdbcConnection("uid=" & KA_BENUTZER & ";dsn=" & Service_ibs & ";pwd=" & pwd)
        Try
            ibsODBC.Open()
            Return True
        Catch ex As Exception
            msgres = MsgBox("ODBC-Datenbank connect: " & Chr(13) & Chr(10) & ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & Msg, Style4Button, MsgTitel)
            ' Yes halts in the debugger; any other answer ends the function without an explicit
            ' Return, so the Boolean result is False.
            If msgres = MsgBoxResult.Yes Then Stop : Return False
        End Try

    End Function


    '******************************************************************************
    '******* schreiben der Datenbank-Daten und der import-target-file XMl	********
    '*** soll nur geschehen, wenn es ohne Probleme mit der Datenbank weitergeht*****
    '******************************************************************************
    Public Function Daten_in_DB_XML_ZIP() As Boolean
        ' The ZIP step runs only when the database write succeeded and g2000test_proto is set;
        ' g2000test_schreiben is set before zip_x8x is called.
        Dim _ok As Boolean
        If ora Then
            _ok = ibs_update_ora()
        Else
            _ok = ibs_update_odbc()
        End If
        If _ok And g2000test_proto Then
            g2000test_schreiben = True
            zip_x8x(arguments)
        End If

        Return _ok

    End Function
    '******************************************************************************
    '************************updates in die Datenbanken****************************
    '******************************************************************************
    Public Function ibs_update_ora() As Boolean
E_Code:
        Dim MsgTitel As String = "ORACLE-->Schreiben der Projektdaten -->Service:" & Service_ibs & " User:" & KA_BENUTZER
        Dim Style4Button As MsgBoxStyle = MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.DefaultButton2  ' Konstanten anschauen ctrl + J

        Dim msgerr As String

        Dim _ok As Boolean

        ' KABPRO is re-read for the current firma and nummer so that kabpro_laden can work on that
        ' project row and the adapter can write it back.
        cmdsql_ora = New OracleCommand
        cmdsql_ora.Connection = ibs_ORA
        cmdsql_ora.CommandText = "Select * from KABPRO where firma = :firma and nummer = :nummer"
        cmdsql_ora.Parameters.Clear()
        cmdsql_ora.Parameters.Add(":FIRMA", OracleClient.OracleType.Number).Value = firma
        cmdsql_ora.Parameters.Add(":NUMMER", OracleClient.OracleType.VarChar).Value = nummer

        dakabpro_ora = New OracleDataAdapter
        dakabpro_ora.SelectCommand = cmdsql_ora

        dtkabpro = New DataTable
        Try
            ' A failed fill only shows a message; kabpro_laden then runs on whatever the table
            ' holds, possibly no rows, and its result decides whether to go on.
            dakabpro_ora.Fill(dtkabpro)
        Catch ex As Exception
            Dim r As MsgBoxResult
            r = MsgBox("kabpro:  J=Stop" & ex.Message, Style4Button, MsgTitel)
            If r = MsgBoxResult.Yes Then Stop
        End Try
        _ok = kabpro_laden()
        If Not _ok Then Return False

        ' A fresh OracleCommandBuilder is attached to each adapter so that Update can generate the
        ' insert, update and delete commands from that adapter's select command.
        cmdbuilder_ora = New OracleCommandBuilder
        cmdbuilder_ora.DataAdapter = dakabpro_ora
        Try
            dakabpro_ora.Update(dtkabpro)
        Catch ex As Exception
            msgerr = ex.Message
            Return False
        End Try

        ' The detail tables are saved in the order kabpoa, kabpos, okabpos, kabpot, kabpon; the
        ' first failure returns False and the tables after it are not written.
        cmdbuilder_ora = New OracleCommandBuilder
        cmdbuilder_ora.DataAdapter = dakabpoa_ora
        Try
            dakabpoa_ora.Update(dtkabpoa)
        Catch ex As Exception
            Dim r As MsgBoxResult
            ' ORA-00001 is Oracle's unique-constraint violation, shown to the user as a
            ' duplicate-number message instead of the raw text.
            If ex.Message Like "*ORA-00001*" Then
                msgerr = "Es existieren Positionsarten mit gleicher Nummer --> Doppelt !!!"
            Else
                msgerr = ex.Message
            End If
            r = MsgBox("kabpoa:  J=Stop  " & msgerr, Style4Button, MsgTitel)
            If r = MsgBoxResult.Yes Then Stop
            Return False
        End Try

        cmdbuilder_ora = New OracleCommandBuilder
        cmdbuilder_ora.DataAdapter = dakabpos_ora
        Try
            dakabpos_ora.Update(dtkabpos)
        Catch ex As Exception
            Dim r As MsgBoxResult
            If ex.Message Like "*ORA-00001*" Then
                msgerr = "Es existieren Positionen mit gleicher Nummer --> Doppelte Positionen können nicht eingefügt werden !!!"
            Else
                msgerr = ex.Message
            End If
            r = MsgBox("kabpos:  J=Stop  " & msgerr, Style4Button, MsgTitel)
            If r = MsgBoxResult.Yes Then Stop
            Return False
        End Try
        cmdbuilder_ora = New OracleCommandBuilder
        cmdbuilder_ora.DataAdapter = daokabpos_ora
        Try
            daokabpos_ora.Update(dtokabpos)
        Catch ex As Exception
            Dim r As MsgBoxResult
            If ex.Message Like "*ORA-00001*" Then
                msgerr = "Es existieren Positionstexte mit gleicher Nummer --> Doppelte Positionen können nicht eingefügt werden !!!"
            Else
                msgerr = ex.Message
            End If
            r = MsgBox("okabpos:  J=Stop  " & msgerr, Style4Button, MsgTitel)
            If r = MsgBoxResult.Yes Then Stop
            Return False
        End Try

        cmdbuilder_ora = New OracleCommandBuilder
        cmdbuilder_ora.DataAdapter = dakabpot_ora
        Try
            dakabpot_ora.Update(dtkabpot)
        Catch ex As Exception
            Dim r As MsgBoxResult
            If ex.Message Like "*ORA-00001*" Then
                msgerr = "Es existieren Textergänzungen mit gleicher Nummer --> Doppelte Positionen können nicht eingefügt werden !!!"
            Else
                msgerr = ex.Message
            End If
            r = MsgBox("kabpot:  J=Stop  " & msgerr, Style4Button, MsgTitel)
            If r = MsgBoxResult.Yes Then Stop
            Return False
        End Try

        cmdbuilder_ora = New OracleCommandBuilder
        cmdbuilder_ora.DataAdapter = dakabpon_ora
        Try
            dakabpon_ora.Update(dtkabpon)
        Catch ex As Exception
            Dim r As MsgBoxResult

            If ex.Message Like "*ORA-00001*" Then
                msgerr = "Es existieren Notizen bzw. Hinweise mit gleicher Nummer --> Doppelte Positionen können nicht eingefügt werden !!!"
            Else
                msgerr = ex.Message
            End If
            r = MsgBox("kabpon:  J=Stop  " & msgerr, Style4Button, MsgTitel)
            If r = MsgBoxResult.Yes Then Stop
            Return False
        End Try
        cmdsql_ora = New OracleCommand
        cmdsql_ora.Connection = ibs_ORA
        ' The KAVOR row is selected by the fixed program name KABDT111 and the fixed user MUSTER,
        ' not by KA_BENUTZER.
        cmdsql_ora.CommandText = "Select * from KAVOR where  programm = :programm and benutzer = :benutzer "
        cmdsql_ora.Parameters.Clear()
        cmdsql_ora.Parameters.Add(":programm", OracleClient.OracleType.Char).Value = "KABDT111"
        cmdsql_ora.Parameters.Add(":benutzer", OracleClient.OracleType.Char).Value = "MUSTER" 'Voreinstellung in der setup password.ibs BENUTZER 

        dakavor_ora = New OracleDataAdapter
        dakavor_ora.SelectCommand = cmdsql_ora

        dtkavor = New DataTable
        Try
            dakavor_ora.Fill(dtkavor)
        Catch ex As Exception
            Dim r As MsgBoxResult
            r = MsgBox("kavor:  J=Stop" & ex.Message, Style4Button, MsgTitel)
            If r = MsgBoxResult.Yes Then Stop
        End Try
        ' The KAVOR update below runs whatever kavor_laden returns; only an exception from Update
        ' ends the write with False.
        _ok = kavor_laden()

        cmdbuilder_ora = New OracleCommandBuilder
        cmdbuilder_ora.DataAdapter = dakavor_ora
        Try
            dakavor_ora.Update(dtkavor)
        Catch ex As Exception
            Return False
        End Try

        tb_pos_in_db.Visible = False
        ' Elapsed time since schreiben, minus warten, plus xml_lesen; for example 10 minutes since
        ' schreiben, warten 2 minutes and xml_lesen 1 minute give 00:09:00.
        Dim sek As TimeSpan = Now.Subtract(schreiben)
        sek = sek - warten   'Verweilzeit via Textfile Abzurechnen 
        sek = sek + xml_lesen
        Dim _zeitneu = String.Format("{0:hh\:mm\:ss}", sek)
        Dim minuten As String = "Dauer ca. " & _zeitneu & " Min. insgesamt."


        MessageBox.Show("Positionen in die Datenbank geschrieben" & Chr(13) & Chr(10))

        Return True
    End Function

    ''' <summary>
    ''' The ODBC path writes kabpos and okabpos first and KABPRO last, and does not write kabpoa,
    ''' kabpot, kabpon or KAVOR.
    ''' </summary>
    Public Function ibs_update_odbc() As Boolean
        Dim MsgTitel As String = "ODBC-Datenzugriff-->Service:" & Service_ibs & " User:" & KA_BENUTZER

        cmdbuilder = New Odbc.OdbcCommandBuilder
        cmdbuilder.DataAdapter = dakabpos_odbc
        Try
            dakabpos_odbc.Update(dtkabpos)
        Catch ex As Exception
            Dim r = MessageBox.Show("kabpos: J=stop " & Chr(13) & Chr(10) & ex.Message, MsgTitel, MessageBoxButtons.YesNo)
            ' Yes halts in the debugger and returns False; No leaves through Exit Function, which
            ' also returns the default False.
            If r = DialogResult.Yes Then Stop : Return False
            Exit Function
        End Try
        cmdbuilder = New Odbc.OdbcCommandBuilder
        cmdbuilder.DataAdapter = daokabpos_odbc
        Try
            daokabpos_odbc.Update(dtokabpos)
        Catch ex As Exception
            Dim r = MessageBox.Show("okabpos: J=stop " & Chr(13) & Chr(10) & ex.Message, MsgTitel, MessageBoxButtons.YesNo)
            If r = DialogResult.Yes Then Stop : Return False
            Exit Function
        End Try
        cmdsql = New Odbc.OdbcCommand
        cmdsql.Connection = ibsODBC
        cmdsql.CommandText = "Select * from KABPRO where firma = ? and nummer = ?"
        cmdsql.Parameters.Clear()
        cmdsql.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = firma
        cmdsql.Parameters.Add("NUMMER", System.Data.Odbc.OdbcType.Char).Value = nummer

        dakabpro_odbc = New Odbc.OdbcDataAdapter
        dakabpro_odbc.SelectCommand = cmdsql
        Dim _ok As Boolean

        dtkabpro = New DataTable
        Try
            dakabpro_odbc.Fill(dtkabpro)
        Catch ex As Exception
            Dim r = MessageBox.Show("kabpro: J=stop " & ex.Message, MsgTitel, MessageBoxButtons.YesNo)
            ' On a failed fill, answering No continues with kabpro_laden on the possibly empty
            ' table.
            If r = DialogResult.Yes Then Stop : Return False
        End Try
        _ok = kabpro_laden()
        If Not _ok Then Return False

        cmdbuilder = New Odbc.OdbcCommandBuilder
        cmdbuilder.DataAdapter = dakabpro_odbc
        Try
            dakabpro_odbc.Update(dtkabpro)
        Catch ex As Exception
            Dim r = MessageBox.Show("kabpro: J=stop " & ex.Message, MsgTitel, MessageBoxButtons.YesNo)
            If r = DialogResult.Yes Then Stop
            Return False
        End Try

        Return True
    End Function
    '******************************************************************************
    '******************************************************************************
    Public Function Pos_Poa_lesen() As Boolean
        ' Reads the five position tables in a fixed order through the Oracle or ODBC readers and
        ' stops at the first one that reports failure.
        Dim _ok As Boolean
        If ora Then
            _ok = kabpoa_ora()
            If Not _ok Then Return False
            _ok = kabpos_ora()
            If Not _ok Then Return False
            _ok = Okabpos_ora()
            If Not _ok Then Return False
            _ok = kabpot_ora()
            If Not _ok Then Return False
            _ok = kabpon_ora()
            If Not _ok Then Return False
        Else
            _ok = kabpoa_odbc()
            If Not _ok Then Return False
            _ok = kabpos_odbc()
            If Not _ok Then Return False
            _ok = Okabpos_odbc()
            If Not _ok Then Return False
            _ok = kabpot_odbc()
            If Not _ok Then Return False
            _ok = kabpon_odbc()
            If Not _ok Then Return False
        End If

        Return True

    End Function
    '******************************************************************************
    '******************************************************************************
    Public Function TL_EKT_GOZ_lesen() As Boolean
        ' Reads the kabtl, kabekt and kabgoz tables in that order over the chosen access path,
        ' returning False as soon as one reader fails.
        Dim _ok As Boolean
        If ora Then
            _ok = kabtl_ora()
            If Not _ok Then Return False
            _ok = kabekt_ora()
            If Not _ok Then Return False
            _ok = kabgoz_ora()
            If Not _ok Then Return False
        Else
            _ok = kabtl_odbc()
            If Not _ok Then Return False
            _ok = kabekt_odbc()
            If Not _ok Then Return False
            _ok = kabgoz_odbc()
            If Not _ok Then Return False
        End If

        Return True

    End Function

End Class
