' Edits one contact person, a GLADAP row keyed by IDENT and LFDNR, together with the group and
' subgroup assignments stored for it in GLADGRPZUORD. The caller sets the public Ein fields before
' showing the form. Load opens the ODBC connection, then InitPGM builds the adapters, binds the
' lookup tables and copies the stored row into the editors. Ticking subgroups in ugGruppen sets
' IN_KLZW on the caller's group-content table, whose DATAROW column links a ticked subgroup to its
' loaded assignment row. Saving writes the contact, the assignments and optionally SDS in one
' transaction; deleting removes the contact and its assignments directly.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports CYLARIA.ENTW

Partial Public Class GLANSPRECHPARTNER
#Region "Deklarationen"
    ''' <summary>
    ''' Raised from FormClosing with the form's name, and only when the form is not modal, so a
    ''' hosting menu learns that this program has ended.
    ''' </summary>
    Public Event MenuPGMEnde(ByVal ue_Progamm As String)

    ''' <summary>
    ''' True when the caller wants a new contact; InitPGM then loads an empty GLADAP table and
    ''' disables deleting, and saving asks NextLFDNR for the number.
    ''' </summary>
    Public EinNeuerAP As Boolean = False
    ''' <summary>
    ''' Owner key; it is used in every query and insert here, so it must be set before the form
    ''' loads.
    ''' </summary>
    Public EinIDENT As Long = 0
    ''' <summary>
    ''' Contact number within EinIDENT. It is ignored for a new contact, whose number comes from
    ''' NextLFDNR and is shown in uneLFDNR instead.
    ''' </summary>
    Public EinLFDNR As Integer = 0
    Public EindtLKZ As DataTable = Nothing
    ''' <summary>
    ''' When True, and the program variable SDSAdresse is "JA", a successful save also passes the
    ''' contact to SDS through SchreibeSDS.
    ''' </summary>
    Public EinAPanSDS As Boolean = False
    Public EindtANREDE As DataTable = Nothing
    ''' <summary>
    ''' Group table for the tree grid. It is added to dsPGM and related to EindtGruppenInhalt on
    ''' GRUPPEN_NR, so it can sit in no other DataSet when the form loads.
    ''' </summary>
    Public EindtGruppen As DataTable = Nothing
    ''' <summary>
    ''' Subgroup rows with the working columns IN_KLZW, ANZAHL and DATAROW, which InitPGM resets.
    ''' The caller's table is changed in place.
    ''' </summary>
    Public EindtGruppenInhalt As DataTable = Nothing
    ''' <summary>
    ''' Settings read by the grid layout and by LeseGLADGRPZUORD; it must be set whenever the group
    ''' tables are given, or those reads fail.
    ''' </summary>
    Public EinPrgEinst As clsEinstellungenAdressen = Nothing

    ''' <summary>
    ''' Read-only mode, set in Load for the ARRIBA function of the AV procedure. It blocks saving
    ''' and deleting and makes the group grid non-editable.
    ''' </summary>
    Private NurAnzeigen As Boolean = False
    Private cnnPGMDBIBS As New Odbc.OdbcConnection
    ''' <summary>
    ''' Starts True and is only cleared in Load's Finally, so FormClosing does nothing while the
    ''' form is still loading.
    ''' </summary>
    Private KeineEvents As Boolean = True
    Private dsPGM As New System.Data.DataSet
    ''' <summary>
    ''' Created anew on every save in btnSpeichern_Click. NextLFDNR and all three writers attach
    ''' their commands to it.
    ''' </summary>
    Private transPGM As Odbc.OdbcTransaction
    Private daGLADAP As New Odbc.OdbcDataAdapter
    Private dtGLADAP As New DataTable
    Private drGLADAP As DataRow = Nothing 'einziger Satz aus GLADAP
    Private daGLADGRPZUORD As New Odbc.OdbcDataAdapter
    ''' <summary>
    ''' Holds the stored assignments of this contact plus rows added on save; the DATAROW cells of
    ''' EindtGruppenInhalt point into this table.
    ''' </summary>
    Private dtGLADGRPZUORD As New DataTable


#End Region

#Region "Private Sub,Function"
    ''' <summary>
    ''' Handles the form's function keys before the focused control sees them. Each handled key
    ''' returns True so the key goes no further; other keys fall through to the base class.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = (Keys.Control Or Keys.F) Then
            ' The search shortcut only works at level 1; at other levels Ctrl+F falls through to
            ' the base handling.
            If Me.iBSEbene = 1 Then
                Me.tsbSuchen.PerformClick()

                Return True
            End If
        ElseIf keyData = Keys.F1 Then
            Dim clsGlobal As New telleRioGlobal

            ' Opens help for the procedure's home path and this form's name.
            clsGlobal.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
            Return True
        ElseIf keyData = Keys.F2 Then ' Suchen in frei eingebauten AuswahlGrids, geht nur, wenn der Focus auf einem Grid ist
            ''Infrag.inkl. Suchfunktion gehören automatasch zum ContextMenue des GRIDs, kann über einen static  DNET-Eigenschaft gesetzt werden
            If Me.ActiveControl.ContextMenuStrip Is Nothing = False Then
                For i As Integer = 0 To Me.ActiveControl.ContextMenuStrip.Items.Count - 1
                    ' Clicks the first context-menu item whose upper-cased name starts with the 11
                    ' characters TSMIAUSWAHL, then stops looking.
                    If Mid(Me.ActiveControl.ContextMenuStrip.Items(i).Name.ToUpper, 1, 11) = "TSMIAUSWAHL" Then
                        Me.ActiveControl.ContextMenuStrip.Items(i).PerformClick()
                        Return True
                    End If
                Next
            End If
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            ' The button takes focus first, so the editor that had focus loses it and its
            ' validation runs, for example the postcode lookup, before the save reads the fields.
            btnSpeichern.Focus()
            btnSpeichern.PerformClick()
            Return True
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Turns Enter into Tab, so Enter moves to the next field, but only for key messages whose
    ''' LParam equals this constant; every other Enter goes to the base class.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Windows.Forms.Message, ByVal keyData As Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter Then 'ENTER abfangen
            If msg.LParam = 18612225 Then
                SendKeys.Send("{TAB}")

                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Prepares the grid, lookups and both adapters and shows the stored contact. It returns False
    ''' on an exception or when the key matches more than one GLADAP row, and Load then closes the
    ''' form. If an existing key finds no row, the editors stay empty and a save inserts a new
    ''' contact.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Dim cmdGLADAP As Odbc.OdbcCommand = Nothing

        Try
#Region "Init Maske/Daten"
            Me.utcPGM.Appearance.ThemedElementAlpha = Alpha.Opaque
            Me.utcPGM.ClientAreaAppearance.ThemedElementAlpha = Alpha.Transparent

            If EindtGruppen IsNot Nothing AndAlso EindtGruppenInhalt IsNot Nothing Then
                ' Both tables join dsPGM so the relation below can link them; DataSet.Tables.Add
                ' throws if a table already belongs to another DataSet.
                dsPGM.Tables.Add(EindtGruppen)
                dsPGM.Tables.Add(EindtGruppenInhalt)

                ' Clears any ticks, quantities and row links left from an earlier use of the same
                ' table, so only this contact's assignments show up after LeseGLADGRPZUORD.
                For Each drGLSACHMERKMALINHALT As DataRow In EindtGruppenInhalt.Rows
                    drGLSACHMERKMALINHALT.Item("IN_KLZW") = False
                    drGLSACHMERKMALINHALT.Item("ANZAHL") = DBNull.Value
                    drGLSACHMERKMALINHALT.Item("DATAROW") = DBNull.Value
                Next

                ' The relation makes the grid show groups as band 0 and their subgroups as child
                ' band 1; the layout handler addresses Bands(1), so the relation must exist before
                ' DataSource is set.
                dsPGM.Relations.Add("GRUPPE", EindtGruppen.Columns("GRUPPEN_NR"), EindtGruppenInhalt.Columns("GRUPPEN_NR"))

                ' Binding the grid runs its layout handler, which reads NurAnzeigen and
                ' EinPrgEinst. Load sets NurAnzeigen before it calls InitPGM for that reason.
                ugGruppen.DataSource = EindtGruppen
            End If

            uneIDENT.Value = EinIDENT

            ' A new contact has no row to delete, and tsbLoeschen_Click would call Delete on an
            ' unset drGLADAP.
            If EinNeuerAP Then
                tsbLoeschen.Enabled = False
                tsmiMaskeLoeschen.Enabled = False
            Else
                uneLFDNR.Value = EinLFDNR

                tsbLoeschen.Enabled = True
                tsmiMaskeLoeschen.Enabled = True
            End If

            If EindtLKZ IsNot Nothing Then
                ucboLKZ.DataSource = EindtLKZ
                ucboLKZ.DisplayMember = "T_LKZ"
                ucboLKZ.ValueMember = "LKZ"
            End If

            If EindtANREDE IsNot Nothing Then
                ucboANREDE.DataSource = EindtANREDE
            End If

            cmdGLADAP = New Odbc.OdbcCommand
            With cmdGLADAP
                .Connection = cnnPGMDBIBS

                If EinNeuerAP Then
                    ' No contact has IDENT -1, so Fill returns an empty table that still has the
                    ' GLADAP columns for NewRow and for the command builder.
                    .CommandText = "SELECT * FROM GLADAP WHERE IDENT = -1"
                Else
                    .CommandText = "SELECT * FROM GLADAP WHERE IDENT = ?" & _
                                   "   AND LFDNR = ?"
                    .Parameters.Add("IDENT", Odbc.OdbcType.Numeric).Value = EinIDENT
                    .Parameters.Add("LFDNR", Odbc.OdbcType.Int).Value = EinLFDNR
                End If

                .CommandType = System.Data.CommandType.Text
            End With

            daGLADAP.SelectCommand = cmdGLADAP

            ' The builder derives insert, update and delete commands from the select's table.
            ' Passing True names the parameters after the columns.
            Dim cbGLADAP As New Odbc.OdbcCommandBuilder(daGLADAP)
            daGLADAP.InsertCommand = cbGLADAP.GetInsertCommand(True)
            daGLADAP.UpdateCommand = cbGLADAP.GetUpdateCommand(True)
            daGLADAP.DeleteCommand = cbGLADAP.GetDeleteCommand(True)

            ' Fill creates the GLADAP table inside dsPGM; dtGLADAP is then pointed at that table,
            ' replacing the initial empty one.
            daGLADAP.Fill(dsPGM, "GLADAP")

            dtGLADAP = dsPGM.Tables("GLADAP")

            cmdGLADAP = New Odbc.OdbcCommand
            With cmdGLADAP
                .Connection = cnnPGMDBIBS

                ' Again an empty result used only for the schema and the generated commands;
                ' LeseGLADGRPZUORD later swaps in the real select for an existing contact.
                .CommandText = "SELECT * FROM GLADGRPZUORD WHERE IDENT = -1"
                .CommandType = System.Data.CommandType.Text
            End With

            daGLADGRPZUORD.SelectCommand = cmdGLADAP
            Dim cbGLADGRPZUORD As New Odbc.OdbcCommandBuilder(daGLADGRPZUORD)
            daGLADGRPZUORD.InsertCommand = cbGLADGRPZUORD.GetInsertCommand(True)
            daGLADGRPZUORD.UpdateCommand = cbGLADGRPZUORD.GetUpdateCommand(True)
            daGLADGRPZUORD.DeleteCommand = cbGLADGRPZUORD.GetDeleteCommand(True)

            daGLADGRPZUORD.Fill(dtGLADGRPZUORD)

            ' Exactly one row is the stored contact; zero rows leave the editors blank, and more
            ' than one makes the form refuse to open.
            If dtGLADAP.Rows.Count = 1 Then
                drGLADAP = dtGLADAP.Rows(0)

                ' TrimEnd strips the trailing blanks that fixed-width columns return, so the
                ' editors and later comparisons see the plain text.
                ucboANREDE.Text = drGLADAP.Item("ANREDE").ToString.TrimEnd
                uteNAME.Text = drGLADAP.Item("NAME").ToString.TrimEnd
                uteVORNAME.Text = drGLADAP.Item("VORNAME").ToString.TrimEnd

                ucboLKZ.Value = drGLADAP.Item("LKZ").ToString.TrimEnd
                uteSTRASSE.Text = drGLADAP.Item("STRASSE").ToString.TrimEnd
                ' PLZ must be set before ORT: changing utePLZ clears uteORT in
                ' utePLZ_ValueChanged, so the reverse order would lose the stored town.
                utePLZ.Text = drGLADAP.Item("PLZ").ToString.TrimEnd
                uteORT.Text = drGLADAP.Item("ORT").ToString.TrimEnd
                uteABT.Text = drGLADAP.Item("ABT").ToString.TrimEnd
                uteTEL.Text = drGLADAP.Item("TEL").ToString.TrimEnd
                uteFAX.Text = drGLADAP.Item("FAX").ToString.TrimEnd
                utePRIVAT.Text = drGLADAP.Item("PRIVAT").ToString.TrimEnd
                uteHANDY.Text = drGLADAP.Item("HANDY").ToString.TrimEnd
                uteEMAIL1.Text = drGLADAP.Item("EMAIL1").ToString.TrimEnd
                uteEMAIL2.Text = drGLADAP.Item("EMAIL2").ToString.TrimEnd

                Call Me.LeseGLADGRPZUORD()
            ElseIf dtGLADAP.Rows.Count > 1 Then
                Return False
            End If
#End Region

            Return True
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)

            Return False
        Finally
            ' Only the command the variable holds last is disposed here; the first select command
            ' stays in use as daGLADAP's SelectCommand.
            If cmdGLADAP IsNot Nothing Then cmdGLADAP.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Loads this contact's group assignments and reflects them in the group grid. Each assignment
    ''' ticks its subgroup row, copies a positive quantity and stores the assignment row in DATAROW,
    ''' which SchreibeGLADGRPZUORD uses to choose between insert, update and delete. Groups holding
    ''' a ticked subgroup are then shown in bold.
    ''' </summary>
    Private Function LeseGLADGRPZUORD() As Boolean
        Try
            Dim cmdCommand As New Odbc.OdbcCommand
            cmdCommand.Connection = cnnPGMDBIBS
            cmdCommand.CommandText = "SELECT * FROM GLADGRPZUORD WHERE IDENT = ?" & _
                                     "   AND AP_LFDNR = ?"
            cmdCommand.CommandType = System.Data.CommandType.Text
            cmdCommand.Parameters.Add("IDENT", Odbc.OdbcType.Numeric).Value = EinIDENT
            cmdCommand.Parameters.Add("AP_LFDNR", Odbc.OdbcType.Numeric).Value = EinLFDNR

            ' From here on daGLADGRPZUORD selects the real assignments; the insert, update and
            ' delete commands built in InitPGM stay as they are.
            daGLADGRPZUORD.SelectCommand = cmdCommand
            ' Fill appends to dtGLADGRPZUORD, which InitPGM left empty, so the table then holds
            ' exactly the rows this query returns.
            daGLADGRPZUORD.Fill(dtGLADGRPZUORD)

            For Each g_drGLADGRPZUORD As DataRow In dtGLADGRPZUORD.Rows
                ' Finds the subgroup row for one assignment, for example NR_GRUPPE 3 and
                ' NR_UGRUPPE 12 give the filter GRUPPEN_NR=3 AND INHALT_NR=12. The filter set by
                ' the last pass stays on the DefaultView after the loop.
                EindtGruppenInhalt.DefaultView.RowFilter = "GRUPPEN_NR=" & iBSLng(g_drGLADGRPZUORD.Item("NR_GRUPPE")) & _
                                                           " AND INHALT_NR=" & iBSLng(g_drGLADGRPZUORD.Item("NR_UGRUPPE"))
                '//Kein Untergruppeneintrag -> Daten nicht konsistent, Zuordnung wird nicht eingelesen
                If EindtGruppenInhalt.DefaultView.Count = 0 Then
                ElseIf EindtGruppenInhalt.DefaultView.Count = 1 Then
                    ' Only an exact single match is marked. An assignment whose subgroup no longer
                    ' exists is skipped and keeps no DATAROW link.
                    EindtGruppenInhalt.DefaultView(0).Item("IN_KLZW") = True
                    ' A quantity of 0 or less leaves ANZAHL as DBNull, so the grid shows an empty
                    ' cell rather than 0.
                    If iBSInt(g_drGLADGRPZUORD.Item("ANZAHL")) > 0 Then EindtGruppenInhalt.DefaultView(0).Item("ANZAHL") = iBSInt(g_drGLADGRPZUORD.Item("ANZAHL"))
                    ' Stores the DataRow object itself, so a later save can edit or delete exactly
                    ' this loaded row.
                    EindtGruppenInhalt.DefaultView(0).Item("DATAROW") = g_drGLADGRPZUORD
                End If
            Next

            ' Every group starts collapsed; only groups with assignments are reopened below, and
            ' only when the GruppenOeffnen setting asks for it.
            ugGruppen.Rows.CollapseAll(False)

            For Each g_ugrGruppen As UltraGridRow In ugGruppen.Rows
                ' Each group is first reset to normal font and MIT_ZUORDNUNG False, so a group
                ' with no ticked child ends up unmarked.
                g_ugrGruppen.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                g_ugrGruppen.Cells("MIT_ZUORDNUNG").Value = False
                g_ugrGruppen.Update()

                For Each u_ugrGruppen As UltraGridRow In g_ugrGruppen.ChildBands(0).Rows
                    If iBSBool(u_ugrGruppen.Cells("IN_KLZW").Value) Then
                        g_ugrGruppen.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        g_ugrGruppen.Cells("MIT_ZUORDNUNG").Value = True
                        g_ugrGruppen.Update()

                        If EinPrgEinst.GruppenOeffnen Then g_ugrGruppen.Expanded = True

                        ' One ticked subgroup is enough to mark its group, so the rest of its
                        ' children are not checked.
                        Exit For
                    End If
                Next
            Next

            ' MIT_ZUORDNUNG and IN_KLZW can be sort keys, set in the grid's layout, and their
            ' values have just changed, so both bands are sorted again.
            ugGruppen.DisplayLayout.Bands(0).SortedColumns.RefreshSort(False)
            ugGruppen.DisplayLayout.Bands(1).SortedColumns.RefreshSort(False)
            ugGruppen.Refresh()

            Return True
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns one more than the highest LFDNR stored for EinIDENT, for example 8 when the highest
    ''' is 7. The query runs in transPGM so it sees the same transaction as the insert that follows.
    ''' It returns 0 on any exception, which SchreibeGLADAP treats as failure.
    ''' </summary>
    Private Function NextLFDNR() As Integer
        Dim cmd As Odbc.OdbcCommand = Nothing

        Try
            'höchste Nr aus GLADAP finden
            cmd = New Odbc.OdbcCommand
            With cmd
                .Connection = cnnPGMDBIBS
                .Transaction = transPGM

                .CommandText = "SELECT MAX(LFDNR) FROM GLADAP WHERE IDENT = ?"
                .CommandType = System.Data.CommandType.Text

                .Parameters.Add("IDENT", Odbc.OdbcType.Numeric).Value = EinIDENT
            End With

            Return iBSInt(cmd.ExecuteScalar) + 1
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)

            Return 0
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Runs before a save starts a transaction. The only check is that the salutation, trailing
    ''' blanks removed, has at most 10 characters, the same limit the ANREDE column gets in the
    ''' combo layout; an 11-character entry is refused and focus returns to the combo.
    ''' </summary>
    Private Function Pruefungen() As Boolean
        Try
            'Länge der Anrede = 10?
            If iBSStr(ucboANREDE.Text).TrimEnd.Length > 10 Then
                MessageBox.Show("Die Anrede darf nur 10 Stellen lang sein.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ucboANREDE.Focus()

                Return False
            End If

            Return True
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)

            Return False
        End Try
    End Function
    ''' <summary>
    ''' Copies the editors into the single GLADAP row and sends it through daGLADAP inside transPGM.
    ''' Without a loaded row it first creates one with a new LFDNR from NextLFDNR. Because the
    ''' caller turned off AcceptChangesDuringUpdate, the row keeps its pending state after Update,
    ''' so the caller can still accept or reject it once the transaction ends.
    ''' </summary>
    Private Function SchreibeGLADAP() As Boolean
        ' One timestamp serves both the creation and change stamps, so a new row gets identical
        ' DAT_ANL and DAT_AEND.
        Dim dtZeitMarke As DateTime = ZeitMarke()

        Try
            If dtGLADAP.Rows.Count = 0 Then
                Dim intlfdnr As Integer = NextLFDNR()
                If intlfdnr = 0 Then
                    MessageBox.Show("Die höchste Nr. für den neuen Ansprechpartner kann nicht ermittelt werden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)

                    Return False
                End If

                ' Only the command the adapter will use for this row is bound to the transaction:
                ' the insert command for a new row, otherwise the update command.
                daGLADAP.InsertCommand.Transaction = transPGM

                drGLADAP = dtGLADAP.NewRow

                drGLADAP.Item("IDENT") = EinIDENT
                ' Shows the new number at once; SchreibeGLADGRPZUORD reads it from uneLFDNR for
                ' AP_LFDNR, so it must be set before the assignments are written.
                uneLFDNR.Value = intlfdnr
                drGLADAP.Item("LFDNR") = intlfdnr
                ' Fixed values for these two columns on every new contact.
                drGLADAP.Item("VERFAHREN") = "**"
                drGLADAP.Item("BENUTZER") = "GLUSER"
                ' The audit columns are written only where the table has them, so the same code
                ' works with or without them; the change stamps below follow the same rule.
                If dtGLADAP.Columns.Contains("USER_ANL") Then
                    drGLADAP.Item("USER_ANL") = iBSVariable.GLDLLVar.Benutzer
                    drGLADAP.Item("DAT_ANL") = dtZeitMarke
                End If

                dtGLADAP.Rows.Add(drGLADAP)
            Else
                daGLADAP.UpdateCommand.Transaction = transPGM
            End If

            drGLADAP.Item("ANREDE") = iBSStr(ucboANREDE.Text).TrimEnd
            drGLADAP.Item("NAME") = uteNAME.Text
            drGLADAP.Item("VORNAME") = uteVORNAME.Text
            drGLADAP.Item("STRASSE") = uteSTRASSE.Text
            ' The stored country code comes from the selected combo row's hidden LKZ cell rather
            ' than the displayed T_LKZ text; with nothing selected the column becomes DBNull.
            If ucboLKZ.ActiveRow IsNot Nothing AndAlso ucboLKZ.ActiveRow.Cells("LKZ").Value IsNot Nothing Then
                drGLADAP.Item("LKZ") = ucboLKZ.ActiveRow.Cells("LKZ").Value.ToString
            Else
                drGLADAP.Item("LKZ") = DBNull.Value
            End If
            drGLADAP.Item("PLZ") = utePLZ.Text
            drGLADAP.Item("ORT") = uteORT.Text
            drGLADAP.Item("ABT") = uteABT.Text
            drGLADAP.Item("TEL") = uteTEL.Text
            drGLADAP.Item("FAX") = uteFAX.Text
            drGLADAP.Item("PRIVAT") = utePRIVAT.Text
            drGLADAP.Item("HANDY") = uteHANDY.Text
            drGLADAP.Item("EMAIL1") = uteEMAIL1.Text
            drGLADAP.Item("EMAIL2") = uteEMAIL2.Text

            If dtGLADAP.Columns.Contains("USER_AEND") Then
                drGLADAP.Item("USER_AEND") = iBSVariable.GLDLLVar.Benutzer
                drGLADAP.Item("DAT_AEND") = dtZeitMarke
            End If

            ' The change log is written while the row still carries its pending insert or update.
            ' Update below may accept the changes, so once it has run the log could no longer see
            ' what changed. Both writes use transPGM, so they commit or roll back together.
            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, Me.Name, "GLADAP", drGLADAP, transPGM)

            daGLADAP.Update(dtGLADAP)

            Return True
        Catch ex As Exception
            ' Discards the unsaved edits, including a just-added row, so the table matches the
            ' database again after a failed write.
            dtGLADAP.RejectChanges()

            Dim objFehler As New Fehlermeldung(New StackTrace, ex)

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Turns the ticks in EindtGruppenInhalt into changes on dtGLADGRPZUORD and writes them inside
    ''' transPGM. A ticked subgroup without DATAROW becomes an insert; a ticked one with DATAROW
    ''' gets its ANZAHL updated when it differs; an unticked one with DATAROW is deleted; an
    ''' unticked one without DATAROW is left alone. It must run after SchreibeGLADAP, because new
    ''' rows take AP_LFDNR from uneLFDNR.
    ''' </summary>
    Private Function SchreibeGLADGRPZUORD() As Boolean
        Dim drGLADGRPZUORD As DataRow = Nothing
        Dim dtZeitMarke As DateTime = ZeitMarke()

        Try
            ' All three generated commands are bound, because one Update call below can run
            ' inserts, updates and deletes at once.
            daGLADGRPZUORD.DeleteCommand.Transaction = transPGM
            daGLADGRPZUORD.InsertCommand.Transaction = transPGM
            daGLADGRPZUORD.UpdateCommand.Transaction = transPGM

            For Each drGLSACHMERKMALINHALT As DataRow In EindtGruppenInhalt.Rows
                If iBSBool(drGLSACHMERKMALINHALT.Item("IN_KLZW")) AndAlso drGLSACHMERKMALINHALT.Item("DATAROW") Is DBNull.Value Then
                    '//Neu, dann Insert
                    drGLADGRPZUORD = dtGLADGRPZUORD.NewRow

                    drGLADGRPZUORD.Item("NR_GRUPPE") = iBSLng(drGLSACHMERKMALINHALT.Item("GRUPPEN_NR"))
                    drGLADGRPZUORD.Item("NR_UGRUPPE") = iBSLng(drGLSACHMERKMALINHALT.Item("INHALT_NR"))
                    drGLADGRPZUORD.Item("IDENT") = EinIDENT
                    drGLADGRPZUORD.Item("AP_LFDNR") = iBSLng(uneLFDNR.Value)
                    ' The quantity is written even when none was entered; the value stored then is
                    ' whatever iBSInt returns for DBNull.
                    drGLADGRPZUORD.Item("ANZAHL") = iBSInt(drGLSACHMERKMALINHALT.Item("ANZAHL"))
                    drGLADGRPZUORD.Item("USER_ANL") = iBSVariable.GLDLLVar.Benutzer
                    drGLADGRPZUORD.Item("DAT_ANL") = dtZeitMarke
                    drGLADGRPZUORD.Item("USER_AEND") = iBSVariable.GLDLLVar.Benutzer
                    drGLADGRPZUORD.Item("DAT_AEND") = dtZeitMarke

                    dtGLADGRPZUORD.Rows.Add(drGLADGRPZUORD)
                ElseIf iBSBool(drGLSACHMERKMALINHALT.Item("IN_KLZW")) AndAlso Not drGLSACHMERKMALINHALT.Item("DATAROW") Is DBNull.Value Then
                    '//Angehakt, vorhanden
                    drGLADGRPZUORD = drGLSACHMERKMALINHALT.Item("DATAROW")

                    ' Only a real change in quantity modifies the existing row, so unchanged
                    ' assignments produce no UPDATE.
                    If iBSInt(drGLADGRPZUORD.Item("ANZAHL")) <> iBSInt(drGLSACHMERKMALINHALT.Item("ANZAHL")) Then drGLADGRPZUORD.Item("ANZAHL") = iBSInt(drGLSACHMERKMALINHALT.Item("ANZAHL"))
                ElseIf Not CBool(drGLSACHMERKMALINHALT.Item("IN_KLZW")) AndAlso Not drGLSACHMERKMALINHALT.Item("DATAROW") Is DBNull.Value Then
                    '//nicht angehakt, aber vorhanden
                    drGLADGRPZUORD = drGLSACHMERKMALINHALT.Item("DATAROW")

                    ' Marks the row deleted rather than removing it, so Update issues the DELETE
                    ' and a rollback can restore it with RejectChanges.
                    drGLADGRPZUORD.Delete()
                End If
            Next
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)

            Return False
        End Try

        Try
            ' The change log gets the whole table, so it sees every pending insert, update and
            ' delete before Update runs; both share transPGM.
            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, Me.Name, "GLADGRPZUORD", dtGLADGRPZUORD, transPGM)

            daGLADGRPZUORD.Update(dtGLADGRPZUORD)

            Return True
        Catch ex As Odbc.OdbcException
            ' A first ODBC error with native code 1 gets the message about an already existing
            ' record; any other ODBC error shows the driver's text. Either way False makes the
            ' caller roll back.
            If ex.Errors(0).NativeError = 1 Then
                MessageBox.Show("Fehler beim Speichern des Satzes [Satz ist bereits vorhanden]", Me.Text, MessageBoxButtons.OK)

                Return False
            Else
                MessageBox.Show("Fehler beim Speichern des Satzes [" & ex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)

                Return False
            End If
        Catch ex As Exception
            MessageBox.Show("Fehler beim Speichern des Satzes[" & ex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Passes the contact to SDS through SDSModule. For a delete, the same call gets the key with
    ''' every text field blank. Exceptions are reported and turned into False.
    ''' </summary>
    Private Function SchreibeSDS(ByVal ue_Loeschen As Boolean) As Boolean
        Dim clsSDS As New SDSModule

        Try
            If ue_Loeschen = False Then
                Return clsSDS.SDS_SchreibeAnsprechpartner(uneIDENT.Value, uneLFDNR.Value, iBSStr(ucboANREDE.Text), uteVORNAME.Text, uteNAME.Text, uteABT.Text, uteTEL.Text, uteFAX.Text, uteEMAIL1.Text, uteHANDY.Text)
            Else
                Return clsSDS.SDS_SchreibeAnsprechpartner(uneIDENT.Value, uneLFDNR.Value, "", "", "", "", "", "", "", "")
            End If
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)

            Return False
        End Try
    End Function
    ''' <summary>
    ''' Zuordnung von Datentabellen Werten zu den UCBO
    ''' Außer "" und NULL sind alle Werte zulässig bei Int
    ''' </summary>
    ''' <param name="ue_dr">Datarow : </param>
    ''' <param name="ue_FeldName">Datatable-Spalten : </param>
    ''' <param name="ue_UCBO">iBS-Control</param>
    ''' <remarks></remarks>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBS.iBSuCombo)
        ' DBNull converts to an empty string, so a NULL column clears the combo while every other
        ' value, including 0, is converted with CInt.
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Zuordnung von DTE-Werten zu Datentabellen
    ''' Außer "" und NULL sind alle Werte außer 0 zulässig 
    ''' </summary>
    ''' <param name="ue_dr">Datarow : </param>
    ''' <param name="ue_FeldName">Datatable-Spalten : </param>
    ''' <param name="ue_UDTP">iBS-Control</param>
    ''' <remarks></remarks>
    Private Sub DB2UDTPDate(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UDTP As iBS.iBSuDateTimeEditor)
        ' NULL clears the date editor; any other value goes through CDate.
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            ue_UDTP.Value = CDate(ue_dr.Item(ue_FeldName))
        Else
            ue_UDTP.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Zuordnung von Datentabellen-Werten zur UNE (Double oder Decimal)
    ''' Außer "" und NULL oder 0 sind alle Werte zulässig 
    ''' </summary>
    ''' <param name="ue_dr">Datarow : </param>
    ''' <param name="ue_FeldName">Datatable-Spalten : </param>
    ''' <param name="ue_UNE">iBS-Control</param>
    ''' <remarks></remarks>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor)
        ' NULL and 0 both clear the editor, so a stored 0 shows as empty; 2.5 stays 2.5.
        If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr.Item(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CDbl(ue_dr.Item(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Zuordnung von Datentabellen-Werten zur UNE (Integer)
    ''' Außer "" und NULL oder 0 sind alle Werte zulässig 
    ''' </summary>
    ''' <param name="ue_dr">Datarow : </param>
    ''' <param name="ue_FeldName">Datatable-Spalten : </param>
    ''' <param name="ue_UNE">iBS-Control</param>
    ''' <remarks></remarks>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor)
        ' As with doubles, 0 and NULL both clear the editor; CInt rounds a fractional stored value
        ' to the nearest integer, with halves going to the even one.
        If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr.Item(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Zuordnung von Datentabellen-Werten zur UNE (Long)
    ''' Außer "" und NULL oder 0 sind alle Werte zulässig 
    ''' </summary>
    ''' <param name="ue_dr">Datarow : </param>
    ''' <param name="ue_FeldName">Datatable-Spalten : </param>
    ''' <param name="ue_UNE">iBS-Control</param>
    ''' <remarks></remarks>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor)
        ' Same rule with Long, so values beyond the Integer range are kept.
        If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr.Item(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr.Item(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Zuordnung von iBSUCBo-Werten(Integer) zu Datatable-Werten
    ''' Die DB-Spalten müssen als DBNull deklariert sein!
    ''' </summary>
    ''' <param name="ue_dr">Datarow : </param>
    ''' <param name="ue_FeldName">Datatable-Spalten : </param>
    ''' <param name="ue_UCBO">iBS-Control</param>
    ''' <param name="ue_DBNull">Datatable-Spalte wird auf DBNull gesetzt, wenn ue_Null=True</param>
    ''' <param name="ue_Wert">Datatable-Spalte wird auf ue_Wert gesetzt, wenn ue_Null=False</param>
    ''' <remarks></remarks>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        ' Any non-Nothing value is written through CInt, including 0. Only an empty combo falls
        ' back to DBNull or to ue_Wert, depending on ue_DBNull.
        If ue_UCBO.Value IsNot Nothing Then
            ue_dr.Item(ue_FeldName) = CInt(ue_UCBO.Value)
        ElseIf ue_DBNull Then
            ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub

    ''' <summary>
    ''' Zuordnung von iBSUDTE-Werten zu Datatable-Werten
    ''' Die DB-Spalten müssen als DBNull deklariert sein!
    ''' </summary>
    ''' <param name="ue_dr">Datarow : </param>
    ''' <param name="ue_FeldName">Datatable-Spalten : </param>
    ''' <param name="ue_UDTE">iBS-Control</param>
    ''' <param name="ue_DBNull">Datatable-Spalte wird auf DBNull gesetzt, wenn ue_Null=True</param>
    ''' <param name="ue_Wert">Datatable-Spalte wird auf ue_Wert gesetzt, wenn ue_Null=False</param>
    ''' <remarks></remarks>
    Private Sub UDTE2DBDate(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UDTE As iBS.iBSuDateTimeEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Date)
        ' A value whose text is empty counts as empty too. In that case the column gets DBNull or
        ' the fallback date.
        If Not ue_UDTE.Value Is Nothing AndAlso ue_UDTE.Value.ToString <> "" Then
            ue_dr.Item(ue_FeldName) = ue_UDTE.DateTime
        ElseIf ue_DBNull Then
            ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub

    ''' <summary>
    ''' Zuordnung von iBSUNE-Werten(double) zu Datatable-Werten
    ''' Die DB-Spalten müssen als DBNull deklariert sein!
    ''' </summary>
    ''' <param name="ue_dr">Datarow : </param>
    ''' <param name="ue_FeldName">Datatable-Spalten : </param>
    ''' <param name="ue_UNE">iBS-Control</param>
    ''' <param name="ue_DBNull">Datatable-Spalte wird auf DBNull gesetzt, wenn ue_Null=True</param>
    ''' <param name="ue_Wert">Datatable-Spalte wird auf ue_Wert gesetzt, wenn ue_Null=False</param>
    ''' <remarks></remarks>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        ' Zero counts as empty, so an entered 0 is stored as DBNull or ue_Wert rather than 0.
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr.Item(ue_FeldName) = CDbl(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub

    ''' <summary>
    ''' Zuordnung von iBSUNE-Werten(integer) zu Datatable-Werten
    ''' Die DB-Spalten müssen als DBNull deklariert sein!
    ''' </summary>
    ''' <param name="ue_dr">Datarow : </param>
    ''' <param name="ue_FeldName">Datatable-Spalten : </param>
    ''' <param name="ue_UNE">iBS-Control</param>
    ''' <param name="ue_DBNull">Datatable-Spalte wird auf DBNull gesetzt, wenn ue_Null=True</param>
    ''' <param name="ue_Wert">Datatable-Spalte wird auf ue_Wert gesetzt, wenn ue_Null=False</param>
    ''' <remarks></remarks>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        ' The zero test uses Double, but the stored value goes through CInt, which rounds halves
        ' to even: 2.5 is stored as 2 and 3.5 as 4.
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr.Item(ue_FeldName) = CInt(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub

    ''' <summary>
    ''' Zuordnung von iBSUNE-Werten(long) zu Datatable-Werten
    ''' Die DB-Spalten müssen als DBNull deklariert sein!
    ''' </summary>
    ''' <param name="ue_dr">Datarow : </param>
    ''' <param name="ue_FeldName">Datatable-Spalten : </param>
    ''' <param name="ue_UNE">iBS-Control</param>
    ''' <param name="ue_DBNull">Datatable-Spalte wird auf DBNull gesetzt, wenn ue_Null=True</param>
    ''' <param name="ue_Wert">Datatable-Spalte wird auf ue_Wert gesetzt, wenn ue_Null=False</param>
    ''' <remarks></remarks>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        ' Zero again counts as empty; CLng rounds fractions the same way as CInt but allows the
        ' full Long range.
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr.Item(ue_FeldName) = CLng(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub

#End Region

#Region "Event-Methoden"
    ''' <summary>
    ''' Sets up the window, opens the connection, fixes read-only mode and calls InitPGM, closing
    ''' the form if the connection or InitPGM fails. The Finally clears KeineEvents whatever
    ''' happened, so later closes run the FormClosing logic.
    ''' </summary>
    Private Sub GLAnsprechpartner_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Only a non-modal window started from the menu program takes the stored start
            ' position.
            If Me.Modal = False AndAlso iBSVariable.GLDLLVar.MitMenueProgramm Then
                Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
            End If

            Me.Text = Me.Text

            tipFTaste.SetToolTip(btnEnde, "F7")
            tipFTaste.SetToolTip(btnSpeichern, "F8")

            ' Connection zur IBS-Datenbank
            Try
                ' The connection string comes from the program variables; without an open
                ' connection nothing else can load, so failure closes the form at once.
                cnnPGMDBIBS.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS

                cnnPGMDBIBS.Open()
            Catch ex As Exception
                Dim intErrorCode As Integer = -999
                Dim objFehlerCnn As New Fehlermeldung(New StackTrace, ex)

                Me.Close()
                ' A non-modal form is disposed explicitly here as well, so a failed open leaves no
                ' live instance behind.
                If Not Me.Modal Then Me.Dispose()

                Exit Sub
            End Try

            ' NurAnzeigen has to be set before InitPGM, because binding the group grid inside
            ' InitPGM runs the layout code that reads it.
            If iBSVariable.GLDLLVar.VERFAHREN = "AV" AndAlso iBSVariable.GLDLLVar.AVFunktion = "ARRIBA" Then
                NurAnzeigen = True

                btnSpeichern.Enabled = False
            End If

            If Not InitPGM() Then
                ' KeineEvents is still True at this point, so FormClosing would skip closing the
                ' connection; it is closed here before the form closes.
                cnnPGMDBIBS.Close()
                Me.Close()
                If Not Me.Modal Then Me.Dispose()

                Exit Sub
            End If

            ' Translation runs after InitPGM, so the labels of controls and bound data set up
            ' there are translated as well.
            iBSTranslate.iBSTranslateControl(Me)

            ucboANREDE.Select()
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        Finally
            KeineEvents = False
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing until Load has finished. Afterwards it raises MenuPGMEnde for a non-modal form
    ''' and closes the connection on every close, saved or not.
    ''' </summary>
    Private Sub GLAnsprechpartner_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If KeineEvents Then Exit Sub

            If Me.Modal = False Then
                RaiseEvent MenuPGMEnde(Me.Name)
            End If

            cnnPGMDBIBS.Close()
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub
    ''' <summary>
    ''' A non-modal window is hidden instead of staying minimized; modal dialogs are left alone.
    ''' </summary>
    Private Sub GLAnsprechpartner_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If Me.Modal Then Exit Sub

        If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
            Me.Hide()
        End If
    End Sub

#Region "Menü Steuerung"
    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Passes the whole form to HardCopy.
    ''' </summary>
    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub
    Private Sub tsbEnde_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbEnde.Click
        btnEnde.PerformClick()
    End Sub

    Private Sub tsmiDateiBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeBeenden.Click
        btnEnde.PerformClick()
    End Sub

    Private Sub tsbEnde_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbEnde.MouseEnter
        tsbEnde.ToolTipText = btnEnde.Text
    End Sub
    Private Sub tsbSpeichern_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbSpeichern.Click
        btnSpeichern.PerformClick()
    End Sub

    Private Sub tsbSpeichern_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbSpeichern.MouseEnter
        tsbSpeichern.ToolTipText = btnSpeichern.Text
    End Sub
    Private Sub tsmiFZHilfe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiFZHilfe.Click
        ' Sends F1 to the form, so help opens through the same path as the key in
        ' ProcessDialogKey.
        SendKeys.Send("{F1}")
    End Sub


    Private Sub tsmiMaskeSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeSpeichern.Click
        btnSpeichern.PerformClick()
    End Sub

    Private Sub tsmiMaskeLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeLoeschen.Click
        tsbLoeschen.PerformClick()
    End Sub
#End Region

    ''' <summary>
    ''' Runs the checks, then one transaction around SchreibeGLADAP, SchreibeGLADGRPZUORD and, if
    ''' configured, SchreibeSDS; each step runs only if the previous one succeeded. On success the
    ''' form closes; on failure everything is rolled back and the form stays open for correction.
    ''' </summary>
    Private Sub btnSpeichern_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click
        Dim blnOK As Boolean = True

        Try
            '//Wenn Nurr Anzeigen
            If NurAnzeigen Then Exit Sub

            '#################### Prüfungen #####################################################################
            If Pruefungen() = False Then Exit Sub

            ' With AcceptChangesDuringUpdate off, the rows keep their pending insert, update or
            ' delete state after Update, so a later rollback can still undo them in memory with
            ' RejectChanges.
            daGLADAP.AcceptChangesDuringUpdate = False
            daGLADGRPZUORD.AcceptChangesDuringUpdate = False
            transPGM = cnnPGMDBIBS.BeginTransaction

            blnOK = SchreibeGLADAP()

            If blnOK Then blnOK = SchreibeGLADGRPZUORD()

            ' SDS is only written when the installation uses SDS addresses and the caller asked
            ' for this contact to go there.
            If blnOK AndAlso iBSVariable.GLDLLVar.SDSAdresse = "JA" Then
                If EinAPanSDS Then blnOK = SchreibeSDS(False)
            End If

            If blnOK Then
                transPGM.Commit()
                ' After the commit the pending states are accepted, so the tables match the
                ' database.
                dtGLADAP.AcceptChanges()
                dtGLADGRPZUORD.AcceptChanges()
            Else
                transPGM.Rollback()
                ' Rolls the in-memory tables back to their loaded state to match the rolled-back
                ' database, then restores the adapters' default so updates outside a save accept
                ' their changes again.
                dtGLADAP.RejectChanges()
                dtGLADGRPZUORD.RejectChanges()
                daGLADAP.AcceptChangesDuringUpdate = True
                daGLADGRPZUORD.AcceptChangesDuringUpdate = True

                ucboANREDE.Focus()
                Exit Sub
            End If

            If blnOK Then Me.Close()
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows only the country text T_LKZ, sorted ascending; every other column, including the LKZ
    ''' value column, is hidden.
    ''' </summary>
    Private Sub ucboLKZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboLKZ.InitializeLayout
        e.Layout.ScrollBounds = ScrollBounds.ScrollToFill
        e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver

        e.Layout.Bands(0).ColHeadersVisible = False
        e.Layout.Bands(0).HeaderVisible = False
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed

        e.Layout.Bands(0).SortedColumns.Add("T_LKZ", False)

        For Each column As UltraGridColumn In e.Layout.Bands(0).Columns
            Select Case column.Key.ToUpper
                Case "T_LKZ"
                    ' Width 1 followed by an auto-resize over the visible rows makes the column
                    ' just as wide as its longest visible text.
                    column.Width = 1
                    column.PerformAutoResize(PerformAutoSizeType.VisibleRows)
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                Case Else
                    column.Hidden = True
            End Select
        Next

        Dim intPosition As Integer = 0

        e.Layout.Bands(0).Columns("T_LKZ").Header.VisiblePosition = intPosition : intPosition += 1
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then deletes the contact row and all its group assignments, and
    ''' blanks the contact in SDS when SDS addresses are used. These statements run without
    ''' transPGM, so each one takes effect on its own.
    ''' </summary>
    Private Sub tsbLoeschen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbLoeschen.Click
        Dim cmdInfo As Odbc.OdbcCommand = Nothing

        Try
            If NurAnzeigen Then Exit Sub

            If MessageBox.Show("Soll der Ansprechpartner wirklich gelöscht werden?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                ' Delete on the row followed by Update sends the generated DELETE for exactly this
                ' contact.
                drGLADAP.Delete()

                daGLADAP.Update(dtGLADAP)

                cmdInfo = New Odbc.OdbcCommand
                With cmdInfo
                    .Connection = cnnPGMDBIBS
                    ' Assignments are deleted by IDENT and EinLFDNR, the number the form was
                    ' opened with.
                    .CommandText = "DELETE FROM GLADGRPZUORD WHERE IDENT = ?" & _
                                                        "   AND AP_LFDNR = ?"
                    .CommandType = System.Data.CommandType.Text

                    .Parameters.Add("IDENT", Odbc.OdbcType.Numeric).Value = EinIDENT
                    .Parameters.Add("LFDNR", Odbc.OdbcType.Int).Value = EinLFDNR

                    .ExecuteNonQuery()
                End With

                If iBSVariable.GLDLLVar.SDSAdresse = "JA" Then
                    ' The result of the SDS write is ignored here; the form closes in any case.
                    Call SchreibeSDS(True)
                End If

                Me.Close()
            End If
        Catch ex As Exception
            ' After a failure the deleted contact row is restored in memory, so the form still
            ' shows it.
            dtGLADAP.RejectChanges()

            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        Finally
            If cmdInfo IsNot Nothing Then cmdInfo.Dispose()
        End Try
    End Sub

    Private Sub EmailFelder_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles uteEMAIL1.EditorButtonClick, uteEMAIL2.EditorButtonClick
        Try
            ' Shared by both e-mail editors; the sender tells which address to use, and an empty
            ' address starts no mail.
            Dim uteTEXT As iBS.iBSuTextEditor = sender

            If uteTEXT.Text.Trim <> "" Then Rufe_MailTo(uteTEXT.Text, "", "")
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    Private Sub tsbKarte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbKarte.Click
        ' Passes the address fields and the displayed country text to Rufe_Karte.
        Rufe_Karte(uteSTRASSE.Text, utePLZ.Text, uteORT.Text, ucboLKZ.Text)
    End Sub

    ''' <summary>
    ''' When a postcode is filled in but the town is empty, opens the postcode search with the
    ''' current country and postcode and copies back the chosen postcode and town. Since every
    ''' postcode edit clears the town, each newly typed postcode leads here. Level 99 skips the
    ''' lookup.
    ''' </summary>
    Private Sub utePLZ_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles utePLZ.Validated
        Dim objGLPLZSuchen As GLPLZSuchen = Nothing

        Try
            If iBSEbene = 99 Then

            Else
                If utePLZ.Text.Trim <> "" AndAlso uteORT.Text.Trim = "" Then
                    objGLPLZSuchen = New GLPLZSuchen

                    objGLPLZSuchen.EinSuchArt = "SUCHEN"
                    objGLPLZSuchen.EinLKZ = ucboLKZ.Value
                    objGLPLZSuchen.EinPLZ = utePLZ.Text.TrimEnd

                    If objGLPLZSuchen.ShowDialog = Windows.Forms.DialogResult.OK Then
                        If objGLPLZSuchen.RueckdrGLPLZ IsNot Nothing Then
                            With objGLPLZSuchen.RueckdrGLPLZ
                                utePLZ.Text = iBSStr(.Item("PLZ")).TrimEnd
                                ' The town name is cut to what the editor accepts: with MaxLength
                                ' 30, a 40-character name keeps its first 30 characters.
                                uteORT.Text = Mid(iBSStr(.Item("NAME")).TrimEnd, 1, uteORT.MaxLength)
                            End With
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        Finally
            ' The dialog is closed and disposed in every case, whether a row was chosen, the
            ' dialog was cancelled or an error occurred.
            If objGLPLZSuchen IsNot Nothing Then
                objGLPLZSuchen.Close()
                objGLPLZSuchen.Dispose()
            End If
        End Try
    End Sub

    Private Sub utePLZ_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles utePLZ.ValueChanged
        Try
            ' Any postcode change makes the town stale, so it is cleared; code that sets both must
            ' set the postcode first.
            uteORT.Text = ""
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows only the ANREDE column, sorted ascending, and limits typed entries to 10 characters,
    ''' the same limit Pruefungen checks.
    ''' </summary>
    Private Sub ucboANREDE_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboANREDE.InitializeLayout
        e.Layout.ScrollBounds = ScrollBounds.ScrollToFill
        e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver

        e.Layout.Bands(0).ColHeadersVisible = False
        e.Layout.Bands(0).HeaderVisible = False
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed

        e.Layout.Bands(0).SortedColumns.Add("ANREDE", False)

        For Each column As UltraGridColumn In e.Layout.Bands(0).Columns
            Select Case column.Key.ToUpper
                Case "ANREDE"
                    column.Width = 1
                    column.MaxLength = 10
                    column.PerformAutoResize(PerformAutoSizeType.VisibleRows)
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                Case Else
                    column.Hidden = True
            End Select
        Next

        Dim intPosition As Integer = 0

        e.Layout.Bands(0).Columns("ANREDE").Header.VisiblePosition = intPosition : intPosition += 1
    End Sub

    ''' <summary>
    ''' Handles two edits in the group grid. Typing in a group's search cell hides every subgroup
    ''' whose description does not contain the text, ignoring case; an empty text shows all
    ''' subgroups again. Entering a quantity on a subgroup ticks that subgroup, so a quantity is
    ''' never left without its assignment.
    ''' </summary>
    Private Sub ugGruppen_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ugGruppen.CellChange
        Try
            If ugGruppen.ActiveRow IsNot Nothing Then
                If ugGruppen.ActiveRow.Band.Index = 0 AndAlso ugGruppen.ActiveCell.Column.Key.ToUpper = "XSUCHEN" Then
                    For Each uu_ugrGruppen As UltraGridRow In ugGruppen.ActiveRow.ChildBands(0).Rows
                        uu_ugrGruppen.Hidden = False

                        If Not iBSStr(uu_ugrGruppen.Cells("INHALT_BEZ").Value).ToUpper.Contains(iBSStr(ugGruppen.ActiveCell.Text).ToUpper) Then uu_ugrGruppen.Hidden = True
                    Next
                ElseIf ugGruppen.ActiveRow.Band.Index = 1 AndAlso ugGruppen.ActiveCell.Column.Key.ToUpper = "ANZAHL" Then
                    e.Cell.Row.Cells("IN_KLZW").Value = True
                End If
            End If
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lays out the two-level group grid: band 0 lists groups with a free search cell, band 1 lists
    ''' subgroups with the tick box, description and optional quantity. Only the tick box, the
    ''' quantity and the search cell can be edited, and nothing can be edited in read-only mode.
    ''' Rows can be neither added nor deleted.
    ''' </summary>
    Private Sub ugGruppen_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugGruppen.InitializeLayout
        Try
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBounds = ScrollBounds.ScrollToFill
            e.Layout.UseFixedHeaders = True
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowFilterMode = RowFilterMode.AllRowsInBand
            e.Layout.Override.HeaderClickAction = HeaderClickAction.SortSingle
            e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver
            e.Layout.Override.AllowAddNew = AllowAddNew.No
            e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
            If NurAnzeigen Then
                e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False
            Else
                e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.True
            End If
            e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
            e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.None

            e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
            e.Layout.Override.SelectTypeCell = SelectType.Single
            e.Layout.Override.SelectTypeCol = SelectType.None
            e.Layout.Override.SelectTypeRow = SelectType.Single

            e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed

            iBSuGrid_InitializeFilterRow(ugGruppen)

            ' XSUCHEN is an unbound column that only holds the search text for
            ' ugGruppen_CellChange; it is never saved.
            e.Layout.Bands(0).Columns.Add("XSUCHEN")

            ' Depending on the settings, groups with assignments can be sorted first, since True
            ' means descending; the description is always the next sort key.
            If EinPrgEinst.SortGruppen = "MIT_ZUORDNUNG" Then e.Layout.Bands(0).SortedColumns.Add("MIT_ZUORDNUNG", True)
            e.Layout.Bands(0).SortedColumns.Add("GRUPPEN_BEZ", False)
            e.Layout.Bands(0).ScrollTipField = "GRUPPEN_BEZ"
            e.Layout.Bands(0).ColHeadersVisible = False

            For Each column As UltraGridColumn In e.Layout.Bands(0).Columns
                ' Every column starts read-only; the cases below reopen only the columns meant for
                ' editing.
                column.CellActivation = Activation.NoEdit

                Select Case column.Key.ToLower
                    Case "gruppen_bez"
                        column.Header.Caption = ""
                        column.Width = 1
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.TextHAlign = HAlign.Left
                    Case "xsuchen"
                        column.Header.Caption = ""
                        column.Width = 100
                        column.MinWidth = column.Width
                        column.MaxWidth = column.Width
                        column.CellActivation = Activation.AllowEdit
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.TextHAlign = HAlign.Left
                    Case Else
                        column.Hidden = True
                End Select
            Next

            Dim intPosition As Integer = 0

            e.Layout.Bands(0).Columns("GRUPPEN_BEZ").Header.VisiblePosition = intPosition : intPosition += 1
            e.Layout.Bands(0).Columns("XSUCHEN").Header.VisiblePosition = intPosition : intPosition += 1
            e.Layout.Bands(1).Override.AllowColSizing = AllowColSizing.Synchronized
            ' Ticked subgroups are sorted first when the settings ask for it, followed by the
            ' description.
            If EinPrgEinst.SortUntergruppen = "IN_KLZW" Then e.Layout.Bands(1).SortedColumns.Add("IN_KLZW", True)
            e.Layout.Bands(1).SortedColumns.Add("INHALT_BEZ", False)
            e.Layout.Bands(1).ScrollTipField = "INHALT_BEZ"
            e.Layout.Bands(1).ColHeadersVisible = False

            For Each column As UltraGridColumn In e.Layout.Bands(1).Columns
                column.CellActivation = Activation.NoEdit
                column.TabStop = False

                Select Case column.Key.ToLower
                    Case "in_klzw"
                        column.Header.Caption = ""
                        column.Width = 25
                        column.MinWidth = column.Width
                        column.MaxWidth = column.Width
                        column.CellActivation = Activation.AllowEdit
                        column.TabStop = True
                        column.CellAppearance.TextHAlign = HAlign.Center
                        column.Header.Appearance.TextHAlign = HAlign.Center
                    Case "inhalt_bez"
                        column.Header.Caption = ""
                        column.Width = 1
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.TextHAlign = HAlign.Left
                    Case "anzahl"
                        ' The quantity column is shown only when the program variable
                        ' KundenKuerzel has this exact value; it is hidden for every other value.
                        If iBSVariable.GLDLLVar.KundenKuerzel <> "TELVOMEX+DALMEVIA" Then column.Hidden = True
                        column.Header.Caption = ""
                        column.Width = 50
                        ' The editor limits the quantity to 0 through 999 and accepts at most
                        ' three digits.
                        column.MinValue = 0
                        column.MaxValue = 999
                        column.MaskInput = "nnn"
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.MinWidth = column.Width
                        column.MaxWidth = column.Width
                        column.CellActivation = Activation.AllowEdit
                        column.TabStop = True
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.TextHAlign = HAlign.Left
                    Case Else
                        column.Hidden = True
                End Select
            Next

            intPosition = 0

            e.Layout.Bands(1).Columns("IN_KLZW").Header.VisiblePosition = intPosition : intPosition += 1
            e.Layout.Bands(1).Columns("INHALT_BEZ").Header.VisiblePosition = intPosition : intPosition += 1
            e.Layout.Bands(1).Columns("ANZAHL").Header.VisiblePosition = intPosition : intPosition += 1

            ' Translation runs last, after the grid's columns and captions are set.
            iBSTranslate.iBSTranslateGrid(ugGruppen)
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub
#End Region

End Class
