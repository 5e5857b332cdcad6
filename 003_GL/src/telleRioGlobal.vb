''' <summary>
''' Three independent helpers: HilfeAufrufen opens a help PDF from the Hilfe folder under a given
''' directory, NLS_LANG_ok checks a database connection by reading back a decimal value, and kRound
''' rounds half away from zero. NLS_LANG_ok is the only one that touches shared state, storing the
''' DBIBS server host name in GLDLLVar.
''' </summary>
Public Class telleRioGlobal

    ''' <summary>
    ''' Ruft die Hilfs-Datei ue_Name.PDF auf.
    ''' </summary>
    Public Sub HilfeAufrufen(ByVal ue_HomeDirectory As String, ByVal ue_Name As String)
        Try
            If Not My.Computer.FileSystem.FileExists(ue_HomeDirectory & "\Hilfe\" & ue_Name & ".PDF") Then
                MessageBox.Show("Hilfe fehlt für >" & ue_Name & "<", "Hilfe", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim PDFViewerProzess As New ProcessStartInfo

            With PDFViewerProzess
                .ErrorDialog = True
                .FileName = ue_HomeDirectory & "\Hilfe\" & ue_Name & ".PDF"
                ' Shell execution opens the PDF with the program Windows associates with it, and
                ' ErrorDialog lets Windows show its own error if that fails; any exception here is
                ' swallowed.
                .UseShellExecute = True
            End With
            Process.Start(PDFViewerProzess)
        Catch ex As Exception
        End Try
    End Sub
    Public Function NLS_LANG_ok(ByVal cnnStrg As String, ByVal Verbindung As String, ByVal DBTYPE As String) As Boolean
        Dim myOdbc_CNN As Odbc.OdbcConnection = Nothing
        Dim myOdbc_CMD As Odbc.OdbcCommand = Nothing
        ' Ticks give every call a fresh name for the scratch table.
        Dim myTMP_TABLENAME As String = "TMP_" & Now.Ticks.ToString
        ' For DBIBS the server machine name is fetched first, using SERVERPROPERTY on SQL Server
        ' and sys_context otherwise; errors here are ignored and leave DBIBS_MachineName
        ' unchanged.
        If Verbindung.ToUpper = "DBIBS" Then
            Try
                myOdbc_CNN = New Odbc.OdbcConnection
                myOdbc_CNN.ConnectionString = cnnStrg
                myOdbc_CMD = New Odbc.OdbcCommand
                myOdbc_CMD.Connection = myOdbc_CNN
                myOdbc_CNN.Open()
                If DBTYPE.ToUpper = "MSS" Then
                    myOdbc_CMD.CommandText = "SELECT SERVERPROPERTY('MACHINENAME')"
                Else
                    myOdbc_CMD.CommandText = "select sys_context('USERENV','SERVER_HOST') from dual"
                End If
                iBSVariable.GLDLLVar.DBIBS_MachineName = GLModule.iBSStr(myOdbc_CMD.ExecuteScalar)
            Catch
            Finally
                If Not myOdbc_CMD Is Nothing Then
                    myOdbc_CMD.Dispose()
                End If
                If Not myOdbc_CNN Is Nothing Then
                    If Not myOdbc_CNN.State = 0 Then myOdbc_CNN.Close()
                    myOdbc_CNN.Dispose()
                End If
            End Try
        End If
        Try
            If DBTYPE.ToUpper = "ORACLE" Then
                myOdbc_CNN = New Odbc.OdbcConnection
                myOdbc_CNN.ConnectionString = cnnStrg
                myOdbc_CMD = New Odbc.OdbcCommand
                myOdbc_CMD.Connection = myOdbc_CNN
                myOdbc_CNN.Open()
                ' NUMBER(2,1) holds one digit before and one after the decimal point, which is
                ' enough for the test value 1.1.
                myOdbc_CMD.CommandText = "CREATE TABLE " & myTMP_TABLENAME & " (FELD NUMBER(2,1))"
                myOdbc_CMD.ExecuteNonQuery()
                myOdbc_CMD.CommandText = "INSERT INTO " & myTMP_TABLENAME & " FELD VALUES (1.1)"
                myOdbc_CMD.ExecuteNonQuery()
                myOdbc_CMD.CommandText = "SELECT FELD FROM " & myTMP_TABLENAME
                Dim nlsTMP As String = GLModule.iBSStr(myOdbc_CMD.ExecuteScalar)
                ' The value read back must have a comma as its second character: "1,1" passes,
                ' "1.1" shows the message and returns False, and a value shorter than two
                ' characters throws into the catch.
                If nlsTMP.Substring(1, 1) <> "," Then
                    MessageBox.Show("NLS_LANG für Oracle-Verbindung " & Verbindung & " ist nicht korrekt (AMERICAN_AMERICA.<Zeichensatz>) ! (Gelesener Wert: " & nlsTMP & ")", "Achtung !", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("Fehler beim Prüfen von NLS_LANG bei " & Verbindung & "." & vbCrLf & "CommandText=" & If(myOdbc_CMD Is Nothing, "", myOdbc_CMD.CommandText), "NLS_LANG_ok", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Dim sw As New Diagnostics.StackTrace
            '--> 07.09.09
            Dim myFehlertext As String
            myFehlertext = ""
            Dim myFehler As New Fehlermeldung(sw, ex, False, myFehlertext)
            Return False
        Finally
            ' Cleanup drops the scratch table and closes the connection, and errors here are
            ' ignored so they never change the returned result.
            Try
                If Not myOdbc_CMD Is Nothing Then
                    Try
                        myOdbc_CMD.CommandText = "DROP TABLE " & myTMP_TABLENAME
                        myOdbc_CMD.ExecuteNonQuery()
                    Catch
                    End Try
                    myOdbc_CNN.Close()
                    myOdbc_CNN.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Rounds half away from zero to Stellen decimals: 1.25 with 1 gives 12.5+0.5=13, Int 13, so
    ''' 1.3; -1.25 gives -12.5-0.5=-13, Fix -13, so -1.3; -1.24 gives -12.9, Fix -12, so -1.2.
    ''' </summary>
    Public Function kRound(ByVal Wert As Double, ByVal Stellen As Integer) As Double
        Try
            If Wert < 0 Then
                Return (Fix(CDec(Wert * 10 ^ Stellen - 0.5)) / 10 ^ Stellen)
            Else
                Return (Int(CDec(Wert * 10 ^ Stellen + 0.5)) / 10 ^ Stellen)
            End If
        Catch ex As Exception
            Dim sw As New Diagnostics.StackTrace
            '--> 07.09.09
            Dim myFehlertext As String
            myFehlertext = ""
            Dim myFehler As New Fehlermeldung(sw, ex, False, myFehlertext)
            ' On any error the result is 0.0, after Fehlermeldung has reported the error.
            Return 0.0
        End Try
    End Function
End Class
