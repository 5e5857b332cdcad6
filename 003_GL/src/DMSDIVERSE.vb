' Writes a payment record for a document object into GLDMSKOMM, only for customer code MAG. The
' structure carries the payment fields, and MAGIMKEZAHLUNG joins them into one semicolon-separated
' value stored with the function name, company, user and one timestamp.
Imports System.Data.Odbc
Imports GL.iBSVariable

Public Module DMSDIVERSE

  Public Structure structMAGIMKEZAHLUNG
    Dim FUNKTION As String
    Dim KTO As Int64
    Dim BETRAG As Double
    Dim SKONTO As Double
    Dim DAT_ZAHL As DateTime
    Dim BELEG As Int64
  End Structure
  Public Function MAGIMKEZAHLUNG(ByVal ue_ObjectId As String, ByVal ue_MAGIMKEZAHLUNG As structMAGIMKEZAHLUNG) As Boolean
    Dim cn As OdbcConnection = Nothing
    Dim cmd As OdbcCommand = Nothing
    Dim l_WERT As String = ""
    Try

      ' Other customers and a blank object ID count as success, with no database access.
      If GLDLLVar.KundenKuerzel <> "MAG" OrElse ue_ObjectId.Trim = "" Then Return True

      l_WERT = ue_MAGIMKEZAHLUNG.KTO.ToString & ";"
      ' N2 with periods removed depends on the current culture: where the period is the group
      ' separator, 1234.5 gives "1.234,50" and then "1234,50". The value always ends with a
      ' semicolon after BELEG.
      l_WERT += ue_MAGIMKEZAHLUNG.BETRAG.ToString("N2").Replace(".", "") & ";"
      l_WERT += ue_MAGIMKEZAHLUNG.SKONTO.ToString("N2").Replace(".", "") & ";"
      l_WERT += ue_MAGIMKEZAHLUNG.DAT_ZAHL.ToString("dd.MM.yyyy") & ";"
      l_WERT += ue_MAGIMKEZAHLUNG.BELEG.ToString & ";"

      ' A single ZeitMarke value fills DATUM, DAT_ANL and DAT_AEND, so all three match.
      Dim l_ZM As DateTime = ZeitMarke()
      cn = New OdbcConnection(GLDLLVar.cnnStrgDBIBS)
      cn.Open()

      cmd = New OdbcCommand
      cmd.Connection = cn
      cmd.CommandText = "INSERT INTO GLDMSKOMM (OBJECTID, DATUM, FUNKTION, WERT, FIRMA, USER_ANL, DAT_ANL, USER_AEND, DAT_AEND) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?)"
      cmd.CommandType = CommandType.Text
      ' ODBC binds the ? placeholders by position, so these Add calls must follow the column list,
      ' and the names given to Add do not affect binding.
      cmd.Parameters.Add("OBJECTID", OdbcType.VarChar).Value = ue_ObjectId
      cmd.Parameters.Add("DATUM", OdbcType.DateTime).Value = l_ZM
      cmd.Parameters.Add("FUNKTION", OdbcType.VarChar).Value = ue_MAGIMKEZAHLUNG.FUNKTION
      cmd.Parameters.Add("WERT", OdbcType.VarChar).Value = l_WERT
      cmd.Parameters.Add("WERT", OdbcType.Int).Value = GLDLLVar.Firma
      cmd.Parameters.Add("USER_ANL", OdbcType.VarChar).Value = GLDLLVar.Benutzer
      cmd.Parameters.Add("DAT_ANL", OdbcType.DateTime).Value = l_ZM
      cmd.Parameters.Add("USER_AEND", OdbcType.VarChar).Value = GLDLLVar.Benutzer
      cmd.Parameters.Add("DAT_AEND", OdbcType.DateTime).Value = l_ZM
      ' A failed insert is written to the log book with its message, and the method returns False.
      ' Errors outside this insert, such as opening the connection, also return False.
      Try
        cmd.ExecuteNonQuery()
      Catch ex As Exception
        VerwalteADLOGBUCH.SchreibeADLOGBUCH("BRIRILIO-MAG", "MAGIMKEZAHLUNG", "ObjectiD=" & ue_ObjectId & "-Fehler bei FUNKTION=" & ue_MAGIMKEZAHLUNG.FUNKTION & ": " & ex.Message, "")
        Return False
      End Try


      Return True

    Catch ex As Exception
      Dim st As New StackTrace()
      Dim neu As New Fehlermeldung(st, ex)
      Return False
    Finally
      If Not cmd Is Nothing Then cmd.Dispose()
      If Not cn Is Nothing Then
        If cn.State <> ConnectionState.Closed Then cn.Close()
        cn.Dispose()
      End If
    End Try

  End Function
End Module
