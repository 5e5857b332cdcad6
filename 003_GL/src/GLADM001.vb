' Edits, per VERFAHREN and menu name, the ADMEN menu rows shown as a tree, with the ADPG program
' list beside it as the source of new program entries. Load opens the ODBC connection, and InitPGM
' prepares the adapter, the table schemas, the program grid and the name combo, after which
' MenuLaden reads the chosen menu into dtADMEN and a working copy dtHIADMEN. Every insert, remove,
' swap, move or rename edits only dtHIADMEN, then rebuilds the tree from it through MenuLaden and
' switches iBSEbene to 2 through Ebene. Saving replaces all dtADMEN rows with copies of the
' dtHIADMEN rows inside one transaction, while discarding rereads the menu from the database; both
' return the form to level 1. Tree node tags hold the entry kind and its numbers, and the handlers
' read these back with Mid.
Imports sev.DTA
Imports sev.mbe
Imports combit.ListLabel17
Imports EloixClientCS

Imports Microsoft

Imports System.Object


Partial Public Class GLADM001

    ''' <summary>
    ''' Silences the grid-selection and name-combo handlers while code changes those controls
    ''' itself; it starts True so nothing reacts during Load, which clears it as its last step, and
    ''' several handlers set it around their reloads.
    ''' </summary>
    Private KeineEvents As Boolean = True

    ''' <summary>
    ''' Holds the ADMEN table as loaded, the HIADMEN schema table and the ADPG program table; the
    ''' adapter's save and delete go through its "ADMEN" table.
    ''' </summary>
    Private dsPGM As New DataSet
    ''' <summary>
    ''' Opened in Load from GLDLLVar.cnnStrgDBIBS before any query runs, and closed when the form
    ''' closes at level 1; every command in this form uses it.
    ''' </summary>
    Private cnnDBIBS As New Odbc.OdbcConnection
    ''' <summary>
    ''' Created anew by each save and given to both the delete and the insert command, so a save
    ''' lands either completely or not at all.
    ''' </summary>
    Private transPGM As Odbc.OdbcTransaction

#Region "ADMEN"

    ''' <summary>
    ''' Its InsertCommand and DeleteCommand are built once in InitPGM from the unfiltered SELECT,
    ''' while its SelectCommand is replaced by whichever query last read through it; saving and
    ''' deleting use only the two built commands.
    ''' </summary>
    Private daADMEN As New Odbc.OdbcDataAdapter
    ''' <summary>
    ''' Rows of the current VERFAHREN and name as they stand in the database; only a save or the
    ''' deletion of the whole menu changes them.
    ''' </summary>
    Private dtADMEN As DataTable
    Private dvADMEN As DataView

    ''' <summary>
    ''' Working copy of the current menu: all edits go here, the tree is always built from it, and
    ''' saving copies it back into dtADMEN. MenuLaden replaces it with a fresh copy of dtADMEN on
    ''' each database read, and from then on it is no longer the HIADMEN table of dsPGM.
    ''' </summary>
    Private dtHIADMEN As DataTable
    ''' <summary>
    ''' Besides sorting the rows for the tree, its RowFilter serves as a lookup for the edit
    ''' handlers; each handler sets the filter it needs before reading, and MenuLaden clears it
    ''' again.
    ''' </summary>
    Private dvHIADMEN As DataView

#End Region

#Region "ADPG"

    Private daADPG As New Odbc.OdbcDataAdapter
    ''' <summary>
    ''' Gets three computed columns in LadenADPG; the grid shows it through dvADPG, which is sorted
    ''' by PROGRAMM and filtered either by XINVERFAHREN or by the search.
    ''' </summary>
    Private dtADPG As DataTable
    Private dvADPG As DataView

#End Region

    ''' <summary>
    ''' Name of the menu currently loaded into the tables, taken from the combo at each database
    ''' read, so the combo can be set back to it when a change of name is refused.
    ''' </summary>
    Private AktNAME As String

#Region "Form - Events"

    ''' <summary>
    ''' Keyboard shortcuts: F1 is swallowed, F7 acts as the end/discard button, and F8 saves only
    ''' while the save button is enabled, which is at level 2; every other key goes to the normal
    ''' dialog-key handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        If keyData = Keys.F1 Then
            Return True
        ElseIf keyData = Keys.F7 Then
            btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 And btnSpeichern.Enabled = True Then
            btnSpeichern.PerformClick()
            Return True
        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

#End Region

#Region "Funktionen / Prozeduren"

    ''' <summary>
    ''' Moves the selected tree entry to level ue_men_stufe and number ue_lfdnr by adding a copy of
    ''' its row with the new keys and removing the old row from dtHIADMEN, then rebuilds the tree
    ''' with the new position selected and marks the menu changed. Returns False with a message when
    ''' the target key is taken or the current row is not found exactly once; in both cases nothing
    ''' is changed.
    ''' </summary>
    Public Function EintragVerschieben(ByVal ue_men_stufe As Integer, ByVal ue_lfdnr As Integer) As Boolean

        Dim Filter As String
        Dim Aufbau_UMEN_STUFE As Integer
        Dim Aufbau_LFD_NR As Integer


        '---------------------------------------------------------------------------
        ' ermittlen Aufbau
        '---------------------------------------------------------------------------
        ' wurde das Root ausgewählt ?
        If Me.tvwMenu.SelectedNode.Parent Is Nothing Then
            ' A root entry lives on MEN_STUFE 1. Otherwise the parent is a menu node whose tag
            ' "M_nnn" carries its UMEN_STUFE, which is the MEN_STUFE of all its children; "M_020",
            ' for example, gives 20.
            Aufbau_UMEN_STUFE = 1
        Else
            Aufbau_UMEN_STUFE = CInt(Mid(Me.tvwMenu.SelectedNode.Parent.Tag.ToString, 3, 3))
        End If

        '---------------------------------------------------------------------------
        ' Eintrag schon vorhanden ?
        '---------------------------------------------------------------------------
        Filter = "MEN_STUFE=" & ue_men_stufe
        Filter &= " AND LFD_NR=" & ue_lfdnr
        ' The target key must be free in the working copy; a row already there makes the move fail
        ' before anything is touched.
        Me.dvHIADMEN.RowFilter = Filter

        If Me.dvHIADMEN.Count > 0 Then
            MessageBox.Show("Die neue lfd. Nr. ist bereits vorhanden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' For a program tag "P_010_AB1" or a text tag "T_010", characters 3 to 5 hold the entry's
        ' LFD_NR, here 10.
        Aufbau_LFD_NR = CInt(Mid(Me.tvwMenu.SelectedNode.Tag.ToString, 3, 3))

        '---------------------------------------------------------------------------
        ' gibt es den Eintrag
        '---------------------------------------------------------------------------
        Filter = "MEN_STUFE=" & Aufbau_UMEN_STUFE
        Filter &= " AND LFD_NR=" & Aufbau_LFD_NR
        Me.dvHIADMEN.RowFilter = Filter

        ' Exactly one row must match, because the copy below reads the first row of the view.
        If Me.dvHIADMEN.Count <> 1 Then
            MessageBox.Show("Die aktuelle lfd. Nr. ist nicht vorhanden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        '---------------------------------------------------------------------------
        ' Alte Row kopieren in neue Row
        '---------------------------------------------------------------------------
        Dim EinzelneRow As DataRow
        Dim NeueRow As DataRow

        EinzelneRow = Me.dvHIADMEN(0).Row
        NeueRow = Me.dtHIADMEN.NewRow

        ' The fields are copied as text, so a null becomes an empty string; UMEN_STUFE is numeric
        ' and is copied only when the old row has a value, otherwise it stays null.
        NeueRow.Item("VERFAHREN") = EinzelneRow.Item("VERFAHREN").ToString
        NeueRow.Item("NAME") = EinzelneRow.Item("NAME").ToString
        NeueRow.Item("MEN_STUFE") = ue_men_stufe
        NeueRow.Item("LFD_NR") = ue_lfdnr
        ' "!" is the U_VERSION value that every row created in this form receives.
        NeueRow.Item("U_VERSION") = "!"
        NeueRow.Item("ART") = EinzelneRow.Item("ART").ToString
        NeueRow.Item("PROGRAMM") = EinzelneRow.Item("PROGRAMM").ToString
        If EinzelneRow.Item("UMEN_STUFE").ToString <> "" Then
            NeueRow.Item("UMEN_STUFE") = CInt(EinzelneRow.Item("UMEN_STUFE"))
        End If
        NeueRow.Item("TEXT") = EinzelneRow.Item("TEXT").ToString
        NeueRow.Item("BILD") = EinzelneRow.Item("BILD").ToString

        ' The new row is added before the old one is removed; the view is filtered on the old key,
        ' and EinzelneRow still refers to the old row after the add.
        Me.dtHIADMEN.Rows.Add(NeueRow)
        Me.dtHIADMEN.Rows.Remove(EinzelneRow)

        '---------------------------------------------------------------------------
        ' Menü neu laden
        '---------------------------------------------------------------------------
        MenuLaden(False, ue_men_stufe, ue_lfdnr)
        ' Level 2 means unsaved changes exist: the name combo is locked and saving is offered.
        Me.iBSEbene = 2
        Me.Ebene()

        Return True

    End Function

    ''' <summary>
    ''' Walks the top-level nodes of the tree: a leaf whose tag starts with "P" and whose program
    ''' name from character 7 equals ue_PGM turns red, and any other leaf is reset to the normal
    ''' window text colour.
    ''' </summary>
    Private Sub SuchePGMinVW(ByVal ue_Node As TreeNode, ByVal ue_PGM As String)

        Dim EinzelnerNode As TreeNode

        For Each EinzelnerNode In Me.tvwMenu.Nodes
            If EinzelnerNode.Nodes.Count = 0 Then
                If Mid(EinzelnerNode.Tag.ToString, 1, 1) = "P" AndAlso Mid(EinzelnerNode.Tag.ToString, 7) = ue_PGM Then
                    EinzelnerNode.ForeColor = Color.Red
                Else
                    EinzelnerNode.ForeColor = Color.FromKnownColor(KnownColor.WindowText)
                End If
            Else
                SuchePGMinVW(EinzelnerNode, ue_PGM)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Sets which program and menu buttons are enabled, based on the tree selection and the grid
    ''' selection. It is called after every tree rebuild, selection change and search, so it first
    ''' disables the four program buttons and enables them again case by case.
    ''' </summary>
    Private Sub AufZuBtn()

        Me.btnPGMRaus.Enabled = False
        Me.btnPGMRein.Enabled = False
        Me.btnPGMHoch.Enabled = False
        Me.btnPGMRunter.Enabled = False

        '--------------------------------------------------------------------
        ' Programme - Nur Fremdprogramme
        '--------------------------------------------------------------------

        If Me.tvwMenu.SelectedNode Is Nothing Then
            'Treeview ist noch leer
            If Me.tvwMenu.Nodes.Count = 0 Then
                '--------------------------------------------------------------------
                ' Einfügen von Programmen ist möglich
                '--------------------------------------------------------------------
                If Me.dgvPGM.SelectedRows.Count > 0 Then Me.btnPGMRein.Enabled = True
            End If

        ElseIf Mid(Me.tvwMenu.SelectedNode.Tag.ToString, 1, 1) = "M" Then
            '--------------------------------------------------------------------
            ' Einfügen von Programmen ist möglich
            '--------------------------------------------------------------------
            If Me.dgvPGM.SelectedRows.Count > 0 Then Me.btnPGMRein.Enabled = True

        ElseIf Mid(Me.tvwMenu.SelectedNode.Tag.ToString, 1, 1) = "P" Then
            '--------------------------------------------------------------------
            ' Entfernen von Programmen ist möglich
            '--------------------------------------------------------------------
            Me.btnPGMRaus.Enabled = True
            ' A new program goes after the selected one, so here too inserting needs only a
            ' selected grid row; on a menu it becomes the first child, and on an empty tree the
            ' first entry.
            If Me.dgvPGM.SelectedRows.Count > 0 Then Me.btnPGMRein.Enabled = True

            '--------------------------------------------------------------------
            ' Verschieben von Programmen 
            '--------------------------------------------------------------------
            If Me.tvwMenu.SelectedNode.PrevNode IsNot Nothing Then
                ' Moving only swaps with an adjacent program, because PGMTauschen exchanges the
                ' PROGRAMM values of two rows; a neighbouring menu or text has no program to swap.
                If Mid(Me.tvwMenu.SelectedNode.PrevNode.Tag.ToString, 1, 1) = "P" Then
                    Me.btnPGMHoch.Enabled = True
                End If
            End If

            If Me.tvwMenu.SelectedNode.NextNode IsNot Nothing Then
                If Mid(Me.tvwMenu.SelectedNode.NextNode.Tag.ToString, 1, 1) = "P" Then
                    Me.btnPGMRunter.Enabled = True
                End If
            End If

        End If

        '--------------------------------------------------------------------
        ' Menüs und Texte
        '--------------------------------------------------------------------
        Me.btnMenuRein.Enabled = True
        ' A menu may be removed only while it has no child nodes, a text at any time; new
        ' top-level menus and texts can always be added.
        Me.btnMenuRaus.Enabled = False

        If Not Me.tvwMenu.SelectedNode Is Nothing Then
            If Mid(Me.tvwMenu.SelectedNode.Tag.ToString, 1, 1) = "M" AndAlso Me.tvwMenu.SelectedNode.Nodes.Count = 0 Then
                Me.btnMenuRaus.Enabled = True
            ElseIf Mid(Me.tvwMenu.SelectedNode.Tag.ToString, 1, 1) = "T" Then
                Me.btnMenuRaus.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Exchanges the PROGRAMM values of the two rows on level ue_men_stufe with numbers ue_lfd_nr_A
    ''' and ue_lfd_nr_B and keeps their numbers, so the two programs trade places in the tree.
    ''' Nothing happens unless exactly these two rows are found. Afterwards the tree is rebuilt with
    ''' the row at ue_lfd_nr_A selected, which now holds the program that was at B.
    ''' </summary>
    Private Sub PGMTauschen(ByVal ue_men_stufe As Integer, ByVal ue_lfd_nr_A As Integer, ByVal ue_lfd_nr_B As Integer)

        Dim Filter As String
        Dim PROGRAMM_TMP As String


        '---------------------------------------------------------------------------
        ' nach Eintrag suchen
        '---------------------------------------------------------------------------
        Filter = "MEN_STUFE=" & ue_men_stufe
        Filter &= " AND (LFD_NR=" & ue_lfd_nr_A
        Filter &= " OR LFD_NR=" & ue_lfd_nr_B & ")"
        Me.dvHIADMEN.RowFilter = Filter

        If Me.dvHIADMEN.Count <> 2 Then Return

        ' Rows 10 = ABC and 20 = XYZ, for example, become 10 = XYZ and 20 = ABC; because the
        ' values move both ways, the order of the two rows in the view does not matter.
        PROGRAMM_TMP = Me.dvHIADMEN(0).Item("PROGRAMM").ToString
        Me.dvHIADMEN(0).Item("PROGRAMM") = Me.dvHIADMEN(1).Item("PROGRAMM").ToString
        Me.dvHIADMEN(1).Item("PROGRAMM") = PROGRAMM_TMP

        '---------------------------------------------------------------------------
        ' Menü neu laden
        '---------------------------------------------------------------------------
        MenuLaden(False, ue_men_stufe, ue_lfd_nr_A)
        Me.iBSEbene = 2
        Me.Ebene()

    End Sub

    ''' <summary>
    ''' Applies the mode held in iBSEbene. Level 1 is browsing: another menu name can be chosen,
    ''' tsbNeu is available and saving is off. Level 2 means unsaved edits: the name combo and
    ''' tsbNeu are locked, saving is on, and the end button becomes the discard button. Any other
    ''' value changes nothing.
    ''' </summary>
    Private Sub Ebene()

        Select Case Me.iBSEbene
            Case 1
                Me.ucboNAME.Enabled = True
                Me.tsbNeu.Enabled = True
                Me.tsbSpeichern.Enabled = False
                Me.btnSpeichern.Enabled = False
                Me.btnEnde.Text = "Ende"
            Case 2
                Me.ucboNAME.Enabled = False
                Me.tsbNeu.Enabled = False
                Me.tsbSpeichern.Enabled = True
                Me.btnSpeichern.Enabled = True
                Me.btnEnde.Text = "Änderungen verwerfen"
        End Select

    End Sub

    ''' <summary>
    ''' Prepares the data side once at load: the ADMEN adapter's commands and the table schemas,
    ''' then the program grid, and last the name combo, which in turn loads the first menu.
    ''' </summary>
    Private Sub InitPGM()

        Dim cmd As New Odbc.OdbcCommand
        Dim Sqlstr As String

        cmd.Connection = Me.cnnDBIBS

        '---------------------------------------------------------------------------
        ' lesen der ADMEN
        '---------------------------------------------------------------------------
        Try

            Sqlstr = "SELECT *" &
                     " FROM ADMEN"

            cmd.CommandText = Sqlstr
            cmd.CommandType = CommandType.Text

            Me.daADMEN.SelectCommand = cmd

            ' The command builder derives the INSERT and DELETE for ADMEN from this unfiltered
            ' SELECT, and passing True names the parameters after the columns. No UPDATE is built,
            ' since saving only deletes and inserts.
            Dim cb As New Odbc.OdbcCommandBuilder(Me.daADMEN)

            Me.daADMEN.InsertCommand = cb.GetInsertCommand(True)
            Me.daADMEN.DeleteCommand = cb.GetDeleteCommand(True)
            ' Only the schema is read here; MenuLaden fills the rows for each menu name.
            Me.daADMEN.FillSchema(Me.dsPGM, SchemaType.Source, "ADMEN")
            Me.dtADMEN = Me.dsPGM.Tables("ADMEN")
            Me.dvADMEN = New DataView(Me.dtADMEN)

        Catch ex As Exception

        End Try

        Try

            Sqlstr = "SELECT *" &
                     " FROM ADMEN" &
                     " WHERE VERFAHREN = ?"

            cmd.CommandText = Sqlstr
            cmd.CommandType = CommandType.Text

            cmd.Parameters.Clear()
            ' ODBC binds "?" placeholders by position, so the parameter name has no effect and
            ' only the order in which parameters are added matters.
            cmd.Parameters.Add("VERFAHRN", Odbc.OdbcType.Char).Value = GLDLLVar.VERFAHREN

            Me.daADMEN.SelectCommand = cmd

            ' Gives dsPGM a second table, HIADMEN, with the same schema, read under a command
            ' limited to the current VERFAHREN; no rows are read.
            Me.daADMEN.FillSchema(Me.dsPGM, SchemaType.Source, "HIADMEN")

            Me.dtHIADMEN = Me.dsPGM.Tables("HIADMEN")


        Catch ex As Exception

        End Try

        '---------------------------------------------------------------------------
        ' Datagridview
        '---------------------------------------------------------------------------
        Try
            LadenADPG()


            ' At first the grid lists only programs that LadenADPG marked as available; Suchen
            ' later sets its own RowFilter on this view, which replaces this one.
            Me.dvADPG.RowFilter = "XINVERFAHREN=True"
            Me.dgvPGM.DataSource = Me.dvADPG

            Me.dgvPGM.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            Me.dgvPGM.ColumnHeadersHeight = 21
            Me.dgvPGM.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders
            Me.dgvPGM.EditMode = DataGridViewEditMode.EditProgrammatically
            Me.dgvPGM.AllowUserToAddRows = False
            Me.dgvPGM.AllowUserToDeleteRows = False
            Me.dgvPGM.AllowUserToResizeRows = False
            Me.dgvPGM.AllowUserToResizeColumns = False
            Me.dgvPGM.RowHeadersVisible = False
            Me.dgvPGM.MultiSelect = False
            Me.dgvPGM.SelectionMode = DataGridViewSelectionMode.FullRowSelect

            ' Every column is read-only; only PROGRAMM, BEZ and the usage count XINADMEN are
            ' shown, and all other columns are hidden.
            For Each EineColumn As DataGridViewColumn In Me.dgvPGM.Columns
                EineColumn.ReadOnly = True
                EineColumn.DefaultCellStyle.WrapMode = DataGridViewTriState.[False]
                Select Case EineColumn.Name
                    Case "PROGRAMM"
                        EineColumn.HeaderText = "Programm"
                        EineColumn.Width = 100
                        EineColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        EineColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                    Case "BEZ"
                        EineColumn.HeaderText = "Bezeichnung"
                        EineColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                        EineColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        EineColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                    Case "XINADMEN"
                        EineColumn.HeaderText = "in Menü"
                        EineColumn.Width = 60
                        ' N0 shows the usage count as a whole number.
                        EineColumn.DefaultCellStyle.Format = "N0"
                        EineColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        EineColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    Case Else
                        EineColumn.Visible = False
                End Select

            Next

            'Reihenfolge ändern
            Me.dgvPGM.Columns("PROGRAMM").DisplayIndex = 0
            Me.dgvPGM.Columns("BEZ").DisplayIndex = 1
            Me.dgvPGM.Columns("XINADMEN").DisplayIndex = 2


        Catch ex As Exception

        End Try

        ' Must run last, because it loads the first menu, and MenuLaden needs dtADMEN, dtHIADMEN
        ' and dtADPG to be set up.
        Laden_ucboNAME()

    End Sub

    ''' <summary>
    ''' Rereads PROGRAMM and BEZ of all ADPG rows into dsPGM and adds three computed columns: XALLES
    ''' as the search text, XINADMEN as the usage count that MenuLaden fills, and XINVERFAHREN
    ''' telling whether the program is available to this application.
    ''' </summary>
    Private Sub LadenADPG()

        Dim cmd As New Odbc.OdbcCommand

        Try
            ' Empties the table before a refill so rows are not doubled; on the first call dtADPG
            ' is still Nothing, and the Try absorbs that.
            Me.dtADPG.Rows.Clear()
        Catch ex As Exception

        End Try

        Try

            cmd.Connection = Me.cnnDBIBS

            cmd.CommandText = "SELECT PROGRAMM,BEZ FROM ADPG"

            cmd.CommandType = CommandType.Text
            Me.daADPG.SelectCommand = cmd

            '---------------------------------------------------------------------------
            ' Daten in die Tabelle laden
            '---------------------------------------------------------------------------
            Me.daADPG.Fill(Me.dsPGM, "ADPG")
            Me.dtADPG = Me.dsPGM.Tables("ADPG")

            Me.dtADPG.Columns.Add("XALLES", GetType(String))
            Me.dtADPG.Columns.Add("XINADMEN", GetType(Integer))
            Me.dtADPG.Columns.Add("XINVERFAHREN", GetType(Boolean))

            '---------------------------------------------------------------------------
            ' DefaultView setzen
            '---------------------------------------------------------------------------
            Me.dvADPG = New DataView(Me.dtADPG)
            Me.dvADPG.Sort = "PROGRAMM asc"

        Catch ex As Exception

        End Try

        ' XALLES joins the non-null PROGRAMM and BEZ values in column order, each after a space;
        ' PROGRAMM "AB1" with BEZ "Liste", for example, gives " AB1 Liste". Suchen matches its
        ' words against this text.
        For Each EineRow As DataRow In Me.dtADPG.Rows

            Dim XALLES As String = ""
            For i As Integer = 0 To Me.dtADPG.Columns.Count - 1

                If Me.dtADPG.Columns(i).ColumnName = "XALLES" Then Continue For
                If EineRow(i) Is DBNull.Value Then Continue For

                If Me.dtADPG.Columns(i).ColumnName = "PROGRAMM" Or Me.dtADPG.Columns(i).ColumnName = "BEZ" Then
                    XALLES &= " " & EineRow(i).ToString
                End If

            Next
            EineRow.Item("XALLES") = XALLES

            '--- Programm prüfen
            Try
                ' Three programs count as available by name. Any other must exist as a type named
                ' from the assembly name plus the upper-cased, trimmed program name, or be
                ' confirmed by GLModule.myPGMinAssembly. Type.GetType with a name that carries no
                ' assembly looks only in the calling assembly and the core library. Any exception
                ' marks the program as unavailable.
                If RTrim(EineRow.Item("PROGRAMM").ToString.ToUpper) = "GLADRESSEN" OrElse
                   RTrim(EineRow.Item("PROGRAMM").ToString.ToUpper) = "GLARCHIVIEREN" OrElse
                   RTrim(EineRow.Item("PROGRAMM").ToString.ToUpper) = "GLBARCODE" Then
                    EineRow.Item("XINVERFAHREN") = True
                Else
                    Dim myType As String
                    myType = My.Application.Info.AssemblyName & "." & RTrim(EineRow.Item("PROGRAMM").ToString.ToUpper)
                    Dim t As Type = Type.GetType(myType)
                    If Not t Is Nothing OrElse GLModule.myPGMinAssembly.Invoke(RTrim(EineRow.Item("PROGRAMM").ToString.ToUpper)) Then
                        EineRow.Item("XINVERFAHREN") = True
                    Else
                        EineRow.Item("XINVERFAHREN") = False
                    End If
                End If
            Catch ex As Exception
                EineRow.Item("XINVERFAHREN") = False
            End Try

        Next

    End Sub

    ''' <summary>
    ''' Fills the name combo with the distinct menu names of the current VERFAHREN, trimmed, then
    ''' selects the first one and loads that menu from the database. When no names exist, Rows(0)
    ''' throws and the error message is shown with no menu loaded.
    ''' </summary>
    Private Sub Laden_ucboNAME()

        Dim cmd As New Odbc.OdbcCommand
        Dim reader As Odbc.OdbcDataReader

        ' Unbinding first lets the combo take a brand-new one-column table; tsbNeu_Click later
        ' adds new names to that same table.
        Me.ucboNAME.DataSource = Nothing

        Dim dt As New DataTable
        dt.Columns.Add("NAME", GetType(String))
        Me.ucboNAME.DataSource = dt

        Me.ucboNAME.DisplayMember = "NAME"
        Me.ucboNAME.ValueMember = "NAME"

        Me.ucboNAME.DisplayLayout.Bands(0).ColHeadersVisible = False
        Me.ucboNAME.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

        With Me.ucboNAME.DisplayLayout.Bands(0).Override
        End With

        cmd.Connection = Me.cnnDBIBS

        Try

            cmd.CommandText = "SELECT DISTINCT(NAME) FROM ADMEN WHERE VERFAHREN = ? ORDER BY NAME asc"
            cmd.CommandType = CommandType.Text

            cmd.Parameters.Clear()
            cmd.Parameters.Add("VERFAHREN", Odbc.OdbcType.Char).Value = GLDLLVar.VERFAHREN

            reader = cmd.ExecuteReader
            Do While reader.Read

                Dim dr As DataRow = dt.NewRow()
                dr("NAME") = RTrim(reader("NAME").ToString)
                dt.Rows.Add(dr)

            Loop
            reader.Close()

            ' MenuLaden takes the menu name from this active row, so the row must be set first.
            Me.ucboNAME.ActiveRow = Me.ucboNAME.Rows(0)
            MenuLaden(True, 0, 0)

        Catch ex As Exception
            MessageBox.Show("Fehler beim Lesen der Menüs. [" & ex.Message & "]", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the tree from dtHIADMEN. With ue_LesenADMEN True it first rereads the current
    ''' name's rows from the database into dtADMEN, replaces dtHIADMEN with a fresh copy, which
    ''' discards all edits, and returns to level 1. The program node with level ue_men_stufe and
    ''' number ue_lfd_nr becomes selected; passing 0, 0 selects nothing. Each rebuild also recounts
    ''' how often every program occurs in the menu.
    ''' </summary>
    Private Sub MenuLaden(ByVal ue_LesenADMEN As Boolean, ByVal ue_men_stufe As Integer, ByVal ue_lfd_nr As Integer)

        Dim cmd As New Odbc.OdbcCommand

        Dim UMEN_STUFE As Integer
        Dim Text As String
        Dim AktuelleMenuNode As TreeNode

        ' Slot n-1 holds the menu node whose UMEN_STUFE is n, and each row of MEN_STUFE n is
        ' attached to it; a menu with UMEN_STUFE 20, for example, fills slot 19 and receives all
        ' rows of MEN_STUFE 20.
        Dim RootNode(999) As TreeNode

        cmd.Connection = Me.cnnDBIBS

        '---------------------------------------------------------------------------
        ' Eckpunkte einziehen
        '---------------------------------------------------------------------------
        For i As Integer = 0 To 998
            RootNode(i) = Nothing
        Next

        '---------------------------------------------------------------------------
        ' Bereich Progammes
        '---------------------------------------------------------------------------
        Me.tvwMenu.Nodes.Clear()

        ' The counts start at zero on every rebuild and rise once per program row below, so the
        ' grid's "in Menü" column reflects the working copy.
        For Each EineRow As DataRow In Me.dtADPG.Rows
            EineRow.Item("XINADMEN") = 0
        Next


        '---------------------------------------------------------------------------
        ' Bereich ADMEN - Progammes
        '---------------------------------------------------------------------------

        If ue_LesenADMEN = True Then

            '---------------------------------------------------------------------------
            ' Daten nur Active Row aus der Tabelle einladen
            '---------------------------------------------------------------------------
            Me.dtADMEN.Clear()
            ' Both tables are cleared before dtADMEN is refilled, so no rows of the previous name
            ' remain.
            Me.dtHIADMEN.Clear()

            Me.AktNAME = Me.ucboNAME.ActiveRow.Cells("NAME").Value.ToString

            Try
                cmd.CommandText = "SELECT * FROM ADMEN" &
                                  " WHERE VERFAHREN = ?" &
                                  " AND NAME = ?"

                cmd.CommandType = CommandType.Text

                cmd.Parameters.Clear()
                ' Positional ODBC parameters: VERFAHREN must be added before NAME to match the
                ' order of the "?" marks.
                cmd.Parameters.Add(":VERFAHREN", Odbc.OdbcType.Char).Value = GLDLLVar.VERFAHREN
                cmd.Parameters.Add(":NAME", Odbc.OdbcType.Char).Value = Me.AktNAME

                Me.daADMEN.SelectCommand = cmd
                Me.daADMEN.Fill(Me.dtADMEN)

                ' The copy stands apart from dsPGM, so edits on it never reach the adapter; only
                ' btnSpeichern carries them into dtADMEN.
                Me.dtHIADMEN = Me.dtADMEN.Copy
                Me.dvHIADMEN = New DataView(Me.dtHIADMEN)

            Catch ex As Exception
                MessageBox.Show("Fehler beim Lesen des Menüs. [" & ex.Message & "]", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If

        '---------------------------------------------------------------------------
        ' Daten aufbauen
        '---------------------------------------------------------------------------
        dvHIADMEN.RowFilter = ""
        ' The row filter an edit handler left behind was just cleared, so all rows are built.
        ' Sorting by MEN_STUFE and then LFD_NR puts siblings in number order and handles lower
        ' levels first, so a parent menu's slot is normally filled before its children come; a row
        ' whose parent slot is still empty is left out of the tree.
        Try

            Me.dvHIADMEN.Sort = "MEN_STUFE asc, LFD_NR asc"

            For y As Integer = 0 To Me.dvHIADMEN.Count - 1
                Dim EineRow As DataRow = Me.dvHIADMEN.Item(y).Row

                If EineRow.Item("ART").ToString.Trim = "M" Then 'MENÜ

                    'MENÜ in den Baum einbauen
                    AktuelleMenuNode = New TreeNode
                    ' Node names have the form level-number with three digits each, for example
                    ' "001-020".
                    AktuelleMenuNode.Name = Format(CInt(EineRow.Item("MEN_STUFE")), "000") & "-" & Format(CInt(EineRow.Item("LFD_NR")), "000")

                    Text = EineRow.Item("TEXT").ToString.Trim
                    Text &= " [" & EineRow.Item("MEN_STUFE").ToString & "-"
                    Text &= EineRow.Item("LFD_NR").ToString & "]"
                    AktuelleMenuNode.Text = Text

                    ' A menu's tag carries its UMEN_STUFE, not its LFD_NR, for example "M_020";
                    ' the handlers read it back as the level of the menu's children.
                    AktuelleMenuNode.Tag = "M_" & Format(CInt(EineRow.Item("UMEN_STUFE")), "000")

                    AktuelleMenuNode.ImageKey = "folder"
                    AktuelleMenuNode.SelectedImageKey = "folderopen"

                    If CInt(EineRow.Item("MEN_STUFE")) = 1 Then
                        Me.tvwMenu.Nodes.Add(AktuelleMenuNode)
                    ElseIf RootNode(CInt(EineRow.Item("MEN_STUFE")) - 1) Is Nothing = False Then
                        RootNode(CInt(EineRow.Item("MEN_STUFE")) - 1).Nodes.Add(AktuelleMenuNode)
                    End If
                    ' Registers this menu as the parent for rows whose MEN_STUFE equals its
                    ' UMEN_STUFE; UMEN_STUFE must lie between 1 and 1000 to fit the array,
                    ' otherwise the exception ends the build at this row.
                    RootNode(CInt(EineRow.Item("UMEN_STUFE")) - 1) = AktuelleMenuNode


                ElseIf EineRow.Item("ART").ToString.Trim = "P" Then

                    ' Looks the program up in the program table to show its BEZ and raise its
                    ' usage count; a program missing from ADPG shows only the bracketed part.
                    Me.dtADPG.DefaultView.RowFilter = "PROGRAMM='" & EineRow.Item("PROGRAMM").ToString & "'"

                    'Programmname in den Baum einbauen
                    AktuelleMenuNode = New TreeNode
                    AktuelleMenuNode.Name = Format(CInt(EineRow.Item("MEN_STUFE")), "000") & "-" & Format(CInt(EineRow.Item("LFD_NR")), "000")

                    If Me.dtADPG.DefaultView.Count = 1 Then
                        Text = Me.dtADPG.DefaultView.Item(0).Item("BEZ").ToString.Trim
                        Me.dtADPG.DefaultView.Item(0).Item("XINADMEN") = CInt(Me.dtADPG.DefaultView.Item(0).Item("XINADMEN")) + 1
                    Else
                        Text = ""
                    End If

                    Text &= " [" & EineRow.Item("PROGRAMM").ToString.Trim & " : "
                    Text &= EineRow.Item("MEN_STUFE").ToString & "-"
                    Text &= EineRow.Item("LFD_NR").ToString & "]"
                    AktuelleMenuNode.Text = Text

                    ' A program tag is "P_", the three-digit LFD_NR, "_" and the trimmed program
                    ' name, for example "P_010_AB1"; characters 3 to 5 give the number and
                    ' character 7 onward the name.
                    AktuelleMenuNode.Tag = "P_" & Format(CInt(EineRow.Item("LFD_NR")), "000") & "_" & EineRow.Item("PROGRAMM").ToString.Trim


                    AktuelleMenuNode.ImageKey = "app.ico"
                    AktuelleMenuNode.SelectedImageKey = "app.ico"

                    If CInt(EineRow.Item("MEN_STUFE")) = 1 Then
                        Me.tvwMenu.Nodes.Add(AktuelleMenuNode)
                    ElseIf RootNode(CInt(EineRow.Item("MEN_STUFE")) - 1) Is Nothing = False Then
                        RootNode(CInt(EineRow.Item("MEN_STUFE")) - 1).Nodes.Add(AktuelleMenuNode)
                    End If

                    ' After a rebuild only a program node can be reselected; for menus and texts
                    ' the selection is lost.
                    If CInt(EineRow.Item("MEN_STUFE")) = ue_men_stufe And CInt(EineRow.Item("LFD_NR")) = ue_lfd_nr Then
                        Me.tvwMenu.SelectedNode = AktuelleMenuNode
                    End If

                ElseIf EineRow.Item("ART").ToString.Trim = "T" Then 'Text

                    'MENÜ in den Baum einbauen
                    AktuelleMenuNode = New TreeNode
                    AktuelleMenuNode.Name = Format(CInt(EineRow.Item("MEN_STUFE")), "000") & "-" & Format(CInt(EineRow.Item("LFD_NR")), "000")

                    Text = EineRow.Item("TEXT").ToString.Trim
                    Text &= " [" & EineRow.Item("MEN_STUFE").ToString & "-"
                    Text &= EineRow.Item("LFD_NR").ToString & "]"
                    AktuelleMenuNode.Text = Text

                    ' A text tag is "T_" plus the three-digit LFD_NR, for example "T_005".
                    AktuelleMenuNode.Tag = "T_" & Format(CInt(EineRow.Item("LFD_NR")), "000")

                    AktuelleMenuNode.ImageKey = "Text"
                    AktuelleMenuNode.SelectedImageKey = "Text"

                    If CInt(EineRow.Item("MEN_STUFE")) = 1 Then
                        Me.tvwMenu.Nodes.Add(AktuelleMenuNode)
                    ElseIf RootNode(CInt(EineRow.Item("MEN_STUFE")) - 1) Is Nothing = False Then
                        RootNode(CInt(EineRow.Item("MEN_STUFE")) - 1).Nodes.Add(AktuelleMenuNode)
                    End If


                End If
            Next

        Catch ex As Exception

        End Try

        ' After a database read there are no pending edits, so the form returns to level 1;
        ' callers that edit set level 2 themselves.
        If ue_LesenADMEN = True Then
            Me.iBSEbene = 1
            Me.Ebene()
        End If


        'Button bestimmen
        AufZuBtn()

    End Sub

    ''' <summary>
    ''' Turns the words typed in txtFilter into a filter on the program grid. Runs of spaces are
    ''' collapsed, and each word must occur somewhere in XALLES; "ab  liste", for example, gives
    ''' "XALLES like '%ab%' and XALLES like '%liste%'". An empty text clears the filter, so every
    ''' program shows.
    ''' </summary>
    Private Sub Suchen()

        Dim SqlStr As String = ""
        Dim SuchString As String = Me.txtFilter.Text.Trim

        Me.Cursor = Cursors.WaitCursor

        '--- Suchstring aufsplitten
        If SuchString <> "" Then
            Do
                SuchString = SuchString.Replace("  ", " ")
            Loop While InStr(SuchString, "  ") <> 0

            Dim SuchBegriff As String() = SuchString.Split(" "c)
            For i As Integer = 0 To SuchBegriff.Length - 1

                If i = 0 Then
                    SqlStr = "XALLES like '%" & LikeMaskieren(SuchBegriff(i)) & "%'"
                Else
                    SqlStr &= " and XALLES like '%" & LikeMaskieren(SuchBegriff(i)) & "%'"
                End If

            Next
        End If

        ' This replaces the whole RowFilter of dvADPG, including the XINVERFAHREN condition set in
        ' InitPGM.
        Me.dvADPG.RowFilter = SqlStr

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Escapes a word for a DataView LIKE pattern: the wildcards * and % and the brackets are
    ''' wrapped in brackets so they match literally, and a single quote is doubled so it stays
    ''' inside the string literal. "50%", for example, becomes "50[%]" and "O'K" becomes "O''K".
    ''' </summary>
    Private Function LikeMaskieren(ByVal ue_Text As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each c As Char In ue_Text
            Select Case c
                Case "*"c, "%"c, "["c, "]"c
                    sb.Append("[").Append(c).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString
    End Function

#End Region

#Region "Menüleiste"

#Region "Menü FZ"

#Region "Menüeintrag Inhalt/Find"

#End Region

#End Region

#End Region

#Region "Form"

    ''' <summary>
    ''' When GLDLLVar.MitMenueProgramm is set and the form is not modal, the form is placed at
    ''' StartPosX, StartPosY. The connection is then opened, the data prepared and level 1 shown;
    ''' KeineEvents is cleared only at the end, so the handlers stay quiet during the first loads.
    ''' </summary>
    Private Sub GLADM001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Me.Modal = True Then
        ElseIf GLDLLVar.MitMenueProgramm = True Then 'wird vom Menüprogramm aufgerufen
            Me.SetDesktopLocation(StartPosX, StartPosY)
        End If

        Me.Text = Me.Text & " [1.0]"

        Me.tipFTaste.SetToolTip(Me.btnEnde, "F7")
        Me.tipFTaste.SetToolTip(Me.btnSpeichern, "F8")

        Me.cnnDBIBS.ConnectionString = GLDLLVar.cnnStrgDBIBS
        ' The connection must be open before InitPGM, which reads through it at once.
        Me.cnnDBIBS.Open()

        InitPGM()

        Me.iBSEbene = 1
        Me.Ebene()

        Me.KeineEvents = False

    End Sub

    ''' <summary>
    ''' At level 1 the close goes ahead: GLModule.myPGMEnde is given the form's name when it is set,
    ''' and the connection is closed. At level 2 closing is refused until the edits are saved or
    ''' discarded.
    ''' </summary>
    Private Sub GLADM001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If Me.iBSEbene = 1 Then

            If Not GLModule.myPGMEnde Is Nothing Then GLModule.myPGMEnde.Invoke(Me.Name)

            Me.cnnDBIBS.Close()
        ElseIf Me.iBSEbene = 2 Then

            MessageBox.Show("Bitte beenden Sie die Verarbeitung mit 'Änderungen verwerfen' oder 'Menü speichern'.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            e.Cancel = True
        End If

    End Sub

    Private Sub GLADM001_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        ' Minimising hides the form.
        If Me.WindowState = FormWindowState.Minimized Then
            Me.Hide()
        End If
    End Sub

#End Region

#Region "toolstripPGM"

    Private Sub tsbHardCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click

    End Sub

    ''' <summary>
    ''' Forwards to btnEnde so the toolbar and the button share the level logic; before that, the
    ''' focused control is set not to cause validation.
    ''' </summary>
    Private Sub tsbEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEnde.Click

        '--------------------------------------------
        ' Punkt ist Enabled
        '--------------------------------------------
        Me.ActiveControl.CausesValidation = False
        Me.btnEnde.PerformClick()


    End Sub

    Private Sub tsbEnde_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEnde.MouseEnter
        ' The tooltip follows btnEnde's text, which Ebene switches between end and discard.
        Me.tsbEnde.ToolTipText = Me.btnEnde.Text
    End Sub

    ''' <summary>
    ''' Forwards to btnSpeichern; Ebene enables this toolbar button only at level 2, the same as the
    ''' save button.
    ''' </summary>
    Private Sub tsbSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSpeichern.Click

        '--------------------------------------------
        ' Punkt ist Enabled
        '--------------------------------------------
        Me.btnSpeichern.PerformClick()

    End Sub

    Private Sub tsbSpeichern_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSpeichern.MouseEnter
        Me.tsbSpeichern.ToolTipText = Me.btnSpeichern.Text
    End Sub

#End Region

#Region "Linke Seite des Formulares"

#Region "Bereich Menüs"
    ''' <summary>
    ''' Ends a rename begun by tsmiMenuUmbenennen_Click. It writes the new text into dvHIADMEN(0)
    ''' and relies on the row filter that handler left on the selected entry. The edit itself is
    ''' cancelled so the node keeps no raw text, and the rebuilt tree shows the text from the table
    ''' with its "[level-number]" suffix. An empty label is refused and editing starts again.
    ''' </summary>
    Private Sub tvwMenu_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles tvwMenu.AfterLabelEdit

        Dim LetzteEbene As Integer = Me.iBSEbene

        '--- das sind mehrere Ereignisse
        If e.Label IsNot Nothing Then

            '--- Bezeichnung wurde nicht eingegeben
            If e.Label.Trim = "" Then
                MessageBox.Show("Bitte geben Sie die Bezeichnung des Menüpunktes ein.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.CancelEdit = True
                Me.tvwMenu.SelectedNode.BeginEdit()
                Exit Sub
            End If

            If Not e.Label Is Nothing Then
                '--- Bezeichnung in Tabelle übertragen
                Me.dvHIADMEN(0).Item("TEXT") = e.Label

                e.CancelEdit = True
                ' Records that the table changed, so the comparison below moves the form to level
                ' 2 unless it is there already.
                LetzteEbene = 2
            End If

        End If

        ' Label editing is switched on only for the duration of a rename.
        Me.tvwMenu.LabelEdit = False

        '--- Menü neu laden
        MenuLaden(False, 0, 0)

        If LetzteEbene > Me.iBSEbene Then
            Me.iBSEbene = 2
            Me.Ebene()
        End If

    End Sub

    ''' <summary>
    ''' Clears the entry fields and disables the program buttons; for a known tag kind AufZuBtn then
    ''' decides again, and selecting a menu also expands it.
    ''' </summary>
    Private Sub tvwMenu_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwMenu.AfterSelect

        Me.txtLFD_NR.Text = ""
        Me.txtUMEN_STUFE.Text = ""
        Me.txtTEXT.Text = ""

        Me.btnPGMRaus.Enabled = False
        Me.btnPGMRein.Enabled = False
        Me.btnPGMHoch.Enabled = False
        Me.btnPGMRunter.Enabled = False

        If Mid(Me.tvwMenu.SelectedNode.Tag.ToString, 1, 2) = "M_" Or Mid(Me.tvwMenu.SelectedNode.Tag.ToString, 1, 2) = "P_" Or Mid(Me.tvwMenu.SelectedNode.Tag.ToString, 1, 2) = "T_" Then
            If Mid(Me.tvwMenu.SelectedNode.Tag.ToString, 1, 2) = "M_" Then
                Me.tvwMenu.SelectedNode.Expand()
                AufZuBtn()
            ElseIf Mid(Me.tvwMenu.SelectedNode.Tag.ToString, 1, 2) = "P_" Then
                AufZuBtn()
            ElseIf Mid(Me.tvwMenu.SelectedNode.Tag.ToString, 1, 2) = "T_" Then
                AufZuBtn()
            End If
        End If


    End Sub

#End Region

#End Region

#Region "Rechte Seite des Formulares"

#Region "Bereich Programme"

    ''' <summary>
    ''' A right click selects the row under the pointer, so the grid's context menu acts on that
    ''' row.
    ''' </summary>
    Private Sub dgvPGM_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvPGM.CellMouseDown
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            Me.dgvPGM.Rows(e.RowIndex).Selected = True
        End If
    End Sub

    Private Sub dgvPGM_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvPGM.SelectionChanged

        ' Skipped while code reselects rows itself.
        If KeineEvents = True Then Exit Sub
        AufZuBtn()

    End Sub

    ''' <summary>
    ''' Opens GLPGMVERW modally with the same connection string and VERFAHREN, then rereads the
    ''' program list. The grid selection then moves to the program selected in the tree, if there is
    ''' one, with the selection handler silenced.
    ''' </summary>
    Private Sub btnPGM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPGM.Click

        Dim PMG As New GLPGMVERW

        PMG.Owner = Me

        PMG.EincnnStrgDBIBS = GLDLLVar.cnnStrgDBIBS
        PMG.EinVERFAHREN = GLDLLVar.VERFAHREN
        PMG.ShowDialog()
        PMG.Dispose()

        KeineEvents = True

        LadenADPG()

        If dgvPGM.RowCount > 0 Then
            ' Clears the default selection, so that afterwards only the tree's program, if found,
            ' is selected.
            dgvPGM.SelectedRows(0).Selected = False

            Try
                If Mid(Me.tvwMenu.SelectedNode.Tag.ToString, 1, 2) = "P_" Then
                    For Each EinzelneRow As Windows.Forms.DataGridViewRow In dgvPGM.Rows
                        ' Compares with the program name taken from character 7 of the tree tag,
                        ' for example "AB1" from "P_010_AB1".
                        If EinzelneRow.Cells("PROGRAMM").Value.ToString = Mid(Me.tvwMenu.SelectedNode.Tag.ToString, 7) Then

                            EinzelneRow.Selected = True
                            Me.dgvPGM.FirstDisplayedCell = EinzelneRow.Cells("PROGRAMM")

                            Exit For
                        End If
                    Next
                End If
            Catch ex As Exception

            End Try
        End If

        KeineEvents = False

    End Sub

    ''' <summary>
    ''' A right click opens GLADM002 instead, with the same inputs and the same reload and
    ''' reselection afterwards as a left click.
    ''' </summary>
    Private Sub btnPGM_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnPGM.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then

            Dim PMG As New GLADM002

            PMG.Owner = Me

            PMG.EincnnStrgDBIBS = GLDLLVar.cnnStrgDBIBS
            PMG.EinVERFAHREN = GLDLLVar.VERFAHREN
            PMG.ShowDialog()
            PMG.Dispose()

            KeineEvents = True

            LadenADPG()

            If dgvPGM.RowCount > 0 Then
                dgvPGM.SelectedRows(0).Selected = False
                Try
                    If Mid(Me.tvwMenu.SelectedNode.Tag.ToString, 1, 2) = "P_" Then
                        For Each EinzelneRow As Windows.Forms.DataGridViewRow In dgvPGM.Rows
                            If EinzelneRow.Cells("PROGRAMM").Value.ToString = Mid(Me.tvwMenu.SelectedNode.Tag.ToString, 7) Then

                                EinzelneRow.Selected = True
                                Me.dgvPGM.FirstDisplayedCell = EinzelneRow.Cells("PROGRAMM")

                                Exit For
                            End If
                        Next
                    End If
                Catch ex As Exception

                End Try
            End If

            KeineEvents = False

        End If

    End Sub

    ''' <summary>
    ''' At level 1 this closes the form. At level 2 it asks first, with No as the default, and on
    ''' Yes rereads the menu from the database, throwing away every change in dtHIADMEN.
    ''' </summary>
    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click

        If Me.iBSEbene = 1 Then
            Me.Close()
        ElseIf Me.iBSEbene = 2 Then
            If MessageBox.Show("Sollen alle Änderungen wirklich verworfen werden ?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub

            MenuLaden(True, 0, 0)
            Me.iBSEbene = 1
            Me.Ebene()

        End If


    End Sub

    ''' <summary>
    ''' Swaps the selected program with the program above it. The level comes from the parent menu's
    ''' tag, or is 1 at the root, and both numbers come from the tags. The upper number is passed
    ''' first, so the rebuilt tree selects the upper slot, which now holds the moved program; moving
    ''' 20 up, for example, selects 10.
    ''' </summary>
    Private Sub btnPGMHoch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPGMHoch.Click

        Dim Aufbau2_UMEN_STUFE As Integer
        Dim Aufbau2_LFD_NR As Integer
        Dim Aufbau2_NEXT_LFD_NR As Integer

        '---------------------------------------------------------------------------
        ' ermittlen Aufbau
        '---------------------------------------------------------------------------
        ' wurde das Root ausgewählt ?
        If Me.tvwMenu.SelectedNode.Parent Is Nothing Then
            Aufbau2_UMEN_STUFE = 1
        Else
            Aufbau2_UMEN_STUFE = CInt(Mid(Me.tvwMenu.SelectedNode.Parent.Tag.ToString, 3, 3))
        End If
        Aufbau2_LFD_NR = CInt(Mid(Me.tvwMenu.SelectedNode.Tag.ToString, 3, 3))
        Aufbau2_NEXT_LFD_NR = CInt(Mid(Me.tvwMenu.SelectedNode.PrevNode.Tag.ToString, 3, 3))

        PGMTauschen(Aufbau2_UMEN_STUFE, Aufbau2_NEXT_LFD_NR, Aufbau2_LFD_NR)

    End Sub

    ''' <summary>
    ''' Works like moving up, but with the next sibling: its number is passed first, so the moved
    ''' program stays selected in its new, lower slot.
    ''' </summary>
    Private Sub btnPGMRunter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPGMRunter.Click

        Dim Aufbau2_UMEN_STUFE As Integer
        Dim Aufbau2_LFD_NR As Integer
        Dim Aufbau2_NEXT_LFD_NR As Integer

        '---------------------------------------------------------------------------
        ' ermittlen Aufbau
        '---------------------------------------------------------------------------
        ' wurde das Root ausgewählt ?
        If Me.tvwMenu.SelectedNode.Parent Is Nothing Then
            Aufbau2_UMEN_STUFE = 1
        Else
            Aufbau2_UMEN_STUFE = CInt(Mid(Me.tvwMenu.SelectedNode.Parent.Tag.ToString, 3, 3))
        End If
        Aufbau2_LFD_NR = CInt(Mid(Me.tvwMenu.SelectedNode.Tag.ToString, 3, 3))
        Aufbau2_NEXT_LFD_NR = CInt(Mid(Me.tvwMenu.SelectedNode.NextNode.Tag.ToString, 3, 3))

        PGMTauschen(Aufbau2_UMEN_STUFE, Aufbau2_NEXT_LFD_NR, Aufbau2_LFD_NR)

    End Sub

    ''' <summary>
    ''' Removes the selected program's row from dtHIADMEN, then rebuilds the tree selecting the next
    ''' sibling, or else the previous one, or else nothing, and marks the menu changed.
    ''' </summary>
    Private Sub btnPGMRaus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPGMRaus.Click

        Dim Filter As String
        Dim Aufbau_UMEN_STUFE As Integer
        Dim Aufbau_LFD_NR As Integer

        '---------------------------------------------------------------------------
        ' ermittlen Aufbau
        '---------------------------------------------------------------------------
        ' wurde das Root ausgewählt ?
        If Me.tvwMenu.SelectedNode.Parent Is Nothing Then
            Aufbau_UMEN_STUFE = 1
        Else
            Aufbau_UMEN_STUFE = CInt(Mid(Me.tvwMenu.SelectedNode.Parent.Tag.ToString, 3, 3))
        End If
        Aufbau_LFD_NR = CInt(Mid(Me.tvwMenu.SelectedNode.Tag.ToString, 3, 3))

        '---------------------------------------------------------------------------
        ' Eintrag schon vorhanden ?
        '---------------------------------------------------------------------------
        Filter = "MEN_STUFE=" & Aufbau_UMEN_STUFE
        Filter &= " AND LFD_NR=" & Aufbau_LFD_NR
        Me.dvHIADMEN.RowFilter = Filter

        ' Nothing happens unless exactly one row matches the selected entry.
        If Me.dvHIADMEN.Count <> 1 Then Exit Sub
        Me.dvHIADMEN.Table.Rows.Remove(Me.dvHIADMEN(0).Row)

        '---------------------------------------------------------------------------
        ' vorherigen oder nachfolgenden Eintrag auswählen (wenn vorhanden)
        '---------------------------------------------------------------------------
        If Not Me.tvwMenu.SelectedNode.NextNode Is Nothing Then
            ' The sibling numbers are read from the tree, which still shows the removed node until
            ' MenuLaden rebuilds it.
            Aufbau_LFD_NR = CInt(Mid(Me.tvwMenu.SelectedNode.NextNode.Tag.ToString, 3, 3))
        ElseIf Not Me.tvwMenu.SelectedNode.PrevNode Is Nothing Then
            Aufbau_LFD_NR = CInt(Mid(Me.tvwMenu.SelectedNode.PrevNode.Tag.ToString, 3, 3))
        Else
            'Root
            Aufbau_UMEN_STUFE = 0
            ' With 0, 0 no node matches, so nothing is selected after the rebuild.
            Aufbau_LFD_NR = 0
        End If

        '---------------------------------------------------------------------------
        ' Menü neu laden
        '---------------------------------------------------------------------------
        MenuLaden(False, Aufbau_UMEN_STUFE, Aufbau_LFD_NR)
        Me.iBSEbene = 2
        Me.Ebene()

    End Sub

    ''' <summary>
    ''' Inserts the program selected in the grid as a new row of dtHIADMEN and selects it. The level
    ''' and a free LFD_NR are derived from the tree selection, and the number is placed halfway
    ''' between its neighbours so the existing rows keep theirs.
    ''' </summary>
    Private Sub btnPGMRein_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPGMRein.Click

        Dim Node As TreeNode = Nothing
        Dim Aufbau_UMEN_STUFE As Integer = 0
        Dim Aufbau_LFD_NR As Integer = 0

        '---------------------------------------------------------------------------
        ' ermittlen Aufbau
        '---------------------------------------------------------------------------
        'ist der Treeview leer ?
        If Me.tvwMenu.Nodes.Count = 0 Then
            ' An empty tree gets its first program at the top level, as number 10.
            Aufbau_UMEN_STUFE = 1
            Aufbau_LFD_NR = 10
        Else
            If Mid(Me.tvwMenu.SelectedNode.Tag.ToString, 1, 1) = "M" Then
                ' On a menu the program becomes a child, so its level is the menu's UMEN_STUFE
                ' taken from the tag.
                Aufbau_UMEN_STUFE = CInt(Mid(Me.tvwMenu.SelectedNode.Tag.ToString, 3, 3))

                If Me.tvwMenu.SelectedNode.Nodes.Count = 0 Then
                    Aufbau_LFD_NR = 10
                Else
                    ' nächste lfd_nr ermitteln
                    Dim x As Integer = 0
                    Dim y As Integer = CInt(Mid(Me.tvwMenu.SelectedNode.Nodes.Item(0).Tag.ToString, 3, 3))
                    ' A new first child gets half the first child's number. "/" yields a Double,
                    ' and assigning it to an Integer rounds to the nearest whole number, with ties
                    ' going to the even one: 10 gives 5, 3 gives 2, and 1 gives 0. The 0 then
                    ' fails the check, since no whole number lies strictly between 0 and 1.
                    Aufbau_LFD_NR = (x + y) / 2
                    If Aufbau_LFD_NR <= x Or Aufbau_LFD_NR >= y Then
                        MessageBox.Show("Einfügen ist an dieser Stelle nicht möglich", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                End If
            Else

                ' wurde das Root ausgewählt ?
                If Me.tvwMenu.SelectedNode.Parent Is Nothing = False Then
                    Aufbau_UMEN_STUFE = CInt(Mid(Me.tvwMenu.SelectedNode.Parent.Tag.ToString, 3, 3))
                Else
                    Aufbau_UMEN_STUFE = 1
                End If

                ' After a program or text the new entry goes between it and the next sibling: 10
                ' and 20, for example, give 15, while 10 and 11 give 10.5, rounded to 10, which is
                ' refused.
                Dim x As Integer = CInt(Mid(Me.tvwMenu.SelectedNode.Tag.ToString, 3, 3))
                Dim y As Integer

                ' nächste lfd_nr ermitteln
                If Not Me.tvwMenu.SelectedNode.NextNode Is Nothing Then
                    y = CInt(Mid(Me.tvwMenu.SelectedNode.NextNode.Tag.ToString, 3, 3))
                Else
                    ' With no next sibling the gap is 20, capped at 1000: 990 gives y 1000 and
                    ' number 995, while 999 gives y 1000 and 999.5, rounded to 1000, which equals
                    ' y and is refused.
                    y = x + 20
                    If y > 1000 Then y = 1000
                End If

                Aufbau_LFD_NR = (x + y) / 2
                If Aufbau_LFD_NR <= x Or Aufbau_LFD_NR >= y Then
                    MessageBox.Show("Einfügen ist an dieser Stelle nicht möglich", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
        End If

        ' Guards against a level or number that stayed 0.
        If Aufbau_UMEN_STUFE = 0 Or Aufbau_LFD_NR = 0 Then Exit Sub

        '---------------------------------------------------------------------------
        ' neuen Eintrag erstellen
        '---------------------------------------------------------------------------
        Dim NewRow As DataRow = Me.dtHIADMEN.NewRow

        NewRow.Item("VERFAHREN") = GLDLLVar.VERFAHREN
        NewRow.Item("NAME") = RTrim(Me.ucboNAME.ActiveRow.Cells("NAME").Value.ToString)
        NewRow.Item("MEN_STUFE") = Aufbau_UMEN_STUFE
        NewRow.Item("LFD_NR") = Aufbau_LFD_NR
        NewRow.Item("U_VERSION") = "!"
        NewRow.Item("ART") = "P"
        ' The program comes from the first selected grid row; the grid allows only one selected
        ' row.
        NewRow.Item("PROGRAMM") = Me.dgvPGM.SelectedRows(0).Cells("PROGRAMM").Value.ToString

        Me.dtHIADMEN.Rows.Add(NewRow)


        '---------------------------------------------------------------------------
        ' Menü neu laden
        '---------------------------------------------------------------------------
        MenuLaden(False, Aufbau_UMEN_STUFE, Aufbau_LFD_NR)
        Me.iBSEbene = 2
        Me.Ebene()


    End Sub

#End Region

#Region "Bereich Menüs und Texte"

    ''' <summary>
    ''' Leaving the number field copies it into the sub-menu level field, so by default a new menu's
    ''' UMEN_STUFE equals its LFD_NR; the user can still change the level field afterwards.
    ''' </summary>
    Private Sub txtLFD_NR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLFD_NR.Leave

        Me.txtUMEN_STUFE.Text = Me.txtLFD_NR.Text

    End Sub

    ''' <summary>
    ''' Adds a top-level (MEN_STUFE 1) menu or, with chkText checked, a text line built from the
    ''' three entry fields, then rebuilds the tree and marks the menu changed.
    ''' </summary>
    Private Sub btnMenuRein_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenuRein.Click

        Dim Aufbau_LFD_NR As Integer
        Dim Aufbau_UMEN_STUFE As Integer

        ' A number that does not parse leaves 0, which the checks below reject.
        Integer.TryParse(Me.txtLFD_NR.Text, Aufbau_LFD_NR)
        ' A menu needs at least 2: its UMEN_STUFE defaults to this number, and level 1 is where
        ' MenuLaden places root entries. A text has no children, so 1 is enough.
        If Me.chkText.Checked = False AndAlso Aufbau_LFD_NR <= 1 Then
            MessageBox.Show("Die lfd.Nr. muss größer 1 sein.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        If Me.chkText.Checked = True AndAlso Aufbau_LFD_NR <= 0 Then
            MessageBox.Show("Die lfd.Nr. muss mind. 1 sein.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If


        '---------------------------------------------------------------------------
        ' nach Eintrag suchen
        '---------------------------------------------------------------------------
        Me.dvHIADMEN.RowFilter = "MEN_STUFE=1" & " AND LFD_NR=" & Aufbau_LFD_NR

        ' Only top-level numbers are checked, since menus and texts are always created here on
        ' level 1.
        If Me.dvHIADMEN.Count > 0 Then
            MessageBox.Show("An dieser Stelle gibt es bereits einen Eintrag.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        '---------------------------------------------------------------------------
        ' Untermenüstufe ermitteln
        '---------------------------------------------------------------------------
        If Me.txtUMEN_STUFE.Text.Trim = "" Then
            Me.txtUMEN_STUFE.Text = Me.txtLFD_NR.Text
            Aufbau_UMEN_STUFE = Aufbau_LFD_NR
        Else

            Integer.TryParse(Me.txtUMEN_STUFE.Text, Aufbau_UMEN_STUFE)

            ' A sub-menu level that is not a positive number is refused; it is not checked against
            ' the levels of other menus.
            If Aufbau_UMEN_STUFE <= 0 Then
                MessageBox.Show("Der Eintrag in 'Untermenüstufe' ist nicht korrekt. Er sollte normalerweise identisch mit der lfd. Nr. sein.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If

        End If

        If Me.txtTEXT.Text.Trim = "" Then
            If Me.chkText.Checked = True Then
                MessageBox.Show("Bitte geben Sie die Bezeichnung des Textes ein.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Bitte geben Sie die Bezeichnung des Menüpunktes ein.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Me.txtTEXT.Select()
            Return
        End If

        '---------------------------------------------------------------------------
        ' neuen Eintrag erstellen
        '---------------------------------------------------------------------------
        Dim NewRow As DataRow = Me.dtHIADMEN.NewRow

        NewRow.Item("VERFAHREN") = GLDLLVar.VERFAHREN
        NewRow.Item("NAME") = RTrim(Me.ucboNAME.ActiveRow.Cells("NAME").Value.ToString)
        NewRow.Item("MEN_STUFE") = 1
        NewRow.Item("LFD_NR") = Aufbau_LFD_NR
        NewRow.Item("U_VERSION") = "!"
        If Me.chkText.Checked = True Then
            NewRow.Item("ART") = "T"
        Else
            NewRow.Item("ART") = "M"
        End If
        ' A text row also gets an UMEN_STUFE, although MenuLaden uses UMEN_STUFE only for menus.
        NewRow.Item("UMEN_STUFE") = Aufbau_UMEN_STUFE
        NewRow.Item("TEXT") = RTrim(Me.txtTEXT.Text)

        Me.dtHIADMEN.Rows.Add(NewRow)

        '---------------------------------------------------------------------------
        ' Menü neu laden
        '---------------------------------------------------------------------------
        MenuLaden(False, 0, 0)
        Me.iBSEbene = 2
        Me.Ebene()

    End Sub

    ''' <summary>
    ''' Removes the selected top-level menu or text from dtHIADMEN. The number comes from the tag,
    ''' which for a text is its LFD_NR but for a menu its UMEN_STUFE, so a menu is found only when
    ''' both are equal, as btnMenuRein sets them by default.
    ''' </summary>
    Private Sub btnMenuRaus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenuRaus.Click

        Dim Aufbau_LFD_NR As Integer
        Dim Filter As String

        '---------------------------------------------------------------------------
        ' ermittlen Aufbau
        '---------------------------------------------------------------------------

        Aufbau_LFD_NR = CInt(Mid(Me.tvwMenu.SelectedNode.Tag.ToString, 3, 3))

        '---------------------------------------------------------------------------
        ' Eintrag schon vorhanden ?
        '---------------------------------------------------------------------------
        Filter = "MEN_STUFE=1"
        Filter &= " AND LFD_NR=" & Aufbau_LFD_NR
        Me.dvHIADMEN.RowFilter = Filter

        If Me.dvHIADMEN.Count <> 1 Then Exit Sub

        Me.dvHIADMEN.Table.Rows.Remove(Me.dvHIADMEN(0).Row)

        '---------------------------------------------------------------------------
        ' Menü neu laden
        '---------------------------------------------------------------------------
        MenuLaden(False, 0, 0)
        Me.iBSEbene = 2
        Me.Ebene()

    End Sub

#End Region

#Region "Speichern / Hardcopy"

    ''' <summary>
    ''' Writes the working copy back. Every row of dtADMEN is marked deleted, and a fresh row is
    ''' added for each dtHIADMEN row, copying each dtADMEN column by name. The adapter then runs the
    ''' deletes and inserts in one transaction. AcceptChangesDuringUpdate is off, so the row states
    ''' survive until the commit succeeds. On any failure RejectChanges restores dtADMEN as loaded
    ''' and the transaction is rolled back; dtHIADMEN is left unchanged and the form stays at level
    ''' 2.
    ''' </summary>
    Private Sub btnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click

        Me.Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor show before the work starts.
        Windows.Forms.Application.DoEvents()

        '---------------------------------------------------------------------------
        ' alignment Table wieder löschen
        '---------------------------------------------------------------------------
        For i As Integer = Me.dtADMEN.Rows.Count - 1 To 0 Step -1
            ' Counting down keeps the indexes valid; Delete only marks the loaded rows, and the
            ' adapter turns those marks into DELETE statements.
            Me.dtADMEN.Rows(i).Delete()
        Next

        '---------------------------------------------------------------------------
        ' neue Daten wieder eintragen
        '---------------------------------------------------------------------------
        Dim EinzelneRow As DataRow
        For i As Integer = 0 To Me.dtHIADMEN.Rows.Count - 1

            EinzelneRow = Me.dtADMEN.NewRow
            For Each EineColumn As DataColumn In Me.dtADMEN.Columns
                EinzelneRow(EineColumn.ColumnName) = Me.dtHIADMEN.Rows(i)(EineColumn.ColumnName)
            Next

            Me.dtADMEN.Rows.Add(EinzelneRow)
        Next

        Try

            '---------------------------------------------------------------------------
            ' Transaktion starten
            '---------------------------------------------------------------------------
            Me.transPGM = Me.cnnDBIBS.BeginTransaction

            ' A command run on a connection with an open transaction must carry that transaction.
            Me.daADMEN.DeleteCommand.Transaction = Me.transPGM
            Me.daADMEN.InsertCommand.Transaction = Me.transPGM

            Me.daADMEN.AcceptChangesDuringUpdate = False
            Me.daADMEN.Update(dsPGM, "ADMEN")

            '---------------------------------------------------------------------------
            ' Transaktion beenden
            '---------------------------------------------------------------------------
            Me.transPGM.Commit()
            ' Only now are the deleted rows dropped and the added rows marked unchanged, so
            ' dtADMEN again matches the database.
            Me.dtADMEN.AcceptChanges()

            Me.iBSEbene = 1
            Me.Ebene()

        Catch ex As Exception
            Me.dtADMEN.RejectChanges()
            Me.transPGM.Rollback()
            MessageBox.Show("Fehler beim Speichern der ADMEN. Es wurde nichts übernommen. [" & ex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
        End Try

        Me.Cursor = Cursors.Default

    End Sub

#End Region

#End Region

#Region "Menü SelectedNode"
    ''' <summary>
    ''' A right click selects the node under the pointer, so the context menu acts on it; over empty
    ''' space GetNodeAt returns Nothing, which clears the selection.
    ''' </summary>
    Private Sub tvwMenu_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvwMenu.MouseClick

        If e.Button = Windows.Forms.MouseButtons.Right Then

            Me.tvwMenu.SelectedNode = Me.tvwMenu.GetNodeAt(e.X, e.Y)

        End If

    End Sub

    ''' <summary>
    ''' Programs can be moved, and menus or texts renamed; with nothing selected both entries stay
    ''' disabled.
    ''' </summary>
    Private Sub cmnuTVW_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmnuTVW.Opening

        Me.tsmiPGMVerschieben.Enabled = False
        Me.tsmiMenuUmbenennen.Enabled = False
        If Me.tvwMenu.SelectedNode Is Nothing Then
            Exit Sub
        End If

        If Mid(Me.tvwMenu.SelectedNode.Tag.ToString, 1, 1) = "P" Then
            Me.tsmiPGMVerschieben.Enabled = True
        ElseIf Mid(Me.tvwMenu.SelectedNode.Tag.ToString, 1, 1) = "M" OrElse Mid(Me.tvwMenu.SelectedNode.Tag.ToString, 1, 1) = "T" Then
            Me.tsmiMenuUmbenennen.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Opens GLADM901 next to this form, giving it a copy of dtHIADMEN, the selected entry's number
    ''' and its level; on OK the tree is rebuilt from dtHIADMEN and the menu marked changed.
    ''' </summary>
    Private Sub tsmiPGMVerschieben_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiPGMVerschieben.Click

        Dim PGMVERS As New GLADM901

        PGMVERS.Owner = Me

        PGMVERS.dtHIADMEN = Me.dtHIADMEN.Copy

        PGMVERS.Top = Me.Top + 160
        PGMVERS.Left = Me.Left + 390

        PGMVERS.txtLFD_NRAktuell.Text = Mid(Me.tvwMenu.SelectedNode.Tag.ToString, 3, 3)

        If Me.tvwMenu.SelectedNode.Parent Is Nothing Then
            PGMVERS.ucboMEN_STUFE.Value = 1
        Else
            PGMVERS.ucboMEN_STUFE.Value = CInt(Mid(Me.tvwMenu.SelectedNode.Parent.Tag.ToString, 3, 3))
        End If

        If PGMVERS.ShowDialog = Windows.Forms.DialogResult.OK Then

            '--- Menü neu laden
            MenuLaden(False, 0, 0)

            Me.iBSEbene = 2
            Me.Ebene()

        End If

    End Sub

    ''' <summary>
    ''' Starts renaming a menu or text. It finds the entry's row and leaves dvHIADMEN filtered on it
    ''' for tvwMenu_AfterLabelEdit, then shows the bare TEXT without the bracketed suffix and turns
    ''' label editing on.
    ''' </summary>
    Private Sub tsmiMenuUmbenennen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiMenuUmbenennen.Click

        Dim Filter As String
        Dim Aufbau_UMEN_STUFE As Integer
        Dim Aufbau_LFD_NR As Integer

        '---------------------------------------------------------------------------
        ' ermittlen Aufbau
        '---------------------------------------------------------------------------
        ' wurde das Root ausgewählt ?
        If Me.tvwMenu.SelectedNode.Parent Is Nothing Then
            Aufbau_UMEN_STUFE = 1
        Else
            Aufbau_UMEN_STUFE = CInt(Mid(Me.tvwMenu.SelectedNode.Parent.Tag.ToString, 3, 3))
        End If
        Aufbau_LFD_NR = CInt(Mid(Me.tvwMenu.SelectedNode.Tag.ToString, 3, 3))

        '---------------------------------------------------------------------------
        ' Eintrag schon vorhanden ?
        '---------------------------------------------------------------------------
        Filter = "MEN_STUFE=" & Aufbau_UMEN_STUFE
        Filter &= " AND LFD_NR=" & Aufbau_LFD_NR
        ' For a menu the tag gives UMEN_STUFE, so, as in btnMenuRaus, a top-level menu is found
        ' only when its LFD_NR equals its UMEN_STUFE.
        Me.dvHIADMEN.RowFilter = Filter

        If Me.dvHIADMEN.Count <> 1 Then Exit Sub

        Me.tvwMenu.SelectedNode.Text = RTrim(Me.dvHIADMEN(0).Item("TEXT").ToString)
        Me.tvwMenu.LabelEdit = True
        Me.tvwMenu.SelectedNode.BeginEdit()

    End Sub
#End Region

#Region "Volltextsuche"


    ''' <summary>
    ''' Refilters on every change of the text; AufZuBtn follows because the grid selection may have
    ''' changed.
    ''' </summary>
    Private Sub txtFilter_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilter.TextChanged
        Suchen()
        AufZuBtn()
    End Sub

#End Region

#Region "Menü DGV"
    ''' <summary>
    ''' The grid's context menu opens only when a row is selected.
    ''' </summary>
    Private Sub cmnuDGV_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmnuDGV.Opening

        If Me.dgvPGM.SelectedRows.Count = 0 Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Marks in red every program node, on the top level and on the level directly below it, whose
    ''' name equals the grid's selected program, and resets all others to the normal colour. Each
    ''' menu is collapsed and only menus holding a match are expanded, and the first match is
    ''' scrolled into view. Deeper levels are not searched.
    ''' </summary>
    Private Sub tsmiPGMFinden_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiPGMFinden.Click


        '---------------------------------------------------------------------------
        ' Farbe zurücksetzten
        '---------------------------------------------------------------------------
        Dim RootNode As TreeNode
        Dim UnterNode As TreeNode
        Dim FerstesFound As TreeNode = Nothing

        For Each RootNode In Me.tvwMenu.Nodes
            If Mid(RootNode.Tag.ToString, 1, 1) = "P" AndAlso Mid(RootNode.Tag.ToString, 7) = Me.dgvPGM.SelectedRows(0).Cells("PROGRAMM").Value.ToString Then
                RootNode.ForeColor = Color.Red
                If FerstesFound Is Nothing Then FerstesFound = RootNode
            Else
                RootNode.ForeColor = Color.FromKnownColor(KnownColor.WindowText)
            End If
        Next

        '---------------------------------------------------------------------------
        ' Details sichtbar machen
        '---------------------------------------------------------------------------
        For Each RootNode In Me.tvwMenu.Nodes
            If RootNode.Nodes.Count > 0 Then
                RootNode.Collapse()
                For Each UnterNode In RootNode.Nodes
                    If Mid(UnterNode.Tag.ToString, 1, 1) = "P" AndAlso Mid(UnterNode.Tag.ToString, 7) = Me.dgvPGM.SelectedRows(0).Cells("PROGRAMM").Value.ToString Then
                        UnterNode.ForeColor = Color.Red
                        RootNode.Expand()
                        If FerstesFound Is Nothing Then FerstesFound = UnterNode
                    Else
                        UnterNode.ForeColor = Color.FromKnownColor(KnownColor.WindowText)
                    End If
                Next
            End If
        Next

        If Not FerstesFound Is Nothing Then
            FerstesFound.EnsureVisible()
        End If

    End Sub

#End Region

#Region "Neues Menüverfahren kopieren"

    ''' <summary>
    ''' Opens GLMenuVerwKopieren; on OK with a non-empty uteNAME, that name is added to the combo's
    ''' table and selected, and the tree is rebuilt. Errors are passed with the current stack trace
    ''' to Fehlermeldung, and the dialog is closed and disposed in every case.
    ''' </summary>
    Private Sub tsbNeu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbNeu.Click
        Dim FormKopieren As GLMenuVerwKopieren = Nothing

        Try

            FormKopieren = New GLMenuVerwKopieren

            FormKopieren.Owner = Me

            FormKopieren.EincnnstrgDBIBS = GLDLLVar.cnnStrgDBIBS
            FormKopieren.EinVERFAHREN = GLDLLVar.VERFAHREN

            FormKopieren.Top = Me.Top + 130
            FormKopieren.Left = Me.Left + 25

            If FormKopieren.ShowDialog = Windows.Forms.DialogResult.OK Then

                If Not FormKopieren.uteNAME.Text.Trim = "" Then

                    ' The combo's source is the one-column table built in Laden_ucboNAME.
                    Dim dt As DataTable = Me.ucboNAME.DataSource
                    Dim dr As DataRow = dt.NewRow

                    dr.Item("NAME") = FormKopieren.uteNAME.Text.TrimEnd()
                    dt.Rows.Add(dr)
                    Me.ucboNAME.Value = FormKopieren.uteNAME.Text.TrimEnd()

                    MenuLaden(False, 0, 0)
                End If

            End If

        Catch ex As Exception
            Dim myST As New StackTrace()
            Dim myFehler As New Fehlermeldung(myST, ex, False, "")
        Finally
            If Not FormKopieren Is Nothing Then
                FormKopieren.Close()
                FormKopieren.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' After confirmation, deletes all rows of the loaded menu from the database through the
    ''' adapter's delete command, without a transaction. It then returns to level 1 and reloads the
    ''' names, which loads the first remaining menu.
    ''' </summary>
    Private Sub tsbLoeschen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbLoeschen.Click

        If MessageBox.Show("Soll das Menü wirklich vollständig gelöscht werden ?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            Me.Cursor = Cursors.WaitCursor
            Windows.Forms.Application.DoEvents()

            '---------------------------------------------------------------------------
            ' aktuelles Verfahren / Name  aus Tabelle löschen
            '---------------------------------------------------------------------------
            For i As Integer = Me.dtADMEN.Rows.Count - 1 To 0 Step -1
                ' These are the rows read for the current name, so only this menu's rows are
                ' deleted; edits in dtHIADMEN play no part.
                Me.dtADMEN.Rows(i).Delete()
            Next

            Try

                Me.daADMEN.Update(dsPGM, "ADMEN")

                Me.iBSEbene = 1
                Me.Ebene()

                KeineEvents = True

                ' KeineEvents keeps the combo's ValueChanged handler from loading the menu a
                ' second time while the list is rebuilt.
                Laden_ucboNAME()

                KeineEvents = False

            Catch ex As Exception
                MessageBox.Show("Fehler beim Löschen des Menüs. [" & ex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
            End Try

            Me.Cursor = Cursors.Default
        End If

    End Sub
#End Region

    Private Sub tsmiFZSuchenDotNet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiFZSuchenDotNet.Click

    End Sub

#Region "Menü zuweisen"
    Private Sub btnADMEN003_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnADMEN003.Click

    End Sub
#End Region

#Region "ucboNAME"

    Private Sub ucboNAME_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles ucboNAME.EditorButtonClick

        ' The combo's "NEU" button does the same as tsbNeu.
        If e.Button.Key.ToString = "NEU" Then

            Me.tsbNeu.PerformClick()

        End If

    End Sub


    ''' <summary>
    ''' Choosing a different name at level 1 loads that menu from the database. At level 2 the
    ''' choice is refused and the combo is set back to AktNAME, with the handler silenced so the
    ''' reset does not run it again.
    ''' </summary>
    Private Sub ucboNAME_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucboNAME.ValueChanged

        If KeineEvents = True Then Exit Sub

        If Me.iBSEbene = 2 Then
            MessageBox.Show("Bitte die Änderung komplett durchführen.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            KeineEvents = True
            Me.ucboNAME.Value = Me.AktNAME
            KeineEvents = False
        Else
            MenuLaden(True, 0, 0)
        End If

    End Sub

#End Region

    Private Sub dgvPGM_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvPGM.CellContentClick

    End Sub
End Class
