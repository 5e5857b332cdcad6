' Lets the user mark, for each account of one address, whether a FIPERS_BESCHANBEN record of type
' EinART should exist, and writes the differences back. On load the form opens cnnPGM, and InitPGM
' prepares the FIPERS_BESCHANBEN adapter and builds dtZuordnung. LadeKonten fills dtZuordnung with
' the FIPERS accounts of EinIDENT in every company that GLBESCHARTFA lists for EinART, and the
' table is then bound to the grid. Each grid row carries the editable XAW flag plus a hidden
' ANZAHL_FIPERS_BESCHANBEN copy of the stored state, and XAW starts unchecked where a record
' exists. btnOK_Click compares the two values per row, inserts or deletes one record, logs it
' through SchreibeGLTABCHANGE and closes the form.
Imports System.Data.Odbc

Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinGrid.UltraGridBase
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors

Partial Public Class GLSUBVERW_SB2KTO
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private KeineEvents As Boolean = True

    ''' <summary>
    ''' The one connection used by every command on this form; it is opened in the Load handler from
    ''' the global connection string and closed in FormClosing.
    ''' </summary>
    Private cnnPGM As New OdbcConnection
    ''' <summary>
    ''' Keeps the Insert and Delete commands built once in InitPGM, while its SelectCommand is
    ''' replaced for each per-account lookup in LadeKonten and btnOK_Click.
    ''' </summary>
    Private daFIPERS_BESCHANBEN As New OdbcDataAdapter
    ''' <summary>
    ''' Scratch table for one FIPERS_BESCHANBEN key at a time; it is cleared before every lookup or
    ''' change so that Fill and Update only ever see that key's row.
    ''' </summary>
    Private dtFIPERS_BESCHANBEN As New DataTable
    ''' <summary>
    ''' Grid source with one row per account; InitPGM defines its columns before LadeKonten fills
    ''' it.
    ''' </summary>
    Private dtZuordnung As New DataTable

    ''' <summary>
    ''' LadeKonten and btnOK_Click read EinIDENT and EinART, so both must be set before the form
    ''' loads.
    ''' </summary>
    Friend EinIDENT As Long = 0
    Public EinART As String = ""
    Public EinT_ART As String = ""

#Region "Form-spezifische Prozeduren"

    ''' <summary>
    ''' F1 opens help for this form, F7 and Escape close it like btnEnde, and F8 triggers btnOK.
    ''' Handled keys return True so nothing else acts on them; every other key goes to the base
    ''' class.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.F1 Then
            Dim ihilfe As New telleRioGlobal
            ihilfe.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)

            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            ' Ende
            btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            ' übernehmen
            btnOK.Focus()
            btnOK.PerformClick()
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' An Enter key is turned into a Tab press, moving to the next control, only when the
        ' message LParam equals the listed value; any other Enter, and every other key, goes to
        ' the base handling.
        If keyData = 13 Then   ' Enter-Taste
            Select Case msg.LParam.ToInt32()
                Case 18612225
                    System.Windows.Forms.SendKeys.Send("{TAB}")
                    Return True
            End Select
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    Private Function InitPGM() As Boolean
        Dim cmdTemp As OdbcCommand = Nothing

        Try
            cmdTemp = New OdbcCommand
            cmdTemp.Connection = cnnPGM
            ' The FIRMA = -1 select serves to load the table's column structure into
            ' dtFIPERS_BESCHANBEN, so btnOK_Click can create rows with NewRow; the command builder
            ' also derives its statements from this select.
            cmdTemp.CommandText = "SELECT * FROM FIPERS_BESCHANBEN " & _
                                  "WHERE FIRMA = -1"
            cmdTemp.CommandType = CommandType.Text
            daFIPERS_BESCHANBEN.SelectCommand = cmdTemp

            ' building command
            Dim bldCommands As OdbcCommandBuilder
            ' Only delete and insert are generated, with column names as parameter names;
            ' btnOK_Click never changes an existing record, it only adds or removes one.
            bldCommands = New OdbcCommandBuilder(daFIPERS_BESCHANBEN)
            daFIPERS_BESCHANBEN.DeleteCommand = bldCommands.GetDeleteCommand(True)
            daFIPERS_BESCHANBEN.InsertCommand = bldCommands.GetInsertCommand(True)

            daFIPERS_BESCHANBEN.Fill(dtFIPERS_BESCHANBEN)

            ' XAW is the only column the grid lets the user edit; see
            ' ugZuordnung_InitializeLayout.
            dtZuordnung.Columns.Add("XAW", GetType(Boolean))
            dtZuordnung.Columns.Add("FIRMA", GetType(Integer))
            dtZuordnung.Columns.Add("KTOA", GetType(String))
            dtZuordnung.Columns.Add("KTO", GetType(Long))
            ' Holds the state as loaded or last written (1 assigned, 0 not) so btnOK can compare it with the
            ' edited XAW value.
            dtZuordnung.Columns.Add("ANZAHL_FIPERS_BESCHANBEN", GetType(Integer))

            ' Must run after the columns exist, since its Fill maps FIRMA, KTOA and KTO into them
            ' and it then sets XAW and ANZAHL per row.
            LadeKonten()

            ugZuordnung.DataSource = dtZuordnung

            Return True

        Catch ex As Exception
            ' A failure is reported and returns False, which makes the Load handler close the
            ' form.
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")

            Return False
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function
    Private Sub LadeKonten()
        Dim cmdTemp As OdbcCommand = Nothing
        Dim daTemp As OdbcDataAdapter = Nothing

        Try
            cmdTemp = New OdbcCommand
            cmdTemp.Connection = cnnPGM
            ' Selects every account of address EinIDENT in the companies that GLBESCHARTFA lists
            ' for type EinART.
            cmdTemp.CommandText = "SELECT FIRMA, KTOA, KTO " & _
                                    "FROM FIPERS " & _
                                  "WHERE FIRMA IN (SELECT FIRMA FROM GLBESCHARTFA WHERE ART = ?) " & _
                                    "  AND IDENT_ADRESSE = ?"
            cmdTemp.CommandType = CommandType.Text
            cmdTemp.Parameters.Add("ART", OdbcType.VarChar).Value = EinART
            cmdTemp.Parameters.Add("IDENT_ADRESSE", OdbcType.Numeric).Value = EinIDENT
            daTemp = New OdbcDataAdapter(cmdTemp)

            daTemp.Fill(dtZuordnung)

            ' jetzt Flag, anzahl Datensätze widerprechen nach ändern dazufügen
            For Each drTemp As DataRow In dtZuordnung.Rows
                ' For each account this looks up FIPERS_BESCHANBEN records with the same FIRMA,
                ' KTOA, KTO and ART; the table is cleared first so the count below reflects only
                ' this key.
                dtFIPERS_BESCHANBEN.Rows.Clear()
                ' The previous command is disposed and a fresh one is built for each account; on
                ' the first pass that is the FIPERS select already used by daTemp.
                cmdTemp.Dispose()
                cmdTemp = New OdbcCommand
                cmdTemp.Connection = cnnPGM
                cmdTemp.CommandText = "SELECT * FROM FIPERS_BESCHANBEN " & _
                                      "WHERE FIRMA = ? " & _
                                        "  AND KTOA = ? " & _
                                        "  AND KTO = ? " & _
                                        "  AND ART = ?"
                cmdTemp.CommandType = CommandType.Text
                cmdTemp.Parameters.Add("FIRMA", OdbcType.Int).Value = iBSInt(drTemp("FIRMA"))
                cmdTemp.Parameters.Add("KTOA", OdbcType.Char).Value = iBSStr(drTemp("KTOA"))
                cmdTemp.Parameters.Add("KTO", OdbcType.Numeric).Value = iBSLng(drTemp("KTO"))
                cmdTemp.Parameters.Add("ART", OdbcType.VarChar).Value = EinART
                daFIPERS_BESCHANBEN.SelectCommand = cmdTemp

                daFIPERS_BESCHANBEN.Fill(dtFIPERS_BESCHANBEN)

                ' Exactly one match means assigned: XAW False and ANZAHL 1. Zero matches, and also
                ' more than one, give XAW True and ANZAHL 0, so an account with no record shows a
                ' checked box.
                If dtFIPERS_BESCHANBEN.Rows.Count = 1 Then
                    drTemp("XAW") = False
                    drTemp("ANZAHL_FIPERS_BESCHANBEN") = 1
                Else
                    drTemp("XAW") = True
                    drTemp("ANZAHL_FIPERS_BESCHANBEN") = 0
                End If

            Next

        Catch ex As Exception
            ' Errors are reported but not rethrown, so InitPGM still binds the grid, which is left
            ' empty because partly loaded rows carry no valid state.
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            dtZuordnung.Rows.Clear()

        Finally
            If daTemp IsNot Nothing Then daTemp.Dispose()
            If cmdTemp IsNot Nothing Then cmdTemp.Dispose()
        End Try

    End Sub
#End Region

    Private Sub GLSUBVERW_SB2KTO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' DoEvents lets the wait cursor appear before the connection opens and the data loads.
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            tipFTaste.SetToolTip(btnEnde, "F7")
            tipFTaste.SetToolTip(btnOK, "F8")

            cnnPGM.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            cnnPGM.Open()

            ' If init fails the form closes, and a non-modal form is also disposed here; Exit Try
            ' still runs the Finally that resets the cursor.
            If Not InitPGM() Then
                Me.Close()
                If Not Me.Modal Then Me.Dispose()
                Exit Try
            End If
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")

        Finally
            Me.Cursor = Cursors.Default

        End Try
    End Sub

    Private Sub GLSUBVERW_SB2KTO_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Cursor = Cursors.Default

        ' Runs on every close path, including the close at the end of btnOK_Click and the
        ' failed-init close in Load.
        cnnPGM.Close()
    End Sub

    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click

        Me.Close()
    End Sub

#Region "ugZuordnung"
    Private Sub ugZuordnung_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) Handles ugZuordnung.InitializeLayout
        With e.Layout
            .EmptyRowSettings.ShowEmptyRows = True
            .ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
            .UseFixedHeaders = True
            .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None

            ' Adding is allowed, but every column except XAW is set to NoEdit below.
            .Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes
            .Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
            .Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.True
            .Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

            .Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
            .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            .Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
            .Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            .Override.CellClickAction = CellClickAction.EditAndSelectText

            .Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button

            .Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
            .Override.RowAppearance.BorderColor = Color.Silver
            .Override.CellAppearance.BorderColor = Color.Silver
            .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

        End With
        ' Sorts ascending by company, then account type, then account.
        e.Layout.Bands(0).SortedColumns.Add("FIRMA", False)
        e.Layout.Bands(0).SortedColumns.Add("KTOA", False)
        e.Layout.Bands(0).SortedColumns.Add("KTO", False)

        ' Every column starts read-only and out of the tab order. Only XAW is made editable and
        ' tabbable, and any column not named here, such as ANZAHL_FIPERS_BESCHANBEN, is hidden.
        For Each ugcColumn As UltraGridColumn In e.Layout.Bands(0).Columns
            ugcColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
            ugcColumn.TabStop = False
            Select Case ugcColumn.Key.ToString.ToUpper
                Case "XAW"
                    ugcColumn.Header.Caption = ""
                    ugcColumn.Width = 50
                    ugcColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                    ugcColumn.TabStop = True
                    ugcColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                    ugcColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    ugcColumn.Header.ToolTipText = "Benötigte Bescheinigungsart"
                Case "FIRMA"
                    ugcColumn.Header.Caption = "Fa."
                    ugcColumn.Width = 50
                    ugcColumn.Format = "000"
                    ugcColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                    ugcColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                Case "KTOA"
                    ugcColumn.Header.Caption = "K-Art"
                    ugcColumn.Width = 50
                    ugcColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    ugcColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                Case "KTO"
                    ugcColumn.Header.Caption = "Konto"
                    ugcColumn.Width = 80
                    ugcColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                    ugcColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right

                Case Else
                    ugcColumn.Hidden = True
            End Select

        Next

        ' Fixes the displayed order as XAW, FIRMA, KTOA, KTO, whatever the DataTable's column
        ' order is.
        Dim intZählerVisiblePosition As Integer = 0
        e.Layout.Bands(0).Columns("XAW").Header.VisiblePosition = intZählerVisiblePosition
        intZählerVisiblePosition += 1
        e.Layout.Bands(0).Columns("FIRMA").Header.VisiblePosition = intZählerVisiblePosition
        intZählerVisiblePosition += 1
        e.Layout.Bands(0).Columns("KTOA").Header.VisiblePosition = intZählerVisiblePosition
        intZählerVisiblePosition += 1
        e.Layout.Bands(0).Columns("KTO").Header.VisiblePosition = intZählerVisiblePosition
        intZählerVisiblePosition += 1

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim cmdTemp As OdbcCommand = Nothing
        Dim drTemp As DataRow = Nothing

        Try
            ' Acts only on rows where XAW and the stored ANZAHL disagree. Unchecked with 0 means a
            ' record must be created, checked with 1 means the existing record must be removed,
            ' and all other rows are skipped.
            For Each ugrTemp As UltraGridRow In ugZuordnung.Rows
                ' Cleared per row so that the Update below writes only this row's insert or
                ' delete.
                dtFIPERS_BESCHANBEN.Rows.Clear()
                If iBSBool(ugrTemp.Cells("XAW").Value) = False AndAlso iBSInt(ugrTemp.Cells("ANZAHL_FIPERS_BESCHANBEN").Value) = 0 Then
                    ' FIRMA, KTOA, KTO and ART form the same key LadeKonten checks; creation time
                    ' and user are stamped as well.
                    drTemp = dtFIPERS_BESCHANBEN.NewRow
                    drTemp("FIRMA") = iBSInt(ugrTemp.Cells("FIRMA").Value)
                    drTemp("KTOA") = iBSStr(ugrTemp.Cells("KTOA").Value)
                    drTemp("KTO") = iBSLng(ugrTemp.Cells("KTO").Value)
                    drTemp("ART") = EinART
                    drTemp("DAT_ANL") = GLModule.ZeitMarke()
                    drTemp("USER_ANL") = iBSVariable.GLDLLVar.Benutzer
                    dtFIPERS_BESCHANBEN.Rows.Add(drTemp)
                ElseIf iBSBool(ugrTemp.Cells("XAW").Value) = True AndAlso iBSInt(ugrTemp.Cells("ANZAHL_FIPERS_BESCHANBEN").Value) = 1 Then
                    ' The record is fetched again by key so the adapter's Delete command has a
                    ' loaded row to remove.
                    If cmdTemp IsNot Nothing Then cmdTemp.Dispose()
                    cmdTemp = New OdbcCommand
                    cmdTemp.Connection = cnnPGM
                    cmdTemp.CommandText = "SELECT * FROM FIPERS_BESCHANBEN " & _
                                            "WHERE FIRMA = ? " & _
                                            "  AND KTOA = ? " & _
                                            "  AND KTO = ? " & _
                                            "  AND ART = ?"
                    cmdTemp.CommandType = CommandType.Text

                    cmdTemp.Parameters.Add("FIRMA", OdbcType.Int).Value = iBSInt(ugrTemp.Cells("FIRMA").Value)
                    cmdTemp.Parameters.Add("KTOA", OdbcType.Char).Value = iBSStr(ugrTemp.Cells("KTOA").Value)
                    cmdTemp.Parameters.Add("KTO", OdbcType.Numeric).Value = iBSLng(ugrTemp.Cells("KTO").Value)
                    cmdTemp.Parameters.Add("ART", OdbcType.VarChar).Value = EinART
                    daFIPERS_BESCHANBEN.SelectCommand = cmdTemp

                    daFIPERS_BESCHANBEN.Fill(dtFIPERS_BESCHANBEN)

                    ' Only a unique match is deleted; zero or several matches skip the row without
                    ' logging, writing or changing ANZAHL.
                    If dtFIPERS_BESCHANBEN.Rows.Count = 1 Then
                        dtFIPERS_BESCHANBEN.Rows(0).Delete()
                    Else
                        Continue For
                    End If
                Else
                    Continue For
                End If
                ' The change log receives the table while the row is still pending as Added or
                ' Deleted, before Update writes it through the Insert or Delete command from
                ' InitPGM.
                VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(iBSInt(ugrTemp.Cells("FIRMA").Value), iBSVariable.GLDLLVar.Benutzer, _
                                 Me.Name, "FIPERS_BESCHANBEN", dtFIPERS_BESCHANBEN, Nothing)
                daFIPERS_BESCHANBEN.Update(dtFIPERS_BESCHANBEN)
                ' Brings the hidden state in line with what was written: a checked XAW sets 0 and
                ' an unchecked one sets 1. A row loaded as XAW False, ANZAHL 1 that the user
                ' checks is deleted and now reads True, 0, so a later pass skips it.
                CType(ugrTemp.ListObject, DataRowView)("ANZAHL_FIPERS_BESCHANBEN") = IIf(iBSBool(ugrTemp.Cells("XAW").Value), 0, 1)
            Next

            ' Reached only when every row has gone through. An error instead keeps the form open,
            ' with earlier rows already written and their ANZAHL updated.
            Me.Close()

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")

        End Try
    End Sub

#End Region
End Class
