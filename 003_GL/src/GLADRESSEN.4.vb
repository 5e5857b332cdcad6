' Partial form code that prepares the address maintenance form: InitPGM refuses to start when the
' SDS connection flag is "FEHLER", then builds empty ADO.NET tables and ODBC adapters for the
' address tables, fills lookup tables and grids from GLPARAM entries and user settings, and
' finally calls InitProgrammeinstellungen to apply saved sort orders. All tables share the one
' DataSet dsPGM, so the relations it adds depend on both tables already being in it. InitSuchen
' recolours the main controls for search mode, and InitialisiereSDSAnsprechpartner passes one
' contact-person grid row to the SDS module.
Imports System.Data.Odbc
Imports Infragistics.Win

Partial Public Class GLADRESSEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Returns True only when every step succeeds; any exception outside the bank-details block is
    ''' reported through Fehlermeldung and yields False, so the caller must treat False as an
    ''' unusable form.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Dim cmdDBCommand As OdbcCommand = Nothing
        Dim dRow As DataRow = Nothing
        Dim xGruppe As Integer = 0
        Dim RestString As String = ""
        Dim xObj As String = ""
        Dim xItem As String = ""

        Try
            ' Checked before any control or table is touched, so a failed SDS connection leaves
            ' the form uninitialised and returns False after the message.
            If iBSVariable.GLDLLVar.SDSAdresse = "FEHLER" Then
                Dim Meldungstext As String = "Achtung: Die Verbindung zur SDS-API ist nicht vorhanden. Deshalb kann kein Abgleich erfolgen." & vbNewLine &
                                        vbNewLine & "Bitte verständigen Sie Ihren Administrator."
                MessageBox.Show(Meldungstext, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Return False
            End If

            utcPGM.Appearance.ThemedElementAlpha = Alpha.Transparent
            utcPGM.ClientAreaAppearance.ThemedElementAlpha = Alpha.UseAlphaLevel

            ' Firma 0 is the same company number used for every GLPARAM lookup and settings object
            ' below.
            ugAnzeige.iBSFirma = 0

            ugAnzeige.iBSBenutzer = iBSVariable.GLDLLVar.Benutzer
            ugAnzeige.iBSProgramm = "GLADRESSEN"
            ugAnzeige.iBSConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS

            ' uteFREMDKennung and its label show when the SDS build is at least the threshold in
            ' this condition and SDSAdresse is "JA"; otherwise they show only for customer code
            ' VELRENIX, with the label text replaced.
            If iBSVariable.GLDLLVar.SDSBuild >= 20121024 AndAlso iBSVariable.GLDLLVar.SDSAdresse = "JA" Then
                lblFREMDKennung.Visible = True
                uteFREMDKennung.Visible = True
            Else
                If iBSVariable.GLDLLVar.KundenKuerzel = "VELRENIX" Then
                    lblFREMDKennung.Text = "DATENGUT"
                    lblFREMDKennung.Visible = True
                    uteFREMDKennung.Visible = True
                End If
            End If

            ' The bank-details password is only overwritten when the parameter row exists and its
            ' DATEN is not blank, so an empty entry keeps the field's current value.
            dRow = DBZugriff.GetGLPARAM_1ROW(0, "PW", "BANKVERB")
            If dRow IsNot Nothing AndAlso iBSStr(dRow.Item("DATEN")).Trim <> "" Then
                GLBANKVERB_PW = iBSStr(dRow.Item("DATEN"))
            End If

            m_EinstAdressenSonstiges = New clsEinstellungenAdressenSonstiges
            m_EinstAdressenSonstiges.Laden()

            m_PrgEinst = New clsEinstellungenAdressen(0, iBSVariable.GLDLLVar.Benutzer)
            m_PrgEinst.Laden()

            ' Tab keys are compared case-insensitively with EinReiter; when nothing matches, no
            ' tab is activated here.
            For Each xUltraTab As Infragistics.Win.UltraWinTabControl.UltraTab In utcPGM.Tabs
                If xUltraTab.Key.ToUpper = EinReiter.ToUpper Then
                    xUltraTab.Active = True
                    xUltraTab.Selected = True
                End If
            Next

            UpdateGLADRES_STATUS()

            cmdDBCommand = New OdbcCommand

            cmdDBCommand.Connection = cnnPGMDBIBS
            ' The IDENT = -1 filter makes Fill create the table with the full column schema while
            ' returning only rows whose IDENT is -1, so editing starts from the structure rather
            ' than from loaded data.
            cmdDBCommand.CommandText = "SELECT * FROM GLADRES WHERE IDENT = -1"
            cmdDBCommand.CommandType = CommandType.Text
            daGLADRES.SelectCommand = cmdDBCommand

            ' The builder derives insert, update and delete statements from the select's schema;
            ' passing True names the parameters after the columns.
            Dim cmdSchreibCommand1 As New OdbcCommandBuilder(daGLADRES)

            daGLADRES.InsertCommand = cmdSchreibCommand1.GetInsertCommand(True)
            daGLADRES.UpdateCommand = cmdSchreibCommand1.GetUpdateCommand(True)
            daGLADRES.DeleteCommand = cmdSchreibCommand1.GetDeleteCommand(True)

            ' Fill adds the table to dsPGM under the given name, and the typed field is then taken
            ' from the DataSet so both refer to the same table.
            daGLADRES.Fill(dsPGM, "GLADRES")

            dtGLADRES = dsPGM.Tables("GLADRES")

            cmdDBCommand = New OdbcCommand

            cmdDBCommand.Connection = cnnPGMDBIBS
            cmdDBCommand.CommandText = "SELECT * FROM GLADKLZW WHERE IDENT = -1"
            cmdDBCommand.CommandType = CommandType.Text
            daGLADKLZW.SelectCommand = cmdDBCommand

            Dim cmdSchreibCommand2 As New OdbcCommandBuilder(daGLADKLZW)

            daGLADKLZW.InsertCommand = cmdSchreibCommand2.GetInsertCommand(True)
            daGLADKLZW.UpdateCommand = cmdSchreibCommand2.GetUpdateCommand(True)
            daGLADKLZW.DeleteCommand = cmdSchreibCommand2.GetDeleteCommand(True)

            daGLADKLZW.Fill(dsPGM, "GLADKLZW")

            dtGLADKLZW = dsPGM.Tables("GLADKLZW")

            cmdDBCommand = New OdbcCommand

            cmdDBCommand.Connection = cnnPGMDBIBS
            cmdDBCommand.CommandText = "SELECT * FROM GLADPOST WHERE IDENT = -1"
            cmdDBCommand.CommandType = CommandType.Text
            daGLADPOST.SelectCommand = cmdDBCommand

            Dim cmdSchreibCommand3 As New OdbcCommandBuilder(daGLADPOST)

            daGLADPOST.InsertCommand = cmdSchreibCommand3.GetInsertCommand(True)
            daGLADPOST.UpdateCommand = cmdSchreibCommand3.GetUpdateCommand(True)
            daGLADPOST.DeleteCommand = cmdSchreibCommand3.GetDeleteCommand(True)

            daGLADPOST.Fill(dsPGM, "GLADPOST")

            dtGLADPOST = dsPGM.Tables("GLADPOST")

            cmdDBCommand = New OdbcCommand

            cmdDBCommand.Connection = cnnPGMDBIBS
            cmdDBCommand.CommandText = "SELECT * FROM GLADBEM WHERE IDENT = -1"
            cmdDBCommand.CommandType = CommandType.Text
            daGLADBEM.SelectCommand = cmdDBCommand

            Dim cmdSchreibCommand4 As New OdbcCommandBuilder(daGLADBEM)

            daGLADBEM.InsertCommand = cmdSchreibCommand4.GetInsertCommand(True)
            daGLADBEM.UpdateCommand = cmdSchreibCommand4.GetUpdateCommand(True)
            daGLADBEM.DeleteCommand = cmdSchreibCommand4.GetDeleteCommand(True)

            daGLADBEM.Fill(dsPGM, "GLADBEM")

            dtGLADBEM = dsPGM.Tables("GLADBEM")

            ' Inner Try: when the GLBANKVERB table cannot be prepared, the bank tab is hidden and
            ' MitGLBANKVERB is cleared, and initialisation carries on instead of failing as a
            ' whole.
            Try
                cmdDBCommand = New OdbcCommand

                cmdDBCommand.Connection = cnnPGMDBIBS
                cmdDBCommand.CommandText = "SELECT * FROM GLBANKVERB WHERE IDENT = -1"
                cmdDBCommand.CommandType = CommandType.Text
                daGLBANKVERB.SelectCommand = cmdDBCommand

                Dim cmdSchreibCommand5 As New OdbcCommandBuilder(daGLBANKVERB)

                daGLBANKVERB.InsertCommand = cmdSchreibCommand5.GetInsertCommand(True)
                daGLBANKVERB.UpdateCommand = cmdSchreibCommand5.GetUpdateCommand(True)
                daGLBANKVERB.DeleteCommand = cmdSchreibCommand5.GetDeleteCommand(True)

                daGLBANKVERB.Fill(dsPGM, "GLBANKVERB")

                dtGLBANKVERB = dsPGM.Tables("GLBANKVERB")

            Catch ex As Exception
                utcPGM.Tabs.Item("BANKVERB").Visible = False
                MitGLBANKVERB = False
            End Try

            ' dtHIBANKVERB is a display table for ugBANKVERB; its columns are defined here rather
            ' than read from the database.
            dtHIBANKVERB.Columns.Add("LFDNR", GetType(Integer))
            dtHIBANKVERB.Columns.Add("BEZ", GetType(String))
            dtHIBANKVERB.Columns.Add("BLZ", GetType(String))
            dtHIBANKVERB.Columns.Add("BLZ_LFDNR", GetType(String))
            dtHIBANKVERB.Columns.Add("T_BLZ", GetType(String))
            dtHIBANKVERB.Columns.Add("KONTO", GetType(String))
            dtHIBANKVERB.Columns.Add("BIC", GetType(String))
            dtHIBANKVERB.Columns.Add("IBAN", GetType(String))
            dtHIBANKVERB.Columns.Add("EMPFAENGER_NAME1", GetType(String))
            ' DATAROW holds a reference to a DataRow object, defaulting to DBNull until a row is
            ' linked.
            dtHIBANKVERB.Columns.Add("DATAROW", GetType(DataRow))

            dtHIBANKVERB.Columns("DATAROW").DefaultValue = DBNull.Value

            ugBANKVERB.DataSource = dtHIBANKVERB

            ' Reuses the most recent command object and the daGLADRES adapter with a new select
            ' text; only SelectCommand is replaced, so the write commands built for GLADRES stay
            ' on the adapter.
            cmdDBCommand.CommandText = dvHIADRES_Select & " WHERE IDENT = -1"
            cmdDBCommand.CommandType = CommandType.Text
            daGLADRES.SelectCommand = cmdDBCommand

            daGLADRES.Fill(dsPGM, "Adressen")

            dtHIADRES = dsPGM.Tables("Adressen")
            dvHIADRES = New DataView(dtHIADRES)

            ' These FS_ columns are added after Fill, so they exist only in memory and are not
            ' part of the selected columns.
            dtHIADRES.Columns.Add("FS_GUELTIG_VON", GetType(Date))
            dtHIADRES.Columns.Add("FS_GUELTIG_BIS", GetType(Date))
            dtHIADRES.Columns.Add("FS_FIN_NR", GetType(Integer))
            dtHIADRES.Columns.Add("FS_STEUER_NR", GetType(String))
            dtHIADRES.Columns.Add("FS_SICHERHEITS_NR", GetType(String))

            cmdDBCommand.CommandText = "SELECT * FROM GLADAP WHERE IDENT = -1"
            cmdDBCommand.CommandType = CommandType.Text
            ' The same adapter and command now load the GLADAP schema into a separate table named
            ' Ansprechpartner.
            daGLADRES.SelectCommand = cmdDBCommand

            daGLADRES.Fill(dsPGM, "Ansprechpartner")

            dtHIADAP = dsPGM.Tables("Ansprechpartner")

            ' The relation links each address row to its contact persons by IDENT; by default
            ' ADO.NET also puts a unique constraint on the parent IDENT column, so duplicate IDENT
            ' values in dtHIADRES would raise an exception.
            dsPGM.Relations.Add("Ansprechpartner", dtHIADRES.Columns("IDENT"), dtHIADAP.Columns("IDENT"))

            ugAnzeige.DataSource = dtHIADRES

            dtANREDE.Columns.Add("ANREDE", GetType(String))
            dtANREDE.Columns.Add("BRIEFANREDE", GetType(String))

            Dim ANREDEtable As DataTable = DBZugriff.GetGLPARAM(0, "ANREDE")

            ' Each ANREDE parameter's DATEN is split with GetItemID into a salutation and a letter
            ' salutation, and a row is kept only when both are non-blank.
            For Each dRow In ANREDEtable.Rows

                Dim xAnrede As String = dRow.Item("DATEN").ToString
                Dim iD As String = GetItemID(xAnrede, "ANREDE").TrimEnd
                If iD <> "" Then
                    Dim i_brief As String = GetItemID(xAnrede, "BRIEF")

                    ' The new row is added to dtANREDE only when a letter salutation exists;
                    ' otherwise it is discarded.
                    Dim drowAnrede As DataRow = dtANREDE.NewRow

                    drowAnrede("ANREDE") = iD

                    If i_brief.Trim <> "" Then
                        drowAnrede("BRIEFANREDE") = i_brief
                        dtANREDE.Rows.Add(drowAnrede)
                    End If
                End If
            Next

            ucboANREDE.DataSource = dtANREDE

            dtSTATUS.Columns.Add("STATUS", GetType(String))
            dtSTATUS.Columns.Add("T_STATUS", GetType(String))
            dtSTATUS.Columns.Add("SPR", GetType(String))

            ' The columns must exist before LadeSTATUS runs, and the same order holds for LadeLKZ,
            ' LadeFW_CODE and LadeSPR below.
            LadeSTATUS()

            ' Each combo shows the T_ text column while storing the code column as its value.
            ucboSTATUS.DataSource = dtSTATUS
            ucboSTATUS.DisplayMember = "T_STATUS"
            ucboSTATUS.ValueMember = "STATUS"

            dtLKZ.Columns.Add("LKZ", GetType(String))
            dtLKZ.Columns.Add("T_LKZ", GetType(String))
            dtLKZ.Columns.Add("KZ_LAND", GetType(Integer))
            dtLKZ.Columns.Add("FW_CODE", GetType(Integer))
            dtLKZ.Columns.Add("SPR", GetType(String))

            LadeLKZ()

            ucboLKZ.DataSource = dtLKZ
            ucboLKZ.DisplayMember = "T_LKZ"
            ucboLKZ.ValueMember = "LKZ"

            dtFW_CODE.Columns.Add("FIRMA", GetType(Integer))
            dtFW_CODE.Columns.Add("FW_CODE", GetType(Integer))
            dtFW_CODE.Columns.Add("T_FW_CODE", GetType(String))

            LadeFW_CODE()

            ucboFW_CODE.DataSource = dtFW_CODE
            ucboFW_CODE.DisplayMember = "T_FW_CODE"
            ucboFW_CODE.ValueMember = "FW_CODE"

            dtSPR.Columns.Add("SPR", GetType(String))
            dtSPR.Columns.Add("T_SPR", GetType(String))

            LadeSPR()

            ucboSPR.DataSource = dtSPR
            ucboSPR.DisplayMember = "T_SPR"
            ucboSPR.ValueMember = "SPR"

            dtGruppen.Columns.Add("GRUPPEN_NR", GetType(Integer))
            dtGruppen.Columns.Add("GRUPPEN_BEZ", GetType(String))
            dtGruppen.Columns.Add("MIT_ZUORDNUNG", GetType(Boolean))
            dtGruppen.Columns("MIT_ZUORDNUNG").DefaultValue = False

            ' Both group tables must be in dsPGM before the GRUPPE relation is created, because a
            ' DataRelation only joins tables of the same DataSet.
            dsPGM.Tables.Add(dtGruppen)

            dtGruppenInhalt.Columns.Add("GRUPPEN_NR", GetType(Integer))
            dtGruppenInhalt.Columns.Add("INHALT_NR", GetType(Integer))
            dtGruppenInhalt.Columns.Add("IN_KLZW", GetType(Boolean))
            ' IN_KLZW defaults to False, so content rows start unmarked unless LadeGruppen sets
            ' the flag.
            dtGruppenInhalt.Columns("IN_KLZW").DefaultValue = False
            dtGruppenInhalt.Columns.Add("INHALT_BEZ", GetType(String))
            dtGruppenInhalt.Columns.Add("ANZAHL", GetType(Integer))
            dtGruppenInhalt.Columns.Add("DATAROW", GetType(DataRow))
            dtGruppenInhalt.Columns("DATAROW").DefaultValue = DBNull.Value

            dsPGM.Tables.Add(dtGruppenInhalt)

            ' The relation shows group contents as a child band under each group in ugGruppen and
            ' puts a unique constraint on GRUPPEN_NR in dtGruppen.
            dsPGM.Relations.Add("GRUPPE", dtGruppen.Columns("GRUPPEN_NR"), dtGruppenInhalt.Columns("GRUPPEN_NR"))

            LadeGruppen()

            ugGruppen.DataSource = dtGruppen

            dtBranche.Columns.Add("XAW", GetType(Boolean))
            dtBranche.Columns.Add("BRANCHE_NR", GetType(Integer))
            dtBranche.Columns.Add("BRANCHE_BEZ", GetType(String))

            dsPGM.Tables.Add(dtBranche)

            dRow = DBZugriff.GetGLPARAM_1ROW(0, "BRANCHE", "#")

            If dRow IsNot Nothing Then
                ' The loop depends on GetErstesItem removing the first entry from RestString; each
                ' entry yields a number in xObj and a text in xItem.
                RestString = iBSStr(dRow.Item("DATEN")).Trim

                While RestString <> ""
                    GetErstesItem(RestString, xObj, xItem)
                    ' Entries with a number of 0 or less, or with blank text, are skipped;
                    ' accepted branches start with XAW False, that is unselected.
                    If iBSInt(xObj) > 0 AndAlso xItem.Trim <> "" Then
                        dtBranche.Rows.Add(False, iBSInt(xObj), xItem)
                    End If
                End While
            End If

            ugBranche.DataSource = dtBranche

            dtTaetig.Columns.Add("XAW", GetType(Boolean))
            dtTaetig.Columns.Add("TAETIG_NR", GetType(Integer))
            dtTaetig.Columns.Add("TAETIG_BEZ", GetType(String))

            dsPGM.Tables.Add(dtTaetig)

            ' Same parsing as for branches: parameter TAETIG with key "#" supplies the list of
            ' activities.
            dRow = DBZugriff.GetGLPARAM_1ROW(0, "TAETIG", "#")

            If dRow IsNot Nothing Then
                RestString = iBSStr(dRow.Item("DATEN")).Trim

                While RestString <> ""
                    GetErstesItem(RestString, xObj, xItem)
                    If iBSInt(xObj) > 0 AndAlso xItem.Trim <> "" Then
                        dtTaetig.Rows.Add(False, iBSInt(xObj), xItem)
                    End If
                End While
            End If

            ugTaetig.DataSource = dtTaetig

            ' Clears the birth date editor so that no date is shown before an address is loaded.
            udteGEB_DAT.Value = Nothing

            ' The SDS checkbox is hidden unless SDSAdresse is "JA"; with "JA" and SDSJedeAdresse
            ' set, it stays visible but cannot be changed.
            If iBSVariable.GLDLLVar.SDSAdresse <> "JA" Then
                uchkSDS_ADRESSE.Visible = False
            ElseIf iBSVariable.GLDLLVar.SDSJedeAdresse Then
                uchkSDS_ADRESSE.Enabled = False
            End If

            ' The XI tables, their grid and adapters are only created when MitXI is set, so the XI
            ' fields stay unset otherwise.
            If MitXI Then
                dtHIXIWerte.Columns.Add("NR", GetType(Integer))
                dtHIXIWerte.Columns.Add("BEZ", GetType(String))
                dtHIXIWerte.Columns.Add("WERT", GetType(Double))
                dtHIXIWerte.Columns.Add("DATAROW", GetType(DataRow))

                dsPGM.Tables.Add(dtHIXIWerte)

                dRow = DBZugriff.GetGLPARAM_1ROW(0, "XI", "#")

                If dRow IsNot Nothing Then
                    RestString = iBSStr(dRow.Item("DATEN")).Trim

                    While RestString <> ""
                        GetErstesItem(RestString, xObj, xItem)
                        If iBSInt(xObj) > 0 AndAlso xItem.Trim <> "" Then
                            ' WERT starts as DBNull for each XI entry; only the number and text
                            ' come from the parameter.
                            dtHIXIWerte.Rows.Add(iBSInt(xObj), xItem, DBNull.Value)
                        End If
                    End While
                End If

                ugXIWerte.DataSource = dtHIXIWerte

                cmdDBCommand = New OdbcCommand

                cmdDBCommand.Connection = cnnPGMDBIBS
                cmdDBCommand.CommandText = "SELECT * FROM XIWERTE WHERE IDENT = -1"
                cmdDBCommand.CommandType = CommandType.Text
                daXIWERTE.SelectCommand = cmdDBCommand

                Dim cmdSchreibCommand20 As New OdbcCommandBuilder(daXIWERTE)

                daXIWERTE.InsertCommand = cmdSchreibCommand20.GetInsertCommand(True)
                daXIWERTE.UpdateCommand = cmdSchreibCommand20.GetUpdateCommand(True)
                daXIWERTE.DeleteCommand = cmdSchreibCommand20.GetDeleteCommand(True)

                daXIWERTE.Fill(dsPGM, "XIWERTE")

                dtXIWERTE = dsPGM.Tables("XIWERTE")

                cmdDBCommand = New OdbcCommand

                cmdDBCommand.Connection = cnnPGMDBIBS
                cmdDBCommand.CommandText = "SELECT * FROM XIBEMERKUNG WHERE IDENT = -1"
                cmdDBCommand.CommandType = CommandType.Text
                daXIBEMERKUNG.SelectCommand = cmdDBCommand

                Dim cmdSchreibCommand21 As New OdbcCommandBuilder(daXIBEMERKUNG)

                daXIBEMERKUNG.InsertCommand = cmdSchreibCommand21.GetInsertCommand(True)
                daXIBEMERKUNG.UpdateCommand = cmdSchreibCommand21.GetUpdateCommand(True)
                daXIBEMERKUNG.DeleteCommand = cmdSchreibCommand21.GetDeleteCommand(True)

                daXIBEMERKUNG.Fill(dsPGM, "XIBEMERKUNG")

                dtXIBEMERKUNG = dsPGM.Tables("XIBEMERKUNG")

            End If

            ' Runs last because it sorts grids whose DataSource and bands are set above.
            InitProgrammeinstellungen()

            Return True

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")

            Return False

        Finally
            ' Only the command the variable references at this point is disposed; earlier commands
            ' remain attached to their adapters.
            If cmdDBCommand IsNot Nothing Then cmdDBCommand.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Applies the user's saved sort and display options to the address and group grids; an error
    ''' is reported and the form keeps its previous layout.
    ''' </summary>
    Private Sub InitProgrammeinstellungen()

        Try
            ugAnzeige.DisplayLayout.Bands(0).SortedColumns.Clear()

            ' Only NAME1 and MC are accepted as address sort columns; any other stored value falls
            ' back to sorting by IDENT ascending.
            Select Case m_PrgEinst.SortAdressen
                Case "NAME1", "MC"
                    ugAnzeige.DisplayLayout.Bands(0).SortedColumns.Add(m_PrgEinst.SortAdressen, False)
                Case Else
                    ugAnzeige.DisplayLayout.Bands(0).SortedColumns.Add("IDENT", False)
            End Select

            ' Copies the two contact-person display settings onto the menu check marks.
            tsmiAnzeigeADAPnichtAutomatisch.Checked = m_PrgEinst.ADAPnichtAutomatisch
            tsmiAnzeigeNur1ADAP.Checked = m_PrgEinst.Nur1ADAP

            ugGruppen.DisplayLayout.Bands(0).SortedColumns.Clear()

            ' With MIT_ZUORDNUNG chosen, groups are sorted descending by that flag first, so
            ' assigned groups (True) come before unassigned ones, and then by name.
            If m_PrgEinst.SortGruppen = "MIT_ZUORDNUNG" Then

                ugGruppen.DisplayLayout.Bands(0).SortedColumns.Add("MIT_ZUORDNUNG", True)

            End If

            ugGruppen.DisplayLayout.Bands(0).SortedColumns.Add("GRUPPEN_BEZ", False)

            ' Band 1 is the group-content band created by the GRUPPE relation, sorted the same way
            ' by IN_KLZW and then INHALT_BEZ.
            ugGruppen.DisplayLayout.Bands(1).SortedColumns.Clear()

            If m_PrgEinst.SortUntergruppen = "IN_KLZW" Then

                ugGruppen.DisplayLayout.Bands(1).SortedColumns.Add("IN_KLZW", True)

            End If

            ugGruppen.DisplayLayout.Bands(1).SortedColumns.Add("INHALT_BEZ", False)

            ' SortedColumns were cleared and rebuilt, so both bands are resorted explicitly before
            ' the grid is redrawn.
            ugGruppen.DisplayLayout.Bands(0).SortedColumns.RefreshSort(False)
            ugGruppen.DisplayLayout.Bands(1).SortedColumns.RefreshSort(False)

            ugGruppen.Refresh()

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")

        End Try

    End Sub

    ''' <summary>
    ''' Colours the main group box and the tab control yellow for the "SUCHEN" function and back to
    ''' the system window colour for any other value.
    ''' </summary>
    Private Sub InitSuchen(ByVal ue_Funktion As String)

        Try
            Dim xFarbe As Color

            If ue_Funktion = "SUCHEN" Then
                xFarbe = Color.FromName("Yellow")
            Else
                xFarbe = Color.FromKnownColor(KnownColor.Window)
            End If

            Farbe_ModAllg(ugrpHaupt, xFarbe)
            Farbe_ModAllg(utcPGM, xFarbe)

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")

        End Try

    End Sub

    ''' <summary>
    ''' Sends one contact-person grid row to SDS and returns the module's result, or False when
    ''' reading the cells or the call throws.
    ''' </summary>
    Private Function InitialisiereSDSAnsprechpartner(ByVal ue_udrGLADAP As UltraWinGrid.UltraGridRow) As Boolean
        Dim SDS As SDSModule = New SDSModule

        Try
            ' CLng and CInt throw on empty IDENT or LFDNR cells, and calling ToString on a cell
            ' whose Value is Nothing throws too; both cases end in the Catch and return False. A
            ' DBNull value converts to an empty string through ToString.
            Return SDS.SDS_SchreibeAnsprechpartner(CLng(ue_udrGLADAP.Cells("IDENT").Value), CInt(ue_udrGLADAP.Cells("LFDNR").Value),
                                                   iBSStr(ue_udrGLADAP.Cells("ANREDE").Value),
                                                   ue_udrGLADAP.Cells("VORNAME").Value.ToString,
                                                   ue_udrGLADAP.Cells("NAME").Value.ToString,
                                                   ue_udrGLADAP.Cells("ABT").Value.ToString,
                                                   ue_udrGLADAP.Cells("TEL").Value.ToString,
                                                   ue_udrGLADAP.Cells("FAX").Value.ToString,
                                                   ue_udrGLADAP.Cells("EMAIL1").Value.ToString,
                                                   ue_udrGLADAP.Cells("HANDY").Value.ToString)
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        End Try
    End Function

End Class
