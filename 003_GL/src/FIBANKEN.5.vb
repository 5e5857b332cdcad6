' Loads one bank record for the company in iBSVariable.GLDLLVar.Firma into the form's controls,
' checks the entered values before saving, and looks up the names of ledger accounts. LeseFIBANK
' fills dtFIBANK through daFIBANK with a parameterised query. It then copies the single matching
' row into the controls while KeineEvents is set, or blanks the controls when there is no unique
' match, and finally calls SACH_KTO_BEZ for each of the five account fields to show their names.
' Pruefungen blocks saving only for a bank number that is not positive; its other checks merely
' warn. All three methods hand exceptions to Fehlermeldung and return False or an empty string
' instead of rethrowing.
Partial Public Class FIBANKEN
  Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Funktionen"
  ''' <summary>
  ''' Returns True even when no row matches and the form is blanked; False comes only from a caught
  ''' exception.
  ''' </summary>
  Private Function LeseFIBANK(ByVal ue_BANKNR As Integer) As Boolean

    Dim cmdCommand As Odbc.OdbcCommand = Nothing

    Try
      ' The table is emptied first because Fill adds rows to what is already there, and the row
      ' count test below must see only this query's result.
      dtFIBANK.Rows.Clear()

      cmdCommand = New Odbc.OdbcCommand
      cmdCommand.Connection = cnnPGM
      cmdCommand.CommandText = "SELECT * FROM FIBANK WHERE FIRMA = ?" & _
                                 "   AND BANKNR = ?"
      cmdCommand.CommandType = CommandType.Text
      cmdCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = iBSVariable.GLDLLVar.Firma
      cmdCommand.Parameters.Add("BANKNR", Odbc.OdbcType.Int).Value = ue_BANKNR
      daFIBANK.SelectCommand = cmdCommand
      daFIBANK.Fill(dtFIBANK)

      ' Marks the control writes below as programmatic. The flag is cleared again after the
      ' account names have been looked up, and in Finally whatever the outcome.
      KeineEvents = True

      ' Only exactly one row counts as found, so zero rows and duplicate rows both take the
      ' blanking branch.
      If dtFIBANK.Rows.Count = 1 Then
        drFIBANK = dtFIBANK.Rows(0)
      Else
        drFIBANK = Nothing
      End If

      If drFIBANK IsNot Nothing Then
        uneBANKNR.Value = iBSInt(drFIBANK.Item("BANKNR"))
        DB2UNEInteger(drFIBANK, "BLZ", uneBLZ)
        uteSWIFT.Text = iBSStr(drFIBANK.Item("SWIFT")).TrimEnd
        ' An empty currency column leaves the combo at DBNull instead of passing it to
        ' DB2UCBOInteger.
        If iBSStr(drFIBANK.Item("WAEHR")) = "" Then
          ucboFW_CODE.Value = DBNull.Value
        Else
          DB2UCBOInteger(drFIBANK, "WAEHR", ucboFW_CODE)
        End If
        uteBEZ1.Text = iBSStr(drFIBANK.Item("BEZ1")).TrimEnd
        uteSTRASSE.Text = iBSStr(drFIBANK.Item("STRASSE")).TrimEnd
        uteORT.Text = iBSStr(drFIBANK.Item("ORT")).TrimEnd
        uteBANKKTO.Text = iBSStr(drFIBANK.Item("BANKKTO")).TrimEnd
        uteMULTILINE_AUFTRAGGEBER.Text = iBSStr(drFIBANK.Item("MULTILINE_AUFTRAGGEBER")).TrimEnd
        uteBANKKTO_AUSZUG.Text = iBSStr(drFIBANK.Item("BANKKTO_AUSZUG")).TrimEnd
        uteIBAN.Text = iBSStr(drFIBANK.Item("IBAN")).TrimEnd
        DB2UNEInteger(drFIBANK, "INSTITUTIONSKENNZEICHEN", uneINSTITUTIONSKENNZEICHEN)
        DB2UNEInteger(drFIBANK, "INSTITUTIONSKENNZEICHEN2", uneINSTITUTIONSKENNZEICHEN2)
        DB2UNELong(drFIBANK, "SACH_KTO", uneSACH_KTO)
        DB2UNEInteger(drFIBANK, "SL_BL", uneSL_BL)
        ' The name is trimmed and cut to its first 8 characters, so "ABCDEFGHIJ" shows as
        ' "ABCDEFGH", and shorter values stay whole.
        uteBEZ2.Text = Mid$(iBSStr(drFIBANK.Item("BEZ2")).TrimEnd, 1, 8)
        If iBSStr(drFIBANK.Item("BELKR_BUCHEN")) = "" Then
          ucboBELKR_BUCHEN.Value = DBNull.Value
        Else
          DB2UCBOInteger(drFIBANK, "BELKR_BUCHEN", ucboBELKR_BUCHEN)
        End If
        If iBSStr(drFIBANK.Item("NDL_BUCHEN")) = "" Then
          ucboNDL_BUCHEN.Value = DBNull.Value
        Else
          DB2UCBOInteger(drFIBANK, "NDL_BUCHEN", ucboNDL_BUCHEN)
        End If
        If iBSStr(drFIBANK.Item("BELKR_AZV")) = "" Then
          ucboBELKR_AZV.Value = DBNull.Value
        Else
          DB2UCBOInteger(drFIBANK, "BELKR_AZV", ucboBELKR_AZV)
        End If
        If iBSStr(drFIBANK.Item("NDL_AZV")) = "" Then
          ucboNDL_AZV.Value = DBNull.Value
        Else
          DB2UCBOInteger(drFIBANK, "NDL_AZV", ucboNDL_AZV)
        End If
        If iBSStr(drFIBANK.Item("KZ_VERARB")) = "" Then
          ucboKZ_VERARB.Value = DBNull.Value
        Else
          DB2UCBOInteger(drFIBANK, "KZ_VERARB", ucboKZ_VERARB)
        End If
        If iBSStr(drFIBANK.Item("KZ_VERFAHREN")) = "" Then
          ' Unlike the other combos, an empty procedure code becomes 0 rather than DBNull.
          ' Pruefungen compares this value with 2, so an empty code never triggers the SEPA
          ' warnings.
          ucboKZ_VERFAHREN.Value = 0
        Else
          DB2UCBOInteger(drFIBANK, "KZ_VERFAHREN", ucboKZ_VERFAHREN)
        End If
        uteBEGINN_PFAD_DATENTRAEGER.Text = iBSStr(drFIBANK.Item("BEGINN_PFAD_DATENTRAEGER")).TrimEnd
        ' The SEPA combos take the column text directly, so an empty column gives "" rather than
        ' DBNull, and Pruefungen tests them for "".
        ucboSEPA_UEBERWEISUNG.Value = iBSStr(drFIBANK.Item("SEPA_UEBERWEISUNG"))
        ucboSEPA_LASTSCHRIFT.Value = iBSStr(drFIBANK.Item("SEPA_LASTSCHRIFT"))
        DB2UNELong(drFIBANK, "SCHECKNR", uneSCHECKNR)
        uosDRUCK_SCHECK.Value = iBSBool(drFIBANK.Item("DRUCK_SCHECK"))
        uosDRUCK_SCHECK_BELEG.Value = iBSBool(drFIBANK.Item("DRUCK_SCHECK_BELEG"))
        DB2UNELong(drFIBANK, "VERRECHKTO_UEB", uneVERRECHKTO_UEB)
        DB2UNELong(drFIBANK, "VERRECHKTO_SCH", uneVERRECHKTO_SCH)
        DB2UNELong(drFIBANK, "VERRECHKTO_LAST", uneVERRECHKTO_LAST)
        DB2UNELong(drFIBANK, "VERRECHKTO_FW", uneVERRECHKTO_FW)
        uteROHDEDMS_BANKVERB_INDEX.Text = iBSStr(drFIBANK.Item("ROHDEDMS_BANKVERB_INDEX")).TrimEnd
      Else
        ' Every field is cleared so that values from a previously shown bank do not remain when
        ' the number has no unique record.
        uneBANKNR.Value = Nothing
        uneBLZ.Value = Nothing
        uteSWIFT.Text = ""
        ucboFW_CODE.Value = Nothing
        uteBEZ1.Text = ""
        uteSTRASSE.Text = ""
        uteORT.Text = ""
        uteBANKKTO.Text = ""
        uteBANKKTO_AUSZUG.Text = ""
        uteMULTILINE_AUFTRAGGEBER.Text = ""
        uteIBAN.Text = ""
        uneINSTITUTIONSKENNZEICHEN.Value = Nothing
        uneINSTITUTIONSKENNZEICHEN2.Value = Nothing
        uneSACH_KTO.Value = Nothing
        uneSL_BL.Value = Nothing
        uteBEZ2.Text = ""
        ucboBELKR_BUCHEN.Value = Nothing
        ucboNDL_BUCHEN.Value = Nothing
        ucboBELKR_AZV.Value = Nothing
        ucboNDL_AZV.Value = Nothing
        ucboKZ_VERARB.Value = Nothing
        ucboKZ_VERFAHREN.Value = Nothing
        uneSCHECKNR.Value = Nothing
        uosDRUCK_SCHECK.Value = Nothing
        uosDRUCK_SCHECK_BELEG.Value = Nothing
        uneVERRECHKTO_UEB.Value = Nothing
        uneVERRECHKTO_SCH.Value = Nothing
        uneVERRECHKTO_LAST.Value = Nothing
        uneVERRECHKTO_FW.Value = Nothing
        uteROHDEDMS_BANKVERB_INDEX.Text = ""
        uteBEGINN_PFAD_DATENTRAEGER.Text = ""
        ucboSEPA_UEBERWEISUNG.Value = Nothing
        ucboSEPA_LASTSCHRIFT.Value = Nothing
      End If

      ' The lookups run after both branches and read the controls, not the row. For a number of 0
      ' or below, SACH_KTO_BEZ returns "" without querying.
      uteSACH_KTO_BEZ.Text = SACH_KTO_BEZ(iBSLng(uneSACH_KTO.Value))

      uteVERRECHKTO_UEB_BEZ.Text = SACH_KTO_BEZ(iBSLng(uneVERRECHKTO_UEB.Value))
      uteVERRECHKTO_SCH_BEZ.Text = SACH_KTO_BEZ(iBSLng(uneVERRECHKTO_SCH.Value))
      uteVERRECHKTO_LAST_BEZ.Text = SACH_KTO_BEZ(iBSLng(uneVERRECHKTO_LAST.Value))
      uteVERRECHKTO_FW_BEZ.Text = SACH_KTO_BEZ(iBSLng(uneVERRECHKTO_FW.Value))

      ' Reset here as well as in Finally, so events are live again before the method returns True.
      KeineEvents = False
      LeseFIBANK = True
    Catch ex As Exception
      Dim myST As New StackTrace
      Dim myFehler As New Fehlermeldung(myST, ex, False, "")
      LeseFIBANK = False
    Finally
      ' Clearing the filter lets the DefaultView show every loaded row, whatever path the method
      ' took.
      dtFIBANK.DefaultView.RowFilter = ""
      KeineEvents = False
      If cmdCommand IsNot Nothing Then cmdCommand.Dispose()
    End Try
  End Function

  ''' <summary>
  ''' Returns False only for a missing bank number or an exception. The SEPA and statement warnings
  ''' show a message box but still return True.
  ''' </summary>
  Private Function Pruefungen() As Boolean
    Try
      ' A value of 0, or below, stops saving and puts the focus on the bank number field.
      If iBSLng(uneBANKNR.Value) <= 0 Then
        Windows.Forms.MessageBox.Show("Bitte eine Banknummer eingeben", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        uneBANKNR.Focus()
        Pruefungen = False
        Exit Function
      End If

      ' With procedure code 2, each SEPA combo that is left empty produces its own warning, so
      ' both messages can appear one after the other.
      If iBSInt(ucboKZ_VERFAHREN.Value) = 2 AndAlso iBSStr(ucboSEPA_UEBERWEISUNG.Value) = "" Then
        Windows.Forms.MessageBox.Show("Um SEPA-Überweisungen ausführen zu können, muss ein Eintrag bei 'Angaben bei SEPA für Überweisungen' gemacht werden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      End If

      If iBSInt(ucboKZ_VERFAHREN.Value) = 2 AndAlso iBSStr(ucboSEPA_LASTSCHRIFT.Value) = "" Then
        Windows.Forms.MessageBox.Show("Um SEPA-Lastschriften ausführen zu können, muss ein Eintrag bei 'Angaben bei SEPA für Lastschriften' gemacht werden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      End If

      ' Nothing and DBNull are tested here, and saving goes ahead after the warning.
      If ucboKZ_VERARB.Value Is Nothing OrElse IsDBNull(ucboKZ_VERARB.Value) Then
        Windows.Forms.MessageBox.Show("Bei dieser Bank kann kein Kontoauszug eingelesen werden. Eventuell 'Verarbeitungsmethode Kontoauszug' prüfen.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      End If

      Pruefungen = True
    Catch ex As Exception
      Dim myST As New StackTrace
      Dim myFehler As New Fehlermeldung(myST, ex, False, "")
      Pruefungen = False
    End Try
  End Function

  ''' <summary>
  ''' Returns the trimmed account name for the current company. It returns "" for account numbers of
  ''' 0 or below, and also after an error.
  ''' </summary>
  Private Function SACH_KTO_BEZ(ByVal ue_KTO As Long) As String

    Dim cmdCommand As Odbc.OdbcCommand = Nothing

    Try
      ' Skips the database entirely for unset accounts, which is the normal case for empty
      ' controls in LeseFIBANK.
      If ue_KTO <= 0 Then
        SACH_KTO_BEZ = ""
        Exit Function
      End If

      cmdCommand = New Odbc.OdbcCommand
      cmdCommand.Connection = cnnPGM
      cmdCommand.CommandText = "SELECT RTRIM(BEZ) FROM FISACH WHERE FIRMA = ?" & _
                                 "   AND KTO = ?"
      cmdCommand.CommandType = CommandType.Text
      cmdCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = iBSVariable.GLDLLVar.Firma
      ' The account number is sent as Numeric because it is a Long, while the company is sent as
      ' Int.
      cmdCommand.Parameters.Add("KTO", Odbc.OdbcType.Numeric).Value = ue_KTO

      ' ExecuteScalar yields the first column of the first row, here the RTRIM'd name; iBSStr
      ' converts that result to a string before the final TrimEnd.
      SACH_KTO_BEZ = iBSStr(cmdCommand.ExecuteScalar).TrimEnd

    Catch ex As Exception
      Dim myST As New StackTrace
      Dim myFehler As New Fehlermeldung(myST, ex, False, "")
      SACH_KTO_BEZ = ""
    Finally
      ' Exit Function inside Try still runs Finally. On that early path cmdCommand is still
      ' Nothing, which is why it is checked before Dispose.
      If cmdCommand IsNot Nothing Then cmdCommand.Dispose()
    End Try
  End Function
#End Region

End Class
