' Keeps the records of table GLZB for one firm and group key; each record has a number, a text and
' up to three tiers of days, percent, due-date rule and day of month. The form runs as a state
' machine on iBSEbene: 99 is search, 1 is browse (grid active, fields locked) and 2 is edit
' (iBSVariante neu or Edit). Ebene applies the controls for the current level, while the buttons,
' keys and ValueChanged events move between levels. dtHIZB holds the search result shown in the
' grid, and dtGLZB holds the one record loaded into the fields and written back through daGLZB.
' Both tables share one schema, and every read and write goes over cnnPGM, which Load opens and
' FormClosing closes, with saves and deletes each in their own transaction.
Imports telleRioProgVAR = GL.iBSVariable.GLDLLVar
Imports telleRioProgVARColor = GL.iBSVariable.GLDLLFarben
Imports System.Windows.Forms

Partial Public Class FIZAHLUNGSBED
    Inherits CYLARIA.ENTW.iBS.iBSForm
#Region "Variablen-Deklaration"
    ''' <summary>
    ''' Single connection for all commands and transactions; it must be open before InitPGM runs its
    ''' queries.
    ''' </summary>
    Private cnnPGM As New Odbc.OdbcConnection
    Public dsPGM As New DataSet
    ''' <summary>
    ''' Created per save or delete and attached to the adapter command that Update will use for that
    ''' row state.
    ''' </summary>
    Private transPGM As Odbc.OdbcTransaction

    ''' <summary>
    ''' The SelectCommand is replaced by every load (InitPGM, LadeHIZB, LeseGLZB); the insert,
    ''' update and delete commands are built once in InitPGM and kept.
    ''' </summary>
    Private daGLZB As New Odbc.OdbcDataAdapter
    ''' <summary>
    ''' Holds at most the record loaded by LeseGLZB plus any row added for a new record; this is the
    ''' table daGLZB.Update writes.
    ''' </summary>
    Private dtGLZB As New DataTable
    ''' <summary>
    ''' Current record; Nothing when LeseGLZB found no single match. Edit saves and deletes act on
    ''' it directly.
    ''' </summary>
    Private drGLZB As DataRow
    ''' <summary>
    ''' Grid source with the same columns as dtGLZB (cloned in InitPGM), refilled by LadeHIZB and
    ''' patched after each save or delete.
    ''' </summary>
    Private dtHIZB As New DataTable

    ''' <summary>
    ''' Firm key used in every GLZB read and write; InitPGM sets it to the current firm for group
    ''' "GLOBAL" and to 0 for any other group.
    ''' </summary>
    Dim FIGRP_ZB_FIRMA As Integer = GLDLLVar.Firma
    ''' <summary>
    ''' Group key used with FIGRP_ZB_FIRMA; stays "GLOBAL" unless the FISTAMM parameter row names a
    ''' group.
    ''' </summary>
    Dim FIGRP_ZB As String = "GLOBAL"

    ''' <summary>
    ''' While True, uFelder_ValueChanged ignores changes and Ebene skips setting focus in search
    ''' mode. It starts True so the setup in Load triggers nothing, and LeseGLZB sets it around its
    ''' own field filling.
    ''' </summary>
    Dim KeineEvents As Boolean = True
#End Region
    ''' <summary>
    ''' Keyboard shortcuts: F1 opens help for this form, F7/Esc act as btnEnde, F8 as btnSpeichern
    ''' (only at level 2 or 99), and Ctrl+N as btnNeu. Any key not handled here goes to the base
    ''' class.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.F1 Then
            Dim clsg As New telleRioGlobal
            clsg.HilfeAufrufen(GLDLLVar.Verfahren_HOME, Me.Name)
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            'ESC Beenden
            btnEnde.Focus()
            btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            'Speichern
            Select Case iBSEbene
                ' At level 1 F8 does nothing here and falls through to the base handler after the
                ' Select.
                Case 1 '× Nichts OK dann hier auch raus
                Case 2, 99
                    btnSpeichern.Focus()
                    btnSpeichern.PerformClick()
                    Return True
            End Select
        ElseIf keyData = Keys.Control + Keys.N Then
            'Neu
            btnNeu.Focus()
            btnNeu.PerformClick()
            Return True
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function
    ''' <summary>
    ''' Turns Enter into Tab so Enter moves to the next field, but only when the message's LParam
    ''' equals the one value checked below; any other Enter goes on to the base class.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        Try
            If keyData = Keys.Enter Then
                'Enter = TAB
                If CInt(msg.LParam) = 18612225 Then
                    System.Windows.Forms.SendKeys.Send("{TAB}")
                    Return True
                End If
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        Catch ex As Exception
            ' After an error the function returns False, its default value, so the key counts as
            ' not handled.
            Dim NeuError As New Fehlermeldung(New StackTrace, ex)
        End Try

    End Function
#Region "Ebene und Init"
    ''' <summary>
    ''' Sets buttons, menu items, toolbar items, grid and key field for the level in iBSEbene.
    ''' Callers set iBSEbene (and for a new record iBSVariante) first and then call this.
    ''' </summary>
    Private Sub Ebene()
        Try
            Select Case iBSEbene
                Case 1
                    ' Browse resets the variant, so the next entry into level 2 decides between
                    ' neu and Edit again.
                    iBSVariante = iBSEnumVariante.keine
                    ugAnzeige.Enabled = True
                    btnNeu.Enabled = True
                    tsmiMaskeNeuerSatz.Enabled = True
                    tsbNeu.Enabled = True
                    tsbLoeschen.Enabled = True
                    tsmiMaskeLoeschen.Enabled = True

                    btnSpeichern.Enabled = False
                    tsmiMaskeSpeichern.Enabled = False
                    tsbSpeichern.Enabled = False

                    uneZB.ReadOnly = True
                    btnEnde.Text = "Ende"
                    btnSpeichern.Text = "OK"

                Case 2
                    ' btnNeu sets neu before calling here; reaching level 2 from a field change at
                    ' level 1 finds keine and becomes Edit.
                    If iBSVariante = iBSEnumVariante.keine Then iBSVariante = iBSEnumVariante.Edit
                    btnNeu.Enabled = False
                    tsmiMaskeNeuerSatz.Enabled = False
                    tsbNeu.Enabled = False
                    ugAnzeige.Enabled = False

                    btnSpeichern.Enabled = True
                    tsmiMaskeSpeichern.Enabled = True
                    tsbSpeichern.Enabled = True

                    btnEnde.Text = "Abbruch"
                    btnSpeichern.Text = "OK"

                    ' The key field ZB is editable only for a new record, because in Edit the
                    ' loaded row's key is written back unchanged. Deleting is not offered for a
                    ' record not yet saved.
                    If iBSVariante = iBSEnumVariante.neu Then
                        tsbLoeschen.Enabled = False
                        tsmiMaskeLoeschen.Enabled = False
                        uneZB.ReadOnly = False
                        uneZB.Focus()
                    Else
                        tsbLoeschen.Enabled = True
                        tsmiMaskeLoeschen.Enabled = True
                        uneZB.ReadOnly = True
                    End If

                ' Search mode relabels the save button "Suchen", so F8 and the button run the
                ' search branch of btnSpeichern_Click.
                Case 99
                    iBSVariante = iBSEnumVariante.suchen
                    btnNeu.Enabled = False
                    tsbNeu.Enabled = False
                    tsmiMaskeNeuerSatz.Enabled = False
                    tsbSpeichern.Enabled = False
                    tsmiMaskeSpeichern.Enabled = False

                    btnSpeichern.Enabled = True
                    btnSpeichern.Text = "Suchen"
                    tsbLoeschen.Enabled = False
                    tsmiMaskeLoeschen.Enabled = False

                    btnEnde.Text = "Abbruch"
                    uneZB.ReadOnly = False

                    'Focus setzen
                    If KeineEvents Then
                    Else
                        uneZB.Select()
                    End If
            End Select
        Catch ex As Exception
            Dim NeuError As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub
    ''' <summary>
    ''' One-time setup called from Load: grid settings, the firm/group scope, the due-rule combos
    ''' and the GLZB adapter commands. It returns False on any error, and Load then closes the form.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Dim cmdPGM As Odbc.OdbcCommand = Nothing
        Try
            ugAnzeige.iBSFirma = GLDLLVar.Firma
            ugAnzeige.iBSBenutzer = GLDLLVar.Benutzer
            ugAnzeige.iBSProgramm = Me.Name.ToUpper
            ugAnzeige.iBSConnectionString = GLDLLVar.cnnStrgDBIBS

            'Für "Verwaltung Zahlungsbedingungen"
            cmdPGM = New Odbc.OdbcCommand
            cmdPGM.Connection = cnnPGM
            ' Reads this firm's parameter string; the items in it decide whether GLZB records are
            ' shared under a group instead of the firm.
            cmdPGM.CommandText = "SELECT DATEN FROM FISTAMM " & _
                                 "WHERE FIRMA = ? " & _
                                 "  AND IDENT = 'PARA' " & _
                                 "  AND SO_NR = 'FIGLOBAL' " & _
                                 "  AND BENUTZER = '*'"
            cmdPGM.CommandType = CommandType.Text
            cmdPGM.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GLDLLVar.Firma
            ' A group is taken only when item GLOBAL is "T" and item ZB is "G"; the group name
            ' comes from item ZB_GRP.
            Dim DatenStr As String = iBSStr(cmdPGM.ExecuteScalar)
            If GetItemID(DatenStr, "GLOBAL") = "T" AndAlso _
                GetItemID(DatenStr, "ZB") = "G" Then
                FIGRP_ZB = GetItemID(DatenStr, "ZB_GRP")
            End If

            ' Example: GLOBAL=T, ZB=G, ZB_GRP=NORD gives FIRMA 0 and GRP "NORD", and the caption
            ' "gültig für die Gruppe NORD". Without the parameters it stays GLOBAL with the
            ' current firm.
            If FIGRP_ZB = "GLOBAL" Then
                FIGRP_ZB_FIRMA = GLDLLVar.Firma
            Else
                FIGRP_ZB_FIRMA = 0
            End If
            If FIGRP_ZB_FIRMA = GLDLLVar.Firma AndAlso _
                FIGRP_ZB = "GLOBAL" Then
                grpZB.Text = "gültig für diese Firma"
            Else
                grpZB.Text = "gültig für die Gruppe " & FIGRP_ZB
            End If

            'UltraCombo füllen
            Dim dtFAELLIG As New DataTable
            dtFAELLIG.Columns.Add("FAELLIG", GetType(Integer))
            dtFAELLIG.Rows.Add(0)
            dtFAELLIG.Rows.Add(1)
            dtFAELLIG.Rows.Add(2)
            dtFAELLIG.Rows.Add(3)
            dtFAELLIG.Rows.Add(4)

            ucboFAELLIG1.DataSource = dtFAELLIG
            ucboFAELLIG1.DisplayMember = "FAELLIG"
            ucboFAELLIG1.ValueMember = "FAELLIG"

            ucboFAELLIG2.DataSource = dtFAELLIG
            ucboFAELLIG2.DisplayMember = "FAELLIG"
            ucboFAELLIG2.ValueMember = "FAELLIG"

            ucboFAELLIG3.DataSource = dtFAELLIG
            ucboFAELLIG3.DisplayMember = "FAELLIG"
            ucboFAELLIG3.ValueMember = "FAELLIG"

            cmdPGM.Dispose()

            'Verwalte GLZB
            cmdPGM = New Odbc.OdbcCommand
            cmdPGM.Connection = cnnPGM
            ' This select gives the command builder and dtGLZB the GLZB columns; dtHIZB is then
            ' cloned from that schema.
            cmdPGM.CommandText = "SELECT * FROM GLZB WHERE FIRMA = -1"
            cmdPGM.CommandType = CommandType.Text
            daGLZB.SelectCommand = cmdPGM

            ' The builder derives the insert, update and delete commands from the select's
            ' columns. They are fetched here once, so later changes of SelectCommand do not affect
            ' them.
            Dim cmbGLZB As New Odbc.OdbcCommandBuilder(daGLZB)
            daGLZB.DeleteCommand = cmbGLZB.GetDeleteCommand(True)
            daGLZB.InsertCommand = cmbGLZB.GetInsertCommand(True)
            daGLZB.UpdateCommand = cmbGLZB.GetUpdateCommand(True)

            daGLZB.Fill(dtGLZB)

            ' Clone copies the columns only, not rows, so the grid starts empty until the first
            ' search.
            dtHIZB = dtGLZB.Clone

            ' Binding the grid triggers ugAnzeige_InitializeLayout, which reads ucboFAELLIG1's
            ' rows; the combos are therefore bound above before this line.
            ugAnzeige.DataSource = dtHIZB

            Return True
        Catch ex As Exception
            Dim Fehler As New Fehlermeldung(New StackTrace, ex)
            Return False
        Finally
            If cmdPGM IsNot Nothing Then cmdPGM.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' "SUCHEN" colours the main panel with the search-field colour; any other argument passes
    ''' Nothing, which for the Color structure is Color.Empty.
    ''' </summary>
    Private Sub Init_Suchen(ByVal ue_Funktion As String)
        Try
            Dim backcolor As Color
            If ue_Funktion = "SUCHEN" Then
                backcolor = Color.FromName(GLDLLFarben.txtSuchFeld)
            Else
                backcolor = Nothing
            End If
            Farbe_ModAllg(panHauptBereich, backcolor)
        Catch ex As Exception
            Dim NeuError As New Fehlermeldung(New StackTrace, ex)
        End Try

    End Sub
#End Region
#Region "Laden"
    ''' <summary>
    ''' Runs the search: it refills dtHIZB with the GLZB rows of the current firm/group, narrowed by
    ''' the number and text typed into uneZB and uteBEZ. Errors leave the grid empty.
    ''' </summary>
    Private Sub LadeHIZB()
        Dim cmdPGM As Odbc.OdbcCommand = Nothing
        Dim strWhere As String = ""
        Try
            ' Rows are cleared first so the Fill below replaces the old result instead of adding
            ' to it.
            dtHIZB.Rows.Clear()

            cmdPGM = New Odbc.OdbcCommand
            cmdPGM.Connection = cnnPGM
            cmdPGM.CommandText = "SELECT * FROM GLZB WHERE FIRMA = ? " & _
                                 "  AND GRP = ?"

            cmdPGM.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = FIGRP_ZB_FIRMA
            cmdPGM.Parameters.Add("GRP", Odbc.OdbcType.Char).Value = FIGRP_ZB

            ' A number of 0 or less, or an empty field, adds no filter on ZB.
            If iBSInt(uneZB.Value) > 0 Then
                strWhere += " and ZB = ?"
                cmdPGM.Parameters.Add("ZB", Odbc.OdbcType.Int).Value = _
                    iBSInt(uneZB.Value)
            End If
            ' Example: number 12 and text "netto" give "... AND ZB = ? and UPPER(BEZ) LIKE ?" with
            ' values firm, group, 12 and "%NETTO%".
            If iBSStr(uteBEZ.Value).Trim <> "" Then
                strWhere += " and UPPER(BEZ) LIKE ?"
                cmdPGM.Parameters.Add("BEZ", Odbc.OdbcType.Char).Value = _
                    LikeWert(uteBEZ.Value.ToString.ToUpper.TrimEnd)
            End If

            cmdPGM.CommandText += strWhere
            cmdPGM.CommandType = CommandType.Text
            daGLZB.SelectCommand = cmdPGM
            daGLZB.Fill(dtHIZB)

        Catch ex As Exception
            Dim NeuError As New Fehlermeldung(New StackTrace, ex)
        Finally
            If cmdPGM IsNot Nothing Then cmdPGM.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Loads one record by key into dtGLZB and the edit fields, with ZB events muted. When no
    ''' single row matches (ue_ZB 0 is used for this), drGLZB becomes Nothing and all fields are
    ''' cleared. Returns False only on an error.
    ''' </summary>
    Private Function LeseGLZB(ByVal ue_ZB As Integer) As Boolean
        Dim cmdPGM As Odbc.OdbcCommand = Nothing
        Try
            dtGLZB.Rows.Clear()

            cmdPGM = New Odbc.OdbcCommand
            cmdPGM.Connection = cnnPGM
            cmdPGM.CommandText = "SELECT * FROM GLZB WHERE FIRMA = ? " & _
                                 "  AND GRP = ? " & _
                                 "  AND ZB = ?"
            cmdPGM.CommandType = CommandType.Text
            cmdPGM.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = FIGRP_ZB_FIRMA
            cmdPGM.Parameters.Add("GRP", Odbc.OdbcType.Char).Value = FIGRP_ZB
            cmdPGM.Parameters.Add("ZB", Odbc.OdbcType.Int).Value = ue_ZB
            daGLZB.SelectCommand = cmdPGM

            daGLZB.Fill(dtGLZB)
            ' Filling the fields raises ValueChanged; with this flag set, uFelder_ValueChanged
            ' does not take the filling for a user edit.
            KeineEvents = True
            If dtGLZB.Rows.Count = 1 Then
                drGLZB = dtGLZB.Rows(0)
            Else
                drGLZB = Nothing
            End If

            If drGLZB IsNot Nothing Then
                uneZB.Value = iBSInt(drGLZB.Item("ZB"))
                uteBEZ.Text = iBSStr(drGLZB.Item("BEZ")).TrimEnd

                ' Integer fields show 0 or NULL as blank, percent fields show 0 (see DB2UNEInteger
                ' and DB2UNEDouble).
                DB2UNEInteger(drGLZB, "TAGE1", uneTAGE1)
                DB2UNEDouble(drGLZB, "PROZ1", unePROZ1)
                ' The rule codes go straight to the combos, so a stored code 3 selects the row
                ' "Rund.auf angegeb. Tag d. Monats".
                ucboFAELLIG1.Value = iBSInt(drGLZB.Item("FAELLIG1"))
                DB2UNEInteger(drGLZB, "TAG_MONAT1", uneTAG_MONAT1)
                DB2UNEInteger(drGLZB, "TAGE2", uneTAGE2)
                DB2UNEDouble(drGLZB, "PROZ2", unePROZ2)
                ucboFAELLIG2.Value = iBSInt(drGLZB.Item("FAELLIG2"))
                DB2UNEInteger(drGLZB, "TAG_MONAT2", uneTAG_MONAT2)
                DB2UNEInteger(drGLZB, "TAGE3", uneTAGE3)
                DB2UNEDouble(drGLZB, "PROZ3", unePROZ3)
                ucboFAELLIG3.Value = iBSInt(drGLZB.Item("FAELLIG3"))
                DB2UNEInteger(drGLZB, "TAG_MONAT3", uneTAG_MONAT3)
                uteZUTEXT.Text = iBSStr(drGLZB.Item("ZUTEXT")).TrimEnd
            Else
                uneZB.Value = Nothing
                uteBEZ.Value = Nothing
                uneTAGE1.Value = Nothing
                unePROZ1.Value = Nothing
                ' Combos get code 0 rather than blank, so a cleared form shows the first rule.
                ucboFAELLIG1.Value = 0
                uneTAG_MONAT1.Value = Nothing
                uneTAGE2.Value = Nothing
                unePROZ2.Value = Nothing
                ucboFAELLIG2.Value = 0
                uneTAG_MONAT2.Value = Nothing
                uneTAGE3.Value = Nothing
                unePROZ3.Value = Nothing
                ucboFAELLIG3.Value = 0
                uneTAG_MONAT3.Value = Nothing
                uteZUTEXT.Value = Nothing
            End If
            KeineEvents = False
            Return True
        Catch ex As Exception
            Dim NeuError As New Fehlermeldung(New StackTrace, ex)
            Return False
        Finally
            dtGLZB.DefaultView.RowFilter = ""
            If cmdPGM IsNot Nothing Then cmdPGM.Dispose()
        End Try
    End Function

#End Region
#Region "Pruefungen"
    ''' <summary>
    ''' Turns user wildcards "*" into SQL "%"; text without any wildcard is wrapped for a contains
    ''' match. Example: "NET*" gives "NET%", "NETTO" gives "%NETTO%".
    ''' </summary>
    Private Function LikeWert(ByVal ue_Wert As String) As String
        ue_Wert = ue_Wert.Replace("*", "%")
        If InStr(ue_Wert, "%") > 0 Then
            Return ue_Wert
        Else
            Return "%" & ue_Wert & "%"
        End If
    End Function
    ''' <summary>
    ''' Checks the edit fields before saving; the first failed check shows its message, focuses that
    ''' field and returns False. Only tier 1 days and percent are required.
    ''' </summary>
    Private Function Pruefungen() As Boolean
        Try
            ' Example: an empty or zero number fails here before anything else is checked.
            If iBSLng(uneZB.Value) <= 0 Then
                MessageBox.Show("Bitte eine Zahlungsbedingung eingeben", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                uneZB.Focus()
                Return False
            End If
            If iBSStr(uteBEZ.Text).Trim = "" Then
                MessageBox.Show("Bitte eine Bezeichnung eingeben", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                uteBEZ.Focus()
                Return False
            End If

            ' This checks for a value, not for a nonzero one, so 0 days passes.
            If uneTAGE1.Value Is Nothing Then
                MessageBox.Show("Bitte 'Tage 1' eingeben", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                uneTAGE1.Focus()
                Return False
            End If
            If unePROZ1.Value Is Nothing Then
                MessageBox.Show("Bitte 'Prozent 1' eingeben", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                unePROZ1.Focus()
                Return False
            End If

            ' Rule codes 3 and 4 round to a given day of the month, so they need a day of at least
            ' 1; codes 0 to 2 ignore that field.
            If iBSInt(ucboFAELLIG1.Value) >= 3 Then
                If iBSInt(uneTAG_MONAT1.Value) < 1 Then
                    MessageBox.Show("Bitte 'Tag des Monats 1' eingeben", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    uneTAG_MONAT1.Focus()
                    Return False
                End If
            End If
            If iBSInt(ucboFAELLIG2.Value) >= 3 Then
                If iBSInt(uneTAG_MONAT2.Value) < 1 Then
                    MessageBox.Show("Bitte 'Tag des Monats 2' eingeben", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    uneTAG_MONAT2.Focus()
                    Return False
                End If
            End If
            If iBSInt(ucboFAELLIG3.Value) >= 3 Then
                If iBSInt(uneTAG_MONAT3.Value) < 1 Then
                    MessageBox.Show("Bitte 'Tag des Monats 3' eingeben", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    uneTAG_MONAT3.Focus()
                    Return False
                End If
            End If

            Return True


        Catch ex As Exception
            Dim NeuError As New Fehlermeldung(New StackTrace, ex)
            Return False
        End Try
    End Function

#End Region
#Region "Schreibe"
    ''' <summary>
    ''' Puts the field values into drGLZB (a new row for neu, the loaded row for Edit) and writes
    ''' dtGLZB inside transPGM. It must be called after BeginTransaction and after LeseGLZB has set
    ''' drGLZB for Edit. Any other variant writes nothing and returns True. On False the caller
    ''' rolls back and rejects the changes.
    ''' </summary>
    Private Function SchreibeGLZB(ByVal ue_ZB As Integer) As Boolean
        ' One timestamp for the whole save, so on insert DAT_ANL and DAT_AEND are equal.
        Dim ZeitMarke As Date = GLModule.ZeitMarke()

        Try
            'Insert oder Update?
            If iBSVariante = iBSEnumVariante.neu Then
                ' The transaction goes only on the command that this row's state will use during
                ' Update.
                daGLZB.InsertCommand.Transaction = transPGM
                drGLZB = dtGLZB.NewRow
                ' The key comes from the scope fields and the ZB number, which is editable only in
                ' neu mode.
                drGLZB("FIRMA") = FIGRP_ZB_FIRMA
                drGLZB("GRP") = FIGRP_ZB
                drGLZB("ZB") = ue_ZB
                dtGLZB.Rows.Add(drGLZB)
            ElseIf iBSVariante = iBSEnumVariante.Edit Then
                daGLZB.UpdateCommand.Transaction = transPGM
            Else
                Return True
            End If

            UTE2DBString(drGLZB, "BEZ", uteBEZ)
            ' A False flag writes the given 0 for a blank or zero field, a True flag writes NULL.
            ' Example: blank TAGE2 stores NULL, blank PROZ2 stores 0.
            UNE2DBInteger(drGLZB, "TAGE1", uneTAGE1, False, 0)
            UNE2DBDouble(drGLZB, "PROZ1", unePROZ1, False, 0)
            drGLZB.Item("FAELLIG1") = iBSInt(ucboFAELLIG1.Value)
            UNE2DBInteger(drGLZB, "TAG_MONAT1", uneTAG_MONAT1, True, 0)
            UNE2DBInteger(drGLZB, "TAGE2", uneTAGE2, True, 0)
            UNE2DBDouble(drGLZB, "PROZ2", unePROZ2, False, 0)
            drGLZB.Item("FAELLIG2") = iBSInt(ucboFAELLIG2.Value)
            UNE2DBInteger(drGLZB, "TAG_MONAT2", uneTAG_MONAT2, True, 0)
            UNE2DBInteger(drGLZB, "TAGE3", uneTAGE3, True, 0)
            UNE2DBDouble(drGLZB, "PROZ3", unePROZ3, False, 0)
            drGLZB.Item("FAELLIG3") = iBSInt(ucboFAELLIG3.Value)
            UNE2DBInteger(drGLZB, "TAG_MONAT3", uneTAG_MONAT3, True, 0)
            UTE2DBString(drGLZB, "ZUTEXT", uteZUTEXT)

            'Tabellen-Verwaltung
            If iBSVariante = iBSEnumVariante.neu Then
                drGLZB.Item("DAT_ANL") = ZeitMarke
                drGLZB.Item("USER_ANL") = GLDLLVar.Benutzer
                drGLZB.Item("DAT_AEND") = ZeitMarke
                drGLZB.Item("USER_AEND") = GLDLLVar.Benutzer
            ElseIf iBSVariante = iBSEnumVariante.Edit Then
                drGLZB.Item("DAT_AEND") = ZeitMarke
                drGLZB.Item("USER_AEND") = GLDLLVar.Benutzer
            End If
        Catch ex As Exception
            Dim NeuError As New Fehlermeldung(New StackTrace, ex)
            Return False
        End Try

        Try
            ' Called before Update while dtGLZB's rows still carry their Added/Modified state,
            ' which Update resets by accepting the changes.
            SchreibeGLTABCHANGE(FIGRP_ZB_FIRMA, GLDLLVar.Benutzer, Me.Name, "GLZB", dtGLZB, transPGM)
            daGLZB.Update(dtGLZB)
            Return True
        Catch exOdbc As Odbc.OdbcException
            ' ODBC native error 1 is shown as "already exists"; any other ODBC error shows its
            ' text. Both return False.
            If exOdbc.Errors(0).NativeError = 1 Then
                System.Windows.Forms.MessageBox.Show("Fehler beim Speichern des Satzes [Satz ist bereits vorhanden]", Me.Text, System.Windows.Forms.MessageBoxButtons.OK)
                Return False
            End If
            System.Windows.Forms.MessageBox.Show("Fehler beim Speichern des Satzes [" & exOdbc.Message.ToString & "]", Me.Text, System.Windows.Forms.MessageBoxButtons.OK)
            Return False
        Catch exOle As Exception
            System.Windows.Forms.MessageBox.Show("Fehler beim Speichern des Satzes[" & exOle.Message.ToString & "]", Me.Text, System.Windows.Forms.MessageBoxButtons.OK)
            Return False
        End Try
    End Function
#End Region

#Region "Daten"
    ''' <summary>
    ''' Copies a field into a combo; an empty or NULL field (empty string) sets Nothing.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)
        Try
            If ue_dr(ue_FeldName).ToString <> "" Then
                ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
            Else
                ue_UCBO.Value = Nothing
            End If

        Catch ex As Exception
            Dim NeuError As New Fehlermeldung(New StackTrace, ex)
        End Try


    End Sub
    ''' <summary>
    ''' NULL and 0 both show as 0, unlike the integer variant, which leaves the editor blank.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        Try
            If ue_dr(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = 0
            End If

        Catch ex As Exception
            Dim NeuError As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub
    ''' <summary>
    ''' NULL and 0 both give a blank editor. Example: TAGE2 stored as 0 or NULL shows empty.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        Try
            If ue_dr(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CInt(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If

        Catch ex As Exception
            Dim NeuError As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same as DB2UNEInteger but converts via iBSLng.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        Try
            If ue_dr(ue_FeldName).ToString <> "" AndAlso iBSLng(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = iBSLng(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If

        Catch ex As Exception
            Dim NeuError As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the combo value; when it is Nothing, writes NULL or the default depending on
    ''' ue_DBNull. Unlike the editor variants, 0 is written as 0.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        Try
            If ue_UCBO.Value IsNot Nothing Then
                ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
            ElseIf ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If

        Catch ex As Exception
            Dim NeuError As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Zero counts as empty here, so a 0 with ue_DBNull True becomes NULL, and with False becomes
    ''' ue_Wert.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        Try
            If ue_UNE.Value IsNot Nothing AndAlso _
                ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
                ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
            ElseIf ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If

        Catch ex As Exception
            Dim NeuError As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Zero is tested via CDbl and stored via CInt, which rounds halves to the nearest even number.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        Try
            If ue_UNE.Value IsNot Nothing AndAlso _
                ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
                ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
            ElseIf ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If

        Catch ex As Exception
            Dim NeuError As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Long version of UNE2DBInteger; both the test and the stored value go through iBSLng.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        Try
            If ue_UNE.Value IsNot Nothing AndAlso _
                ue_UNE.Value.ToString <> "" AndAlso iBSLng(ue_UNE.Value) <> 0 Then
                ue_dr(ue_FeldName) = iBSLng(ue_UNE.Value)
            ElseIf ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If

        Catch ex As Exception
            Dim NeuError As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Blank or whitespace text becomes NULL; otherwise trailing spaces are cut and leading ones
    ''' kept.
    ''' </summary>
    Private Sub UOS2DBString(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UOS As CYLARIA.ENTW.iBS.iBSuOptionSet)
        Try
            If iBSStr(ue_UOS.Value).Trim <> "" Then
                ue_dr(ue_FeldName) = iBSStr(ue_UOS.Value).TrimEnd
            Else
                ue_dr(ue_FeldName) = DBNull.Value
            End If

        Catch ex As Exception
            Dim NeuError As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same rule as UOS2DBString, reading the editor's Text.
    ''' </summary>
    Private Sub UTE2DBString(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UTE As CYLARIA.ENTW.iBS.iBSuTextEditor)
        Try
            If iBSStr(ue_UTE.Text).Trim <> "" Then
                ue_dr(ue_FeldName) = iBSStr(ue_UTE.Text).TrimEnd
            Else
                ue_dr(ue_FeldName) = DBNull.Value
            End If

        Catch ex As Exception
            Dim NeuError As New Fehlermeldung(New StackTrace, ex)
        End Try


    End Sub

#End Region


    'Event Handles
    Private Sub FIZAHLUNGSBED_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Bugfix Shift-Alt-F7 in MDI -Child
        If GLDLLVar.MitMenueProgramm = True Then
            ' MDI children from the menu program use the stored start position.
            Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
        End If

        ' Example: firm 7 prefixes the title with "Firma 007 : ".
        Me.Text = "Firma " & Format(GLDLLVar.Firma, "000") & " : " & Me.Text

        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnSpeichern, "F8")

        cnnPGM.ConnectionString = GLDLLVar.cnnStrgDBIBS
        ' Opened before InitPGM because the setup queries run on this connection.
        cnnPGM.Open()

        'Programm initialisieren
        If InitPGM() = False Then
            Me.Close()
            Return
        End If

        iBSTranslateControl(Me)

        ' Startup runs an empty search: the 99 branch of btnSpeichern_Click loads all records of
        ' the scope, switches to level 1 and activates the first grid row.
        iBSEbene = 99
        btnSpeichern.PerformClick()

        ' Set last so user edits are handled from here on, whatever the startup steps left in the
        ' flag.
        KeineEvents = False

    End Sub
    ''' <summary>
    ''' Non-modal instances report their end through myPGMEnde with the form name; the connection is
    ''' closed in every case.
    ''' </summary>
    Private Sub FIZAHLUNGSBED_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing


        If Not Me.Modal Then
            If myPGMEnde IsNot Nothing Then myPGMEnde.Invoke(Me.Name)
        End If
        cnnPGM.Close()
    End Sub
    Private Sub tsmiHilfeInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiHilfeInfo.Click

    End Sub
    ''' <summary>
    ''' Menu and toolbar entries below only forward to the buttons, so each action has one handler.
    ''' </summary>
    Private Sub tsmiMaskeNeuerSatz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeNeuerSatz.Click
        btnNeu.PerformClick()
    End Sub
    Private Sub tsmiMaskeSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeSpeichern.Click
        btnSpeichern.PerformClick()

    End Sub
    Private Sub tsmiDateiBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeBeenden.Click
        Me.btnEnde.PerformClick()
    End Sub
    Private Sub tsmiHilfeHilfe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiHilfeHilfe.Click
        ' The simulated F1 ends in ProcessDialogKey's help branch.
        System.Windows.Forms.SendKeys.Send("{F1}")

    End Sub


    Private Sub tsbHardCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub
    Private Sub tsbEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEnde.Click
        Me.btnEnde.PerformClick()
    End Sub
    Private Sub tsbNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNeu.Click
        Me.btnNeu.PerformClick()
    End Sub
    Private Sub tsbEnde_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEnde.MouseEnter
        ' The tooltip follows the button caption, which Ebene switches between "Ende" and
        ' "Abbruch".
        tsbEnde.ToolTipText = btnEnde.Text
    End Sub
    Private Sub tsbSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSpeichern.Click
        Me.btnSpeichern.PerformClick()
    End Sub
    Private Sub tsbSpeichern_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSpeichern.MouseEnter
        ' The caption here is "OK" or "Suchen" depending on the level.
        tsbSpeichern.ToolTipText = btnSpeichern.Text
    End Sub

    ''' <summary>
    ''' Loads the activated row's record, but only at level 1 and not for the filter row; at levels
    ''' 2 and 99 activation changes nothing. btnSpeichern_Click relies on that early return while it
    ''' reselects rows.
    ''' </summary>
    Private Sub ugAnzeige_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ugAnzeige.AfterRowActivate
        If iBSEbene > 1 OrElse ugAnzeige.ActiveRow.IsFilterRow Then
            Return
        End If
        Try
            ' LeseGLZB reads from the database instead of using the grid row, so the fields show
            ' the stored values.
            LeseGLZB(iBSInt(ugAnzeige.ActiveRow.Cells("ZB").Value))
            iBSEbene = 1
            Ebene()
        Catch ex As Exception
            Dim NeuError As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub
    ''' <summary>
    ''' The column chooser never opens: the header button constructs a Loesche_alle_Filter for the
    ''' grid and the chooser is cancelled. Errors are ignored.
    ''' </summary>
    Private Sub ugAnzeige_BeforeColumnChooserDisplayed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeColumnChooserDisplayedEventArgs) Handles ugAnzeige.BeforeColumnChooserDisplayed
        Try
            Dim autofilter As New Loesche_alle_Filter(ugAnzeige)
            e.Cancel = True
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Sets the grid's defaults: titles, widths, alignment, visible order and rule texts. A saved
    ''' layout is applied afterwards, and the translation comes last.
    ''' </summary>
    Private Sub ugAnzeige_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugAnzeige.InitializeLayout
        Dim ugAnz As CYLARIA.ENTW.iBS.iBSuGrid = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        e.Layout.UseFixedHeaders = True
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
        e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
        e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        e.Layout.Bands(0).SortedColumns.Add("ZB", False)
        Fibu_iBSuGrid_InitializeFarben(ugAnz)
        iBSuGrid_InitializeFilterRow(ugAnz)
        ' Rule texts are taken from ucboFAELLIG1's rows, whose cell Text already shows the combo's
        ' display text, so the grid matches the combos.
        Dim vlstFAELLIG As New Infragistics.Win.ValueList
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In ucboFAELLIG1.Rows
            vlstFAELLIG.ValueListItems.Add(iBSInt(row.Cells("FAELLIG").Value), iBSStr(row.Cells("FAELLIG").Text))
        Next
        Dim LastBand As Integer = 0
        For Each layoutColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            Select Case layoutColumn.Key.ToLower
                Case "zb"
                    layoutColumn.Header.Caption = "ZB"
                    layoutColumn.Width = 50
                    layoutColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                    layoutColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    layoutColumn.Header.ToolTipText = "Zahlungsbedingung"
                Case "bez"
                    layoutColumn.Header.Caption = "Bezeichnung"
                    layoutColumn.Width = 250
                    layoutColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    layoutColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                ' String ranges match the tier columns by key; the last character of the key gives
                ' the tier digit for the caption.
                Case "tage1" To "tage3"
                    layoutColumn.Header.Caption = "Tage " & Strings.Right(layoutColumn.Key, 1)
                    layoutColumn.Width = 60
                    layoutColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                    layoutColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                Case "proz1" To "proz3"
                    layoutColumn.Header.Caption = "Prozent " & Strings.Right(layoutColumn.Key, 1)
                    layoutColumn.Width = 60
                    layoutColumn.Format = "N2"
                    layoutColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                    layoutColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                Case "faellig1" To "faellig3"
                    layoutColumn.Header.Caption = "Errechnung Fälligkeit " & Strings.Right(layoutColumn.Key, 1)
                    layoutColumn.Width = 150
                    layoutColumn.ValueList = vlstFAELLIG
                    layoutColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    layoutColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                Case "tag_monat1" To "tag_monat3"
                    layoutColumn.Header.Caption = "Tag des Monats " & Strings.Right(layoutColumn.Key, 1)
                    layoutColumn.Width = 60
                    layoutColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                    layoutColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                ' All columns not listed above are hidden and kept out of the column chooser.
                Case Else
                    layoutColumn.Hidden = True
                    layoutColumn.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
            End Select
        Next
        ' Visible order is ZB, BEZ, then per tier TAGE, PROZ, FAELLIG, TAG_MONAT; tier 2 takes
        ' positions 6 to 9.
        LastBand = 0
        e.Layout.Bands(0).Columns("ZB").Header.VisiblePosition = LastBand : LastBand += 1
        e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = LastBand : LastBand += 1
        For n As Integer = 1 To 3
            e.Layout.Bands(0).Columns("TAGE" & n.ToString("0")).Header.VisiblePosition = LastBand : LastBand += 1
            e.Layout.Bands(0).Columns("PROZ" & n.ToString("0")).Header.VisiblePosition = LastBand : LastBand += 1
            e.Layout.Bands(0).Columns("FAELLIG" & n.ToString("0")).Header.VisiblePosition = LastBand : LastBand += 1
            e.Layout.Bands(0).Columns("TAG_MONAT" & n.ToString("0")).Header.VisiblePosition = LastBand : LastBand += 1
        Next

        ' A stored user layout is loaded after the defaults, so it overrides them.
        If ugAnzeige.iBSLayoutVerwalten Then
            ugAnzeige.iBSLayoutLaden()
        End If
        iBSTranslateGrid(ugAnz)
    End Sub
    ''' <summary>
    ''' Level 1 closes the form. Level 2 drops the edit by reloading the active grid row (or
    ''' clearing with 0 when none is active, as after btnNeu). Level 99 leaves the search. Both go
    ''' back to level 1.
    ''' </summary>
    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        Dim ZB As Integer = 0
        Try
            Select Case iBSEbene
                Case 1
                    Me.Close()
                ' Reloading from the database discards the typed values; nothing was written,
                ' since saving only happens in btnSpeichern_Click.
                Case 2
                    If ugAnzeige.ActiveRow IsNot Nothing Then
                        ZB = iBSInt(ugAnzeige.ActiveRow.Cells("ZB").Value)
                    End If
                    LeseGLZB(ZB)

                    iBSEbene = 1
                    Ebene()
                Case 99
                    Init_Suchen("ABBRUCH")
                    iBSEbene = 1
                    Ebene()
                    If ugAnzeige.ActiveRow IsNot Nothing Then
                        ZB = iBSInt(ugAnzeige.ActiveRow.Cells("ZB").Value)
                    End If
                    LeseGLZB(ZB)
            End Select

        Catch ex As Exception
            Dim NeuError As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Starts a new record: the variant is set to neu before Ebene so level 2 unlocks the number
    ''' field. The grid selection is cleared and the fields emptied.
    ''' </summary>
    Private Sub btnNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeu.Click
        Try
            iBSVariante = iBSEnumVariante.neu
            ' Without an active row, a later cancel in btnEnde_Click clears the form instead of
            ' reloading a record.
            ugAnzeige.ActiveRow = Nothing
            ugAnzeige.Selected.Rows.Clear()

            uneZB.Value = Nothing
            uteBEZ.Value = Nothing
            uneTAGE1.Value = Nothing
            unePROZ1.Value = Nothing
            ucboFAELLIG1.Value = 0
            uneTAG_MONAT1.Value = Nothing
            uneTAGE2.Value = Nothing
            unePROZ2.Value = Nothing
            ucboFAELLIG2.Value = 0
            uneTAG_MONAT2.Value = Nothing
            uneTAGE3.Value = Nothing
            unePROZ3.Value = Nothing
            ucboFAELLIG3.Value = 0
            uneTAG_MONAT3.Value = Nothing
            uteZUTEXT.Value = Nothing

            iBSEbene = 2
            Ebene()

            uneZB.Focus()

        Catch ex As Exception
            Dim NeuError As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reacts to user edits at level 1. When a record is shown, the first change switches to level
    ''' 2 in Edit mode; without a record the change is undone by clearing the sender. At level 2 and
    ''' at level 99 (both at least 2) the handler returns at once.
    ''' </summary>
    Private Sub uFelder_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneZB.ValueChanged, _
        uteBEZ.ValueChanged, _
        uneTAGE1.ValueChanged, _
        uneTAGE2.ValueChanged, _
        uneTAGE3.ValueChanged, _
        unePROZ1.ValueChanged, _
        unePROZ2.ValueChanged, _
        unePROZ3.ValueChanged, _
        uneTAG_MONAT1.ValueChanged, _
        uneTAG_MONAT2.ValueChanged, _
        uneTAG_MONAT3.ValueChanged, _
        uteZUTEXT.ValueChanged, _
        ucboFAELLIG1.ValueChanged, _
        ucboFAELLIG2.ValueChanged, _
        ucboFAELLIG3.ValueChanged
        If KeineEvents Then
            Return
        End If
        Dim ActiveEdit As CYLARIA.ENTW.iBS.iBSuNumericEditor = Nothing
        Try
            ' Edits while editing or searching need no reaction.
            If iBSEbene >= 2 Then Return

            ' Example: record 12 is shown and the user changes Tage 1; the form goes to level 2
            ' and the change stays.
            If iBSInt(uneZB.Value) > 0 Then
                iBSEbene = 2
                Ebene()
                If TypeOf sender Is CYLARIA.ENTW.iBS.iBSuNumericEditor Then
                    ActiveEdit = CType(sender, CYLARIA.ENTW.iBS.iBSuNumericEditor)
                End If

                Return

            End If

            ' No record is loaded, so the typed value is removed again according to the control
            ' type.
            If TypeOf sender Is CYLARIA.ENTW.iBS.iBSuNumericEditor Then
                ActiveEdit = CType(sender, CYLARIA.ENTW.iBS.iBSuNumericEditor)
                ActiveEdit.Text = Nothing
            ElseIf TypeOf sender Is CYLARIA.ENTW.iBS.iBSuTextEditor Then
                Dim ActiveText As CYLARIA.ENTW.iBS.iBSuTextEditor = CType(sender, CYLARIA.ENTW.iBS.iBSuTextEditor)
                ActiveText.Text = ""
            ElseIf TypeOf sender Is CYLARIA.ENTW.iBS.iBSuDateTimeEditor Then
                Dim tdt As CYLARIA.ENTW.iBS.iBSuDateTimeEditor = CType(sender, CYLARIA.ENTW.iBS.iBSuDateTimeEditor)
                tdt.Value = Nothing
            ElseIf TypeOf sender Is CYLARIA.ENTW.iBS.iBSuOptionSet Then
                Dim Ops As CYLARIA.ENTW.iBS.iBSuOptionSet = CType(sender, CYLARIA.ENTW.iBS.iBSuOptionSet)
                Ops.Value = Nothing
            ElseIf TypeOf sender Is CYLARIA.ENTW.iBS.iBSuCombo Then
                Dim ucbo As CYLARIA.ENTW.iBS.iBSuCombo = CType(sender, CYLARIA.ENTW.iBS.iBSuCombo)
                ucbo.Value = Nothing
            End If

        Catch ex As Exception
            Dim NeuError As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub
    ''' <summary>
    ''' At level 2 it checks, saves in a transaction, updates the grid copy and reloads the record.
    ''' At level 99 it runs the search. At level 1 it does nothing. The wait cursor is reset in
    ''' Finally, also after the early returns.
    ''' </summary>
    Private Sub btnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click
        Dim dr As DataRow = Nothing

        Dim bolError As Boolean = True
        Dim ZB As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            If iBSEbene = 2 Then
                'Neuanlage, Änderung
                If iBSVariante = iBSEnumVariante.neu OrElse _
                    iBSVariante = iBSEnumVariante.Edit Then
                    ' Checks run before the transaction, so a failed check leaves nothing open.
                    If Pruefungen() = False Then Return

                    transPGM = cnnPGM.BeginTransaction()
                    If SchreibeGLZB(iBSInt(uneZB.Value)) = False Then
                        transPGM.Rollback()
                        ' Drops the added row, or restores the changed one, so a retry writes
                        ' only what the form holds then.
                        dtGLZB.RejectChanges()
                        uneZB.Focus()
                        Return
                    End If
                    ' Commit only after SchreibeGLZB returned True; dtGLZB's changes are accepted
                    ' by then.
                    transPGM.Commit()

                    If bolError Then
                        If iBSVariante = iBSEnumVariante.neu Then
                            'DataRow anlegen
                            dr = dtHIZB.NewRow
                            dr("ZB") = iBSInt(drGLZB("ZB"))

                            dtHIZB.Rows.Add(dr)
                            'Sortierung
                            ugAnzeige.DisplayLayout.Bands(0).SortedColumns.RefreshSort(False)
                        ElseIf iBSVariante = iBSEnumVariante.Edit Then
                            'DataRow suchen
                            For r As Integer = 0 To dtHIZB.Rows.Count - 1 Step 1
                                If iBSInt(dtHIZB.Rows(r).Item("ZB")) = iBSInt(uneZB.Value) Then
                                    dr = dtHIZB.Rows(r)
                                    Exit For
                                End If
                            Next
                        End If
                        For Each dc As DataColumn In dtHIZB.Columns
                            ' Copies every shared column, so the grid shows the saved values,
                            ' timestamps included.
                            If dtGLZB.Columns.Contains(dc.ColumnName) Then
                                dr(dc.ColumnName) = drGLZB(dc.ColumnName)
                            End If
                        Next

                    Else
                        MessageBox.Show("Der Satz wurde nicht gespeichert. Bitte wiederholen Sie den Vorgang", Me.Text, MessageBoxButtons.OK)
                    End If
                Else
                    MessageBox.Show("Ungültige Funktion", Me.Text, MessageBoxButtons.OK)
                End If

                ' Reselecting the saved row happens while iBSEbene is still 2, so AfterRowActivate
                ' returns early; the record is therefore reread explicitly below.
                ugAnzeige.ActiveRow = Nothing
                ugAnzeige.Selected.Rows.Clear()
                For r As Integer = 0 To ugAnzeige.Rows.Count - 1 Step 1
                    If iBSInt(ugAnzeige.Rows(r).Cells("ZB").Value) = iBSInt(uneZB.Value) Then
                        ugAnzeige.Rows(r).Activated = True
                        ugAnzeige.ActiveRow.Selected = True
                        Exit For
                    End If
                Next

                If iBSVariante = iBSEnumVariante.Edit OrElse _
                    iBSVariante = iBSEnumVariante.neu Then
                    LeseGLZB(iBSInt(uneZB.Value))
                End If
                iBSEbene = 1
                Ebene()
                uneZB.Focus()

            ElseIf iBSEbene = 99 Then
                ' Search: loads the matches, removes the search colour and goes to level 1. The
                ' first row is then activated, which at level 1 makes AfterRowActivate load that
                ' record.
                LadeHIZB()
                Init_Suchen("ABBRUCH")
                iBSEbene = 1
                Ebene()

                If ugAnzeige.Rows.Count > 0 Then
                    ugAnzeige.DisplayLayout.Bands(0).SortedColumns.RefreshSort(False)
                    ugAnzeige.Rows(0).Activate()
                    ugAnzeige.ActiveRow.Selected = True
                End If

            End If
        Catch ex As Exception
            Dim NeuError As New Fehlermeldung(New StackTrace, ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Combo layout: only the rule column is visible, with texts for codes 0 to 4 in place of the
    ''' bare numbers.
    ''' </summary>
    Private Sub ucboFAELLIG_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboFAELLIG3.InitializeLayout, _
        ucboFAELLIG2.InitializeLayout, ucboFAELLIG1.InitializeLayout
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Bands(0).ColHeadersVisible = False
        e.Layout.Bands(0).HeaderVisible = False
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

        'Übersetzen
        Dim VL_FAELL As New Infragistics.Win.ValueList
        VL_FAELL.ValueListItems.Add(0, "Konditionstage")
        VL_FAELL.ValueListItems.Add(1, "Rund.auf voll 10 Tg")
        VL_FAELL.ValueListItems.Add(2, "Rund.auf 15. oder Monatsletzten")
        VL_FAELL.ValueListItems.Add(3, "Rund.auf angegeb. Tag d. Monats")
        VL_FAELL.ValueListItems.Add(4, "Rund.auf angegeb. Tag d. Folgemon.")

        For Each layoutColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            Select Case layoutColumn.Key.ToUpper
                Case "FAELLIG"
                    ' Width 1 followed by auto-resize over the visible rows fits the column to its
                    ' longest text.
                    layoutColumn.Width = 1
                    layoutColumn.ValueList = VL_FAELL
                    layoutColumn.PerformAutoResize(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows)
                    layoutColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    layoutColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                Case Else
                    layoutColumn.Hidden = True
            End Select
        Next

        Dim LastBand As Integer = 0
        e.Layout.Bands(0).Columns("FAELLIG").Header.VisiblePosition = LastBand : LastBand += 1
    End Sub

#Region "Suche"
    ''' <summary>
    ''' Enters search mode. iBSEbene is set to 99 before the number is cleared, so the ValueChanged
    ''' this raises returns early instead of undoing the change.
    ''' </summary>
    Private Sub tsmiMaskeSuchen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeSuchen.Click
        Try
            iBSEbene = 99
            uneZB.Value = Nothing

            Init_Suchen("SUCHEN")
            Ebene()

        Catch ex As Exception
            Dim NeuError As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub
    Private Sub tsbSuchen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSuchen.Click
        Try
            ' The toolbar button forwards to the menu item, which holds the logic.
            tsmiMaskeSuchen.PerformClick()

        Catch ex As Exception
            Dim NeuError As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub
#End Region

#Region "Excel-Ausgabe"
    Private Sub tsmiAusgabeExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiAusgabeExcel.Click
        Try
            Me.Cursor() = Cursors.WaitCursor()

            ' GetTempFileName creates a file to get a unique name; it is deleted and the name
            ' reused with .XLS. Example: tmp1234.tmp becomes tmp1234.XLS in the same folder.
            Dim SpeicherOrt As String = My.Computer.FileSystem.GetTempFileName
            System.IO.File.Delete(SpeicherOrt)
            SpeicherOrt = System.IO.Path.GetDirectoryName(SpeicherOrt) & "\" & System.IO.Path.GetFileNameWithoutExtension(SpeicherOrt) & ".XLS"
            xlsAusgabe.Export(Me.ugAnzeige, SpeicherOrt)
            ' Opens the file with the program associated with .XLS.
            System.Diagnostics.Process.Start(SpeicherOrt)

        Catch ex As Exception
            Dim NeuError As New Fehlermeldung(New StackTrace, ex)
        Finally
            Me.Cursor() = Cursors.Default()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Deletes the displayed record after a confirmation that defaults to No, then reselects a
    ''' neighbouring grid row. The grid cleanup runs after the commit; on failure the transaction is
    ''' rolled back and drGLZB restored.
    ''' </summary>
    Private Sub tsbLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLoeschen.Click
        Dim ZB As Integer = 0
        Dim Active As Integer = 0
        If ugAnzeige.ActiveRow IsNot Nothing Then Active = ugAnzeige.ActiveRow.Index

        ' Only a loaded record with a number above 0 can be deleted.
        If iBSInt(uneZB.Value) > 0 Then
            If MessageBox.Show("Soll der angezeigte Satz wirklich gelöscht werden ?", Me.Text, _
                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) _
                = Windows.Forms.DialogResult.Yes Then
                Active = ugAnzeige.ActiveRow.Index
                transPGM = cnnPGM.BeginTransaction()

                daGLZB.DeleteCommand.Transaction = transPGM
                ' Marks the row as deleted; the DELETE itself is sent by Update inside the
                ' transaction.
                drGLZB.Delete()
                Try
                    SchreibeGLTABCHANGE(GLDLLVar.Firma, GLDLLVar.Benutzer, Me.Name, "GLZB", dtGLZB, transPGM)
                    daGLZB.Update(dtGLZB)
                    'Bereinigen
                    transPGM.Commit()

                    ' The grid copy is marked deleted too; the DataView behind the grid leaves out
                    ' deleted rows, so the row count drops by one.
                    For r As Integer = 0 To dtHIZB.Rows.Count - 1 Step 1
                        If iBSInt(dtHIZB.Rows(r)("ZB")) = iBSInt(uneZB.Value) Then
                            dtHIZB.Rows(r).Delete()
                            Exit For
                        End If
                    Next
                Catch ex As Exception
                    ' RejectChanges undoes the Delete mark, so drGLZB is usable again.
                    transPGM.Rollback()
                    dtGLZB.RejectChanges()
                    MessageBox.Show("Satz kann nicht gelöscht werden [" & ex.Message.ToString & "]", Me.Text, _
                            MessageBoxButtons.OK)
                End Try
            Else

            End If
            ' Level 1 is set before the reselect, so activating a row below makes AfterRowActivate
            ' load that record.
            iBSEbene = 1
            Ebene()

            ' Active is the index before deletion. Example with 5 rows: deleting index 4 leaves 4,
            ' so index 3 is activated; deleting index 2 activates the row that moved up into index
            ' 2.
            If Active > 0 And ugAnzeige.Rows.Count = Active Then
                ugAnzeige.Rows(Active - 1).Activated = True
                ZB = CInt(ugAnzeige.ActiveRow.Cells("ZB").Value)
            ElseIf Active > 0 Then
                ugAnzeige.Rows(Active).Activated = True
                ZB = CInt(ugAnzeige.ActiveRow.Cells("ZB").Value)
            ElseIf Active = 0 And ugAnzeige.Rows.Count > 0 Then
                ugAnzeige.Rows(Active).Activated = True
                ZB = CInt(ugAnzeige.ActiveRow.Cells("ZB").Value)
            Else
                ' No rows left: reading number 0 clears the fields.
                LeseGLZB(0)
            End If
            uneZB.Select()

        End If

    End Sub
    Private Sub tsmiMaskeLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeLoeschen.Click
        ' Menu entry forwards to the toolbar delete button.
        tsbLoeschen.PerformClick()
    End Sub

    Private Sub tsmiMaskeMaskeNeueSuche_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeMaskeNeueSuche.Click
        ' A new search from the menu goes through the toolbar search button to
        ' tsmiMaskeSuchen_Click.
        tsbSuchen.PerformClick()
    End Sub
End Class
