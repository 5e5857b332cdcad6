' Sets up the GLSUBVERW form and reads its data over ODBC through cnnPGMDBIBS. InitPGM sets up the
' tabs, the controls that depend on LizenzOK and the archive settings, the fixed lookup tables
' behind the combos, and the adapters for GLFREISTELLUNG and GLBESCHEINIGUNG, then loads the
' address list. It returns False on any error or when no address is found. LadeAdressen fills the
' address grid and activates its first row. LadeHIBESCHEINIGUNG, LadeHIFREISTELLUNG and
' LadeHIUST1TG read the rows for that active address, so they need an active address row. The ugFS
' and ugUST1TG grids share one table, so loading one replaces what the other shows.
Imports GLModule
Imports UFModule
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTabControl
Imports sev.DTA

Partial Public Class GLSUBVERW
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Vom Windows Form Designer generierter Code "

#End Region

#Region "Funktionen"

    ''' <summary>
    ''' Returns True only when every setup step succeeds and at least one address was loaded. Any
    ''' exception is reported through Fehlermeldung and turns into False.
    ''' </summary>
    Private Function InitPGM() As Boolean

        Dim cmdSelect As OdbcCommand = Nothing

        Dim dt As DataTable = Nothing

        Try
            '
            ' Tabcontrol auf Customize einstellen
            utcPGM.Appearance.ThemedElementAlpha = Alpha.Transparent
            utcPGM.ClientAreaAppearance.ThemedElementAlpha = Alpha.Opaque
            utcSB.Appearance.ThemedElementAlpha = Alpha.Transparent
            utcSB.ClientAreaAppearance.ThemedElementAlpha = Alpha.Opaque
            '
            ' Adressengrid
            ugAdressen.iBSFirma = 0
            ' The address grid gets the current user, the program key and the database connection
            ' string; its firm is fixed at 0.
            ugAdressen.iBSBenutzer = iBSVariable.GLDLLVar.Benutzer
            ugAdressen.iBSProgramm = "GLSUBVERW"
            ugAdressen.iBSConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            '
            ' SDS
            If LizenzOK("GLSUBVERW", "SDS", True) = True Then
                tsmiInitSDS.Visible = True
            Else
                tsmiInitSDS.Visible = False
            End If
            '
            ' Datenarchivierung SDS
            If iBSVariable.GLDLLVar.SDSArchiv = "JA" Then
                btnArchivieren.Visible = True
                btnArchivZuordnen.Visible = True
                btnArchivierenSB.Visible = True
                btnArchivZuordnenSB.Visible = True
            Else
                btnArchivieren.Visible = False
                btnArchivZuordnen.Visible = False
                btnArchivierenSB.Visible = False
                btnArchivZuordnenSB.Visible = False
            End If
            ' The archive context menu is attached only for the ELO archive system; for any other
            ' system the grids keep whatever menu they already had.
            If iBSVariable.GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.ELO Then
                ugFS.ContextMenuStrip = cmnuArchiv
                ugUST1TG.ContextMenuStrip = cmnuArchiv
                ugSB.ContextMenuStrip = cmnuArchiv
            End If

            '
            ' Bundeslaender initialisieren
            dt = New DataTable
            dt.Columns.Add("BUNDESLAND", GetType(Integer))
            dt.Columns.Add("T_BUNDESLAND", GetType(String))
            dt.Rows.Add(New Object() {28, "Baden-Württemberg"})
            dt.Rows.Add(New Object() {90, "Bayern"})
            dt.Rows.Add(New Object() {11, "Berlin"})
            dt.Rows.Add(New Object() {30, "Brandenburg"})
            dt.Rows.Add(New Object() {24, "Bremen"})
            dt.Rows.Add(New Object() {22, "Hamburg"})
            dt.Rows.Add(New Object() {26, "Hessen"})
            dt.Rows.Add(New Object() {40, "Mecklenburg-Vorpommern"})
            dt.Rows.Add(New Object() {23, "Niedersachsen"})
            dt.Rows.Add(New Object() {50, "Nordrhein-Westfalen"})
            dt.Rows.Add(New Object() {51, "Nordrhein-Westfalen (51)"})
            dt.Rows.Add(New Object() {52, "Nordrhein-Westfalen (52)"})
            dt.Rows.Add(New Object() {53, "Nordrhein-Westfalen (53)"})
            dt.Rows.Add(New Object() {27, "Rheinland-Pfalz"})
            dt.Rows.Add(New Object() {10, "Saarland"})
            dt.Rows.Add(New Object() {32, "Sachsen"})
            dt.Rows.Add(New Object() {31, "Sachsen-Anhalt"})
            dt.Rows.Add(New Object() {21, "Schleswig-Holstein"})
            dt.Rows.Add(New Object() {41, "Thüringen"})
            ' Both Bundesland combos are bound to the same DataTable instance. Reassigning dt
            ' below creates a new table and leaves these bindings untouched.
            ucboFS_BUNDESLAND.DataSource = dt
            ucboFS_BUNDESLAND.DisplayMember = "T_BUNDESLAND"
            ucboFS_BUNDESLAND.ValueMember = "BUNDESLAND"
            ucboUST1TG_BUNDESLAND.DataSource = dt
            ucboUST1TG_BUNDESLAND.DisplayMember = "T_BUNDESLAND"
            ucboUST1TG_BUNDESLAND.ValueMember = "BUNDESLAND"
            '
            ' Freibetrag initialisieren
            dt = New DataTable
            dt.Columns.Add("FREIBETRAG", GetType(Integer))
            dt.Columns.Add("T_FREIBETRAG", GetType(String))
            dt.Rows.Add(New Object() {0, "kein Freibetrag"})
            dt.Rows.Add(New Object() {5000, "bis 5.000 Euro"})
            dt.Rows.Add(New Object() {15000, "bis 15.000 Euro"})
            ucboFS_FREIBETRAG.DataSource = dt
            ucboFS_FREIBETRAG.DisplayMember = "T_FREIBETRAG"
            ucboFS_FREIBETRAG.ValueMember = "FREIBETRAG"
            '
            dt = DBZugriff.GetGLFIRMA
            dt.DefaultView.RowFilter = "FIRMA=0"
            If dt.DefaultView.Count = 0 Then
                Dim drw As DataRow

                drw = dt.NewRow
                drw.Item("FIRMA") = 0
                drw.Item("BEZ1") = " ohne Firmenzuordnung"
                dt.Rows.Add(drw)
            Else
                dt.DefaultView(0).Row.Item("BEZ1") = " ohne Firmenzuordnung"
            End If
            ' The filter is cleared again so the combo sees all firms, not only FIRMA 0.
            dt.DefaultView.RowFilter = ""
            Me.ucboFS_FIRMA.DataSource = dt
            Me.ucboFS_FIRMA.DisplayMember = "BEZ1"
            Me.ucboFS_FIRMA.ValueMember = "FIRMA"
            '
            '
            ' Command mit Connection
            cmdSelect = New OdbcCommand
            cmdSelect.Connection = cnnPGMDBIBS


            ' Freistellung
            cmdSelect.CommandText = "SELECT * FROM GLFREISTELLUNG WHERE IDENT = -1"
            cmdSelect.CommandType = CommandType.Text
            daGLFREISTELLUNG.SelectCommand = cmdSelect
            ' The insert, update and delete commands are generated now, while the SelectCommand is
            ' still the plain single-table query. They are then assigned to the adapter, so they
            ' stay valid after LadeHIFREISTELLUNG swaps in a joined SELECT.
            Dim cmbFS As OdbcCommandBuilder = New OdbcCommandBuilder(daGLFREISTELLUNG)
            daGLFREISTELLUNG.InsertCommand = cmbFS.GetInsertCommand(True)
            daGLFREISTELLUNG.UpdateCommand = cmbFS.GetUpdateCommand(True)
            daGLFREISTELLUNG.DeleteCommand = cmbFS.GetDeleteCommand(True)
            daGLFREISTELLUNG.Fill(dtGLFREISTELLUNG)
            '
            ' Freistellung Hilfstabelle lesen
            cmdSelect.CommandText = "SELECT * FROM GLFREISTELLUNG WHERE IDENT = -1"
            cmdSelect.CommandType = CommandType.Text
            daGLFREISTELLUNG.SelectCommand = cmdSelect
            daGLFREISTELLUNG.Fill(dtHIFREISTELLUNG)
            ' These columns are added after the first fill. Later fills through the joined query
            ' then put FIFIAMT_FINANZAMT into this column; XIDENT_ARCHIV is not filled by these
            ' queries.
            dtHIFREISTELLUNG.Columns.Add("FIFIAMT_FINANZAMT", GetType(String))
            dtHIFREISTELLUNG.Columns.Add("XIDENT_ARCHIV", GetType(String))
            '
            ugFS.DataSource = dtHIFREISTELLUNG
            ugUST1TG.DataSource = dtHIFREISTELLUNG

            '
            dtSB_ART.Columns.Add("ART", GetType(String))
            dtSB_ART.Columns.Add("T_ART", GetType(String))
            dtSB_ART.Columns.Add("AKTUELLE_FIRMA", GetType(Integer))
            dtSB_ART.Columns.Add("XAW", GetType(Boolean))
            ucboSB_ART.DataSource = dtSB_ART
            ucboSB_ART.DisplayMember = "T_ART"
            ucboSB_ART.ValueMember = "ART"

            ' Command mit Connection
            cmdSelect = New OdbcCommand
            cmdSelect.Connection = cnnPGMDBIBS

            ' Bescheinigung
            cmdSelect.CommandText = "SELECT * FROM GLBESCHEINIGUNG WHERE IDENT = -1"
            cmdSelect.CommandType = CommandType.Text
            daGLBESCHEINIGUNG.SelectCommand = cmdSelect
            ' Same pattern as for GLFREISTELLUNG: the change commands are fixed from the
            ' single-table query before LadeHIBESCHEINIGUNG replaces the SelectCommand.
            Dim cmbSB As OdbcCommandBuilder = New OdbcCommandBuilder(daGLBESCHEINIGUNG)
            daGLBESCHEINIGUNG.InsertCommand = cmbSB.GetInsertCommand(True)
            daGLBESCHEINIGUNG.UpdateCommand = cmbSB.GetUpdateCommand(True)
            daGLBESCHEINIGUNG.DeleteCommand = cmbSB.GetDeleteCommand(True)
            daGLBESCHEINIGUNG.Fill(dtGLBESCHEINIGUNG)
            dtHIART.Columns.Add("ART", GetType(String))
            dtHIART.Columns.Add("T_ART", GetType(String))
            dtHIART.Columns.Add("AKTUELLE_FIRMA", GetType(Integer))
            '
            ' Bescheinigung Hilfstabelle lesen
            cmdSelect.CommandText = "SELECT * FROM GLBESCHEINIGUNG WHERE IDENT = -1"
            cmdSelect.CommandType = CommandType.Text
            daGLBESCHEINIGUNG.SelectCommand = cmdSelect
            daGLBESCHEINIGUNG.Fill(dtHIBESCHEINIGUNG)
            dtHIBESCHEINIGUNG.Columns.Add("XIDENT_ARCHIV", GetType(String))
            '
            ' Strukturen für Bescheingungen
            dsHIART.Tables.Add(dtHIART)
            dsHIART.Tables.Add(dtHIBESCHEINIGUNG)
            ' The XART relation makes dtHIART the parent of dtHIBESCHEINIGUNG through ART. By
            ' default ADO.NET then requires unique ART values in dtHIART and a matching parent for
            ' every child ART. Binding ugSB to dtHIART lets the certificates appear below their
            ' ART.
            dsHIART.Relations.Add("XART", dtHIART.Columns("ART"), dtHIBESCHEINIGUNG.Columns("ART"))
            ' It is called only after the relation exists, so any rows it adds to these tables
            ' must already satisfy the relation's constraints.
            LeseBescheinigungsarten()
            '
            ugSB.DataSource = dtHIART
            '
            ' Startwerte für SB drucken
            uosSBdruckenWie.Value = "LETZTER"
            udteSBdruckenRZvon.Value = Nothing
            udteSBdruckenRZbis.Value = Nothing

            '
            ' Parameter für das Programm lesen
            LeseProgrammParameter()

            ' The form cannot work without addresses, so an empty grid ends setup with an error
            ' message and False.
            LadeAdressen()
            If ugAdressen.Rows.Count = 0 Then
                MessageBox.Show("Es gibt keine Adressen.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' Reiter aktivieren
            For Each utpPGM As UltraTab In utcPGM.Tabs
                ' The tab whose key matches EinReiter, ignoring case, becomes active. If none
                ' matches, the current tab stays active.
                If utpPGM.Key.ToUpper = EinReiter.ToUpper Then
                    utpPGM.Active = True
                    utpPGM.Selected = True
                End If
            Next
            Return True
        Catch ex As System.Exception
            Dim FM As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Errors are only reported. In that case the grid may stay unbound, because the DataSource is
    ''' reset before the query runs.
    ''' </summary>
    Private Sub LadeAdressen()

        Dim cmdSelect As OdbcCommand = Nothing
        Dim daAdresse As OdbcDataAdapter = Nothing

        Try
            '
            ' Bindung entfernen
            ugAdressen.DataSource = Nothing
            '
            ' Datafiller leeren
            dtAdressen.Rows.Clear()
            '
            ' Command mit Connection
            cmdSelect = New OdbcCommand
            cmdSelect.Connection = cnnPGMDBIBS

            ' The three XANZ columns count each address's related rows, split the same way the
            ' detail loaders split them: exemptions with ART J or N, ART U, and certificates. The
            ' selConcat expression adds a combined column XALLES over the listed fields.
            cmdSelect.CommandText = "SELECT IDENT," _
                              & " RTRIM(NAME1) AS NAME1," _
                              & " RTRIM(NAME2) AS NAME2," _
                              & " RTRIM(STR) AS STR," _
                              & " RTRIM(LKZ) AS LKZ," _
                              & " RTRIM(PLZ_STR) AS PLZ_STR," _
                              & " RTRIM(ORT) AS ORT," _
                              & " RTRIM(MC) AS MC," _
                              & " RTRIM(E_MAIL1) AS E_MAIL1, " _
                              & " (SELECT COUNT(*) FROM GLFREISTELLUNG WHERE GLFREISTELLUNG.IDENT = GLADRES.IDENT AND GLFREISTELLUNG.ART IN ('J', 'N')) AS XANZ_GLFREISTELLUNG, " _
                               & " (SELECT COUNT(*) FROM GLFREISTELLUNG WHERE GLFREISTELLUNG.IDENT = GLADRES.IDENT AND GLFREISTELLUNG.ART = 'U') AS XANZ_UST1TG, " _
                               & " (SELECT COUNT(*) FROM GLBESCHEINIGUNG WHERE GLBESCHEINIGUNG.IDENT = GLADRES.IDENT) AS XANZ_GLBESCHEINIGUNG, " _
                              & selConcat(New String() {"IDENT", " NAME1", " NAME2", "  STR", " LKZ", " PLZ_STR", " ORT", " MC"}, "XALLES") & " FROM GLADRES"
            ' The WHERE clause is built piece by piece. With EinIDENT 0 and inactive addresses
            ' hidden, the query ends in " WHERE  STATUS >= 'A' AND STATUS <= 'M'". With EinIDENT
            ' 42 it ends in " WHERE IDENT = ? AND  STATUS >= ...".
            If EinIDENT > 0 Then
                cmdSelect.CommandText = cmdSelect.CommandText & " WHERE IDENT = ?"
                cmdSelect.Parameters.Add("IDENT", OdbcType.Numeric).Value = EinIDENT
            End If
            If tsmiAnzeigeInaktiv.Checked = False Then
                If EinIDENT > 0 Then
                    cmdSelect.CommandText = cmdSelect.CommandText & " AND "
                Else
                    cmdSelect.CommandText = cmdSelect.CommandText & " WHERE "
                End If
                ' This is a string comparison, so only STATUS values from 'A' up to 'M' count as
                ' active. Values after 'M', and empty values, are filtered out.
                cmdSelect.CommandText = cmdSelect.CommandText & " STATUS >= 'A' AND STATUS <= 'M'"
            End If
            cmdSelect.CommandType = CommandType.Text

            daAdresse = New OdbcDataAdapter(cmdSelect)
            daAdresse.Fill(dtAdressen)
            '
            ' Grid neu binden
            ugAdressen.DataSource = dtAdressen
            '
            ' Erste Zeile aktivieren und selektieren
            If ugAdressen.Rows.Count > 0 Then
                ugAdressen.Rows.Item(0).Activate()
                ugAdressen.ActiveRow.Selected = True
            End If

        Catch ex As System.Exception
            Dim FM As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not daAdresse Is Nothing Then
                daAdresse.Dispose()
            End If
            If Not cmdSelect Is Nothing Then
                cmdSelect.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads all certificates of the active address into dtHIBESCHEINIGUNG. If no row is active,
    ''' the exception is reported and the table stays empty, because it was cleared first.
    ''' </summary>
    Private Sub LadeHIBESCHEINIGUNG()

        Dim cmdSelect As OdbcCommand = Nothing

        Try
            '
            ' Datafiller leeren
            dtHIBESCHEINIGUNG.Rows.Clear()
            '
            ' Die Bescheinigungen lesen
            ' Command mit Connection
            cmdSelect = New OdbcCommand
            cmdSelect.Connection = cnnPGMDBIBS
            cmdSelect.CommandText = "SELECT * FROM GLBESCHEINIGUNG WHERE IDENT = ?"
            cmdSelect.CommandType = CommandType.Text
            cmdSelect.Parameters.Add("IDENT", OdbcType.Numeric).Value = iBSLng(ugAdressen.ActiveRow.Cells.Item("IDENT").Value)
            '
            ' Selectcommand ist dieses Mal anders
            daGLBESCHEINIGUNG.SelectCommand = cmdSelect
            daGLBESCHEINIGUNG.Fill(dtHIBESCHEINIGUNG)

        Catch ex As System.Exception
            Dim FM As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not cmdSelect Is Nothing Then
                cmdSelect.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Reads the exemptions with ART J or N for the active address. Each row is joined to FIFIAMT
    ''' to get the office name in FIFIAMT_FINANZAMT.
    ''' </summary>
    Private Sub LadeHIFREISTELLUNG()

        Dim cmdSelect As OdbcCommand = Nothing
        Dim FIFIAMT_LS As String = "D"
        Try
            '
            ' Datafiller leeren
            dtHIFREISTELLUNG.Rows.Clear()
            '
            'Landesschlüssel bestimmen
            If uteLKZ.Text <> "" Then
                FIFIAMT_LS = uteLKZ.Text
            End If
            '
            ' Die Befreiungen lesen
            ' Command mit Connection
            cmdSelect = New OdbcCommand
            cmdSelect.Connection = cnnPGMDBIBS
            cmdSelect.CommandText = "SELECT GLFREISTELLUNG.*, FIFIAMT.FINANZAMT AS FIFIAMT_FINANZAMT" _
                                  & " FROM GLFREISTELLUNG" _
                                  & " LEFT OUTER JOIN FIFIAMT ON GLFREISTELLUNG.FIN_NR = FIFIAMT.NR AND FIFIAMT.LS = ? WHERE IDENT = ?" _
                                  & "   AND ART IN ('J', 'N')"
            cmdSelect.CommandType = CommandType.Text
            ' ODBC parameters are positional. FIFIAMT_LS must be added before IDENT because its ?
            ' comes first in the join condition.
            cmdSelect.Parameters.Add("FIFIAMT_LS", OdbcType.Char).Value = FIFIAMT_LS
            cmdSelect.Parameters.Add("IDENT", OdbcType.Numeric).Value = iBSLng(ugAdressen.ActiveRow.Cells.Item("IDENT").Value)
            '
            ' Selectcommand ist dieses Mal anders
            daGLFREISTELLUNG.SelectCommand = cmdSelect
            daGLFREISTELLUNG.Fill(dtHIFREISTELLUNG)

        Catch ex As System.Exception
            Dim FM As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not cmdSelect Is Nothing Then
                cmdSelect.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same as LadeHIFREISTELLUNG but only for ART U. It clears and refills the same
    ''' dtHIFREISTELLUNG, which replaces any J or N rows already shown.
    ''' </summary>
    Private Sub LadeHIUST1TG()

        Dim cmdSelect As OdbcCommand = Nothing
        Dim FIFIAMT_LS As String = "D"
        Try
            '
            ' Datafiller leeren
            dtHIFREISTELLUNG.Rows.Clear()
            '
            'Landesschlüssel bestimmen
            If uteLKZ.Text <> "" Then
                FIFIAMT_LS = uteLKZ.Text
            End If
            '
            ' Die Befreiungen lesen
            ' Command mit Connection
            cmdSelect = New OdbcCommand
            cmdSelect.Connection = cnnPGMDBIBS
            cmdSelect.CommandText = "SELECT GLFREISTELLUNG.*, FIFIAMT.FINANZAMT AS FIFIAMT_FINANZAMT" _
                                  & " FROM GLFREISTELLUNG" _
                                  & " LEFT OUTER JOIN FIFIAMT ON GLFREISTELLUNG.FIN_NR = FIFIAMT.NR AND FIFIAMT.LS = ? WHERE IDENT = ?" _
                                  & "   AND ART = 'U'"
            cmdSelect.CommandType = CommandType.Text
            ' Parameter order again follows the placeholder order: country key first, then IDENT.
            cmdSelect.Parameters.Add("FIFIAMT_LS", OdbcType.Char).Value = FIFIAMT_LS
            cmdSelect.Parameters.Add("IDENT", OdbcType.Numeric).Value = iBSLng(ugAdressen.ActiveRow.Cells.Item("IDENT").Value)
            '
            ' Selectcommand ist dieses Mal anders
            daGLFREISTELLUNG.SelectCommand = cmdSelect
            daGLFREISTELLUNG.Fill(dtHIFREISTELLUNG)

        Catch ex As System.Exception
            Dim FM As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not cmdSelect Is Nothing Then
                cmdSelect.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns an empty ValueList when no parameter row exists, and Nothing when an exception
    ''' occurs.
    ''' </summary>
    Private Function LadeVL_LKZ() As ValueList

        Dim dt As New DataTable
        Dim tmpKey As String = ""
        Dim tmpText As String = ""
        Try
            Dim vl As New ValueList
            Dim dr As DataRow = DBZugriff.GetGLPARAM_1ROW(0, "LAND", "#")
            If Not dr Is Nothing Then
                Dim tmpDaten As String = dr.Item("DATEN").ToString
                ' Runs until the remaining text in tmpDaten trims to empty. A pair is added only
                ' when both key and text are non-blank after trimming trailing spaces.
                Do While tmpDaten.Trim <> ""
                    GetErstesItem(tmpDaten, tmpKey, tmpText)
                    If tmpKey.TrimEnd <> "" AndAlso tmpText.TrimEnd <> "" Then
                        vl.ValueListItems.Add(tmpKey.TrimEnd, tmpText.TrimEnd)
                    End If
                Loop
            End If
            Return vl
        Catch ex As System.Exception
            Dim FM As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, False, "")
            Return Nothing
        End Try
    End Function

#End Region

End Class
