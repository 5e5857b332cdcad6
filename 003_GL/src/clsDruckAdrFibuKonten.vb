' Builds a report of addresses and their linked financial accounts from the visible rows of an
' address grid, then outputs it as a preview or a PDF, or opens it in the report designer. Starten
' drives a fixed sequence. It opens an ODBC connection and, outside designer mode, lets the user
' pick a template and output format. It then calls Mache_LLdsDRUCK to build the DataSet schema,
' InitDrucken to fix the timestamp, Drucken to fill the tables and EndeDrucken to produce the
' output. The schema must exist before Drucken runs, because Drucken adds rows to the KOPF and
' AdresseFibuKonto tables by name. The methods share the connection, the DataSet, the timestamp
' and the chosen template path through class fields.
Imports IBS.CLSFunktionen
Imports System.Data
Imports System.Data.Odbc
Imports iBS.DLLZuweisung
Imports iBSWindowsControls2
Imports Infragistics.Win.Misc
Imports GL.telleRioDruck
Friend Class clsDruckAdrFibuKonten

  ''' <summary>
  ''' Opened and closed inside Starten. Drucken runs one query per grid row on it, so it is only
  ''' usable during that call.
  ''' </summary>
  Private cnnCLS As OdbcConnection = Nothing

  Private iBSDruck As telleRioDruck

  ''' <summary>
  ''' Default name written to the header row's FORMULAR column. When the selection dialog is used,
  ''' it is replaced by the chosen template's file name; in designer mode the default stays.
  ''' </summary>
  Private LL_LSTName As String = "DruckAdrFibuKonten"
  Private PfadLLVorlage As String
  Private LLdsDRUCK As New DataSet
  ''' <summary>
  ''' Only PDF is treated specially; EndeDrucken maps every other value to preview.
  ''' </summary>
  Private AusgabeFormat As DRLLVorlage.PGMAusgabeFormat = DRLLVorlage.PGMAusgabeFormat.Vorschau
  Private LLDesignerAufrufen As Boolean = False
  Private MitDruckVerw As Boolean = False
  Private SPNR As Integer = 0

  ''' <summary>
  ''' Key linking the single header row to its address rows through relation V0. Drucken increments
  ''' it before use, so the first header row of a run gets 1.
  ''' </summary>
  Private AktVerbindung As Integer = 0
  ''' <summary>
  ''' Set by InitDrucken before Drucken runs, so the header's date and time show when printing
  ''' started.
  ''' </summary>
  Private AktDatumZeit As Date = Nothing


  ''' <summary>
  ''' Input from the caller: the grid whose unfiltered rows are printed, and whether to open the
  ''' report designer instead of printing.
  ''' </summary>
  Friend Structure structEinDaten
    Friend ugAdressen As Global.Infragistics.Win.UltraWinGrid.UltraGrid
    Friend DesignerAufrufen As Boolean
  End Structure

  ''' <summary>
  ''' Returns True only when the whole sequence finishes. It returns False when the template dialog
  ''' is cancelled, when InitCLS or Drucken return False, or on any exception. The Finally block
  ''' disposes the dialog and closes the connection in every case, including early returns.
  ''' </summary>
  Friend Function Starten(ByVal ue_EinDaten As structEinDaten) As Boolean
    Dim DrLLAuswahl As DRLLVorlage = Nothing
    Try


      LLDesignerAufrufen = ue_EinDaten.DesignerAufrufen
      cnnCLS = New OdbcConnection(GLDLLVar.cnnStrgDBIBS)
      cnnCLS.Open()

      ' In designer mode the selection dialog is skipped, so PfadLLVorlage stays unset and
      ' EndeDrucken takes the designer branch instead.
      If LLDesignerAufrufen = False Then
        DrLLAuswahl = New DRLLVorlage
        Dim tmpPGMAusgabeFormat As DRLLVorlage.PGMAusgabeFormat = DRLLVorlage.PGMAusgabeFormat.Vorschau
        ' The global PDF preference only preselects the format in the dialog; the user's final
        ' choice comes back through RueckAusgabeFormat.
        If GLDLLVar.VoreinPDF = True Then
          tmpPGMAusgabeFormat = DRLLVorlage.PGMAusgabeFormat.PDF
        End If
        DrLLAuswahl.VorlagenAuswahl(GLDLLVar.LL_LicensingInfo, GLDLLVar.PfadLLVorlagen,
                   GLDLLVar.VERFAHREN, GLDLLVar.Firma, 0,
                                    "DruckAdrFibuKonten", combit.Reporting.LlProject.List,
                  tmpPGMAusgabeFormat)
        If DrLLAuswahl.ShowDialog = Windows.Forms.DialogResult.OK Then
          PfadLLVorlage = DrLLAuswahl.RueckLLPfad
          ' Only the file name, without its folder, goes into the header row's FORMULAR column.
          LL_LSTName = System.IO.Path.GetFileName(PfadLLVorlage)
          AusgabeFormat = DrLLAuswahl.RueckAusgabeFormat
        Else
          Return False
        End If
      End If

      If InitCLS(ue_EinDaten) = False Then
        Return False
      End If
      ' The DataSet is rebuilt here on each run, before Drucken, which looks up its tables by
      ' name.
      Mache_LLdsDRUCK()
      InitDrucken()

      If Drucken(ue_EinDaten) = False Then
        Return False
      End If

      EndeDrucken()

      Return True
    Catch ex As Exception
      ' The exception is handed to Fehlermeldung together with the current stack trace, and
      ' failure is returned instead of rethrowing.
      Dim objST As New Diagnostics.StackTrace()
      Dim objError As New Fehlermeldung(objST, ex)
      Return False
    Finally
      If DrLLAuswahl IsNot Nothing Then
        DrLLAuswahl.Dispose()
      End If
      If cnnCLS IsNot Nothing Then
        If cnnCLS.State <> ConnectionState.Closed Then
          cnnCLS.Close()
        End If
        cnnCLS.Dispose()
      End If
    End Try
  End Function

  Private Function InitCLS(ue_EinDaten As structEinDaten) As Boolean
    Try

      Return True
    Catch ex As Exception
      Dim objST As New Diagnostics.StackTrace()
      Dim objError As New Fehlermeldung(objST, ex)
    End Try
  End Function

  ''' <summary>
  ''' Writes one header row. Then, for each grid row not hidden by a filter, it queries the
  ''' financial accounts linked to that address and adds one AdresseFibuKonto row per account,
  ''' combining the grid's address fields with account and company data. An address with no linked
  ''' account produces no row.
  ''' </summary>
  Private Function Drucken(ue_EinDaten As structEinDaten) As Boolean
    Dim cmdDRU As OdbcCommand = Nothing
    Dim daDRU As OdbcDataAdapter = Nothing
    Dim dtbDRU As New DataTable
    Dim NewRowKopf As DataRow = Nothing
    Dim NewRowAdresse As DataRow = Nothing

    Try
      NewRowKopf = LLdsDRUCK.Tables("KOPF").NewRow
      ' The header row and all its detail rows share this value, and relation V0 joins the two
      ' tables on it.
      AktVerbindung += 1
      NewRowKopf.Item("Verbindung") = AktVerbindung
      NewRowKopf.Item("Bezeichnung") = "Drucken Adresse mit zugehörigen Fibukonten"
      NewRowKopf.Item("DatumZeit") = AktDatumZeit
      NewRowKopf.Item("Firma") = GLDLLVar.Firma
      NewRowKopf.Item("Firma_Bezeichnung") = GLDLLVar.Firmenname


      NewRowKopf.Item("Datum") = AktDatumZeit.ToString("dd.MM.yyyy")
      ' HH is a 24-hour clock, so two in the afternoon shows as 14:00 rather than 02:00.
      NewRowKopf.Item("Uhrzeit") = AktDatumZeit.ToString("HH:mm")
      NewRowKopf.Item("Benutzer_kurz") = GLDLLVar.Benutzer.ToString
      NewRowKopf.Item("Benutzer") = GLDLLVar.Benutzername.ToString

      NewRowKopf.Item("Anwendungs_Name") = My.Application.Info.ProductName
      NewRowKopf.Item("Anwendungs_Release") = My.Application.Info.Version.ToString
      NewRowKopf.Item("Anwendungs_Copyright") = My.Application.Info.Copyright

      NewRowKopf.Item("Programm_Name") = "DruckAdrFibuKonten"

      ' The column was created as Formular. DataTable column lookup ignores case when no other
      ' column differs only by case, so this assignment still finds it.
      NewRowKopf.Item("FORMULAR") = LL_LSTName

      LLdsDRUCK.Tables("KOPF").Rows.Add(NewRowKopf)

      For Each uRow As Global.Infragistics.Win.UltraWinGrid.UltraGridRow In ue_EinDaten.ugAdressen.Rows
        ' Rows hidden by the grid's current filter are skipped, so the report matches what the
        ' user sees.
        If uRow.IsFilteredOut Then
          Continue For
        End If
        cmdDRU = New OdbcCommand
        cmdDRU.Connection = cnnCLS

        ' The LEFT JOIN keeps an account even when no GLFIRMA row matches its company; in that
        ' case the three company description columns are null.
        cmdDRU.CommandText = "SELECT FIPERS.FIRMA, RTRIM(FIPERS.KTOA) AS KTOA, FIPERS.KTO, " &
                                               "RTRIM(FIPERS.MC) AS MC, RTRIM(GLFIRMA.BEZ1) AS GLFIRMA_BEZ1, " &
                                               "RTRIM(GLFIRMA.BEZ2) AS GLFIRMA_BEZ2, RTRIM(GLFIRMA.KBEZ) AS GLFIRMA_KBEZ " &
                                               "FROM FIPERS " &
                                               "LEFT JOIN GLFIRMA ON GLFIRMA.FIRMA = FIPERS.FIRMA " &
                                               "WHERE FIPERS.IDENT_ADRESSE = ?"

        cmdDRU.CommandType = CommandType.Text
        ' ODBC binds parameters by position to the ? marker, so the name given here serves only as
        ' a label.
        cmdDRU.Parameters.Add("IDENT_ADRESSE", OdbcType.Numeric).Value = iBSLng(uRow.Cells("IDENT").Value)

        daDRU = New OdbcDataAdapter(cmdDRU)

        daDRU.Fill(dtbDRU)

        For Each drADR As DataRow In dtbDRU.Rows
          NewRowAdresse = LLdsDRUCK.Tables("AdresseFibuKonto").NewRow

          NewRowAdresse.Item("Verbindung") = AktVerbindung
          NewRowAdresse.Item("Adressnummer") = iBSLng(uRow.Cells("IDENT").Value)
          NewRowAdresse.Item("Name1") = iBSStr(uRow.Cells("NAME1").Value).TrimEnd()
          NewRowAdresse.Item("Name2") = iBSStr(uRow.Cells("NAME2").Value).TrimEnd()
          NewRowAdresse.Item("Straße") = iBSStr(uRow.Cells("STR").Value).TrimEnd()
          NewRowAdresse.Item("PLZ") = iBSStr(uRow.Cells("PLZ_STR").Value).TrimEnd()
          NewRowAdresse.Item("Ort") = iBSStr(uRow.Cells("ORT").Value).TrimEnd()

          NewRowAdresse.Item("FibuFirma") = iBSInt(drADR("FIRMA"))
          NewRowAdresse.Item("FibuFirmaBezeichnung1") = iBSStr(drADR("GLFIRMA_BEZ1"))
          NewRowAdresse.Item("FibuFirmaBezeichnung2") = iBSStr(drADR("GLFIRMA_BEZ2"))
          NewRowAdresse.Item("FibuFirmaKurzBezeichnung") = iBSStr(drADR("GLFIRMA_KBEZ"))

          NewRowAdresse.Item("FibuKontenart_kurz") = iBSStr(drADR("KTOA"))
          ' Known account type codes are expanded to a readable label; for example, KA becomes
          ' Kreditor Anz. Any other code is copied unchanged.
          Select Case iBSStr(drADR("KTOA"))
            Case "G"
              NewRowAdresse.Item("FibuKontenart_lang") = "GKK"
            Case "D"
              NewRowAdresse.Item("FibuKontenart_lang") = "Debitor"
            Case "DA"
              NewRowAdresse.Item("FibuKontenart_lang") = "Debitor Anz."
            Case "K"
              NewRowAdresse.Item("FibuKontenart_lang") = "Kreditor"
            Case "KA"
              NewRowAdresse.Item("FibuKontenart_lang") = "Kreditor Anz."
            Case Else
              NewRowAdresse.Item("FibuKontenart_lang") = iBSStr(drADR("KTOA"))
          End Select

          NewRowAdresse.Item("FibuKontonummer") = iBSLng(drADR("KTO"))
          NewRowAdresse.Item("FibuKontoSuchtext") = iBSStr(drADR("MC"))

          LLdsDRUCK.Tables("AdresseFibuKonto").Rows.Add(NewRowAdresse)

        Next

        ' Fill appends to dtbDRU, which is reused across grid rows. Clearing it here keeps one
        ' address's accounts from being printed again under the next address.
        dtbDRU.Rows.Clear()

        ' A new command and adapter are created for every grid row, so each pair is disposed here.
        ' The Finally block disposes whatever pair the last iteration left.
        daDRU.Dispose()
        cmdDRU.Dispose()
      Next

      Return True

    Catch ex As Exception
      Dim objST As New Diagnostics.StackTrace()
      Dim objError As New Fehlermeldung(objST, ex)
      Return False
    Finally
      dtbDRU.Dispose()
      If daDRU IsNot Nothing Then
        daDRU.Dispose()
      End If
      If cmdDRU IsNot Nothing Then
        cmdDRU.Dispose()
      End If
    End Try
  End Function

  ''' <summary>
  ''' Hands the filled DataSet to the reporting layer with KOPF as the data member and the master
  ''' mode AsVariables. In designer mode it opens a designer dialog for the template category;
  ''' otherwise it prints the template chosen in Starten to preview or PDF. Errors are reported here
  ''' but not returned, so Starten still returns True.
  ''' </summary>
  Private Sub EndeDrucken()
    Dim ErrMsg As String = ""

    Try
      If LLDesignerAufrufen = True Then
        Dim DrLLAuswahl As New DRLLVorlage
        DrLLAuswahl.DesignerAufrufen(GLDLLVar.LL_LicensingInfo, GLDLLVar.PfadLLVorlagen,
                   GLDLLVar.VERFAHREN, GLDLLVar.Firma,
                   0, "DruckAdrFibuKonten",
                   LLdsDRUCK, "KOPF",
                   combit.Reporting.LlProject.List,
                   combit.Reporting.LlAutoMasterMode.AsVariables)
        DrLLAuswahl.ShowDialog()
        DrLLAuswahl.Dispose()
      Else

        Dim MeinAusgabeFormat As LLAufruf.CLSAusgabeFormat

        Dim LLAuf As New LLAufruf
        If AusgabeFormat = DRLLVorlage.PGMAusgabeFormat.PDF Then
          MeinAusgabeFormat = LLAufruf.CLSAusgabeFormat.PDF
        Else
          MeinAusgabeFormat = LLAufruf.CLSAusgabeFormat.Vorschau
        End If

        LLAuf.Starten(GLDLLVar.LL_LicensingInfo, GLDLLVar.Benutzer,
                      PfadLLVorlage,
                      LLdsDRUCK, "KOPF",
                      combit.Reporting.LlProject.List,
                      combit.Reporting.LlAutoMasterMode.AsVariables,
                      MeinAusgabeFormat)
      End If

    Catch ex As Exception
      Dim objST As New Diagnostics.StackTrace()
      Dim objError As New Fehlermeldung(objST, ex)
    End Try
  End Sub

  Private Function InitDrucken() As Boolean

    Try
      ' Taken once per run, so DatumZeit, Datum and Uhrzeit in the header all come from the same
      ' moment.
      AktDatumZeit = ZeitMarke()

      Return True
    Catch ex As Exception
      Dim objST As New Diagnostics.StackTrace()
      Dim objError As New Fehlermeldung(objST, ex)
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Defines the two report tables and the relation between them. The extended properties store the
  ''' template category, project type, master mode and data member as text alongside the data.
  ''' </summary>
  Private Sub Mache_LLdsDRUCK()
    Try

      LLdsDRUCK = New DataSet("DruckAdrFibuKonten.Druck")

      LLdsDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", "DruckAdrFibuKonten")
      LLdsDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List")
      LLdsDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables")

      LLdsDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF")

      Dim dtbKOPF As New DataTable("KOPF")
      dtbKOPF.Columns.Add("Bezeichnung", System.Type.GetType("System.String"))
      dtbKOPF.Columns.Add("DatumZeit", System.Type.GetType("System.DateTime"))
      dtbKOPF.Columns.Add("Verbindung", System.Type.GetType("System.Int32"))
      dtbKOPF.Columns.Add("Firma", System.Type.GetType("System.Decimal"))
      dtbKOPF.Columns.Add("Firma_Bezeichnung", System.Type.GetType("System.String"))
      dtbKOPF.Columns.Add("Datum", System.Type.GetType("System.String"))
      dtbKOPF.Columns.Add("Uhrzeit", System.Type.GetType("System.String"))
      dtbKOPF.Columns.Add("Benutzer_kurz", System.Type.GetType("System.String"))
      dtbKOPF.Columns.Add("Benutzer", System.Type.GetType("System.String"))

      dtbKOPF.Columns.Add("Anwendungs_Name", System.Type.GetType("System.String"))
      dtbKOPF.Columns.Add("Anwendungs_Release", System.Type.GetType("System.String"))
      dtbKOPF.Columns.Add("Anwendungs_Copyright", System.Type.GetType("System.String"))

      dtbKOPF.Columns.Add("Programm_Name", System.Type.GetType("System.String"))
      dtbKOPF.Columns.Add("Formular", System.Type.GetType("System.String"))

      LLdsDRUCK.Tables.Add(dtbKOPF)

      Dim dtbADressen As New DataTable("AdresseFibuKonto")
      dtbADressen.Columns.Add("Verbindung", System.Type.GetType("System.Int32"))
      dtbADressen.Columns.Add("Adressnummer", System.Type.GetType("System.Int64"))
      dtbADressen.Columns.Add("Name1", System.Type.GetType("System.String"))
      dtbADressen.Columns.Add("Name2", System.Type.GetType("System.String"))
      dtbADressen.Columns.Add("Straße", System.Type.GetType("System.String"))
      dtbADressen.Columns.Add("PLZ", System.Type.GetType("System.String"))
      dtbADressen.Columns.Add("Ort", System.Type.GetType("System.String"))

      dtbADressen.Columns.Add("FibuFirma", System.Type.GetType("System.Int32"))
      dtbADressen.Columns.Add("FibuFirmaBezeichnung1", System.Type.GetType("System.String"))
      dtbADressen.Columns.Add("FibuFirmaBezeichnung2", System.Type.GetType("System.String"))
      dtbADressen.Columns.Add("FibuFirmaKurzBezeichnung", System.Type.GetType("System.String"))

      dtbADressen.Columns.Add("FibuKontenart_kurz", System.Type.GetType("System.String"))
      dtbADressen.Columns.Add("FibuKontenart_lang", System.Type.GetType("System.String"))
      dtbADressen.Columns.Add("FibuKontonummer", System.Type.GetType("System.Int64"))
      dtbADressen.Columns.Add("FibuKontoSuchtext", System.Type.GetType("System.String"))

      LLdsDRUCK.Tables.Add(dtbADressen)

      ' Relation V0 makes each AdresseFibuKonto row a child of the KOPF row with the same
      ' Verbindung. Adding it also creates a foreign key constraint, so a detail row whose
      ' Verbindung has no header row is rejected. For this reason Drucken adds the header row
      ' before any address rows.
      LLdsDRUCK.Relations.Add(New DataRelation("V0", dtbKOPF.Columns("Verbindung"), dtbADressen.Columns("Verbindung")))

    Catch ex As Exception
      Dim objST As New Diagnostics.StackTrace()
      Dim objError As New Fehlermeldung(objST, ex)
    End Try
  End Sub
End Class
