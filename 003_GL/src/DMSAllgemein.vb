' Routes document checks and viewer calls to the archive system named by GLDLLVar.Archivsystem. It
' also finds a booking's archive identifier (IDENT_ARCHIV) in the database when the caller has
' none. A value starting with "DMS-" counts as a ready identifier; for any other value most
' viewers ask SuchenIDENT_ARCHIV, which reads FIBUCH.TEXT2 by the five booking keys and may follow
' one reference to another booking. The FIRECHBU lookups read IDENT_ARCHIV by ID instead. Each
' lookup opens its own ODBC connection from GLDLLVar.cnnStrgDBIBS and closes it in Finally, and
' each function reports exceptions through Fehlermeldung and returns False or "" instead of
' throwing.
Imports sev.DTA
Imports System.Data.Odbc
Imports GL.iBSVariable
Public Module DMSAllgemein

  ''' <summary>
  ''' Prüft, ob ein Eintrag bereits im Archivsystem vorhanden ist
  ''' und liefert je nach Ergebnis True oder False
  ''' </summary>
  ''' <param name="ue_Suchwert">IDENT_ARCHIV, der abgefragt werden soll</param>
  Public Function DMSDokumentDa(ByVal ue_Suchwert As String) As Boolean

    Try

      ' Only the listed systems check the value, and only for the "DMS-" prefix after trimming.
      ' Starke counts every value as present. SDS, BRIRILIO and all other systems give False.
      Select Case GLDLLVar.Archivsystem
        Case enumArchivsystem.ELO,
              enumArchivsystem.DocuWare, enumArchivsystem.windream,
              enumArchivsystem.enaio, enumArchivsystem.DokuBit,
              enumArchivsystem.AMAGNO, enumArchivsystem.PHOENIX

          ' Trim also removes leading blanks, so " DMS-123" counts as present here, while the
          ' viewers below test StartsWith without trimming.
          If ue_Suchwert.Trim.StartsWith("DMS-") Then Return True

        Case enumArchivsystem.Starke
          Return True
      End Select

      Return False

    Catch ex As Exception
      ' Every catch in this module passes the stack trace and exception to Fehlermeldung and then
      ' returns a neutral result, so callers never receive the exception.
      Dim st As New StackTrace()
      Dim neu As New Fehlermeldung(st, ex)
      Return False
    End Try

  End Function

  ''' <summary>
  ''' Sucht zur übergebenen Buchung den zugehörigen IDENT_ARCHIV und liefert ihn zurück.
  ''' </summary>
  ''' <param name="ue_FIRMA">Firma der Buchung</param>
  ''' <param name="ue_ABR_NR">Wenn JOURNAL_NR = 0, wird daraus werden JOURNAL_NR/BELKR/USER_NR/LFD_NR_USER ermittelt</param>
  ''' <returns>Ermittelter IDENT_ARCHIV oder "" wenn nicht gefunden</returns>
  Public Function DMSDokumentDa(ByVal ue_FIRMA As Int32, ByVal ue_JOURNAL_NR As Int32, ByVal ue_BELKR As Int32, ByVal ue_USER_NR As Int32, ByVal ue_LFD_NR_USER As Int32, ByVal ue_ABR_NR As String) As String

    Try

      ' With no archive system configured, the database is not touched and no identifier is
      ' reported.
      If GLDLLVar.Archivsystem = enumArchivsystem.ohne Then Return ""
      Return SuchenIDENT_ARCHIV(ue_FIRMA, ue_JOURNAL_NR, ue_BELKR, ue_USER_NR, ue_LFD_NR_USER, ue_ABR_NR)
    Catch ex As Exception
      Dim st As New StackTrace()
      Dim neu As New Fehlermeldung(st, ex)
      Return ""
    End Try

  End Function

  ''' <summary>
  ''' Sucht zur übergebenen Buchung den zugehörigen IDENT_ARCHIV in der Tabelle FIRECHBU und liefert ihn zurück.
  ''' </summary>
  ''' <param name="ue_FIRMA">Firma der Buchung</param>
  ''' <param name="ue_FIRECHBU_ID">die FIRECHBU_ID</param>
  ''' <returns>Ermittelter IDENT_ARCHIV oder "" wenn nicht gefunden</returns>
  Public Function DMSDokumentDa(ByVal ue_FIRMA As Int32, ByVal ue_FIRECHBU_ID As Int64) As String

    Try

      If GLDLLVar.Archivsystem = enumArchivsystem.ohne Then Return ""
      Return SuchenIDENT_ARCHIV_FIRECHBU(ue_FIRMA, ue_FIRECHBU_ID)
    Catch ex As Exception
      Dim st As New StackTrace()
      Dim neu As New Fehlermeldung(st, ex)
      Return ""
    End Try

  End Function

  ''' <summary>
  ''' Ruft das Dokument im DMS auf. Das DMS wird über GLDLLVar.Archivsystem bestimmt.
  ''' </summary>
  ''' <param name="ue_IDENT_ARCHIV">der IDENT_ARCHIV</param>
  ''' <param name="ue_FIRMA">optional, Firma des Vorgangs</param>
  ''' <param name="ue_JOURNAL_NR">optional, JOURNAL_NR des Vorgangs</param>
  ''' <param name="ue_BELKR">optional, BELKR des Vorgangs</param>
  ''' <param name="ue_USER_NR">optional, USER_NR des Vorgangs</param>
  ''' <param name="ue_LFD_NR_USER">optional, LFD_NR_USER des Vorgangs</param>
  Public Function DMSDokumentAnzeigen(ByVal ue_IDENT_ARCHIV As String, Optional ByVal ue_FIRMA As Int32 = 0, Optional ByVal ue_JOURNAL_NR As Int32 = 0, Optional ByVal ue_BELKR As Int32 = 0, Optional ByVal ue_USER_NR As Int32 = 0, Optional ByVal ue_LFD_NR_USER As Int32 = 0, Optional ByVal ue_KTOA As String = "") As Boolean

    Try
      ' Each branch hands off to the module of its system; ohne, SDS, Starke and any other value
      ' fall to Case Else and return False.
      Select Case GLDLLVar.Archivsystem
        Case enumArchivsystem.DocuWare

          ' For DocuWare only the customer codes RALTEVAN and VALVORIA look up a missing
          ' identifier; for every other customer the passed value reaches the viewer unchanged,
          ' with or without the prefix.
          If (GLDLLVar.KundenKuerzel = "RALTEVAN" OrElse GLDLLVar.KundenKuerzel = "VALVORIA") AndAlso Not ue_IDENT_ARCHIV.StartsWith("DMS-") Then
            ue_IDENT_ARCHIV = SuchenIDENT_ARCHIV(ue_FIRMA, ue_JOURNAL_NR, ue_BELKR, ue_USER_NR, ue_LFD_NR_USER, "")
          End If

          Return DMSDOCUWARE.DocuWareDokumentAnzeigen(ue_IDENT_ARCHIV)

        Case enumArchivsystem.ELO

          ' A value without the "DMS-" prefix is replaced by the identifier stored on the booking;
          ' if the lookup finds nothing, the viewer receives "".
          If Not ue_IDENT_ARCHIV.StartsWith("DMS-") Then
            ue_IDENT_ARCHIV = SuchenIDENT_ARCHIV(ue_FIRMA, ue_JOURNAL_NR, ue_BELKR, ue_USER_NR, ue_LFD_NR_USER, "")
          End If

          Return DMSELO.EloDokumentAnzeigen(ue_IDENT_ARCHIV)

        Case enumArchivsystem.enaio

          If Not ue_IDENT_ARCHIV.StartsWith("DMS-") Then
            ue_IDENT_ARCHIV = SuchenIDENT_ARCHIV(ue_FIRMA, ue_JOURNAL_NR, ue_BELKR, ue_USER_NR, ue_LFD_NR_USER, "")
          End If

          Return DMSENAIO.enaioDokumentAnzeigen(ue_IDENT_ARCHIV)

        Case enumArchivsystem.windream

          ' windream never looks the identifier up; the value is passed exactly as given.
          Return DMSWINDREAM.WINDREAMDokumentAnzeigen(ue_IDENT_ARCHIV)

        Case enumArchivsystem.AMAGNO

          If Not ue_IDENT_ARCHIV.StartsWith("DMS-") Then
            ue_IDENT_ARCHIV = SuchenIDENT_ARCHIV(ue_FIRMA, ue_JOURNAL_NR, ue_BELKR, ue_USER_NR, ue_LFD_NR_USER, "")
          End If

          ' AMAGNODokumentAnzeigen returns False for any value without the "DMS-" prefix, so a
          ' failed lookup ends here as False.
          Return DMSAMAGNO.AMAGNODokumentAnzeigen(ue_IDENT_ARCHIV)
        Case enumArchivsystem.DokuBit

          ' DokuBit also needs the account, so the lookup runs when the prefix is missing or no
          ' ue_KTOA was passed, and even a prefixed identifier is then replaced by the lookup
          ' result. ue_KTOA goes to a ByRef parameter, so this local copy receives
          ' GLBELA.SA_KTO_PRIM, and that value goes on to the viewer.
          If Not ue_IDENT_ARCHIV.StartsWith("DMS-") OrElse ue_KTOA = "" Then
            ue_IDENT_ARCHIV = SuchenIDENT_ARCHIV(ue_FIRMA, ue_JOURNAL_NR, ue_BELKR, ue_USER_NR, ue_LFD_NR_USER, "", ue_KTOA)
          End If

          Return DMSDokuBit.DokuBitDokumentAnzeigen(ue_IDENT_ARCHIV, ue_KTOA)

        Case enumArchivsystem.BRIRILIO

          If Not ue_IDENT_ARCHIV.StartsWith("DMS-") Then
            ue_IDENT_ARCHIV = SuchenIDENT_ARCHIV(ue_FIRMA, ue_JOURNAL_NR, ue_BELKR, ue_USER_NR, ue_LFD_NR_USER, "")
          End If

          Return DMSBririlio.BRIRILIODokumentAnzeigen(ue_IDENT_ARCHIV)

        Case enumArchivsystem.PHOENIX

          If Not ue_IDENT_ARCHIV.StartsWith("DMS-") Then
            ue_IDENT_ARCHIV = SuchenIDENT_ARCHIV(ue_FIRMA, ue_JOURNAL_NR, ue_BELKR, ue_USER_NR, ue_LFD_NR_USER, "")
          End If

          Return DMSPHOENIX.PHOENIXDokumentAnzeigen(ue_IDENT_ARCHIV)

        Case Else

          Return False

      End Select

    Catch ex As Exception
      Dim st As New StackTrace()
      Dim neu As New Fehlermeldung(st, ex)
      Return False
    End Try

  End Function
  ''' <summary>
  ''' Opens through BRIRILIO whatever GLDLLVar.Archivsystem is set to.
  ''' </summary>
  Public Function DMSDokumentAnzeigenIMKEviaSDS(ByVal ue_IDENT_ARCHIV As String, Optional ByVal ue_FIRMA As Int32 = 0, Optional ByVal ue_JOURNAL_NR As Int32 = 0, Optional ByVal ue_BELKR As Int32 = 0, Optional ByVal ue_USER_NR As Int32 = 0, Optional ByVal ue_LFD_NR_USER As Int32 = 0, Optional ByVal ue_KTOA As String = "") As Boolean


    Try

      If Not ue_IDENT_ARCHIV.StartsWith("DMS-") Then
        ue_IDENT_ARCHIV = SuchenIDENT_ARCHIV(ue_FIRMA, ue_JOURNAL_NR, ue_BELKR, ue_USER_NR, ue_LFD_NR_USER, "")
      End If

      Return DMSBririlio.BRIRILIODokumentAnzeigen(ue_IDENT_ARCHIV)

    Catch ex As Exception
      Dim st As New StackTrace()
      Dim neu As New Fehlermeldung(st, ex)
      Return False
    End Try

  End Function

  ''' <summary>
  ''' sucht aus der FIBUCH-Tabelle den IDENT_ARCHIV zu einer Buchung heraus
  ''' </summary>
  ''' <param name="ue_FIRMA">Firma der Buchung</param>
  ''' <param name="ue_JOURNAL_NR">JOURNAL_NR</param>
  ''' <param name="ue_BELKR">BELKR</param>
  ''' <param name="ue_USER_NR">USER_NR</param>
  ''' <param name="ue_LFD_NR_USER">LFD_NR_USER</param>
  ''' <param name="ue_ABR_NR">Wenn JOURNAL_NR = 0, wird daraus werden JOURNAL_NR/BELKR/USER_NR/LFD_NR_USER ermittelt</param>
  ''' <returns>Der ermittelte IDENT_ARCHIV</returns>
  Friend Function SuchenIDENT_ARCHIV(ByVal ue_FIRMA As Int32, ByVal ue_JOURNAL_NR As Int32, ByVal ue_BELKR As Int32, ByVal ue_USER_NR As Int32, ByVal ue_LFD_NR_USER As Int32, ByVal ue_ABR_NR As String, Optional ByRef ue_KTOA As String = "") As String
    Dim cn As OdbcConnection = Nothing
    Dim cmd As OdbcCommand = Nothing
    Dim da As OdbcDataAdapter = Nothing
    Dim dt As New DataTable
    Dim l_IDENT_ARCHIV As String = ""

    Try

      ' Firma 0 stands for the current company in GLDLLVar.Firma.
      If ue_FIRMA = 0 Then ue_FIRMA = GLDLLVar.Firma

      ' Without a journal number, the four keys are cut from ABR_NR as fields of 4, 2, 2 and 4
      ' digits after left-padding to 12. For example, 1503070042 becomes 001503070042, giving
      ' JOURNAL_NR 15, BELKR 3, USER_NR 7 and LFD_NR_USER 42. Any keys passed alongside a zero
      ' journal number are overwritten.
      If ue_JOURNAL_NR = 0 Then '"Hiermit wird die Abrechnungsnummer aufgeteilt in 4,2,2,4
        Dim l_Abr_Nr As String = iBSLng(ue_ABR_NR).ToString("000000000000")
        ue_JOURNAL_NR = iBSInt(Mid(l_Abr_Nr, 1, 4))
        ue_BELKR = iBSInt(Mid(l_Abr_Nr, 5, 2))
        ue_USER_NR = iBSInt(Mid(l_Abr_Nr, 7, 2))
        ue_LFD_NR_USER = iBSInt(Mid(l_Abr_Nr, 9, 4))
      End If

      ' The Finally block closes and disposes this connection on every path, including the catch.
      cn = New OdbcConnection(GLDLLVar.cnnStrgDBIBS)
      cn.Open()

      cmd = New OdbcCommand
      cmd.Connection = cn
      ' The LEFT JOIN keeps bookings that have no GLBELA row for company 0; their SA_KTO_PRIM is
      ' then DBNull. The ? placeholders are bound by position, so the Add calls below must follow
      ' this order.
      cmd.CommandText = "SELECT FIBUCH.TEXT2, FIBUCH.JOURNAL_NR_PR, FIBUCH.LFD_NR_USER_PR, GLBELA.SA_KTO_PRIM AS GLBELA_SA_KTO_PRIM FROM FIBUCH LEFT JOIN GLBELA ON GLBELA.FIRMA = 0 AND GLBELA.BELA = FIBUCH.BELA " & _
                        "WHERE FIBUCH.FIRMA = ? " & _
                        "  AND FIBUCH.JOURNAL_NR = ? " & _
                        "  AND FIBUCH.BELKR = ? " & _
                        "  AND FIBUCH.USER_NR = ? " & _
                        "  AND FIBUCH.LFD_NR_USER = ?"
      cmd.CommandType = CommandType.Text
      cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
      cmd.Parameters.Add("JOURNAL_NR", OdbcType.Int).Value = ue_JOURNAL_NR
      cmd.Parameters.Add("BELKR", OdbcType.Int).Value = ue_BELKR
      cmd.Parameters.Add("USER_NR", OdbcType.Int).Value = ue_USER_NR
      cmd.Parameters.Add("LFD_NR_USER", OdbcType.Int).Value = ue_LFD_NR_USER
      da = New OdbcDataAdapter(cmd)
      da.Fill(dt)

      ' Only exactly one matching row counts; no row or several rows leave the result "".
      If dt.Rows.Count = 1 Then
        '16.03.2021, LFD_NR_USER_PR nur festmachen, wenn SDS. Bei anderen AS reicht die Prüfung auf die AR-Nummer; die Buchung mit der IDENT_ARCHIV ist die Urbuchung (und bleibt am KTOM), zu einer gleichen Beleg-Gruppe können mehrere Urbilder/IDENT_ARCHIV's auftauchen
        If (GLDLLVar.Archivsystem <> enumArchivsystem.SDS OrElse iBSStr(dt.Rows(0).Item("LFD_NR_USER_PR")).Trim = "") AndAlso iBSStr(dt.Rows(0).Item("TEXT2")).TrimEnd <> "" Then
          ' TEXT2 is taken directly unless the system is SDS and the row has a LFD_NR_USER_PR. A
          ' blank TEXT2 also goes to the Else branch.
          l_IDENT_ARCHIV = dt.Rows(0).Item("TEXT2").ToString.TrimEnd
          ' ue_KTOA is ByRef, so callers such as the DokuBit branch receive the account of the
          ' booking whose TEXT2 was taken.
          ue_KTOA = iBSStr(dt.Rows(0).Item("GLBELA_SA_KTO_PRIM"))
        Else
          ' The second lookup runs only if JOURNAL_NR_PR is positive. It keeps FIRMA, JOURNAL_NR,
          ' BELKR and USER_NR and swaps only LFD_NR_USER for LFD_NR_USER_PR. It follows a single
          ' step, because the second query does not read any _PR columns.
          If iBSInt(dt.Rows(0).Item("JOURNAL_NR_PR")) > 0 Then
            ue_LFD_NR_USER = iBSInt(dt.Rows(0).Item("LFD_NR_USER_PR"))

            ' The first adapter and command are disposed here because the variables are
            ' reassigned, and the Finally block only reaches the last ones.
            da.Dispose()
            cmd.Dispose()

            ' Clearing the rows keeps the columns of the first fill, and the second Fill matches
            ' TEXT2 and GLBELA_SA_KTO_PRIM into them by name.
            dt.Rows.Clear()

            cmd = New OdbcCommand
            cmd.Connection = cn
            cmd.CommandText = "SELECT FIBUCH.TEXT2, GLBELA.SA_KTO_PRIM AS GLBELA_SA_KTO_PRIM FROM FIBUCH LEFT JOIN GLBELA ON GLBELA.FIRMA = 0 AND GLBELA.BELA = FIBUCH.BELA " & _
                              "WHERE FIBUCH.FIRMA = ? " & _
                              "  AND FIBUCH.JOURNAL_NR = ? " & _
                              "  AND FIBUCH.BELKR = ? " & _
                              "  AND FIBUCH.USER_NR = ? " & _
                              "  AND FIBUCH.LFD_NR_USER = ?"
            cmd.CommandType = CommandType.Text
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
            cmd.Parameters.Add("JOURNAL_NR", OdbcType.Int).Value = ue_JOURNAL_NR
            cmd.Parameters.Add("BELKR", OdbcType.Int).Value = ue_BELKR
            cmd.Parameters.Add("USER_NR", OdbcType.Int).Value = ue_USER_NR
            cmd.Parameters.Add("LFD_NR_USER", OdbcType.Int).Value = ue_LFD_NR_USER
            da = New OdbcDataAdapter(cmd)

            da.Fill(dt)

            ' If the referenced booking is missing, appears more than once or has a blank TEXT2,
            ' the result stays "" and ue_KTOA keeps its previous value.
            If dt.Rows.Count = 1 AndAlso dt.Rows(0).Item("TEXT2").ToString.TrimEnd <> "" Then
              l_IDENT_ARCHIV = dt.Rows(0).Item("TEXT2").ToString.TrimEnd
              ue_KTOA = iBSStr(dt.Rows(0).Item("GLBELA_SA_KTO_PRIM"))
            End If

          End If
        End If
      End If


      Return l_IDENT_ARCHIV

    Catch ex As Exception
      Dim st As New StackTrace()
      Dim neu As New Fehlermeldung(st, ex)
      Return ""
    Finally
      dt.Dispose()
      If Not da Is Nothing Then da.Dispose()
      If Not cmd Is Nothing Then cmd.Dispose()
      If Not cn Is Nothing Then
        If cn.State <> ConnectionState.Closed Then cn.Close()
        cn.Dispose()
      End If
    End Try

  End Function

  ''' <summary>
  ''' sucht aus der FIRECHBU-Tabelle den IDENT_ARCHIV zu einer Buchung heraus
  ''' </summary>
  ''' <param name="ue_FIRMA">Firma der Buchung</param>
  ''' <param name="ue_FIRECHBU_ID">die FIRECHBU_ID</param>
  ''' <returns>Der ermittelte IDENT_ARCHIV</returns>
  Friend Function SuchenIDENT_ARCHIV_FIRECHBU(ByVal ue_FIRMA As Int32, ByVal ue_FIRECHBU_ID As Int64) As String
    Dim cn As OdbcConnection = Nothing
    Dim cmd As OdbcCommand = Nothing
    Dim l_IDENT_ARCHIV As String = ""

    Try

      If ue_FIRMA = 0 Then ue_FIRMA = GLDLLVar.Firma

      cn = New OdbcConnection(GLDLLVar.cnnStrgDBIBS)
      cn.Open()

      cmd = New OdbcCommand
      cmd.Connection = cn
      cmd.CommandText = "SELECT IDENT_ARCHIV FROM FIRECHBU " & _
                        "WHERE FIRMA = ? " & _
                        "  AND ID = ? " & _
                        "  AND ID_LFDNR = 0"
      cmd.CommandType = CommandType.Text
      cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
      cmd.Parameters.Add("ID", OdbcType.Numeric).Value = ue_FIRECHBU_ID
      ' ExecuteScalar returns the first column of the first row, or Nothing when no row matches;
      ' iBSStr converts whichever it gets.
      l_IDENT_ARCHIV = iBSStr(cmd.ExecuteScalar)

      Return l_IDENT_ARCHIV

    Catch ex As Exception
      Dim st As New StackTrace()
      Dim neu As New Fehlermeldung(st, ex)
      Return ""
    Finally
      If Not cmd Is Nothing Then cmd.Dispose()
      If Not cn Is Nothing Then
        If cn.State <> ConnectionState.Closed Then cn.Close()
        cn.Dispose()
      End If
    End Try

  End Function
  ''' <summary>
  ''' Does the same lookup as the overload above but also returns the company-0 GLBELA account
  ''' through ue_KTOA. Exactly one row sets both values; otherwise both become "". On an exception
  ''' the function returns "" and ue_KTOA keeps what it held before.
  ''' </summary>
  Friend Function SuchenIDENT_ARCHIV_FIRECHBU(ByVal ue_FIRMA As Int32, ByVal ue_FIRECHBU_ID As Int64, ByRef ue_KTOA As String) As String
    Dim cn As OdbcConnection = Nothing
    Dim cmd As OdbcCommand = Nothing
    Dim da As OdbcDataAdapter = Nothing
    Dim dt As New DataTable
    Dim l_IDENT_ARCHIV As String = ""

    Try

      If ue_FIRMA = 0 Then ue_FIRMA = GLDLLVar.Firma

      cn = New OdbcConnection(GLDLLVar.cnnStrgDBIBS)
      cn.Open()

      cmd = New OdbcCommand
      cmd.Connection = cn
      cmd.CommandText = "SELECT FIRECHBU.IDENT_ARCHIV, GLBELA.SA_KTO_PRIM AS GLBELA_SA_KTO_PRIM FROM FIRECHBU LEFT JOIN GLBELA ON GLBELA.FIRMA = 0 AND GLBELA.BELA = FIRECHBU.BELA " & _
                        "WHERE FIRECHBU.FIRMA = ? " & _
                        "  AND FIRECHBU.ID = ? " & _
                        "  AND FIRECHBU.ID_LFDNR = 0"
      cmd.CommandType = CommandType.Text
      cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
      cmd.Parameters.Add("ID", OdbcType.Numeric).Value = ue_FIRECHBU_ID
      da = New OdbcDataAdapter(cmd)
      da.Fill(dt)
      If dt.Rows.Count = 1 Then
        l_IDENT_ARCHIV = iBSStr(dt.Rows(0).Item("IDENT_ARCHIV"))
        ue_KTOA = iBSStr(dt.Rows(0).Item("GLBELA_SA_KTO_PRIM"))
      Else
        l_IDENT_ARCHIV = ""
        ue_KTOA = ""
      End If


      Return l_IDENT_ARCHIV

    Catch ex As Exception
      Dim st As New StackTrace()
      Dim neu As New Fehlermeldung(st, ex)
      Return ""
    Finally
      dt.Dispose()
      If Not da Is Nothing Then da.Dispose()
      If Not cmd Is Nothing Then cmd.Dispose()
      If Not cn Is Nothing Then
        If cn.State <> ConnectionState.Closed Then cn.Close()
        cn.Dispose()
      End If
    End Try

  End Function

End Module
