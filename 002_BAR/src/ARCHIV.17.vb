' Rebuilds rows of the tables KABMED, KABME4 and KABKTM from single archived record strings, one
' record per call. Each method reads fields out of _satz with GetItemID and converts them with
' iBSStr or iBSInt. It stamps the row with the target company FA_NEU and, when set, the target
' project PR_NEU. It can delete the existing row with the same key over cnnPGMKAIBS before saving
' the new row through that table's data adapter. The methods share the same form state: the
' *_fehlt flags, CB_MAS, Projekt_überschreiben and the table/adapter pairs. Any error ends the
' current record only.
Imports GL

Partial Friend Class ARCHIV
  Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Projekt-Tabelle"

#Region "Deklarationen"

#Region "Daten-Tabellen und -Adapter"

#Region "KABMED"

#End Region
#Region "KABME4"

#End Region
#Region "KABKTM"

#End Region
#End Region

#End Region

#Region "KABMED"
  ''' <summary>
  ''' Restores one archived record into KABMED. Errors are not passed to the caller, so a record
  ''' loop keeps going after a bad record.
  ''' </summary>
  Private Sub L_REARCHIV_KABMED(ByVal _satz As String)
    ' Returns without doing anything when kabmed_fehlt is set or CB_MAS is off, so no row is
    ' deleted or written.
    If kabmed_fehlt = True Then Return
    If CB_MAS = False Then Return

    ' Lets the form handle pending window messages between records, so the UI stays responsive
    ' during a long restore.
    System.Windows.Forms.Application.DoEvents()

    Try
      Dim gefpr, pr As String
      Dim dr As DataRow
      Dim dat As String

      Try
        gefpr = iBSStr(GetItemID(_satz, "PROJEKT")).Trim
        ' An empty PR_NEU keeps the project from the record. Any other value sends every restored
        ' record to that project instead.
        If PR_NEU = "" Then
        Else
          gefpr = PR_NEU
        End If

        pr = gefpr
        ' Called with the final project number before any row is built or deleted.
        L_MUSTER(pr)

        dr = dtKABMED.NewRow
        ' The company always comes from FA_NEU, never from the record, so the restored row can
        ' land under a different company.
        dr.Item("FIRMA") = FA_NEU
        dr.Item("PROJEKT") = pr
        dr.Item("BLATT") = iBSStr(GetItemID(_satz, "BLATT")).Trim
        dr.Item("ADRESSE") = iBSStr(GetItemID(_satz, "ADRESSE")).Trim

        ' The delete reads ADRESSE back from dr, so it must run after FIRMA, PROJEKT and ADRESSE
        ' are filled in. It removes the existing row that the insert below would duplicate.
        If Projekt_überschreiben = True Then
          Using mycmd As New Odbc.OdbcCommand
            Try
              mycmd.Connection = cnnPGMKAIBS
              mycmd.Parameters.Clear()
              mycmd.CommandText = "DELETE KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
              mycmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = FA_NEU
              mycmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = pr
              mycmd.Parameters.Add("ADRESSE", Odbc.OdbcType.Char).Value = dr.Item("ADRESSE")
              mycmd.CommandType = CommandType.Text
              ' If the delete fails, the exception is swallowed and the insert still runs. A later
              ' Update may then fail on an existing key.
              mycmd.ExecuteNonQuery()
            Catch ex As Exception

            End Try
          End Using
        End If

        ' OZ is not trimmed, unlike most text fields, so any padding in the record is kept.
        dr.Item("OZ") = iBSStr(GetItemID(_satz, "OZ"))
        dr.Item("KZ") = iBSStr(GetItemID(_satz, "KZ")).Trim
        dr.Item("KOMMENTAR") = iBSStr(GetItemID(_satz, "KOMMENTAR")).Trim
        dr.Item("VZ") = iBSStr(GetItemID(_satz, "VZ")).Trim
        Try
          ' Turns a decimal point into a comma, so "12.5" is stored as "12,5". If the assignment
          ' throws, the field is set to "0". The same pattern is used for the WERT, ERG and ZSU
          ' fields.
          dr.Item("FAKTOR") = iBSStr(GetItemID(_satz, "FAKTOR")).Replace(".", ",")
        Catch ex As Exception
          dr.Item("FAKTOR") = "0"
        End Try
        dr.Item("FORMEL") = iBSInt(GetItemID(_satz, "FORMEL"))
        Try
          dr.Item("WERT1") = iBSStr(GetItemID(_satz, "WERT1")).Replace(".", ",")
        Catch ex As Exception
          dr.Item("WERT1") = "0"
        End Try
        Try
          dr.Item("WERT2") = iBSStr(GetItemID(_satz, "WERT2")).Replace(".", ",")
        Catch ex As Exception
          dr.Item("WERT2") = "0"
        End Try
        Try
          dr.Item("WERT3") = iBSStr(GetItemID(_satz, "WERT3")).Replace(".", ",")
        Catch ex As Exception
          dr.Item("WERT3") = "0"
        End Try
        Try
          dr.Item("WERT4") = iBSStr(GetItemID(_satz, "WERT4")).Replace(".", ",")
        Catch ex As Exception
          dr.Item("WERT4") = "0"
        End Try
        Try
          dr.Item("WERT5") = iBSStr(GetItemID(_satz, "WERT5")).Replace(".", ",")
        Catch ex As Exception
          dr.Item("WERT5") = "0"
        End Try
        dr.Item("ADR1") = iBSStr(GetItemID(_satz, "ADR1")).Trim
        dr.Item("ADR2") = iBSStr(GetItemID(_satz, "ADR2")).Trim
        dr.Item("ADR3") = iBSStr(GetItemID(_satz, "ADR3")).Trim
        dr.Item("ADR4") = iBSStr(GetItemID(_satz, "ADR4")).Trim
        dr.Item("ADR5") = iBSStr(GetItemID(_satz, "ADR5")).Trim
        dr.Item("RZ1") = iBSStr(GetItemID(_satz, "RZ1")).Trim
        dr.Item("RZ2") = iBSStr(GetItemID(_satz, "RZ2")).Trim
        dr.Item("RZ3") = iBSStr(GetItemID(_satz, "RZ3")).Trim
        dr.Item("RZ4") = iBSStr(GetItemID(_satz, "RZ4")).Trim
        dr.Item("RZ5") = iBSStr(GetItemID(_satz, "RZ5")).Trim
        ' Trims TERM and then strips every "|" from it.
        dr.Item("TERM") = iBSStr(GetItemID(_satz, "TERM")).Trim.Replace("|", "")
        Try
          dr.Item("ERG") = iBSStr(GetItemID(_satz, "ERG")).Replace(".", ",")
        Catch ex As Exception
          dr.Item("ERG") = "0"
        End Try
        Try
          dr.Item("ERG1") = iBSStr(GetItemID(_satz, "ERG1")).Replace(".", ",")
        Catch ex As Exception
          dr.Item("ERG1") = "0"
        End Try
        Try
          dr.Item("ERG2") = iBSStr(GetItemID(_satz, "ERG2")).Replace(".", ",")
        Catch ex As Exception
          dr.Item("ERG2") = "0"
        End Try
        Try
          dr.Item("ZSU") = iBSStr(GetItemID(_satz, "ZSU")).Replace(".", ",")
        Catch ex As Exception
          dr.Item("ZSU") = "0"
        End Try

        Try
          dat = iBSStr(GetItemID(_satz, "LIDAT"))
          ' The record holds dates as eight digits, year first. Characters 6–7 become the day, 4–5
          ' the month and 0–3 the year, giving day/month/year.
          dr.Item("LIDAT") = dat.Substring(6, 2) + "/" + dat.Substring(4, 2) + "/" + dat.Substring(0, 4)
        Catch ex As Exception
          ' A value shorter than eight characters makes Substring throw, and the date is then
          ' stored as DBNull.
          dr.Item("LIDAT") = DBNull.Value
        End Try

        dr.Item("LINR") = iBSInt(GetItemID(_satz, "LINR"))
        dr.Item("ADRVOR") = iBSStr(GetItemID(_satz, "ADRVOR")).Trim
        dr.Item("ADRNAE") = iBSStr(GetItemID(_satz, "ADRNAE")).Trim
        dr.Item("KTR") = iBSStr(GetItemID(_satz, "KTR")).Trim
        dr.Item("ORT") = iBSStr(GetItemID(_satz, "ORT")).Trim
        dr.Item("KOM") = iBSStr(GetItemID(_satz, "KOM")).Trim
        dr.Item("MKZ") = iBSInt(GetItemID(_satz, "MKZ"))
        dr.Item("ERFASSER") = iBSStr(GetItemID(_satz, "ERFASSER")).Trim
        Try
          dat = iBSStr(GetItemID(_satz, "DATUM"))
          dr.Item("DATUM") = dat.Substring(6, 2) + "/" + dat.Substring(4, 2) + "/" + dat.Substring(0, 4)
        Catch ex As Exception
          dr.Item("DATUM") = DBNull.Value
        End Try
        dr.Item("IV") = iBSInt(GetItemID(_satz, "IV"))

        ' The row is added to the table and saved at once, so each record is written on its own
        ' call.
        dtKABMED.Rows.Add(dr)
        Try
          daKABMED.Update(dtKABMED)
        Catch ex As Exception
          ' Takes the failed row out of the table so a later Update of the same table does not try
          ' to write it again. Then rethrows to the outer handler.
          dtKABMED.Rows.Remove(dr)
          Throw
        End Try
      Catch ex As Exception
        ' Any failure is handed to Fehlermeldung with the current StackTrace, and the method ends
        ' without rethrowing.
        Dim st As New StackTrace()
        Dim f As New Fehlermeldung(st, ex, False, "")
        Exit Sub
      End Try

    Finally

    End Try
  End Sub
#End Region
#Region "KABME4"
  ''' <summary>
  ''' Restores one archived record into KABME4. It follows the KABMED path, but several address
  ''' fields are numbers and TERM keeps its "|" characters.
  ''' </summary>
  Private Sub L_REARCHIV_KABME4(ByVal _satz As String)
    ' Skips the record when kabme4_fehlt is set or CB_MAS is off.
    If kabme4_fehlt = True Then Return
    If CB_MAS = False Then Return

    System.Windows.Forms.Application.DoEvents()

    Try
      Dim gefpr, pr As String
      Dim dr As DataRow
      Dim dat As String

      Try
        gefpr = iBSStr(GetItemID(_satz, "PROJEKT")).Trim
        If PR_NEU = "" Then
        Else
          gefpr = PR_NEU
        End If

        pr = gefpr
        L_MUSTER(pr)

        dr = dtKABME4.NewRow
        dr.Item("FIRMA") = FA_NEU
        dr.Item("PROJEKT") = pr
        dr.Item("BLATT") = iBSStr(GetItemID(_satz, "BLATT")).Trim
        ' ADRESSE is read as an integer here, unlike the trimmed string used for KABMED. That
        ' integer is also the value the delete below matches on.
        dr.Item("ADRESSE") = iBSInt(GetItemID(_satz, "ADRESSE"))

        If Projekt_überschreiben = True Then
          Using mycmd As New Odbc.OdbcCommand
            Try
              mycmd.Connection = cnnPGMKAIBS
              mycmd.Parameters.Clear()
              ' Deletes by FIRMA, PROJEKT and ADRESSE, the same key used for KABMED. Errors are
              ' swallowed, so the insert still happens.
              mycmd.CommandText = "DELETE KABME4 WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
              mycmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = FA_NEU
              mycmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = pr
              mycmd.Parameters.Add("ADRESSE", Odbc.OdbcType.Char).Value = dr.Item("ADRESSE")
              mycmd.CommandType = CommandType.Text
              mycmd.ExecuteNonQuery()
            Catch ex As Exception

            End Try
          End Using
        End If

        dr.Item("OZ") = iBSStr(GetItemID(_satz, "OZ"))
        dr.Item("ADRVOR") = iBSInt(GetItemID(_satz, "ADRVOR"))
        dr.Item("ADRNAE") = iBSInt(GetItemID(_satz, "ADRNAE"))
        dr.Item("KZ") = iBSStr(GetItemID(_satz, "KZ")).Trim
        dr.Item("KOMMENTAR") = iBSStr(GetItemID(_satz, "KOMMENTAR")).Trim
        dr.Item("VZ") = iBSStr(GetItemID(_satz, "VZ")).Trim
        Try
          dr.Item("FAKTOR") = iBSStr(GetItemID(_satz, "FAKTOR")).Replace(".", ",")
        Catch ex As Exception
          dr.Item("FAKTOR") = "0"
        End Try
        dr.Item("FORMEL") = iBSInt(GetItemID(_satz, "FORMEL"))
        ' TERM is only trimmed here, and "|" characters stay in it.
        dr.Item("TERM") = iBSStr(GetItemID(_satz, "TERM")).Trim
        Try
          dr.Item("WERT1") = iBSStr(GetItemID(_satz, "WERT1")).Replace(".", ",")
        Catch ex As Exception
          dr.Item("WERT1") = "0"
        End Try
        Try
          dr.Item("WERT2") = iBSStr(GetItemID(_satz, "WERT2")).Replace(".", ",")
        Catch ex As Exception
          dr.Item("WERT2") = "0"
        End Try
        Try
          dr.Item("WERT3") = iBSStr(GetItemID(_satz, "WERT3")).Replace(".", ",")
        Catch ex As Exception
          dr.Item("WERT3") = "0"
        End Try
        Try
          dr.Item("WERT4") = iBSStr(GetItemID(_satz, "WERT4")).Replace(".", ",")
        Catch ex As Exception
          dr.Item("WERT4") = "0"
        End Try
        Try
          dr.Item("WERT5") = iBSStr(GetItemID(_satz, "WERT5")).Replace(".", ",")
        Catch ex As Exception
          dr.Item("WERT5") = "0"
        End Try
        ' ADR1 to ADR5 are stored as integers via iBSInt, while RZ1 to RZ5 stay trimmed strings.
        dr.Item("ADR1") = iBSInt(GetItemID(_satz, "ADR1"))
        dr.Item("ADR2") = iBSInt(GetItemID(_satz, "ADR2"))
        dr.Item("ADR3") = iBSInt(GetItemID(_satz, "ADR3"))
        dr.Item("ADR4") = iBSInt(GetItemID(_satz, "ADR4"))
        dr.Item("ADR5") = iBSInt(GetItemID(_satz, "ADR5"))
        dr.Item("RZ1") = iBSStr(GetItemID(_satz, "RZ1")).Trim
        dr.Item("RZ2") = iBSStr(GetItemID(_satz, "RZ2")).Trim
        dr.Item("RZ3") = iBSStr(GetItemID(_satz, "RZ3")).Trim
        dr.Item("RZ4") = iBSStr(GetItemID(_satz, "RZ4")).Trim
        dr.Item("RZ5") = iBSStr(GetItemID(_satz, "RZ5")).Trim
        Try
          dr.Item("ERG") = iBSStr(GetItemID(_satz, "ERG")).Replace(".", ",")
        Catch ex As Exception
          dr.Item("ERG") = "0"
        End Try
        Try
          dr.Item("ERG1") = iBSStr(GetItemID(_satz, "ERG1")).Replace(".", ",")
        Catch ex As Exception
          dr.Item("ERG1") = "0"
        End Try
        Try
          dr.Item("ERG2") = iBSStr(GetItemID(_satz, "ERG2")).Replace(".", ",")
        Catch ex As Exception
          dr.Item("ERG2") = "0"
        End Try
        Try
          dr.Item("ZSU") = iBSStr(GetItemID(_satz, "ZSU")).Replace(".", ",")
        Catch ex As Exception
          dr.Item("ZSU") = "0"
        End Try
        dr.Item("ZUORD") = iBSStr(GetItemID(_satz, "ZUORD")).Trim
        Try
          dat = iBSStr(GetItemID(_satz, "LIDAT"))
          ' Same eight-digit, year-first conversion as KABMED. When it throws, the catch leaves
          ' LIDAT with whatever value NewRow gave it, instead of setting DBNull.
          dr.Item("LIDAT") = dat.Substring(6, 2) + "/" + dat.Substring(4, 2) + "/" + dat.Substring(0, 4)
        Catch ex As Exception

        End Try

        dr.Item("LINR") = iBSInt(GetItemID(_satz, "LINR"))
        dr.Item("KTR") = iBSStr(GetItemID(_satz, "KTR")).Trim
        dr.Item("ORT") = iBSStr(GetItemID(_satz, "ORT")).Trim
        dr.Item("KOM") = iBSStr(GetItemID(_satz, "KOM")).Trim
        dr.Item("DDUE") = iBSInt(GetItemID(_satz, "DDUE"))
        dr.Item("ZBV") = iBSStr(GetItemID(_satz, "ZBV")).Trim
        dr.Item("MKZ") = iBSInt(GetItemID(_satz, "MKZ"))
        dr.Item("ERFASSER") = iBSStr(GetItemID(_satz, "ERFASSER")).Trim
        Try
          dat = iBSStr(GetItemID(_satz, "DATUM"))
          ' DATUM follows the same rule: a failed conversion leaves the column as created by
          ' NewRow.
          dr.Item("DATUM") = dat.Substring(6, 2) + "/" + dat.Substring(4, 2) + "/" + dat.Substring(0, 4)
        Catch ex As Exception

        End Try
        dr.Item("IV") = iBSInt(GetItemID(_satz, "IV"))

        ' Saved immediately. On failure the row is removed from the table before the error reaches
        ' the reporting handler.
        dtKABME4.Rows.Add(dr)
        Try
          daKABME4.Update(dtKABME4)
        Catch ex As Exception
          dtKABME4.Rows.Remove(dr)
          Throw
        End Try
      Catch ex As Exception
        Dim st As New StackTrace()
        Dim f As New Fehlermeldung(st, ex, False, "")
        Exit Sub
      End Try

    Finally

    End Try
  End Sub
#End Region

#Region "KABKTM"
  ''' <summary>
  ''' Restores one archived record into KABKTM. This row has only key fields plus the two decimal
  ''' values NEU and BISHER.
  ''' </summary>
  Private Sub L_REARCHIV_KABKTM(ByVal _satz As String)
    ' Skips the record when kabktm_fehlt is set or CB_MAS is off.
    If kabktm_fehlt = True Then Return
    If CB_MAS = False Then Return

    System.Windows.Forms.Application.DoEvents()

    Try
      Dim gefpr, pr As String
      Dim dr As DataRow

      Try
        gefpr = iBSStr(GetItemID(_satz, "PROJEKT")).Trim
        If PR_NEU = "" Then
        Else
          gefpr = PR_NEU
        End If

        pr = gefpr
        L_MUSTER(pr)

        dr = dtKABKTM.NewRow
        dr.Item("FIRMA") = FA_NEU
        dr.Item("PROJEKT") = pr
        dr.Item("BLATT") = iBSStr(GetItemID(_satz, "BLATT")).Trim
        ' OZ is kept untrimmed, and it is part of the delete key below, so padding must match the
        ' stored value.
        dr.Item("OZ") = iBSStr(GetItemID(_satz, "OZ"))
        dr.Item("KTR") = iBSStr(GetItemID(_satz, "KTR")).Trim

        If Projekt_überschreiben = True Then
          Using mycmd As New Odbc.OdbcCommand
            Try
              mycmd.Connection = cnnPGMKAIBS
              mycmd.Parameters.Clear()
              ' Unlike the other two tables, the key here is FIRMA, PROJEKT, BLATT, OZ and KTR.
              ' All of them are taken from dr, so they must be set before this runs.
              mycmd.CommandText = "DELETE KABKTM WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ? AND OZ = ? AND KTR = ?"
              mycmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = FA_NEU
              mycmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = pr
              mycmd.Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = dr.Item("BLATT")
              mycmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = dr.Item("OZ")
              mycmd.Parameters.Add("KTR", Odbc.OdbcType.Char).Value = dr.Item("KTR")
              mycmd.CommandType = CommandType.Text
              mycmd.ExecuteNonQuery()
            Catch ex As Exception

            End Try
          End Using

        End If
        Try
          ' Decimal point becomes a comma, with "0" stored if the assignment throws. BISHER is
          ' handled the same way.
          dr.Item("NEU") = iBSStr(GetItemID(_satz, "NEU")).Replace(".", ",")
        Catch ex As Exception
          dr.Item("NEU") = "0"
        End Try
        Try
          dr.Item("BISHER") = iBSStr(GetItemID(_satz, "BISHER")).Replace(".", ",")
        Catch ex As Exception
          dr.Item("BISHER") = "0"
        End Try

        ' Adds the row and saves it at once. A failed save removes the row again and is reported
        ' by the outer handler.
        dtKABKTM.Rows.Add(dr)
        Try
          daKABKTM.Update(dtKABKTM)
        Catch ex As Exception
          dtKABKTM.Rows.Remove(dr)
          Throw
        End Try
      Catch ex As Exception
        Dim st As New StackTrace()
        Dim f As New Fehlermeldung(st, ex, False, "")
        Exit Sub
      End Try

    Finally

    End Try
  End Sub
#End Region

#End Region

End Class
