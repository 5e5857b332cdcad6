' Opens a booking's archived document in an external DMS viewer by building a command line and
' starting the executable named in GLDLLVar.STARKE_APLOADER_EXE. The public functions choose a
' builder from the customer code in GLDLLVar.KundenKuerzel: DMSStarke_Bellefen,
' DMSStarke_TORNEREX, or DMSStarke_TORNEREX_Direkt for raw archive identifiers. A code with no
' matching Case returns "" and starts nothing. The builders read the booking through LeseFIBUCH or
' LeseFIRECHBU over ODBC and derive a document number and year. They turn these into search-field
' arguments, log them with SchreibeADLOGBUCH and start the process. Exceptions are caught at every
' level and passed to Fehlermeldung, so callers get "" or the arguments built so far, never an
' exception.
Imports GL.iBSVariable

Public Module DMSStarke
    ''' <summary>
    ''' Opens the archived document for a journal booking. For DRALENOR_HAMM it returns the search
    ''' arguments passed to the viewer; otherwise it returns "".
    ''' </summary>
    Public Function DMSStarkeFIBUCH(ByVal ue_FIRMA As Integer, ByVal ue_JOURNAL_NR As Integer, ByVal ue_BELKR As Integer, ByVal ue_USER_NR As Integer,
                                    ByVal ue_LFD_NR_USER As Integer,
                                    Optional ByVal ue_BELEG As Long = 0,
                                    Optional ByVal ue_JAHR As Integer = 0) As String
        Try
            ' Both recognised customer codes return whatever string their builder produced. An
            ' unknown code returns "" without touching the database or starting the viewer. The
            ' optional Beleg and year only matter to DMSStarke_Bellefen, which uses them when the
            ' journal number is 0.
            Select Case GLDLLVar.KundenKuerzel
                Case "BELLEFEN"
                    DMSStarkeFIBUCH = GL.DMSStarke.DMSStarke_Bellefen(ue_FIRMA, ue_JOURNAL_NR, ue_BELKR, ue_USER_NR, ue_LFD_NR_USER, ue_BELEG, ue_JAHR, 0)
                Case "DRALENOR_HAMM"
                    DMSStarkeFIBUCH = GL.DMSStarke.DMSStarke_TORNEREX(ue_FIRMA, ue_JOURNAL_NR, ue_BELKR, ue_USER_NR, ue_LFD_NR_USER)
                Case Else
                    DMSStarkeFIBUCH = ""
            End Select
        Catch ex As Exception
            ' Any exception from the dispatch or a builder is reported to Fehlermeldung with the
            ' current stack trace and becomes "". The other public functions below handle errors
            ' the same way.
            Dim st As New StackTrace
            Dim FM As New Fehlermeldung(st, ex, False, "")
            DMSStarkeFIBUCH = ""
        End Try
    End Function

    ''' <summary>
    ''' Searches by document number alone. Only DMSStarke_Bellefen acts on it, and its argument
    ''' string is discarded. The other customer codes open nothing.
    ''' </summary>
    Public Function DMSStarkeUeberBelegNr(ByVal ue_FIRMA As Integer, ByVal ue_BELEG As Long) As String
        Try
            Select Case GLDLLVar.KundenKuerzel
                Case "BELLEFEN"
                    ' Journal fields are passed as 0, so Bellefen takes the plain-Beleg path with
                    ' the year ZeitMarke.Year. This method always returns "".
                    DMSStarke_Bellefen(ue_FIRMA, 0, 0, 0, 0, ue_BELEG, ZeitMarke.Year)
                    DMSStarkeUeberBelegNr = ""
                Case "DRALENOR_HAMM"
                    DMSStarkeUeberBelegNr = ""
                Case Else
                    DMSStarkeUeberBelegNr = ""
            End Select
        Catch ex As Exception
            Dim st As New StackTrace
            Dim FM As New Fehlermeldung(st, ex, False, "")
            DMSStarkeUeberBelegNr = ""
        End Try
    End Function

    ''' <summary>
    ''' Only DMSStarke_Bellefen is called, in its AusGela mode, and its result is dropped, so every
    ''' branch returns "".
    ''' </summary>
    Public Function DMSStarkeAusGela(ByVal ue_FIRMA As Integer, ByVal ue_BELEG As Long, ByVal ue_JAHR As Integer) As String
        Try
            Select Case GLDLLVar.KundenKuerzel
                Case "BELLEFEN"
                    ' With AusGela set, Bellefen ignores every other input and uses Beleg and year
                    ' as given.
                    DMSStarke_Bellefen(ue_FIRMA, 0, 0, 0, 0, ue_BELEG, ue_JAHR, 0, 0, 0, True)
                    DMSStarkeAusGela = ""
                Case "DRALENOR_HAMM"
                    DMSStarkeAusGela = ""
                Case Else
                    DMSStarkeAusGela = ""
            End Select
        Catch ex As Exception
            Dim st As New StackTrace
            Dim FM As New Fehlermeldung(st, ex, False, "")
            DMSStarkeAusGela = ""
        End Try
    End Function

    ''' <summary>
    ''' For DMSStarke_TORNEREX the ID is resolved through LeseFIRECHBU and the argument string is
    ''' returned to the caller. For DMSStarke_Bellefen the string is discarded and "" is returned.
    ''' </summary>
    Public Function DMSStarkeFIRECHBU(ByVal ue_FIRMA As Integer, ByVal ue_FIRECHBU_ID As Long) As String
        Try
            Select Case GLDLLVar.KundenKuerzel
                Case "BELLEFEN"
                    DMSStarke_Bellefen(ue_FIRMA, 0, 0, 0, 0, 0, 0, ue_FIRECHBU_ID)
                    DMSStarkeFIRECHBU = ""
                Case "DRALENOR_HAMM"
                    DMSStarkeFIRECHBU = DMSStarke_TORNEREX(ue_FIRMA, 0, 0, 0, 0, ue_FIRECHBU_ID)
                Case Else
                    DMSStarkeFIRECHBU = ""
            End Select
        Catch ex As Exception
            Dim st As New StackTrace
            Dim FM As New Fehlermeldung(st, ex, False, "")
            DMSStarkeFIRECHBU = ""
        End Try
    End Function

    ''' <summary>
    ''' Hands the archive identifier straight to DMSStarke_TORNEREX_Direkt with the kind "FSSB",
    ''' with no database lookup. Every other code returns "".
    ''' </summary>
    Public Function DMSStarkeFSSB(ByVal ue_FIRMA As Integer, ByVal ue_IDENT_ARCHIV As String) As String
        Try
            Select Case GLDLLVar.KundenKuerzel
                Case "BELLEFEN"
                    DMSStarkeFSSB = ""
                Case "DRALENOR_HAMM"
                    DMSStarkeFSSB = DMSStarke_TORNEREX_Direkt(ue_FIRMA, "FSSB", ue_IDENT_ARCHIV)
                Case Else
                    DMSStarkeFSSB = ""
            End Select
        Catch ex As Exception
            Dim st As New StackTrace
            Dim FM As New Fehlermeldung(st, ex, False, "")
            DMSStarkeFSSB = ""
        End Try
    End Function

    Public Function DMSStarkeKontoAuszug(ByVal ue_FIRMA As Integer, ByVal ue_ZAHLUNG_BANK_KTO As Long, ByVal ue_ZAHLUNG_NR_AUSZUG As Integer) As String
        Try
            Select Case GLDLLVar.KundenKuerzel
                Case "BELLEFEN"
                    ' A bank account or statement number above 0 switches Bellefen to bank
                    ' statement mode.
                    DMSStarke_Bellefen(ue_FIRMA, 0, 0, 0, 0, 0, 0, 0, ue_ZAHLUNG_BANK_KTO, ue_ZAHLUNG_NR_AUSZUG)
                    DMSStarkeKontoAuszug = ""
                Case "DRALENOR_HAMM"
                    DMSStarkeKontoAuszug = ""
                Case Else
                    DMSStarkeKontoAuszug = ""
            End Select
        Catch ex As Exception
            Dim st As New StackTrace
            Dim FM As New Fehlermeldung(st, ex, False, "")
            DMSStarkeKontoAuszug = ""
        End Try
    End Function

    ''' <summary>
    ''' Finds a document number, either from a FIRECHBU row by ID or from a FIBUCH journal row, then
    ''' builds the argument line and starts the viewer. It returns the arguments, or "" when a row
    ''' is missing or its BELKR is not accepted; in those cases nothing is started.
    ''' </summary>
    Private Function DMSStarke_TORNEREX(ByVal ue_FIRMA As Integer, ByVal ue_JOURNAL_NR As Integer, ByVal ue_BELKR As Integer, ByVal ue_USER_NR As Integer,
                                   ByVal ue_LFD_NR_USER As Integer,
                                   Optional ByVal ue_FIRECHBU_ID As Long = 0) As String

        Dim dr As DataRow = Nothing
        Dim drFi As DataRow = Nothing
        Dim Aufrufparameter As String = ""
        Dim Beleg As Long = 0

        Try
            ' An ID above 0 takes precedence: the journal key is ignored, and ue_BELKR is replaced
            ' by the FIRECHBU row's own BELKR.
            If ue_FIRECHBU_ID > 0 Then
                '---------------------------------------------------------------------------------------------------
                'lesen FIRECHBU nach ID
                '---------------------------------------------------------------------------------------------------
                drFi = LeseFIRECHBU(ue_FIRMA, ue_FIRECHBU_ID)
                ' Only FIRECHBU rows with BELKR 10 or 20 are opened. A missing row or any other
                ' BELKR leaves without starting the viewer.
                If drFi Is Nothing OrElse ((iBSInt(drFi.Item("BELKR")) <> 10) AndAlso (iBSInt(drFi.Item("BELKR")) <> 20)) Then
                    Return ""
                Else
                    ue_BELKR = iBSInt(drFi.Item("BELKR"))
                    Beleg = iBSLng(drFi.Item("BELEG"))
                End If
                '---------------------------------------------------------------------------------------------------
            Else
                ' The empty Case accepts the listed BELKR values. Any other value returns ""
                ' before the database is read.
                Select Case ue_BELKR
                    Case 0, 10, 20, 30, 31, 33, 34,
                         50
                    Case Else
                        Return ""
                End Select

                '---------------------------------------------------------------------------------------------------
                'lesen FIBUCH nach USER_NR
                '---------------------------------------------------------------------------------------------------
                dr = LeseFIBUCH(ue_FIRMA, ue_JOURNAL_NR, ue_BELKR, ue_USER_NR, ue_LFD_NR_USER)
                If dr Is Nothing Then Return ""

                ' If the row's TEXT2 starts with "DMS-" (in any case), that row carries the number
                ' itself, so the empty branch keeps it. Otherwise a non-empty LFD_NR_USER_PR
                ' points to the primary row of the same journal, BELKR and user, and that row
                ' replaces it.
                If iBSStr(dr.Item("TEXT2")).ToUpper.StartsWith("DMS-") Then
                    '------------------------------------------------------------------------------------------
                ElseIf iBSStr(dr.Item("LFD_NR_USER_PR")) <> "" Then
                    dr = LeseFIBUCH(ue_FIRMA, ue_JOURNAL_NR, ue_BELKR, ue_USER_NR, iBSInt(dr.Item("LFD_NR_USER_PR")))
                    If dr Is Nothing Then Return ""
                End If

                If iBSStr(dr.Item("TEXT2")).ToUpper.StartsWith("DMS-") Then
                    ' Mid from position 5 skips the four characters of "DMS-". For example, TEXT2
                    ' "DMS-4711" gives Beleg 4711, taking precedence over the row's BELEG column.
                    Beleg = iBSLng(Mid(iBSStr(dr.Item("TEXT2")), 5))
                Else
                    Beleg = iBSLng(dr.Item("BELEG"))
                End If
            End If

            ' With Beleg 0 no search argument is added. The viewer below still starts, with only
            ' the login part on its command line.
            If Beleg > 0 Then
                ' FIRMA 108 to 199 all use m=0003. Any other FIRMA uses its own number padded to
                ' four digits: FIRMA 150 gives "p=dms m=0003", FIRMA 5 gives "p=dms m=0005".
                If ue_FIRMA >= 108 AndAlso ue_FIRMA <= 199 Then
                    Aufrufparameter = "p=dms m=" & 3.ToString("0000")
                Else
                    Aufrufparameter = "p=dms m=" & ue_FIRMA.ToString("0000")
                End If


                ' Every BELKR that can reach this point (0, 10, 20, 30, 31, 33, 34, 50) appends
                ' the same " 70=" field. For example, FIRMA 5 with Beleg 4711 gives "p=dms m=0005
                ' 70=4711". A BELKR outside these would add no field.
                If ue_BELKR = 0 Then
                    Aufrufparameter = Aufrufparameter & " 70=" & Beleg.ToString
                ElseIf ue_BELKR = 10 Then
                    '---------------------------------------------------------------------------------------------------
                    Aufrufparameter = Aufrufparameter & " 70=" & Beleg.ToString
                ElseIf ue_BELKR = 20 Then
                    Aufrufparameter = Aufrufparameter & " 70=" & Beleg.ToString
                ElseIf ue_BELKR = 30 Then
                    Aufrufparameter = Aufrufparameter & " 70=" & Beleg.ToString
                ElseIf ue_BELKR = 50 Then
                    Aufrufparameter = Aufrufparameter & " 70=" & Beleg.ToString
                Else
                    Select Case ue_BELKR
                        Case 31, 33, 34
                            Aufrufparameter = Aufrufparameter & " 70=" & Beleg.ToString
                    End Select
                End If
            End If

            Try
                ' The login argument names the server from GLDLLVar.STARKE_SERVERNAME with a fixed
                ' port. Process.Start returns without waiting for the viewer. The arguments are
                ' logged whether the start succeeds or fails. On failure the user sees the error
                ' and the full command line, and the exception goes no further.
                Dim processDMS As Process = System.Diagnostics.Process.Start(GLDLLVar.STARKE_APLOADER_EXE,
                                                    Aufrufparameter & " " &
                                                    "login=""" & "server:" & GLDLLVar.STARKE_SERVERNAME & ":port:27244:windowslogin:" & "JA" & """")
                SchreibeADLOGBUCH("", "DMS-STARKE", "Aufrufparameter", Aufrufparameter)
            Catch ex As Exception
                SchreibeADLOGBUCH("", "DMS-STARKE", "Aufrufparameter", Aufrufparameter)
                MessageBox.Show("Fehler beim Aufruf des DMS-Systems. [" & ex.Message & "]", "DMSStarke_TORNEREX", MessageBoxButtons.OK, MessageBoxIcon.Error)
                MessageBox.Show("Aufruf: " & GLDLLVar.STARKE_APLOADER_EXE & " " & Aufrufparameter, "DMSStarke_TORNEREX", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        Catch ex As Exception
            Dim st As New StackTrace
            Dim FM As New Fehlermeldung(st, ex, False, "")
        End Try
        Return Aufrufparameter
    End Function

    ''' <summary>
    ''' Builds the argument line straight from an archive identifier, without reading the database.
    ''' Only the kind "FSSB" is handled; any other kind returns "" and starts nothing.
    ''' </summary>
    Private Function DMSStarke_TORNEREX_Direkt(ByVal ue_FIRMA As Integer, ByVal ue_Art As String, ByVal ue_IDENT_ARCHIV As String) As String
        Dim Aufrufparameter As String = ""
        Try

            Aufrufparameter = "p=dms m=" & ue_FIRMA.ToString("0000")
            Select Case ue_Art
                Case "FSSB"
                    ' The FSSB case replaces the line set just above, so the m= part is dropped.
                    ' For example, ident ABC123 gives "p=dms 70=ABC123".
                    Aufrufparameter = "p=dms"
                    Aufrufparameter = Aufrufparameter & " 70=" & ue_IDENT_ARCHIV
                Case Else
                    Return ""
            End Select

            Try
                Dim processDMS As Process = System.Diagnostics.Process.Start(GLDLLVar.STARKE_APLOADER_EXE,
                                                    Aufrufparameter & " " &
                                                    "login=""" & "server:" & GLDLLVar.STARKE_SERVERNAME & ":port:27244:windowslogin:" & "JA" & """")
                SchreibeADLOGBUCH("", "DMS-STARKE", "Aufrufparameter", Aufrufparameter)
            Catch ex As Exception
                SchreibeADLOGBUCH("", "DMS-STARKE", "Aufrufparameter", Aufrufparameter)
                MessageBox.Show("Fehler beim Aufruf des DMS-Systems. [" & ex.Message & "]", "DMSStarke_TORNEREX", MessageBoxButtons.OK, MessageBoxIcon.Error)
                MessageBox.Show("Aufruf: " & GLDLLVar.STARKE_APLOADER_EXE & " " & Aufrufparameter, "DMSStarke_TORNEREX", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        Catch ex As Exception
            Dim st As New StackTrace
            Dim FM As New Fehlermeldung(st, ex, False, "")
        End Try
        Return Aufrufparameter
    End Function

    ''' <summary>
    ''' Picks its input in a fixed order: AusGela, then bank account or statement, then FIRECHBU ID,
    ''' then journal number, then a plain Beleg. From that it derives Beleg and its year, and maps
    ''' them to a viewer search field. Years from 2012 use whole-number field codes; earlier years
    ''' use a w= prefix with per-range formats. It returns the built arguments, or "" when a lookup
    ''' finds no single row.
    ''' </summary>
    Private Function DMSStarke_Bellefen(ByVal ue_FIRMA As Integer, ByVal ue_JOURNAL_NR As Integer, ByVal ue_BELKR As Integer, ByVal ue_USER_NR As Integer,
                                     ByVal ue_LFD_NR_USER As Integer, ByVal ue_BELEG As Long, ByVal ue_JAHR As Integer,
                                     Optional ByVal ue_FIRECHBU_ID As Long = 0,
                                     Optional ByVal ue_ZAHLUNG_BANK_KTO As Long = 0,
                                     Optional ByVal ue_ZAHLUNG_NR_AUSZUG As Integer = 0,
                                     Optional ByVal ue_AusGela As Boolean = False) As String

        Dim dr As DataRow = Nothing
        Dim drFi As DataRow = Nothing
        Dim Aufrufparameter As String = ""
        Dim BELA As Integer = 0
        Dim Beleg As Long = 0
        Dim BelegJahr As Integer = 0
        Dim NummernKreis As String = ""
        ' Datum is filled only from the journal row as called, not from the primary row. It is
        ' read only by the bank-statement arguments.
        Dim Datum As Date = Nothing
        Dim RoheDMSWeiterverarbeitungsMaske As String = ""
        Dim RoheDMSIBAN As String = ""
        Dim ZAHLUNG_BANK_KTO As Long = 0
        Dim ZAHLUNG_NR_AUSZUG As Long = 0
        Dim RoheDMSBassiszahl As String = ""
        Try

            '-------------------------------------------------------------------------------------
            'Übernahme als Variable
            If ue_AusGela Then
                Beleg = ue_BELEG
                BelegJahr = ue_JAHR
            ElseIf ue_ZAHLUNG_BANK_KTO > 0 OrElse ue_ZAHLUNG_NR_AUSZUG > 0 Then
                'für Aufruf aus Kontoauszugsverarbeitung in GL
                Beleg = 2099
                ' Setting both Beleg and year to 2099 passes the Beleg > 0 and year ≥ 2012 tests
                ' below, so the bank-statement branch is reached without any booking.
                BelegJahr = 2099
                Dim drGLPARAM As DataRow = DBZugriff.GetGLPARAM_1ROW(ue_FIRMA, "ROHDEDMS", "*")
                If Not drGLPARAM Is Nothing Then
                    RoheDMSWeiterverarbeitungsMaske = iBSStr(drGLPARAM.Item("DATEN")).TrimEnd
                End If
                ZAHLUNG_BANK_KTO = ue_ZAHLUNG_BANK_KTO
                ZAHLUNG_NR_AUSZUG = ue_ZAHLUNG_NR_AUSZUG
            ElseIf ue_FIRECHBU_ID > 0 Then
                '---------------------------------------------------------------------------------------------------
                'lesen FIRECHBU nach ID
                '---------------------------------------------------------------------------------------------------
                drFi = LeseFIRECHBU(ue_FIRMA, ue_FIRECHBU_ID)
                If drFi Is Nothing Then
                    Return ""
                Else
                    Beleg = iBSLng(drFi.Item("BELEG"))
                    ' FIRECHBU supplies no BELA and no BELKR here. Later tests therefore see BELA
                    ' 0 and the caller's BELKR, which is 0 when called from DMSStarkeFIRECHBU.
                    BelegJahr = iBSInt(drFi.Item("BUMO_JJJJ"))
                End If
                '---------------------------------------------------------------------------------------------------
            ElseIf ue_JOURNAL_NR > 0 Then
                '---------------------------------------------------------------------------------------------------
                'lesen FIBUCH nach USER_NR
                '---------------------------------------------------------------------------------------------------
                dr = LeseFIBUCH(ue_FIRMA, ue_JOURNAL_NR, ue_BELKR, ue_USER_NR, ue_LFD_NR_USER)
                If dr Is Nothing Then Return ""
                ' BELA, Beleg, year and Datum come from the row as called. If a primary row
                ' exists, it overrides the number range, the ROHDEDMS data and the payment fields,
                ' and possibly the year, but never Beleg, BELA or Datum.
                BELA = iBSInt(dr.Item("BELA"))
                Beleg = iBSLng(dr.Item("BELEG"))
                BelegJahr = iBSInt(dr.Item("BUMO_JJJJ"))
                NummernKreis = dr.Item("BUCHART").ToString.TrimEnd
                Datum = iBSDate(dr.Item("DAT_BELEG"))
                RoheDMSWeiterverarbeitungsMaske = iBSStr(dr.Item("ROHDEDMS_DATEN")).TrimEnd
                ZAHLUNG_BANK_KTO = iBSLng(dr.Item("ZAHLUNG_BANK_KTO"))
                ZAHLUNG_NR_AUSZUG = iBSLng(dr.Item("ZAHLUNG_NR_AUSZUG"))

                If dr.Item("LFD_NR_USER_PR").ToString <> "" Then
                    '------------------------------------------------------------------------------------------
                    'wenn vorhanden, Daten aus Primärsatz ermitteln
                    dr = LeseFIBUCH(ue_FIRMA, ue_JOURNAL_NR, ue_BELKR, ue_USER_NR, iBSInt(dr.Item("LFD_NR_USER_PR")))
                    If dr Is Nothing Then Return ""
                    NummernKreis = dr.Item("BUCHART").ToString.TrimEnd
                    ' The empty branch keeps the first row's BUMO_JJJJ when the primary's BELEG
                    ' has 11 or more characters. A shorter BELEG takes the year of the primary's
                    ' DAT_BELEG instead, e.g. BUMO_JJJJ 2011 with DAT_BELEG in 2010 gives 2010.
                    If iBSStr(dr.Item("BELEG")).Trim.Length >= 11 Then
                    ElseIf BelegJahr <> iBSInt(CDate(dr.Item("DAT_BELEG")).Year) Then
                        BelegJahr = iBSInt(CDate(dr.Item("DAT_BELEG")).Year)
                    End If
                    RoheDMSWeiterverarbeitungsMaske = iBSStr(dr.Item("ROHDEDMS_DATEN")).TrimEnd
                    ZAHLUNG_BANK_KTO = iBSLng(dr.Item("ZAHLUNG_BANK_KTO"))
                    ZAHLUNG_NR_AUSZUG = iBSLng(dr.Item("ZAHLUNG_NR_AUSZUG"))
                End If
            ElseIf ue_BELEG > 0 Then
                Beleg = ue_BELEG
                BelegJahr = ue_JAHR
            End If

            ' Beleg 0, meaning no input matched, skips all argument building. The viewer below
            ' then starts with only the login part.
            If Beleg > 0 Then
                If BelegJahr >= 2012 Then
                    ' FIRMA 170 uses m=0002. Every other company uses m=0001.
                    Select Case ue_FIRMA
                        Case 170
                            Aufrufparameter = "p=dms m=0002"
                        Case Else
                            Aufrufparameter = "p=dms m=0001"
                    End Select

                    ' Called for every case from 2012 on, even when ZAHLUNG_BANK_KTO is 0. The
                    ' "?=0" and "?>1" markers it may return are non-empty, so they also pass the
                    ' bank-statement test below.
                    ErmittleStarkeDMSAufrufWerte(ue_FIRMA, ZAHLUNG_BANK_KTO, RoheDMSIBAN)
                    If ue_AusGela Then
                        ' For example, Beleg 815 with year 2020 gives " 10166=815 14=2020". From
                        ' 10000 up, the year is left out.
                        If Beleg <= 9999 Then
                            Aufrufparameter = Aufrufparameter & " 10166=" & Beleg & " 14=" & BelegJahr
                        Else
                            Aufrufparameter = Aufrufparameter & " 10166=" & Beleg
                        End If
                    ElseIf ZAHLUNG_BANK_KTO > 0 AndAlso RoheDMSIBAN <> "" Then
                        'für Aufruf aus Kontoauszugsverarbeitung in GL
                        Aufrufparameter = Aufrufparameter & " ""MS=" & GLDLLVar.STARKE_AUSZUGMASKE & """"
                        Aufrufparameter = Aufrufparameter & " 10279=" & ue_FIRMA
                        Aufrufparameter = Aufrufparameter & " 10277=" & RoheDMSIBAN
                        Aufrufparameter = Aufrufparameter & " 10038=" & Datum.ToString("dd.MM.yyyy")
                    ElseIf Strings.Mid(Beleg.ToString("00000000000"), 6, 1) = "2" OrElse
                           Strings.Mid(Beleg.ToString("00000000000"), 6, 1) = "3" Then
                        Aufrufparameter = Aufrufparameter & " 70=" & Beleg.ToString
                    ElseIf ue_BELKR = 55 Then
                        Aufrufparameter = Aufrufparameter & " 10098=" & Beleg
                    ElseIf Strings.Mid(Beleg.ToString("00000000000"), 6, 2) = "72" OrElse
                           Strings.Mid(Beleg.ToString("00000000000"), 6, 2) = "76" Then
                        Aufrufparameter = Aufrufparameter & " 10098=" & Beleg.ToString
                    ElseIf Strings.Mid(Beleg.ToString("00000000000"), 6, 2) = "64" Then
                        Aufrufparameter = Aufrufparameter & " ""MS=" & GLDLLVar.STARKE_NEMGFRGUTMASKE & """"
                        Aufrufparameter = Aufrufparameter & " 70=" & Beleg.ToString
                    Else
                        If RoheDMSBassiszahl <> "" Then
                            Aufrufparameter = Aufrufparameter & " " & RoheDMSBassiszahl & "=" & Beleg.ToString
                        Else
                            Aufrufparameter = Aufrufparameter & " 70=" & Beleg.ToString
                        End If
                    End If
                Else
                    Select Case ue_FIRMA
                        Case 170
                            ' The w= value is the year followed by a 0: 2011 gives "w=20110".
                            Aufrufparameter = "p=dms m=0002 w=" & BelegJahr.ToString & "0"
                        Case Else
                            Aufrufparameter = "p=dms m=0001 w=" & BelegJahr.ToString & "0"
                    End Select

                    ' AF numbers are split two digits, hyphen, three digits. Beleg 12345 gives
                    ' "12-345"; Beleg 1234 is padded to "01234" and gives "01-234". An AF number
                    ' between 30000 and 39999 is caught here before the plain range test further
                    ' down.
                    If NummernKreis = "AF" AndAlso (iBSInt(Beleg) >= 1000 AndAlso iBSInt(Beleg) <= 89999) Then        '2012-07-17
                        Aufrufparameter = Aufrufparameter & " 10006=" & Strings.Mid(Beleg.ToString("00000"), 1, 2) & "-" & Strings.Mid(Beleg.ToString("00000"), 3, 3)
                    ElseIf NummernKreis = "AF" AndAlso (iBSInt(Beleg) >= 90000 AndAlso iBSInt(Beleg) <= 99999) Then        '2020-07-08
                        Aufrufparameter = Aufrufparameter & " 10006=" & Beleg.ToString("00000")
                    ElseIf BelegJahr >= 2010 AndAlso ue_BELKR = 55 Then
                        Aufrufparameter = Aufrufparameter & " 10098=" & Beleg
                    ElseIf iBSInt(Beleg) >= 30000 AndAlso iBSInt(Beleg) <= 39999 Then
                        Aufrufparameter = Aufrufparameter & " 10006=" & Beleg
                    ElseIf (BELA = 10 OrElse BELA = 15) AndAlso iBSInt(Beleg) <= 9999 Then
                        Aufrufparameter = Aufrufparameter & " 10006=" & Beleg.ToString("00000")
                    ElseIf iBSInt(Beleg) >= 200000 AndAlso iBSInt(Beleg) <= 299999 Then
                        ' The number is rebuilt as 1000000000 + FIRMA × 1000000 + Beleg. For
                        ' example, FIRMA 12 with Beleg 250123 gives 1012250123.
                        Aufrufparameter = Aufrufparameter & " 70=" & (1000000000 + ue_FIRMA * 1000000 + iBSInt(Beleg)).ToString
                    ElseIf BelegJahr >= 2010 AndAlso iBSInt(Beleg) >= 500000 Then
                        If iBSInt(Beleg) >= 720000 AndAlso iBSInt(Beleg) <= 729999 Then
                            ' The prefix is the last two digits of the year plus the last two
                            ' digits of the 3-digit FIRMA. For example, year 2011, FIRMA 45 and
                            ' Beleg 720005 give "10098=1145720005"; FIRMA 170 would contribute
                            ' "70".
                            Aufrufparameter = Aufrufparameter & " 10098=" & Strings.Mid(BelegJahr.ToString("0000"), 3, 2) & Strings.Mid(ue_FIRMA.ToString("000"), 2, 2) & Beleg
                        ElseIf iBSInt(Beleg) >= 760000 AndAlso iBSInt(Beleg) <= 769999 Then
                            Aufrufparameter = Aufrufparameter & " 10098=" & Strings.Mid(BelegJahr.ToString("0000"), 3, 2) & Strings.Mid(ue_FIRMA.ToString("000"), 2, 2) & Beleg
                        ElseIf iBSInt(Beleg) >= 6620000 AndAlso iBSInt(Beleg) <= 6629999 Then
                            ' 6000000 is subtracted before the same prefix is added. For example,
                            ' 6620015 becomes 620015, so year 2011 with FIRMA 45 gives
                            ' "10006=1145620015".
                            Beleg = Beleg - 6000000
                            Aufrufparameter = Aufrufparameter & " 10006=" & Strings.Mid(BelegJahr.ToString("0000"), 3, 2) & Strings.Mid(ue_FIRMA.ToString("000"), 2, 2) & Beleg
                        Else
                            Aufrufparameter = Aufrufparameter & " 10006=" & Strings.Mid(BelegJahr.ToString("0000"), 3, 2) & Strings.Mid(ue_FIRMA.ToString("000"), 2, 2) & Beleg
                        End If
                    Else
                        ' The fallback sends the number unchanged as field 10006. It covers years
                        ' before 2010, numbers below 500000 that match no range above, and any
                        ' other case not caught earlier.
                        Aufrufparameter = Aufrufparameter & " 10006=" & Beleg.ToString
                    End If
                End If
            End If


            Try
                Dim processDMS As Process = System.Diagnostics.Process.Start(GLDLLVar.STARKE_APLOADER_EXE,
                                                    Aufrufparameter & " " &
                                                    "login=""" & "server:" & GLDLLVar.STARKE_SERVERNAME & ":port:27244:windowslogin:" & "JA" & """")
                SchreibeADLOGBUCH("", "DMS-STARKE", "Aufrufparameter", Aufrufparameter)
            Catch ex As Exception
                SchreibeADLOGBUCH("", "DMS-STARKE", "Aufrufparameter", Aufrufparameter)
                MessageBox.Show("Fehler beim Aufruf des DMS-Systems. [" & ex.Message & "]", "DMSStarke_Bellefen", MessageBoxButtons.OK, MessageBoxIcon.Error)
                MessageBox.Show("Aufruf: " & GLDLLVar.STARKE_APLOADER_EXE & " " & Aufrufparameter, "DMSStarke_Bellefen", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        Catch ex As Exception
            Dim st As New StackTrace
            Dim FM As New Fehlermeldung(st, ex, False, "")
        End Try
        Return Aufrufparameter
    End Function

    ''' <summary>
    ''' Fills ue_IBAN from the FIBANK row for the company and ledger account. It returns True once
    ''' the query has run, whatever the row count, and False on an exception; in that case ue_IBAN
    ''' keeps its previous value.
    ''' </summary>
    Private Function ErmittleStarkeDMSAufrufWerte(ByVal ue_FIRMA As Integer, ByVal ue_ZAHLUNG_BANK_KTO As Long,
                                                  ByRef ue_IBAN As String) As Boolean

        Dim cnn As New Odbc.OdbcConnection(GLDLLVar.cnnStrgDBIBS)
        Dim cmd As New Odbc.OdbcCommand
        Dim da As New Odbc.OdbcDataAdapter
        Dim dt As New DataTable

        Try
            cmd.Connection = cnn
            ' ODBC binds the ? placeholders by the order of the Parameters.Add calls, not by their
            ' names. The Add calls must therefore stay in the same order as in the SQL text.
            cmd.CommandText = "SELECT * FROM FIBANK WHERE FIRMA = ? " &
                                                        "  AND SACH_KTO = ?"
            cmd.CommandType = CommandType.Text

            cmd.Parameters.Clear()
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ue_FIRMA
            cmd.Parameters.Add("SACH_KTO", Odbc.OdbcType.Numeric).Value = ue_ZAHLUNG_BANK_KTO

            da.SelectCommand = cmd
            da.Fill(dt)

            ' When there is no match or more than one, a marker is stored instead of an empty
            ' string. This keeps such cases distinct from a row whose IBAN is empty.
            If dt.Rows.Count = 1 Then
                ue_IBAN = iBSStr(dt.Rows(0).Item("IBAN")).TrimEnd
            ElseIf dt.Rows.Count < 1 Then
                ue_IBAN = "?=0"
            ElseIf dt.Rows.Count > 1 Then
                ue_IBAN = "?>1"
            End If

            Return True

        Catch ex As Exception
            Dim st As New StackTrace
            Dim FM As New Fehlermeldung(st, ex, False, "")
            Return False
        Finally
            ' Fill opens and closes the connection by itself, so no explicit Open appears. The
            ' Finally block disposes all four objects on both the success and the error path.
            dt.Dispose()
            da.Dispose()
            cmd.Dispose()
            cnn.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Reads one FIBUCH row by its full five-part key, together with the company's ROHDEDMS
    ''' parameter text. It returns Nothing when there are no rows, more than one row, or a query
    ''' error.
    ''' </summary>
    Private Function LeseFIBUCH(ByVal ue_FIRMA As Integer, ByVal ue_JOURNAL_NR As Integer, ByVal ue_BELKR As Integer, ByVal ue_USER_NR As Integer,
                                ByVal ue_LFD_NR_USER As Integer) As DataRow
        Dim cnn As New Odbc.OdbcConnection(GLDLLVar.cnnStrgDBIBS)
        Dim cmd As New Odbc.OdbcCommand
        Dim da As New Odbc.OdbcDataAdapter
        Dim dt As New DataTable

        Try
            cmd.Connection = cnn
            ' TEXT2 is trimmed in SQL, so a number cut from it with Mid carries no trailing
            ' blanks.
            cmd.CommandText = "SELECT FIBUCH.BELA, FIBUCH.BELEG, FIBUCH.BUMO_JJJJ, FIBUCH.BUCHART, FIBUCH.DAT_BELEG," &
                                " FIBUCH.LFD_NR_USER, FIBUCH.LFD_NR_USER_PR, RTRIM(FIBUCH.TEXT2) AS TEXT2," &
                                " FIBUCH.ZAHLUNG_BANK_KTO, FIBUCH.ZAHLUNG_NR_AUSZUG," &
                                " ROHDEDMS.DATEN AS ROHDEDMS_DATEN " &
                                "FROM FIBUCH " &
                                "LEFT JOIN GLPARAM ROHDEDMS ON ROHDEDMS.FIRMA = FIBUCH.FIRMA " &
                                "AND ROHDEDMS.IDENT = 'ROHDEDMS' " &
                                "AND ROHDEDMS.SO_NR = '*' " &
                                "WHERE FIBUCH.FIRMA = ? " &
                                "  AND FIBUCH.JOURNAL_NR = ? " &
                                "  AND FIBUCH.BELKR = ? " &
                                "  AND FIBUCH.USER_NR = ? " &
                                "  AND FIBUCH.LFD_NR_USER = ?"
            cmd.CommandType = CommandType.Text

            cmd.Parameters.Clear()
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ue_FIRMA
            cmd.Parameters.Add("JOURNAL_NR", Odbc.OdbcType.Int).Value = ue_JOURNAL_NR
            cmd.Parameters.Add("BELKR", Odbc.OdbcType.Int).Value = ue_BELKR
            cmd.Parameters.Add("USER_NR", Odbc.OdbcType.Int).Value = ue_USER_NR
            cmd.Parameters.Add("LFD_NR_USER", Odbc.OdbcType.Int).Value = ue_LFD_NR_USER

            da.SelectCommand = cmd
            da.Fill(dt)

            ' Only an exact single match counts. Duplicates are treated like a missing row, so
            ' callers see Nothing in both cases.
            If dt.Rows.Count = 1 Then
                Return dt.Rows(0)
            Else
                Return Nothing
            End If

        Catch ex As Exception
            Dim st As New StackTrace
            Dim FM As New Fehlermeldung(st, ex, False, "")
            Return Nothing
        Finally
            dt.Dispose()
            da.Dispose()
            cmd.Dispose()
            cnn.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Reads the FIRECHBU row with the given ID and ID_LFDNR 0. It returns Nothing unless exactly
    ''' one row matches or if the query fails. The builders in this module read only BELKR, BELEG
    ''' and BUMO_JJJJ from it.
    ''' </summary>
    Private Function LeseFIRECHBU(ByVal ue_FIRMA As Integer, ByVal ue_ID As Long) As DataRow
        Dim cnn As New Odbc.OdbcConnection(GLDLLVar.cnnStrgDBIBS)
        Dim cmd As New Odbc.OdbcCommand
        Dim da As New Odbc.OdbcDataAdapter
        Dim dt As New DataTable

        Try
            cmd.Connection = cnn
            cmd.CommandText = "SELECT BELKR, BELA, BELEG, BUMO_JJJJ, DAT_BELEG " &
                                "FROM FIRECHBU " &
                                "WHERE FIRMA = ? " &
                                "  AND ID = ? " &
                                "  AND ID_LFDNR = 0"
            cmd.CommandType = CommandType.Text

            cmd.Parameters.Clear()
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ue_FIRMA
            cmd.Parameters.Add("ID", Odbc.OdbcType.Numeric).Value = ue_ID

            da.SelectCommand = cmd
            da.Fill(dt)

            If dt.Rows.Count = 1 Then
                Return dt.Rows(0)
            Else
                Return Nothing
            End If

        Catch ex As Exception
            Dim st As New StackTrace
            Dim FM As New Fehlermeldung(st, ex, False, "")
            Return Nothing
        Finally
            dt.Dispose()
            da.Dispose()
            cmd.Dispose()
            cnn.Dispose()
        End Try
    End Function
End Module
