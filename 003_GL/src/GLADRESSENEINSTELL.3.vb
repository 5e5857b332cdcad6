' Private helpers of the address settings form: they read parameter rows, group texts and subgroup
' rows over ODBC into form-level DataTables, fill the grids bound to them, switch the form between
' browsing and editing, and write edited groups, subgroups, status texts and the ADR_VL entry
' back. dtGLPARAM is shared: LeseGLPARAM empties and refills it for one IDENT, the Anzeigen
' methods parse its single row, and SpeichernADR_STATUS and SpeichernADR_VL overwrite DATEN in
' whatever row it holds at that moment. So the matching IDENT must be loaded before saving.
' InitPGM has to run first, because it creates the adapters' update commands and the columns of
' the grid tables. Most methods catch their exceptions, report them through Fehlermeldung, and
' return False or 0 instead of throwing.
Option Explicit On
Option Strict On

Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS


Partial Public Class GLADRESSENEINSTELL : Inherits iBSForm

#Region "Private Methods"

    Private Sub AnzeigenSONST()
        Try
            ' The option is reset to "N" before loading, so the control still shows a defined
            ' value if creating or loading the settings object throws.
            uosSO_MC_DUPLIKAT.Value = "N"

            ' A new settings object replaces any earlier one on every call, so
            ' m_EinstAdressenSonstiges always reflects the latest load.
            m_EinstAdressenSonstiges = New clsEinstellungenAdressenSonstiges

            m_EinstAdressenSonstiges.Laden()

            uosSO_MC_DUPLIKAT.Value = m_EinstAdressenSonstiges.MC_DUPLIKAT

        Catch ex As Exception

            Dim st = New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")

        End Try
    End Sub

    Private Sub AnzeigenSPRACHE()

        Dim lngSPRACHE As String = ""
        Dim lngBEZEICHNUNG As String = ""

        Try

            dtSprache.Rows.Clear()

            ' The "#" argument adds the SO_NR = '#' filter, so only the parameter row with that
            ' SO_NR is read into dtGLPARAM.
            LeseGLPARAM("SPRACHE", "#")

            ' Only exactly one matching row is parsed; no row or several rows leave dtSprache
            ' empty after the Clear above.
            If dtGLPARAM IsNot Nothing AndAlso dtGLPARAM.Rows.Count = 1 Then

                Dim ls_REST As String = dtGLPARAM.Rows(0).Item("DATEN").ToString

                ' The loop stops only once GetErstesItem has shortened ls_REST to blanks, so each
                ' pass takes one key/description pair from the front of DATEN.
                While ls_REST.Trim <> ""
                    UFModule.GetErstesItem(ls_REST, lngSPRACHE, lngBEZEICHNUNG)

                    ' Entries with a blank language key are dropped but still consumed, so parsing
                    ' continues with the next pair.
                    If lngSPRACHE.Trim <> "" Then

                        Dim dr As DataRow = dtSprache.NewRow

                        dr("SPRACHE") = lngSPRACHE
                        dr("BEZEICHNUNG") = lngBEZEICHNUNG

                        dtSprache.Rows.Add(dr)

                    End If

                End While

            End If

            ' Accepting the rows marks them Unchanged, so only rows the user edits afterwards show
            ' as Added or Modified.
            dtSprache.AcceptChanges()

        Catch ex As Exception

            Dim st = New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")

        End Try

    End Sub

    Private Sub AnzeigenTAETIG()

        Dim lngTAETIG_NR As String = ""
        Dim lngTAETIG_BEZ As String = ""

        Try

            dtTaetig.Rows.Clear()

            ' Same pattern as the language list: read the single TAETIG row with SO_NR '#' and
            ' split its DATEN into number/description pairs.
            LeseGLPARAM("TAETIG", "#")

            If dtGLPARAM IsNot Nothing AndAlso dtGLPARAM.Rows.Count = 1 Then

                Dim ls_REST As String = dtGLPARAM.Rows(0).Item("DATEN").ToString

                While ls_REST.Trim <> ""
                    UFModule.GetErstesItem(ls_REST, lngTAETIG_NR, lngTAETIG_BEZ)

                    ' Pairs whose number does not convert to a positive integer are skipped, so
                    ' the grid holds only entries numbered 1 or higher.
                    If GLModule.iBSInt(lngTAETIG_NR) > 0 Then

                        Dim dr As DataRow = dtTaetig.NewRow

                        dr("TAETIG_NR") = GLModule.iBSInt(lngTAETIG_NR)
                        dr("TAETIG_BEZ") = lngTAETIG_BEZ

                        dtTaetig.Rows.Add(dr)

                    End If

                End While

            End If

            dtTaetig.AcceptChanges()

        Catch ex As Exception

            Dim st = New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")

        End Try

    End Sub

    Private Sub AnzeigenXI()

        Dim lngXI_NR As String = ""
        Dim lngXI_BEZ As String = ""

        Try

            dtXI.Rows.Clear()

            ' The XI list is built exactly like the activity list, from the GLPARAM row with IDENT
            ' 'XI' and SO_NR '#'.
            LeseGLPARAM("XI", "#")

            If dtGLPARAM IsNot Nothing AndAlso dtGLPARAM.Rows.Count = 1 Then

                Dim ls_REST As String = dtGLPARAM.Rows(0).Item("DATEN").ToString

                While ls_REST.Trim <> ""
                    UFModule.GetErstesItem(ls_REST, lngXI_NR, lngXI_BEZ)

                    If GLModule.iBSInt(lngXI_NR) > 0 Then

                        Dim dr As DataRow = dtXI.NewRow

                        dr("XI_NR") = GLModule.iBSInt(lngXI_NR)
                        dr("XI_BEZ") = lngXI_BEZ

                        dtXI.Rows.Add(dr)

                    End If

                End While

            End If

            dtXI.AcceptChanges()

        Catch ex As Exception

            Dim st = New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")

        End Try

    End Sub

    ''' <summary>
    ''' Every tab except the active one is switched, so the tab being edited stays usable while the
    ''' user is kept from changing tabs during an edit.
    ''' </summary>
    Private Sub AufZuTabs(ByVal ue_Enabled As Boolean)

        For Each utab In utcPGM.Tabs
            If utab Is utcPGM.ActiveTab Then Continue For
            utab.Enabled = ue_Enabled
        Next

    End Sub

    Private Sub Ebene()

        ' Level 1 is the browse state and level 2 the edit state; any other value of iBSEbene
        ' leaves the controls as they are.
        Select Case iBSEbene
            Case 1
                ' Clearing the marker forgets which group grid was being edited, so both grids can
                ' be edited again.
                Me.HilfADR_GRUPPEN = ""

                ugGruppen.Enabled = True
                ugUntergruppen.Enabled = True

                btnEnde.Text = "Ende"
                btnSpeichern.Enabled = False

                AufZuTabs(True)

            Case 2    'Sonderfälle (individuelle Abfragefelder) 

                Select Case utcPGM.ActiveTab.Key.ToUpper
                    Case "ADR_GRUPPEN"

                        ' On the group tab, the grid that is not being edited is locked: editing
                        ' groups disables the subgroup grid, and editing subgroups disables the
                        ' group grid.
                        Select Case Me.HilfADR_GRUPPEN
                            Case "GRUPPE"

                                ugUntergruppen.Enabled = False
                            Case "UNTERGRUPPE"

                                ugGruppen.Enabled = False

                        End Select

                End Select

                btnEnde.Text = "zurück"
                btnSpeichern.Enabled = True

                AufZuTabs(False)

        End Select

    End Sub

    Private Sub InitPGM()

        Dim cmd As OdbcCommand = Nothing

        Try

            'Eine neue Instanz erzeugen und dem OdbcDataAdapter zuweisen.
            cmd = New OdbcCommand

            cmd.Connection = cnnPGMDBIBS
            ' The FIRMA = -1 filter gives the adapter a SELECT on GLPARAM. The command builder
            ' derives the write commands from it, and Fill sets up the columns of dtGLPARAM.
            cmd.CommandText = "SELECT * FROM GLPARAM WHERE FIRMA = -1"
            cmd.CommandType = CommandType.Text
            daGLPARAM.SelectCommand = cmd

            Dim cmb As OdbcCommandBuilder = New OdbcCommandBuilder(daGLPARAM)

            ' With True, the generated commands use column names as parameter names. They are
            ' stored on the adapter now, so they stay in place when the Lese methods later replace
            ' SelectCommand.
            daGLPARAM.DeleteCommand = cmb.GetDeleteCommand(True)
            daGLPARAM.InsertCommand = cmb.GetInsertCommand(True)
            daGLPARAM.UpdateCommand = cmb.GetUpdateCommand(True)

            'Die Datentabelle mit den betreffenden Datensaetzen fuellen
            daGLPARAM.Fill(dtGLPARAM)

            '------------------------------------------

            'Eine neue Instanz erzeugen und dem OdbcDataAdapter zuweisen.
            cmd = New OdbcCommand

            cmd.Connection = cnnPGMDBIBS
            cmd.CommandText = "SELECT * FROM GLADTEXT WHERE FIRMA = -1"
            cmd.CommandType = CommandType.Text
            daGLADTEXT.SelectCommand = cmd

            Dim cmb1 As OdbcCommandBuilder = New OdbcCommandBuilder(daGLADTEXT)

            daGLADTEXT.DeleteCommand = cmb1.GetDeleteCommand(True)
            daGLADTEXT.InsertCommand = cmb1.GetInsertCommand(True)
            daGLADTEXT.UpdateCommand = cmb1.GetUpdateCommand(True)

            'Die Datentabelle mit den betreffenden Datensaetzen fuellen
            daGLADTEXT.Fill(dtGLADTEXT)

            'Eine neue Instanz erzeugen und dem OdbcDataAdapter zuweisen.
            cmd = New OdbcCommand

            cmd.Connection = cnnPGMDBIBS
            ' GLADKLW is keyed by NR_GLADTEXT here. The -1 value serves only to obtain the column
            ' layout and the write commands, like the two adapters above.
            cmd.CommandText = "SELECT * FROM GLADKLW WHERE NR_GLADTEXT = -1"
            cmd.CommandType = CommandType.Text
            daGLADKLW.SelectCommand = cmd

            Dim cmb2 As OdbcCommandBuilder = New OdbcCommandBuilder(daGLADKLW)

            daGLADKLW.DeleteCommand = cmb2.GetDeleteCommand(True)
            daGLADKLW.InsertCommand = cmb2.GetInsertCommand(True)
            daGLADKLW.UpdateCommand = cmb2.GetUpdateCommand(True)

            'Die Datentabelle mit den betreffenden Datensaetzen fuellen
            daGLADKLW.Fill(dtGLADKLW)

            '-----------------------------------------------
            '-----------------------------------------------
            dtADR_STATUS.Columns.Add("STATUS", GetType(String))
            dtADR_STATUS.Columns.Add("T_STATUS", GetType(String))

            ' Codes 65 to 90 give the letters A to Z, so dtADR_STATUS gets 26 rows with an empty
            ' T_STATUS.
            For ix As Integer = 65 To 90

                dtADR_STATUS.Rows.Add(Chr(ix))

            Next

            dtADR_STATUS.AcceptChanges()

            dvAS_Aktiv = New DataView(dtADR_STATUS)
            ' Both views share dtADR_STATUS: A to M (13 rows) appear in the active grid and N to Z
            ' (13 rows) in the inactive grid, and edits in either grid change the same table.
            dvAS_Aktiv.RowFilter = "STATUS<='M'"

            ugASAktiv.DataSource = dvAS_Aktiv


            dvAS_Inaktiv = New DataView(dtADR_STATUS)
            dvAS_Inaktiv.RowFilter = "STATUS>='N'"

            ugASInaktiv.DataSource = dvAS_Inaktiv

            '-----------------------------------------------

            dtGruppe.Columns.Add("XLOE", GetType(String))
            dtGruppe.Columns.Add("GRUPPE", GetType(Integer))
            dtGruppe.Columns.Add("BEZ", GetType(String))
            ' DATAROW links a grid row to its backing GLADTEXT row; DBNull means the row has not
            ' been saved yet, which the save methods use to choose between inserting and updating.
            dtGruppe.Columns.Add("DATAROW", GetType(DataRow))

            ugGruppen.DataSource = dtGruppe

            dtUntergruppe.Columns.Add("XLOE", GetType(String))
            dtUntergruppe.Columns.Add("GRUPPE", GetType(Integer))
            dtUntergruppe.Columns.Add("UGRUPPE", GetType(Integer))
            dtUntergruppe.Columns.Add("BEZ", GetType(String))
            dtUntergruppe.Columns.Add("XANZAHL", GetType(Integer))
            ' XANZAHL receives the GLADKLZW count that LeseGLADKLW computes for each subgroup.
            dtUntergruppe.Columns.Add("DATAROW", GetType(DataRow))

            ugUntergruppen.DataSource = dtUntergruppe

            '===========================================================
            dtLand.Columns.Add("LKZ", GetType(String))
            dtLand.Columns.Add("BEZ", GetType(String))
            ' dtLand gets its columns here but is not bound to a grid in this method.
            dtLand.Columns.Add("KZ_LAND", GetType(Integer))
            dtLand.Columns.Add("SPR", GetType(String))
            dtLand.Columns.Add("FW_CODE", GetType(Integer))

            '-----------------------------------------------
            dtAnrede.Columns.Add("ANREDE", GetType(String))
            dtAnrede.Columns.Add("BRIEFANREDE", GetType(String))
            dtAnrede.Columns.Add("DATAROW", GetType(DataRow))

            ugAnrede.DataSource = dtAnrede
            '-----------------------------------------------

            dtSprache.Columns.Add("SPRACHE", GetType(String))
            dtSprache.Columns.Add("BEZEICHNUNG", GetType(String))

            ugSprache.DataSource = dtSprache

            dtBranche.Columns.Add("BRANCHE_NR", GetType(Integer))
            dtBranche.Columns.Add("BRANCHE_BEZ", GetType(String))

            ugBranche.DataSource = dtBranche

            dtTaetig.Columns.Add("TAETIG_NR", GetType(Integer))
            dtTaetig.Columns.Add("TAETIG_BEZ", GetType(String))

            ugTAETIG.DataSource = dtTaetig

            dtXI.Columns.Add("XI_NR", GetType(Integer))
            dtXI.Columns.Add("XI_BEZ", GetType(String))

            ugXI.DataSource = dtXI
            '-----------------------------------------------

        Catch ex As Exception

            Dim st = New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")

        End Try

    End Sub

    Private Sub LeseGLADKLW(ByVal ue_GRUPPE As Integer)

        Dim cmd As OdbcCommand = Nothing

        Try

            dtGLADKLW.Clear()

            cmd = New OdbcCommand

            cmd.Connection = cnnPGMDBIBS

            ' The correlated subquery counts, for each subgroup, the GLADKLZW rows referring to it
            ' by NR_GLADTEXT and LFDNR, and returns that count as XANZAHL.
            cmd.CommandText = "SELECT GLADKLW.*, " &
                                        "(SELECT COUNT(*) FROM GLADKLZW " &
                                            "WHERE GLADKLZW.NR_GLADTEXT = GLADKLW.NR_GLADTEXT " &
                                                "AND GLADKLZW.NR_GLADKLW = GLADKLW.LFDNR) " &
                                                "AS XANZAHL " &
                                "FROM GLADKLW " &
                                "WHERE NR_GLADTEXT = ? " &
                                "ORDER BY NR_GLADTEXT ASC, LFDNR ASC"

            cmd.CommandType = CommandType.Text

            ' ODBC binds ? placeholders by position, not by name, so parameters must be added in
            ' the order the placeholders appear.
            cmd.Parameters.Add("NR_GLADTEXT", OdbcType.Int).Value = ue_GRUPPE

            ' Replacing SelectCommand does not touch the write commands set up in InitPGM, so
            ' updates through daGLADKLW still use them.
            daGLADKLW.SelectCommand = cmd

            daGLADKLW.Fill(dtGLADKLW)

        Catch ex As Exception

            Dim st = New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")

        Finally
            If cmd IsNot Nothing Then cmd.Dispose()

        End Try

    End Sub

    Private Sub LeseGLADTEXT(ByVal ue_NR As Integer)

        Dim cmd As OdbcCommand = Nothing

        Try

            dtGLADTEXT.Clear()

            cmd = New OdbcCommand

            cmd.Connection = cnnPGMDBIBS

            ' The fixed values FIRMA 0, VERFAHREN '**', BENUTZER 'GLUSER' and SPRACHE 'D' match
            ' the keys that SpeichernADR_GRUPPEN_GRUPPE writes for new groups, so saved groups are
            ' found again here.
            cmd.CommandText = "SELECT * FROM GLADTEXT " &
                              "WHERE FIRMA = 0   " &
                                 "AND VERFAHREN = '**'   " &
                                 "AND BENUTZER = 'GLUSER'   " &
                                 "AND NR = ?   " &
                                 "AND SPRACHE = 'D'"

            cmd.CommandType = CommandType.Text

            cmd.Parameters.Add("NR", OdbcType.Int).Value = ue_NR

            daGLADTEXT.SelectCommand = cmd

            daGLADTEXT.Fill(dtGLADTEXT)

        Catch ex As Exception

            Dim st = New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")

        Finally
            If cmd IsNot Nothing Then cmd.Dispose()

        End Try

    End Sub

    Private Sub LeseGLPARAM(ByVal ue_IDENT As String, _
                            ByVal ue_SO_NR As String)

        Dim cmd As OdbcCommand = Nothing

        Try

            ' Emptying dtGLPARAM first means it holds only the rows of the IDENT being read, which
            ' the Anzeigen and Speichern methods rely on when they use Rows(0).
            dtGLPARAM.Rows.Clear()

            'SELECT mathoden

            cmd = New OdbcCommand

            cmd.Connection = cnnPGMDBIBS

            cmd.CommandText = "SELECT * FROM GLPARAM " &
                               "WHERE FIRMA = 0   " &
                                  "AND IDENT = ?"

            cmd.Parameters.Add("IDENT", OdbcType.Char).Value = ue_IDENT

            ' A blank SO_NR leaves out the second filter, so every row of the IDENT for FIRMA 0 is
            ' loaded; otherwise IDENT and SO_NR are bound in placeholder order.
            If ue_SO_NR.Trim <> "" Then

                cmd.CommandText += "   " &
                                  "AND SO_NR = ?"

                cmd.Parameters.Add("SO_NR", OdbcType.Char).Value = ue_SO_NR

            End If

            cmd.CommandType = CommandType.Text

            daGLPARAM.SelectCommand = cmd

            daGLPARAM.Fill(dtGLPARAM)

        Catch ex As Exception

            Dim st = New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")

        Finally
            If cmd IsNot Nothing Then cmd.Dispose()

        End Try

    End Sub

    Private Function LoescheANREDE(ByRef ue_UDR As UltraGridRow) As Boolean

        Try

            ' A DBNull DATAROW marks a greeting that has never been saved, so there is nothing to
            ' delete in the database and the method reports False.
            If ue_UDR.Cells("DATAROW").Value Is DBNull.Value Then Return False

            Dim DR As DataRow = DirectCast(ue_UDR.Cells("DATAROW").Value, DataRow)
            DR.Delete()

            ' Only rows in the Deleted state are passed to Update, so pending inserts or edits in
            ' dtGLPARAM are not written. Any other deleted GLPARAM rows are written along with
            ' this one.
            daGLPARAM.Update(dtGLPARAM.Select("", "", DataViewRowState.Deleted))

            Return True

        Catch ex As Exception

            Dim st = New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")

            Return False

        End Try

    End Function

    Private Function NextLFDNR_GLADKLW(ByVal ue_NR_GLADTEXT As Integer) As Integer

        Dim cmd As OdbcCommand = Nothing

        Try

            cmd = New OdbcCommand

            cmd.Connection = cnnPGMDBIBS

            cmd.CommandText = "SELECT MAX(LFDNR) FROM GLADKLW " &
                              "WHERE NR_GLADTEXT = ?"

            cmd.CommandType = CommandType.Text

            cmd.Parameters.Add("NR", OdbcType.Numeric).Value = ue_NR_GLADTEXT

            ' The next number is one above the highest existing LFDNR of the group, e.g. existing
            ' 1, 2 and 5 give 6. A return of 0 signals failure to the caller.
            Return GLModule.iBSInt(cmd.ExecuteScalar) + 1

        Catch ex As Exception

            Dim st = New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")

            Return 0

        Finally
            If cmd IsNot Nothing Then cmd.Dispose()

        End Try

    End Function

    Private Function NextNR_GLADTEXT(ByVal ue_NR As Integer) As Integer

        Dim cmd As OdbcCommand = Nothing

        Try

            cmd = New OdbcCommand

            cmd.Connection = cnnPGMDBIBS

            ' The maximum is taken over the same fixed key that LeseGLADTEXT filters on, with NR
            ' chosen by the caller, so new group numbers continue that group's sequence.
            cmd.CommandText = "SELECT MAX(LFDNR) FROM GLADTEXT " &
                              "WHERE FIRMA = 0   " &
                                 "AND VERFAHREN = '**'   " &
                                 "AND BENUTZER = 'GLUSER'   " &
                                 "AND NR = ?   " &
                                 "AND SPRACHE = 'D'"

            cmd.CommandType = CommandType.Text

            cmd.Parameters.Add("NR", OdbcType.Numeric).Value = ue_NR

            Return GLModule.iBSInt(cmd.ExecuteScalar) + 1

        Catch ex As Exception

            Dim st = New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")

            Return 0

        Finally
            If cmd IsNot Nothing Then cmd.Dispose()

        End Try

    End Function

    Private Function SpeichernADR_GRUPPEN_GRUPPE() As Boolean
        Dim DR As DataRow = Nothing

        Try

            ' The starting number is read once and then counted up locally for each inserted row,
            ' e.g. a maximum of 7 gives 8 and 9 to two new groups. A 0 result means the lookup
            ' failed, and the save stops before any change.
            Dim lngLFDNR As Integer = NextNR_GLADTEXT(1)
            If lngLFDNR = 0 Then Return False

            'GRUPPE GRUPPE 
            For i As Integer = 0 To dtGruppe.Rows.Count - 1

                Dim drGruppe As DataRow = dtGruppe.Rows(i)

                ' Unchanged grid rows are ignored, so only rows the user added or edited reach
                ' GLADTEXT.
                If drGruppe.RowState = DataRowState.Added OrElse drGruppe.RowState = DataRowState.Modified Then

                    If drGruppe("DATAROW") Is DBNull.Value Then

                        ' A new row already marked for deletion has no backing record, so it is
                        ' skipped and uses no number.
                        If GLModule.iBSStr(drGruppe("XLOE")) = "X" Then Continue For

                        DR = dtGLADTEXT.NewRow

                        DR("FIRMA") = 0
                        DR("VERFAHREN") = "**"
                        ' NR 1 matches the NextNR_GLADTEXT(1) call above, which keeps the
                        ' numbering within the same group.
                        DR("NR") = 1
                        DR("LFDNR") = lngLFDNR : lngLFDNR += 1

                        DR("BENUTZER") = "GLUSER"
                        DR("SPRACHE") = "D"

                        DR("U_VERSION") = "!"

                        dtGLADTEXT.Rows.Add(DR)
                        ' Linking the new GLADTEXT row to the grid row lets a later save update
                        ' that row instead of inserting it again.
                        drGruppe("DATAROW") = DR

                    Else

                        DR = DirectCast(drGruppe("DATAROW"), DataRow)

                    End If

                    ' Rows marked with "X" delete their backing record; otherwise the description
                    ' is copied with trailing blanks removed.
                    If GLModule.iBSStr(drGruppe("XLOE")) = "X" Then

                        DR.Delete()

                    Else

                        DR("BEZ") = drGruppe("BEZ").ToString.TrimEnd

                    End If

                End If

            Next

            ' The change log gets the table before Update, while the pending row states still show
            ' what is about to be inserted, modified or deleted.
            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, Me.Name, "GLADTEXT", dtGLADTEXT, Nothing)

            daGLADTEXT.Update(dtGLADTEXT)

            Return True

        Catch ex As Exception

            ' RejectChanges detaches the rows added in this pass and restores deleted and modified
            ' rows to their earlier values, so dtGLADTEXT returns to its last accepted state.
            dtGLADTEXT.RejectChanges()

            ' Rows removed from dtGLADTEXT are unlinked again; written rows stay linked.
            For Each drG As DataRow In dtGruppe.Rows
                If drG("DATAROW") IsNot DBNull.Value AndAlso DirectCast(drG("DATAROW"), DataRow).RowState = DataRowState.Detached Then drG("DATAROW") = DBNull.Value
            Next

            Dim st = New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")

            Return False

        End Try

    End Function

    Private Function SpeichernADR_GRUPPEN_UNTERGRUPPE() As Boolean
        Dim DR As DataRow = Nothing

        Try

            ' The subgroups belong to the group in the active row of ugGruppen, so a group row
            ' must be active; that group number is both the numbering scope and the parent key
            ' written to NR_GLADTEXT.
            Dim lngLFDNR As Integer = NextLFDNR_GLADKLW(CInt(ugGruppen.ActiveRow.Cells("GRUPPE").Value))
            If lngLFDNR = 0 Then Return False

            'UNTERGRUPPE
            For i As Integer = 0 To dtUntergruppe.Rows.Count - 1

                Dim drUntergruppe As DataRow = dtUntergruppe.Rows(i)

                ' Same insert/update/delete rules as for groups: skip unsaved rows marked "X",
                ' create and link a GLADKLW row for other unsaved rows, then delete it or copy
                ' BEZ.
                If drUntergruppe.RowState = DataRowState.Added OrElse drUntergruppe.RowState = DataRowState.Modified Then

                    If drUntergruppe("DATAROW") Is DBNull.Value Then

                        If GLModule.iBSStr(drUntergruppe("XLOE")) = "X" Then Continue For

                        DR = dtGLADKLW.NewRow

                        DR("NR_GLADTEXT") = CInt(ugGruppen.ActiveRow.Cells("GRUPPE").Value)
                        DR("LFDNR") = lngLFDNR : lngLFDNR += 1

                        DR("U_VERSION") = "!"

                        dtGLADKLW.Rows.Add(DR)
                        drUntergruppe("DATAROW") = DR

                    Else

                        DR = DirectCast(drUntergruppe("DATAROW"), DataRow)

                    End If

                    If GLModule.iBSStr(drUntergruppe("XLOE")) = "X" Then

                        DR.Delete()

                    Else

                        DR("BEZ") = drUntergruppe("BEZ").ToString.TrimEnd

                    End If

                End If

            Next

            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, Me.Name, "GLADKLW", dtGLADKLW, Nothing)

            daGLADKLW.Update(dtGLADKLW)

            Return True

        Catch ex As Exception

            ' Roll back the pending changes, then unlink grid rows whose backing row became
            ' Detached, so a retry inserts them again with fresh numbers.
            dtGLADKLW.RejectChanges()

            For Each drU As DataRow In dtUntergruppe.Rows
                If drU("DATAROW") IsNot DBNull.Value AndAlso DirectCast(drU("DATAROW"), DataRow).RowState = DataRowState.Detached Then drU("DATAROW") = DBNull.Value
            Next

            Dim st = New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")

            Return False

        End Try

    End Function

    Private Function SpeichernADR_STATUS() As Boolean

        Dim DR As DataRow = Nothing
        Dim ls_DATEN As String

        Try

            ' Row 0 of dtGLPARAM is reused if present, so the ADR_STATUS row must have been loaded
            ' beforehand; with no row, a new one with IDENT ADR_STATUS and SO_NR "*" is created.
            If dtGLPARAM.Rows.Count = 0 Then

                DR = dtGLPARAM.NewRow

                DR("FIRMA") = 0
                DR("IDENT") = "ADR_STATUS"
                DR("SO_NR") = "*"
                DR("U_VERSION") = "!"

                dtGLPARAM.Rows.Add(DR)

            Else

                DR = dtGLPARAM.Rows(0)

            End If

            '----------------------------------

            ls_DATEN = ""

            For Each DR1 As DataRow In dtADR_STATUS.Rows

                ' Rows whose trimmed status sorts below "A" or above "Z" are left out of the saved
                ' string.
                If GLModule.iBSStr(DR1("STATUS").ToString.Trim) < "A" OrElse GLModule.iBSStr(DR1("STATUS").ToString.Trim) > "Z" Then Continue For

                ' Each status becomes an "X=text" entry ended by ESC (character 27), e.g. A with
                ' "Aktiv" and B empty give "A=Aktiv" ESC "B=" ESC. Empty texts are still written.
                ls_DATEN &= GLModule.iBSStr(DR1("STATUS").ToString.Trim) & "=" &
                                        GLModule.iBSStr(DR1("T_STATUS").ToString.TrimEnd) & ChrW(27)

            Next

            DR("DATEN") = ls_DATEN

            ' The result of SchreibeGLPARAM is passed on as this method's success or failure.
            Return SchreibeGLPARAM()

        Catch ex As Exception

            Dim st = New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")

            Return False

        End Try

    End Function

    Private Function SpeichernADR_VL() As Boolean

        Dim DR As DataRow = Nothing
        Dim ls_DATEN As String = ""

        Try

            ' As with the status save, row 0 of dtGLPARAM is overwritten if present, otherwise a
            ' new ADR_VL row with SO_NR "*" is created.
            If dtGLPARAM.Rows.Count = 0 Then

                DR = dtGLPARAM.NewRow

                DR("FIRMA") = 0
                DR("IDENT") = "ADR_VL"
                DR("SO_NR") = "*"
                DR("U_VERSION") = "!"

                dtGLPARAM.Rows.Add(DR)

            Else

                DR = dtGLPARAM.Rows(0)

            End If

            '----------------------------------

            UFModule.PutItemID(ls_DATEN, "DBUSER_GEIBS", uteADR_VL_GEIBS.Text.Trim)
            ' Both entries are added under their IDs into the same DATEN string, which replaces
            ' the row's previous DATEN completely.
            UFModule.PutItemID(ls_DATEN, "DBUSER_KAIBS", uteADR_VL_KAIBS.Text.Trim)

            DR("DATEN") = ls_DATEN

            Return SchreibeGLPARAM()

        Catch ex As Exception

            Dim st = New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")

            Return False

        End Try

    End Function

#End Region

End Class
