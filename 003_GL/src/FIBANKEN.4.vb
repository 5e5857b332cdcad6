' Sets up the bank-settings form for the current firm: it fills lookup tables for the combo boxes
' and prepares an ODBC adapter for table FIBANK that loads the firm's bank rows into the grid.
' InitPGM must run first, because it creates the columns of dtFW_CODE before LadeFW_CODE fills
' them and binds dtHIBANK before LadeHIBANK reloads it. The load methods share the form-level
' connection cnnPGM, the adapter daFIBANK and the tables dtFW_CODE, dtFIBANK and dtHIBANK. Errors
' are passed to Fehlermeldung, and InitPGM returns False on failure so its caller can tell.
#Region "Imports"

Imports System.Data.Odbc
Imports System.Windows.Forms
Imports Infragistics.Win
Imports telleRioWindowsControls2.Controls

#End Region ' Imports

Partial Public Class FIBANKEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Init"

  ''' <summary>
  ''' Returns True only if every lookup and the first grid load ran without an exception; any
  ''' failure skips the rest of the setup.
  ''' </summary>
  Private Function InitPGM() As Boolean

    Dim cmdDB As OdbcCommand = Nothing
    Dim drDB As OdbcDataReader = Nothing
    Dim dtBELKR As DataTable = Nothing
    Dim dtNDL As DataTable = Nothing

    Try

      Me.utcPGM.Appearance.ThemedElementAlpha = Alpha.Transparent
      Me.utcPGM.ClientAreaAppearance.ThemedElementAlpha = Alpha.UseAlphaLevel

      ' The grid gets firm, user, form name and connection string, which appear to identify its
      ' stored settings.
      Me.ugAnzeige.iBSFirma = iBSVariable.GLDLLVar.Firma
      Me.ugAnzeige.iBSBenutzer = iBSVariable.GLDLLVar.Benutzer
      Me.ugAnzeige.iBSProgramm = Me.Name.ToUpper
      Me.ugAnzeige.iBSConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS

      ' The extra group box is shown only for this one customer code.
      If iBSVariable.GLDLLVar.KundenKuerzel = "BELLEFEN" Then
        grpROHDEDMS.Visible = True
      End If

      ' These columns must exist before LadeFW_CODE, because its Fill maps the query columns onto
      ' them by name.
      dtFW_CODE.Columns.Add("FIRMA", GetType(Integer))
      dtFW_CODE.Columns.Add("FW_CODE", GetType(Integer))
      dtFW_CODE.Columns.Add("T_FW_CODE", GetType(String))

      Call LadeFW_CODE()

      ucboFW_CODE.DataSource = dtFW_CODE
      ucboFW_CODE.DisplayMember = "T_FW_CODE"
      ucboFW_CODE.ValueMember = "FW_CODE"


    'BELEGKREISE ________________________________________________________________
      dtBELKR = New DataTable("BELKR")
      dtBELKR.Columns.Add("ID", GetType(Integer))
      dtBELKR.Columns.Add("BEZ", GetType(String))

      cmdDB = New OdbcCommand
      cmdDB.Connection = cnnPGM
      cmdDB.CommandText = "SELECT DATEN FROM FISTAMM " & _
                          "WHERE FIRMA = ?  " & _
                          " AND IDENT = 'BELKR'  " & _
                          " AND SO_NR = '#'  " & _
                          " AND BENUTZER = '*'"
      cmdDB.CommandType = CommandType.Text
      cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = iBSVariable.GLDLLVar.Firma

      ' The whole list of document ranges comes back as a single DATEN string.
      Dim strDaten As String = iBSStr(cmdDB.ExecuteScalar)

      Dim XID As String = ""
      Dim XBEZ As String = ""
      ' GetErstesItem is the only call here that changes strDaten, so the loop ends only once that
      ' call has consumed the string down to empty. Entries with an empty ID are skipped.
      Do While strDaten <> ""
        XID = ""
        XBEZ = ""
        GetErstesItem(strDaten, XID, XBEZ)

        If XID <> "" Then
          ' XID is text but goes into an Integer column, so it must be numeric text or the
          ' exception ends InitPGM with False.
          dtBELKR.Rows.Add(XID, XBEZ)
        End If
      Loop
      ' The null-ID row, added last, lets the user choose no preset at all.
      dtBELKR.Rows.Add(DBNull.Value, "keine Voreinstellung")

      ucboBELKR_BUCHEN.DataSource = dtBELKR
      ucboBELKR_BUCHEN.DisplayMember = "BEZ"
      ucboBELKR_BUCHEN.ValueMember = "ID"

      ' Both document-range combos are bound to the same table, so they offer the same entries.
      ucboBELKR_AZV.DataSource = dtBELKR
      ucboBELKR_AZV.DisplayMember = "BEZ"
      ucboBELKR_AZV.ValueMember = "ID"

      cmdDB.Dispose()


    'NEBENDATENLAGER _____________________________________________________
      dtNDL = New DataTable("NDL")
      dtNDL.Columns.Add("ID", GetType(Integer))
      dtNDL.Columns.Add("BEZ", GetType(String))

      cmdDB = New OdbcCommand
      cmdDB.Connection = cnnPGM
      cmdDB.CommandText = "SELECT * FROM FISTAMM " & _
                          "WHERE FIRMA = ?  " & _
                          " AND IDENT = 'NDL'  " & _
                          " AND BENUTZER = '*'"
      cmdDB.CommandType = CommandType.Text
      cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = iBSVariable.GLDLLVar.Firma

      drDB = cmdDB.ExecuteReader
      While drDB.Read
        ' SO_NR holds the ID and DATEN holds the label. The trimmed SO_NR must convert to Integer
        ' for the ID column.
        dtNDL.Rows.Add(iBSStr(drDB.Item("SO_NR")).TrimEnd, _
                       iBSStr(drDB.Item("DATEN")).TrimEnd)
      End While
      drDB.Close()
      dtNDL.Rows.Add(DBNull.Value, "keine Voreinstellung")

      ucboNDL_BUCHEN.DataSource = dtNDL
      ucboNDL_BUCHEN.DisplayMember = "BEZ"
      ucboNDL_BUCHEN.ValueMember = "ID"

      ucboNDL_AZV.DataSource = dtNDL
      ucboNDL_AZV.DisplayMember = "BEZ"
      ucboNDL_AZV.ValueMember = "ID"

      cmdDB.Dispose()

      Dim dtKZ_VERARB As New DataTable
      dtKZ_VERARB.Columns.Add("KZ_VERARB", GetType(Integer))
      dtKZ_VERARB.Rows.Add(1)
      dtKZ_VERARB.Rows.Add(2)
      dtKZ_VERARB.Rows.Add(3)
      ucboKZ_VERARB.DataSource = dtKZ_VERARB
      ucboKZ_VERARB.DisplayMember = "KZ_VERARB"
      ucboKZ_VERARB.ValueMember = "KZ_VERARB"

      Dim dtKZ_VERFAHREN As New DataTable
      dtKZ_VERFAHREN.Columns.Add("KZ_VERFAHREN", GetType(Integer))
      dtKZ_VERFAHREN.Rows.Add(0)
      dtKZ_VERFAHREN.Rows.Add(1)
      dtKZ_VERFAHREN.Rows.Add(2)
      dtKZ_VERFAHREN.Rows.Add(3)
      ucboKZ_VERFAHREN.DataSource = dtKZ_VERFAHREN
      ucboKZ_VERFAHREN.DisplayMember = "KZ_VERFAHREN"
      ucboKZ_VERFAHREN.ValueMember = "KZ_VERFAHREN"

      Dim dtSEPA_UEBERWEISUNG As New DataTable
      dtSEPA_UEBERWEISUNG.Columns.Add("SEPA_UEBERWEISUNG", GetType(String))
      dtSEPA_UEBERWEISUNG.Columns.Add("T_SEPA_UEBERWEISUNG", GetType(String))
      ' The empty first entry lets the format stay unset.
      dtSEPA_UEBERWEISUNG.Rows.Add("", "")
      dtSEPA_UEBERWEISUNG.Rows.Add("pain.001.002.03", "Version 2.5, veraltet")
      dtSEPA_UEBERWEISUNG.Rows.Add("pain.001.003.03", "Version 2.7, veraltet")
      dtSEPA_UEBERWEISUNG.Rows.Add("v30", "Version 3.5, gültig ab 21.11.2021")
      dtSEPA_UEBERWEISUNG.Rows.Add("v37", "Version 3.7, gültig ab 17.03.2024")
      dtSEPA_UEBERWEISUNG.Rows.Add("pain.001.001.03", "pain.001.001.03 : ISO-Standard-Version")
      ucboSEPA_UEBERWEISUNG.DataSource = dtSEPA_UEBERWEISUNG
      ucboSEPA_UEBERWEISUNG.DisplayMember = "T_SEPA_UEBERWEISUNG"
      ucboSEPA_UEBERWEISUNG.ValueMember = "SEPA_UEBERWEISUNG"

      Dim dtSEPA_LASTSCHRIFT As New DataTable
      dtSEPA_LASTSCHRIFT.Columns.Add("SEPA_LASTSCHRIFT", GetType(String))
      dtSEPA_LASTSCHRIFT.Columns.Add("T_SEPA_LASTSCHRIFT", GetType(String))
      dtSEPA_LASTSCHRIFT.Rows.Add("", "")
      dtSEPA_LASTSCHRIFT.Rows.Add("pain.008.002.02", "Version 2.5, veraltet")
      dtSEPA_LASTSCHRIFT.Rows.Add("pain.008.003.02", "Version 2.7, veraltet")
      dtSEPA_LASTSCHRIFT.Rows.Add("v30", "Version 3.5, gültig ab 21.11.2021")
      dtSEPA_LASTSCHRIFT.Rows.Add("v37", "Version 3.7, gültig ab 17.03.2024")
      ucboSEPA_LASTSCHRIFT.DataSource = dtSEPA_LASTSCHRIFT
      ucboSEPA_LASTSCHRIFT.DisplayMember = "T_SEPA_LASTSCHRIFT"
      ucboSEPA_LASTSCHRIFT.ValueMember = "SEPA_LASTSCHRIFT"

      'Commands
      cmdDB = New OdbcCommand
      cmdDB.Connection = cnnPGM
      ' This query is only used to give the adapter and the command builder the columns of FIBANK.
      ' The firm's actual rows are loaded by LadeHIBANK.
      cmdDB.CommandText = "SELECT * FROM FIBANK WHERE FIRMA = -1"
      cmdDB.CommandType = CommandType.Text

      daFIBANK.SelectCommand = cmdDB
      Dim cmBuild As New OdbcCommandBuilder(daFIBANK)
      ' With True, the generated commands use parameters named after the columns rather than
      ' generic placeholders.
      daFIBANK.DeleteCommand = cmBuild.GetDeleteCommand(True)
      daFIBANK.InsertCommand = cmBuild.GetInsertCommand(True)
      daFIBANK.UpdateCommand = cmBuild.GetUpdateCommand(True)

      daFIBANK.Fill(dtFIBANK)
      ' dtHIBANK copies the structure of dtFIBANK without its rows. It adds a display-only column
      ' that FIBANK does not have, so Fill leaves that column empty.
      dtHIBANK = dtFIBANK.Clone

      dtHIBANK.Columns.Add("XSACH_KTO_BEZ", GetType(String))

      ugAnzeige.DataSource = dtHIBANK

      Call LadeHIBANK()

      Return True

    Catch ex As Exception
      Dim f as new Fehlermeldung(New Diagnostics.StackTrace, ex, False, "")
      Return False
    Finally
      ' The reader is closed here as well, in case an exception happened between ExecuteReader and
      ' drDB.Close.
      If Not drDB Is Nothing Then
        If Not drDB.IsClosed Then
          drDB.Close()
        End If
      End If
      If Not cmdDB Is Nothing Then
        cmdDB.Dispose()
      End If
    End Try

  End Function

#End Region ' Init

#Region "Load"

  Private Sub LadeFW_CODE()

    Dim cmdDB As OdbcCommand = Nothing
    Dim daDB As OdbcDataAdapter = Nothing

    Try
      ' The list is rebuilt from scratch, so calling this method again does not duplicate rows.
      dtFW_CODE.Rows.Clear()
      ' The " ohne" entry has a null code and stands for no currency. It stays through the filter
      ' below, because null fails the comparison FW_CODE<>0.
      dtFW_CODE.Rows.Add(iBSVariable.GLDLLVar.Firma, DBNull.Value, " ohne")

      cmdDB = New OdbcCommand
      cmdDB.Connection = cnnPGM
      cmdDB.CommandText = "SELECT FIRMA, FW_CODE, BEZ AS T_FW_CODE " & _
                          "FROM GLFW_CODE WHERE (FIRMA = 0 OR FIRMA = ?)"
      cmdDB.CommandType = CommandType.Text
      cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = iBSVariable.GLDLLVar.Firma

      daDB = New OdbcDataAdapter(cmdDB)
      daDB.Fill(dtFW_CODE)

      ' Firm-specific codes are dropped whenever shared codes (FIRMA 0) exist. Example with Firma
      ' 5 and rows (0,1), (5,2), (5,0): one shared row is found, so only (5,2) matches the second
      ' filter and is deleted.
      dtFW_CODE.DefaultView.RowFilter = "FIRMA=0"
      If dtFW_CODE.DefaultView.Count > 0 Then
        dtFW_CODE.DefaultView.RowFilter = "FIRMA>0 AND FW_CODE<>0"

        ' The loop runs backwards because each deleted row leaves the view and shifts the indexes
        ' that follow.
        For rowIndex As Integer = dtFW_CODE.DefaultView.Count - 1 To 0 Step -1
          dtFW_CODE.DefaultView(rowIndex).Row.Delete()
        Next rowIndex
      End If
      ' AcceptChanges commits the deletions, so the deleted rows no longer appear as pending
      ' changes.
      dtFW_CODE.AcceptChanges()

    Catch ex As Exception
      Dim f as new Fehlermeldung(New Diagnostics.StackTrace, ex, False, "")
    Finally
      ' The filter is cleared even after an error, so the combo box sees every remaining row.
      dtFW_CODE.DefaultView.RowFilter = ""
      If Not daDB Is Nothing Then
        daDB.Dispose()
      End If
      If Not cmdDB Is Nothing Then
        cmdDB.Dispose()
      End If
    End Try

  End Sub

  Private Sub LadeHIBANK()

    Dim cmdDB As OdbcCommand = Nothing

    Try

      ' Clear before Fill, because Fill adds to the existing rows and a reload would otherwise
      ' duplicate them.
      dtHIBANK.Rows.Clear()

      cmdDB = New OdbcCommand
      cmdDB.Connection = cnnPGM
      cmdDB.CommandText = "SELECT * FROM FIBANK WHERE FIRMA = ?"
      cmdDB.CommandType = CommandType.Text
      cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = iBSVariable.GLDLLVar.Firma

      ' The adapter's SELECT is replaced with the firm-filtered query. The INSERT, UPDATE and
      ' DELETE commands built in InitPGM stay assigned.
      daFIBANK.SelectCommand = cmdDB
      daFIBANK.Fill(dtHIBANK)

      ' After a reload, the grid's active row is marked as selected again.
      If Not ugAnzeige.ActiveRow Is Nothing Then
        ugAnzeige.ActiveRow.Selected = True
      End If

    Catch ex As Exception
      Dim f as new Fehlermeldung(New Diagnostics.StackTrace, ex, False, "")
    Finally
      If Not cmdDB Is Nothing Then
        cmdDB.Dispose()
      End If
    End Try

  End Sub

#End Region ' Load

End Class
