' Reserves and completes print jobs recorded in the DRKOPF table over ODBC. Each job is one row
' per company, procedure and four-digit print number. DruckDateiNeu takes the highest number from
' HoechsteSPNR, inserts an unfinished row with the next free number and creates an empty .L file
' under the print directory. The caller then passes a filled DataSet with that same number to
' DruckDateiOK, which writes the DataSet as XML into the file and marks the row finished. Both
' methods build the file path from the constructor values, so they must run on instances set up
' with the same company, procedure and print directory.
Imports System.Data.Odbc
Imports System.IO

Public Class telleRioDruck
    ''' <summary>
    ''' ODBC connection string; each method opens and closes its own connection from it, so no
    ''' connection is held between calls.
    ''' </summary>
    Private EincnnStrgDBIBS As String = ""
    ''' <summary>
    ''' Root print directory; files are placed in a subfolder named FA plus the company number
    ''' padded to three digits.
    ''' </summary>
    Private EinPfadDruDir As String = ""
    Private EinFIRMA As Integer = 0
    Private EinVERFAHREN As String = ""
    ''' <summary>
    ''' Written to BENUTZER of each new DRKOPF row.
    ''' </summary>
    Private EinBENUTZER As String = ""

    Sub New(ue_cnnStrgDBIBS As String,
            ue_PfadDruDir As String,
            ue_FIRMA As Integer,
            ue_VERFAHREN As String,
            ue_BENUTZER As String)
        EincnnStrgDBIBS = ue_cnnStrgDBIBS
        EinPfadDruDir = ue_PfadDruDir
        EinFIRMA = ue_FIRMA
        EinVERFAHREN = ue_VERFAHREN
        EinBENUTZER = ue_BENUTZER
    End Sub


    ''' <summary>
    ''' Variant without a form name; FORMULAR_L of the new row is then stored as NULL.
    ''' </summary>
    Function DruckDateiNeu(ByRef ue_SPNR As Integer,
                           ue_DruckTyp As enumDruckTyp,
                           ue_BEZNR As String,
                           ue_BEZNR_LANG As String,
                           ByRef ue_DruDat As String) As Boolean
        Return DruckDateiNeu(ue_SPNR,
                             ue_DruckTyp,
                             ue_BEZNR,
                             ue_BEZNR_LANG,
                             "",
                             ue_DruDat)
    End Function

    ''' <summary>
    ''' Returns True only if the row was inserted and the empty file was created; ue_SPNR then holds
    ''' the reserved number and ue_DruDat the file path. On failure the result is False and
    ''' ue_DruDat stays empty, unless the row was written but creating the file failed, in which
    ''' case it still holds the path.
    ''' </summary>
    Function DruckDateiNeu(ByRef ue_SPNR As Integer,
                           ue_DruckTyp As enumDruckTyp,
                           ue_BEZNR As String,
                           ue_BEZNR_LANG As String,
                           ue_FORMULAR_L As String,
                           ByRef ue_DruDat As String) As Boolean

        Dim cnnDBIBS As OdbcConnection = Nothing
        Dim cmdDBIBS As OdbcCommand = Nothing
        Dim daDruTf As OdbcDataAdapter = Nothing
        Dim dtDruTf As DataTable = New DataTable

        Dim EFTyp As String = ""
        ' FCode stays 0 on success. It becomes -2 for any other ODBC error on insert, -3 for any
        ' other error in the insert and -4 for errors outside the loop. Only zero versus nonzero
        ' decides the result.
        Dim FCode As Integer = 0

        Try
            ue_DruDat = ""

            ' The aliases List, Index and Sachbearbeiter share value 0 with ListLabel and so also
            ' map to L.
            Select Case ue_DruckTyp
                Case telleRioDruck.enumDruckTyp.ListLabel
                    EFTyp = "L"
                Case telleRioDruck.enumDruckTyp.Excel
                    EFTyp = "E"
                Case Else
                    Throw New Exception("Falscher Drucktyp")
            End Select

            ' HoechsteSPNR returns -999 on failure, which gives -998 here and is rejected by the
            ' next check. Example: a highest stored number of 41 gives 42.
            ue_SPNR = HoechsteSPNR(ue_FIRMA:=EinFIRMA,
                                   ue_VERFAHREN:=EinVERFAHREN) + 1
            If ue_SPNR < 0 Then Throw New Exception("Kann keine Druck-Nr. ermitteln")
            ' The number is formatted with four digits in the file name, so 9999 is the last one
            ' that fits.
            If ue_SPNR > 9999 Then Throw New Exception("Kann keine Druck-Nr. ermitteln")

            cnnDBIBS = New OdbcConnection(EincnnStrgDBIBS)
            cnnDBIBS.Open()

            cmdDBIBS = New OdbcCommand
            cmdDBIBS.Connection = cnnDBIBS

            ' This query only gives Fill the column layout of DRKOPF and lets the command builder
            ' derive the insert command.
            cmdDBIBS.CommandText = "SELECT * FROM DRKOPF" &
                                   " WHERE FIRMA = -1"
            cmdDBIBS.CommandType = CommandType.Text

            daDruTf = New OdbcDataAdapter
            daDruTf.SelectCommand = cmdDBIBS
            Dim cmdDruTf As OdbcCommandBuilder = New OdbcCommandBuilder(daDruTf)
            daDruTf.InsertCommand = cmdDruTf.GetInsertCommand(True)
            daDruTf.Fill(dtDruTf)

            Dim OK As Boolean = False

            Do
                ' Clearing first drops the row left behind by a failed Update, so each pass sends
                ' exactly one new row with the current number.
                dtDruTf.Rows.Clear()

                Try
                    Dim drDruTf As DataRow = dtDruTf.NewRow
                    drDruTf.Item("FIRMA") = EinFIRMA
                    drDruTf.Item("VERFAHREN") = EinVERFAHREN
                    drDruTf.Item("SPNR") = ue_SPNR
                    drDruTf.Item("U_VERSION") = "!"
                    drDruTf.Item("BEZNR") = ue_BEZNR
                    drDruTf.Item("BENUTZER") = EinBENUTZER
                    drDruTf.Item("F_TYP") = EFTyp
                    drDruTf.Item("OK") = DBMacheTF(False)
                    drDruTf.Item("BEGINN") = ZeitMarke()
                    If ue_BEZNR_LANG.Trim <> "" Then
                        ' Truncated to 80 characters; blank text stores NULL instead.
                        drDruTf.Item("BEZNR_LANG") = Mid(ue_BEZNR_LANG, 1, 80)
                    Else
                        drDruTf.Item("BEZNR_LANG") = DBNull.Value
                    End If
                    If ue_FORMULAR_L.Trim <> "" Then
                        drDruTf.Item("FORMULAR_L") = ue_FORMULAR_L
                    Else
                        drDruTf.Item("FORMULAR_L") = DBNull.Value
                    End If
                    dtDruTf.Rows.Add(drDruTf)
                    daDruTf.Update(dtDruTf) ' ******************** Fehler Eingabe (falsch oder doppelt)
                    OK = True

                Catch OdbcEx As OdbcException
                    ' Native error 1 is taken as the number being used already, for example when
                    ' another job inserted it after the maximum was read. The loop then retries
                    ' with the next number: if 42 collides, 43 is tried.
                    If OdbcEx.Errors(0).NativeError = 1 Then
                        ue_SPNR = ue_SPNR + 1
                        OK = False
                    Else
                        ' Any other ODBC error ends the loop with a failure code and no retry.
                        FCode = -2
                        OK = True
                    End If
                Catch ex As Exception
                    FCode = -3
                    OK = True

                End Try
            Loop Until OK
        Catch ex As Exception
            FCode = -4
        Finally
            If Not daDruTf Is Nothing Then daDruTf.Dispose()
            If Not cmdDBIBS Is Nothing Then cmdDBIBS.Dispose()
            If Not cnnDBIBS Is Nothing Then
                If cnnDBIBS.State = ConnectionState.Open Then cnnDBIBS.Close()
                cnnDBIBS.Dispose()
            End If
        End Try

        If FCode = 0 Then
            Try
                ' Example: company 7, procedure AB and number 42 give the path dir\FA007\AB0042.L.
                ' DruckDateiOK builds the same path from the same values.
                ue_DruDat = EinPfadDruDir & "\FA" & Format(EinFIRMA, "000") & "\" & EinVERFAHREN & Format(ue_SPNR, "0000") & ".L"
                ' Creates the file with zero length, or empties it if it already exists.
                My.Computer.FileSystem.WriteAllText(file:=ue_DruDat,
                                                    text:="",
                                                    append:=False)
                Return True
            Catch ex As Exception
                Return False
            End Try
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Completes a job reserved by DruckDateiNeu; ue_SPNR must be that number and is not changed
    ''' here. Returns False if the key does not match exactly one DRKOPF row, or if any step other
    ''' than reading the template fails.
    ''' </summary>
    Function DruckDateiOK(ByRef ue_SPNR As Integer,
                          ue_dsDruck As DataSet,
                          ByRef ue_DruDat As String,
                          Optional ue_BEZNR_LANG As String = "",
                          Optional ue_Pfad_LLVorlage As String = "") As Boolean
        Dim cnnDBIBS As OdbcConnection = Nothing
        Dim cmdDBIBS As OdbcCommand = Nothing
        Dim daDruTf As OdbcDataAdapter = Nothing
        Dim dtDruTf As DataTable = New DataTable
        Dim FCode As Integer = 0
        Dim sReadDatei As StreamReader = Nothing

        Try

            ' Without a DataSet no file is written and ue_DruDat is emptied; only the row is
            ' marked finished.
            If Not ue_dsDruck Is Nothing Then
                Try
                    ' If the template is embedded here as the one-row table LLVorlage, the path is
                    ' cleared so it is not also copied into INHALT_LLVORLAGE below. An existing
                    ' LLVorlage table is left as it is. Errors while reading the template are
                    ' ignored.
                    If ue_Pfad_LLVorlage.Trim <> "" Then
                        If Not ue_dsDruck.Tables.Contains("LLVorlage") Then
                            Dim dtVorlage As DataTable = New DataTable("LLVorlage")
                            dtVorlage.Columns.Add("InhaltVorlage")
                            Dim drVorlage As DataRow = dtVorlage.NewRow
                            dtVorlage.Rows.Add(drVorlage)
                            ' Encoding.Default reads the file in the system's ANSI code page.
                            sReadDatei = New StreamReader(ue_Pfad_LLVorlage, System.Text.Encoding.Default)
                            drVorlage.Item("InhaltVorlage") = sReadDatei.ReadToEnd
                            ue_dsDruck.Tables.Add(dtVorlage)
                            ue_Pfad_LLVorlage = ""
                        End If
                    End If
                Catch ex As Exception
                End Try

                ue_DruDat = EinPfadDruDir & "\FA" & Format(EinFIRMA, "000") & "\" & EinVERFAHREN & Format(ue_SPNR, "0000") & ".L"
                ' Overwrites the empty file from DruckDateiNeu, writing the schema inline ahead of
                ' the data.
                ue_dsDruck.WriteXml(ue_DruDat, XmlWriteMode.WriteSchema)
            Else
                ue_DruDat = ""
            End If

            cnnDBIBS = New OdbcConnection(EincnnStrgDBIBS)
            cnnDBIBS.Open()

            cmdDBIBS = New OdbcCommand
            cmdDBIBS.Connection = cnnDBIBS

            ' Selects the row reserved by DruckDateiNeu through its full key of company, procedure
            ' and number.
            cmdDBIBS.CommandText = "SELECT * FROM DRKOPF" &
                                   " WHERE FIRMA = ?" &
                                   "   AND VERFAHREN = ?" &
                                   "   AND SPNR = ?"
            cmdDBIBS.CommandType = CommandType.Text
            cmdDBIBS.Parameters.Clear()
            cmdDBIBS.Parameters.Add("FIRMA", OdbcType.Int).Value = EinFIRMA
            cmdDBIBS.Parameters.Add("VERFAHREN", OdbcType.Char).Value = EinVERFAHREN
            cmdDBIBS.Parameters.Add("SPNR", OdbcType.Int).Value = ue_SPNR

            daDruTf = New OdbcDataAdapter
            daDruTf.SelectCommand = cmdDBIBS
            Dim cmdDruTf As OdbcCommandBuilder = New OdbcCommandBuilder(daDruTf)
            daDruTf.UpdateCommand = cmdDruTf.GetUpdateCommand(True)
            daDruTf.Fill(dtDruTf)

            If dtDruTf.Rows.Count = 1 Then
                ' Blank text leaves the stored BEZNR_LANG unchanged, whereas DruckDateiNeu stores
                ' NULL in that case.
                If ue_BEZNR_LANG.Trim <> "" Then dtDruTf.Rows(0).Item("BEZNR_LANG") = Mid(ue_BEZNR_LANG, 1, 80)
                dtDruTf.Rows(0).Item("OK") = DBMacheTF(True)
                dtDruTf.Rows(0).Item("ENDE") = ZeitMarke()
                Try
                    If ue_Pfad_LLVorlage.Trim <> "" Then
                        ' Copied only if the table has this column and the template was not
                        ' already embedded in the DataSet above.
                        If dtDruTf.Columns.Contains("INHALT_LLVORLAGE") Then
                            sReadDatei = New StreamReader(ue_Pfad_LLVorlage, System.Text.Encoding.Default)
                            dtDruTf.Rows(0).Item("INHALT_LLVORLAGE") = sReadDatei.ReadToEnd
                        End If
                    End If
                Catch ex As Exception
                End Try
                ' Writes OK, ENDE and any changed columns back through the builder's update
                ' command.
                daDruTf.Update(dtDruTf)
            Else
                Throw New Exception("Eintrag in Druckverwaltung fehlt")
            End If

            Return True
        Catch ex As Exception
            Return False
        Finally
            If Not sReadDatei Is Nothing Then
                sReadDatei.Close()
                sReadDatei.Dispose()
            End If
            If Not daDruTf Is Nothing Then daDruTf.Dispose()
            If Not cmdDBIBS Is Nothing Then cmdDBIBS.Dispose()
            If Not cnnDBIBS Is Nothing Then
                If cnnDBIBS.State = ConnectionState.Open Then cnnDBIBS.Close()
                cnnDBIBS.Dispose()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Returns the largest SPNR for the given company and procedure after conversion by iBSInt. On
    ''' error it reports the exception through Fehlermeldung with ue_Silent False and returns -999.
    ''' </summary>
    Function HoechsteSPNR(ue_FIRMA As Integer,
                          ue_VERFAHREN As String) As Integer
        Dim cnnDBIBS As OdbcConnection = Nothing
        Dim cmdDBIBS As OdbcCommand = Nothing

        Try
            cnnDBIBS = New OdbcConnection(EincnnStrgDBIBS)
            cnnDBIBS.Open()

            cmdDBIBS = New OdbcCommand
            cmdDBIBS.Connection = cnnDBIBS

            cmdDBIBS.CommandText = "SELECT MAX(SPNR) FROM DRKOPF" &
                                   " WHERE FIRMA = ?" &
                                   "   AND VERFAHREN = ?"
            cmdDBIBS.CommandType = CommandType.Text
            cmdDBIBS.Parameters.Clear()
            cmdDBIBS.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
            cmdDBIBS.Parameters.Add("VERFAHREN", OdbcType.Char).Value = ue_VERFAHREN

            HoechsteSPNR = iBSInt(cmdDBIBS.ExecuteScalar())
        Catch ex As Exception
            Dim StackTrace = New Diagnostics.StackTrace()
            Dim FM_DB As Fehlermeldung = New Fehlermeldung(Stack:=StackTrace,
                                                           ex:=ex,
                                                           ue_Silent:=False,
                                                           ue_Fehlertext:="")
            Return -999
        Finally
            If Not cmdDBIBS Is Nothing Then cmdDBIBS.Dispose()
            If Not cnnDBIBS Is Nothing Then
                If cnnDBIBS.State = ConnectionState.Open Then cnnDBIBS.Close()
                cnnDBIBS.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Selects the file type that DruckDateiNeu writes to F_TYP.
    ''' </summary>
    Enum enumDruckTyp As Integer
        ListLabel = 0
        Excel = 1
        ' Weitere Namen der Bildschirme für den List & Label-Druck
        List = ListLabel
        Index = ListLabel
        Sachbearbeiter = ListLabel
    End Enum

End Class
