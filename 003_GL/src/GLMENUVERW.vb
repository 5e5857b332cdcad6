' Edits the menu trees stored in table ADMEN for the current GLDLLVar.VERFAHREN, one tree per NAME
' chosen in ucboNAME. Programs from the ADPG list in ugProgramme are dragged into uTreeMenu, and
' menu, program and text nodes are added or moved there. MenuLaden turns ADMEN rows into tree
' nodes whose Tag prefix (M_, P_, T_) records their kind. btnSpeichern_Click walks the tree
' through uNode2DataRow, marks the old rows deleted, appends new ones and writes both in one
' transaction. iBSEbene holds the state, 1 while browsing and 2 once the tree has unsaved changes;
' Ebene sets the buttons from it, and closing or switching names is refused at 2. KeineEvents
' mutes ucboNAME_ValueChanged while the code changes data itself, and loading runs
' GLMENUVERW_Load, InitPGM, LadenADPG, Laden_ucboNAME, MenuLaden in that order.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Data.Odbc
Imports Infragistics.Win

Partial Public Class GLMENUVERW

#Region " Data-Eigenschaften "
    ''' <summary>
    ''' Starts True so ucboNAME_ValueChanged ignores changes made while the form loads;
    ''' GLMENUVERW_Load sets it False as its last step, and other handlers raise it around their own
    ''' reloads.
    ''' </summary>
    Private KeineEvents As Boolean = True
    ''' <summary>
    ''' Holds dtADMEN as table "ADMEN" and dtHIADMEN as "HIADMEN"; saving and deleting call
    ''' daADMEN.Update on the "ADMEN" table of this set.
    ''' </summary>
    Private dsPGM As New DataSet
    ''' <summary>
    ''' Opened in GLMENUVERW_Load and closed in GLMENUVERW_FormClosing at level 1; every command of
    ''' the form runs on this connection.
    ''' </summary>
    Private cnnDBIBS As New OdbcConnection
    ''' <summary>
    ''' Begun only for the save in btnSpeichern_Click; the delete and insert commands are bound to
    ''' it just before Update.
    ''' </summary>
    Private transPGM As OdbcTransaction
    ''' <summary>
    ''' Its SelectCommand is replaced by InitPGM and by each MenuLaden, while InsertCommand and
    ''' DeleteCommand are set once in InitPGM from a command builder.
    ''' </summary>
    Private daADMEN As New OdbcDataAdapter
    ''' <summary>
    ''' dtADMEN holds the rows of the menu being edited and is the table written back on save;
    ''' dtHIADMEN receives all ADMEN rows of the VERFAHREN in InitPGM.
    ''' </summary>
    Private dtADMEN, dtHIADMEN As New DataTable
    Private dvADMEN, dvHIADMEN As DataView
    ''' <summary>
    ''' Program list from ADPG shown in ugProgramme, extended by LadenADPG with the computed columns
    ''' XALLES, XINADMEN and XINVERFAHREN.
    ''' </summary>
    Private dtADPG As New DataTable
    ''' <summary>
    ''' Menu NAME last loaded by MenuLaden; ucboNAME_ValueChanged puts it back when the user tries
    ''' to switch names with unsaved changes.
    ''' </summary>
    Private AktNAME As String
#End Region

#Region " Funktionen Menü-Eigenschaften "

    ''' <summary>
    ''' Where a dragged node goes relative to the node under the pointer; uTreeMenu_DragOver picks
    ''' the value and uTreeMenu_DragDrop acts on it.
    ''' </summary>
    Private Enum enumWohinDrop
        InMenu = 1
        VorEintrag = 2
        NachEintrag = 3
    End Enum

    ''' <summary>
    ''' 0 matches none of the members, so a drop onto a node while it is 0 ends in the last Else of
    ''' uTreeMenu_DragDrop without inserting; uTreeMenu_GiveFeedback sets it back to 0 when the
    ''' effect is not Copy.
    ''' </summary>
    Private WohinDrop As enumWohinDrop = 0
    ''' <summary>
    ''' Area around the last left mouse-down on the tree; uTreeMenu_MouseMove starts dragging the
    ''' active node once the pointer leaves it, and Rectangle.Empty means no drag is pending.
    ''' </summary>
    Private dragBoxFromMouseDown As Rectangle = Rectangle.Empty

#End Region

#Region " Funktionen Grid "

    ''' <summary>
    ''' Colors every program node whose Tag after the "P_" prefix equals ue_Programm red, clears the
    ''' color of other non-menu nodes, collapses menu nodes and expands the parent and grandparent
    ''' of each match found among the children. It descends by calling itself for each child that
    ''' has children, so such a child is checked again as ue_uNode. ActiveNode, cleared by
    ''' tsmiPGMFinden_Click before the first call, is only set while it is still Nothing.
    ''' </summary>
    Private Sub CheckAllChildNodes(ByVal ue_uNode As Infragistics.Win.UltraWinTree.UltraTreeNode, _
                                   ByVal ue_Programm As String)
        Try
            ' Mid(…, 3) drops the two-character prefix, e.g. Tag "P_ABC" gives "ABC".
            If ue_uNode.Tag.ToString.StartsWith("M") = True Then
                ue_uNode.CollapseAll()
            ElseIf ue_uNode.Tag.ToString.StartsWith("P") = True AndAlso Mid(ue_uNode.Tag.ToString, 3) = ue_Programm Then
                ue_uNode.Override.NodeAppearance.ForeColor = Color.Red
                If uTreeMenu.ActiveNode Is Nothing Then
                    uTreeMenu.ActiveNode = ue_uNode
                End If
                ' A matching node returns at once, without visiting any children.
                Exit Sub
            Else
                'within a child node? just unselect
                ue_uNode.Override.NodeAppearance.ForeColor = Nothing
            End If

            'If node has child nodes, then enter recursive loop to also unselect
            Dim checkChild As Infragistics.Win.UltraWinTree.UltraTreeNode
            For Each checkChild In ue_uNode.Nodes
                If checkChild.Tag.ToString.StartsWith("M") = True Then
                    checkChild.CollapseAll()
                ElseIf checkChild.Tag.ToString.StartsWith("P") = True AndAlso Mid(checkChild.Tag.ToString, 3) = ue_Programm Then
                    checkChild.Override.NodeAppearance.ForeColor = Color.Red
                    If uTreeMenu.ActiveNode Is Nothing Then
                        uTreeMenu.ActiveNode = ue_uNode
                    End If
                    ' Expands at most two levels above the match so it becomes visible; higher
                    ' ancestors are not expanded here.
                    checkChild.Parent.ExpandAll()
                    If Not checkChild.Parent.Parent Is Nothing Then
                        checkChild.Parent.Parent.ExpandAll()
                    End If
                Else
                    'within a child node? just unselect
                    checkChild.Override.NodeAppearance.ForeColor = Nothing
                End If
                ' Only children with children of their own are walked recursively; leaf children
                ' were fully handled in this loop.
                If checkChild.Nodes.Count > 0 Then
                    Call CheckAllChildNodes(checkChild, ue_Programm)
                End If
            Next
        Catch ex As Exception
            ' Exceptions are handed to a Fehlermeldung together with the current stack trace, and
            ' the method ends.
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Sets the controls for the value of iBSEbene. At 1 a menu can be chosen or created but not
    ''' saved; at 2 the name choice and the new button are locked, saving is enabled and btnEnde
    ''' becomes the discard button. Any other value leaves the controls as they are.
    ''' </summary>
    Private Sub Ebene()

        Select Case iBSEbene
            Case 1
                ucboNAME.Enabled = True
                tsbNeu.Enabled = True
                tsbSpeichern.Enabled = False
                btnSpeichern.Enabled = False
                btnEnde.Text = "Ende"
            Case 2
                ucboNAME.Enabled = False
                tsbNeu.Enabled = False
                tsbSpeichern.Enabled = True
                btnSpeichern.Enabled = True
                btnEnde.Text = "Änderungen verwerfen"
        End Select

    End Sub

    ''' <summary>
    ''' Prepares the shared adapter and the tables the form works on; called once from
    ''' GLMENUVERW_Load after the connection is opened.
    ''' </summary>
    Private Sub InitPGM()
        Dim cmd As OdbcCommand = Nothing
        Dim cb As OdbcCommandBuilder = Nothing
        Try
            cmd = New OdbcCommand
            cmd.Connection = cnnDBIBS
            ' This query gives dtADMEN the ADMEN columns and is the select from which the command
            ' builder below derives the insert and delete commands; only rows with PROGRAMM
            ' 'ZZZZZ' would be loaded by it.
            cmd.CommandText = "SELECT * FROM ADMEN WHERE PROGRAMM ='ZZZZZ'"
            cmd.CommandType = CommandType.Text
            daADMEN.SelectCommand = cmd

            cb = New OdbcCommandBuilder(daADMEN)
            ' Passing True uses column names for parameter names; saving only deletes old rows and
            ' adds new ones, never modifies a row, so these two commands are what it needs.
            daADMEN.InsertCommand = cb.GetInsertCommand(True)
            daADMEN.DeleteCommand = cb.GetDeleteCommand(True)
            daADMEN.Fill(dtADMEN)
            dtADMEN.TableName = "ADMEN"
            dsPGM.Tables.Add(dtADMEN)

            ' The first command is disposed before the variable is reused; the second one is
            ' disposed in Finally.
            cmd.Dispose()

            cmd = New OdbcCommand
            cmd.Connection = cnnDBIBS
            ' ODBC binds ? markers by position, so parameters must be added in the order of the
            ' markers; the name given is only a label.
            cmd.CommandText = "SELECT * FROM ADMEN WHERE VERFAHREN = ?"
            cmd.CommandType = CommandType.Text
            cmd.Parameters.Clear()
            cmd.Parameters.Add("VERFAHREN", OdbcType.Char).Value = GLDLLVar.VERFAHREN
            daADMEN.SelectCommand = cmd
            daADMEN.Fill(dtHIADMEN)
            dtHIADMEN.TableName = "HIADMEN"
            dsPGM.Tables.Add(dtHIADMEN)

            ' The program list must exist before Laden_ucboNAME, because its call to MenuLaden
            ' counts program uses in dtADPG.
            Call LadenADPG()
            ugProgramme.DataSource = dtADPG

            Call Laden_ucboNAME()

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the program list from ADPG and fills the computed columns of each row: XALLES as
    ''' search text, XINVERFAHREN as availability, and XINADMEN, which MenuLaden and
    ''' Mache_uNodeProgramm fill later. Called from InitPGM and again after btnPGM_Click.
    ''' </summary>
    Private Sub LadenADPG()
        Dim cmd As OdbcCommand = Nothing
        Dim da As OdbcDataAdapter = Nothing
        Try
            ' Clearing the rows keeps the columns, so the computed columns from an earlier call
            ' survive and are added only once below.
            dtADPG.Rows.Clear()
            cmd = New OdbcCommand
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "SELECT PROGRAMM,BEZ FROM ADPG"
            cmd.CommandType = CommandType.Text
            da = New OdbcDataAdapter(cmd)

            da.Fill(dtADPG)

            If dtADPG.Columns.Contains("XALLES") = False Then
                dtADPG.Columns.Add("XALLES", GetType(String))
                dtADPG.Columns.Add("XINADMEN", GetType(Integer))
                dtADPG.Columns.Add("XINVERFAHREN", GetType(Boolean))
            End If

            Dim row As DataRow
            Dim rex As Integer
            Dim strALLES As String
            ' XALLES joins each non-null PROGRAMM and BEZ value, each preceded by a space, in
            ' column order; e.g. PROGRAMM "ABC" and BEZ "Kasse" give " ABC Kasse". All other
            ' columns are skipped.
            For Each row In dtADPG.Rows
                strALLES = ""
                For rex = 0 To dtADPG.Columns.Count - 1
                    If dtADPG.Columns(rex).ColumnName = "XALLES" Then
                        Continue For
                    End If
                    If row(rex) Is System.DBNull.Value Then
                        Continue For
                    End If
                    If dtADPG.Columns(rex).ColumnName = "PROGRAMM" Or _
                       dtADPG.Columns(rex).ColumnName = "BEZ" Then
                        strALLES = strALLES & " " & row.Item(rex).ToString
                    End If
                Next
                row.Item("XALLES") = strALLES

                'feststellen, ob das Programm standardmäßig im Verfahren vorhanden ist
                Try
                    ' Three program names count as available without a check; any other name
                    ' counts as available when a type "GL." plus the upper-cased name resolves or
                    ' myPGMinAssembly returns True for it.
                    If row("PROGRAMM").ToString.TrimEnd.ToUpper = "GLADRESSEN" OrElse _
                        row("PROGRAMM").ToString.TrimEnd.ToUpper = "GLARCHIVIEREN" OrElse _
                        row("PROGRAMM").ToString.TrimEnd.ToUpper = "GLBARCODE" Then
                        row.Item("XINVERFAHREN") = True

                    Else
                        Dim strNameSpC As String = "GL." & row("PROGRAMM").ToString.TrimEnd.ToUpper
                        ' Type.GetType with a name that is not assembly-qualified searches the
                        ' calling assembly and mscorlib and returns Nothing when nothing is found.
                        Dim tDLLType As Type = [Type].GetType(strNameSpC)
                        If tDLLType Is Nothing = False OrElse myPGMinAssembly(row("PROGRAMM").ToString.TrimEnd.ToUpper) = True Then
                            row.Item("XINVERFAHREN") = True
                        Else
                            row.Item("XINVERFAHREN") = False
                        End If

                    End If

                Catch ex As Exception
                    ' Any failure in the check marks the program as not available instead of
                    ' ending the loop.
                    row.Item("XINVERFAHREN") = False
                End Try

            Next
            ' Clears the grid selection after a reload; cmnuProgramme_Opening then refuses to open
            ' until a row is clicked again.
            ugProgramme.ActiveRow = Nothing
            ugProgramme.Selected.Rows.Clear()


        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            If Not da Is Nothing Then
                da.Dispose()
            End If
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Refills ucboNAME with the distinct menu names of the current VERFAHREN, selects the first
    ''' one and loads its tree through MenuLaden.
    ''' </summary>
    Private Sub Laden_ucboNAME()
        Dim cmd As New OdbcCommand
        Dim dr As OdbcDataReader = Nothing
        Dim rowNAME As DataRow

        Try
            ' The combo is unbound before the new table is built and bound; rows read below go
            ' into the bound table, so ucboNAME.Rows reflects them.
            ucboNAME.DataSource = Nothing
            Dim dtNAME As New DataTable
            dtNAME.Columns.Add("NAME", GetType(String))
            ucboNAME.DataSource = dtNAME
            ucboNAME.DisplayMember = "NAME"
            ucboNAME.ValueMember = "NAME"
            ucboNAME.DisplayLayout.Bands(0).ColHeadersVisible = False
            ucboNAME.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

            cmd.Connection = cnnDBIBS
            cmd.CommandText = "SELECT DISTINCT(NAME) FROM ADMEN WHERE VERFAHREN = ? ORDER BY NAME asc"
            cmd.CommandType = CommandType.Text
            cmd.Parameters.Clear()
            cmd.Parameters.Add("VERFAHREN", OdbcType.Char).Value = GLDLLVar.VERFAHREN
            dr = cmd.ExecuteReader()
            Do While dr.Read()
                rowNAME = dtNAME.NewRow
                ' Right-trimmed like the names added in tsbNeu_Click.
                rowNAME.Item("NAME") = iBSStr(dr.Item("NAME")).TrimEnd
                dtNAME.Rows.Add(rowNAME)
            Loop

            'Bei Null Einträgen Beispieleinträge einfügen
            If ucboNAME.Rows.Count = 0 Then
                ' With no stored menu yet, a default name is offered for the four VERFAHREN values
                ' listed; it exists only in the combo until a tree under that name is saved.
                Select Case GLDLLVar.VERFAHREN
                    Case "ANLA"
                        dtNAME.Rows.Add(New Object() {"ANLANET"})
                    Case "BB"
                        dtNAME.Rows.Add(New Object() {"BBDOTNET"})
                    Case "FI"
                        dtNAME.Rows.Add(New Object() {"FIDOTNET"})
                    Case "GE"
                        dtNAME.Rows.Add(New Object() {"GEDOTNET"})
                End Select
            End If
            ' Activating row 0 and calling MenuLaden with True loads that menu and puts the form
            ' back at level 1.
            ucboNAME.ActiveRow = ucboNAME.Rows(0)
            Call MenuLaden(True, 0, 0)

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            If Not dr Is Nothing Then
                If dr.IsClosed = False Then
                    dr.Close()
                End If
                dr = Nothing
            End If
            cmd.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Creates an unsaved menu node with placeholder text and an editable label; its Tag "M_"
    ''' carries no number yet, which uNode2DataRow assigns on save.
    ''' </summary>
    Private Function Mache_uNodeMenuNeuerEintrag() As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim uNodeMENU As New Infragistics.Win.UltraWinTree.UltraTreeNode
        Try
            uNodeMENU = New Infragistics.Win.UltraWinTree.UltraTreeNode
            uNodeMENU.Text = "<neuer Eintrag>"
            uNodeMENU.Tag = "M_"
            uNodeMENU.Override.LabelEdit = DefaultableBoolean.True
            uNodeMENU.Override.NodeAppearance.Image = My.Resources.Menu
            Return uNodeMENU
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Creates a text line the same way, tagged "T_" and without an image.
    ''' </summary>
    Private Function Mache_uNodeTextNeuerEintrag() As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim uNodeMENU As New Infragistics.Win.UltraWinTree.UltraTreeNode
        Try
            uNodeMENU = New Infragistics.Win.UltraWinTree.UltraTreeNode
            uNodeMENU.Text = "<neuer Text>"
            uNodeMENU.Tag = "T_"
            uNodeMENU.Override.LabelEdit = DefaultableBoolean.True
            Return uNodeMENU
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds a program node for the tree and counts the program's use in dtADPG. The text is the
    ''' program's BEZ followed by the program in brackets, and the Tag is "P_" plus the
    ''' right-trimmed program.
    ''' </summary>
    Private Function Mache_uNodeProgramm(ByVal ue_PROGRAMM As String) As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim uNodePGM As New Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim NodeText As String = ""

        Try
            ' The grid is bound to dtADPG, whose DefaultView this filter narrows, so the Finally
            ' block always clears it again.
            dtADPG.DefaultView.RowFilter = "PROGRAMM='" & ue_PROGRAMM & "'"
            ' Only an exact single match supplies the description; otherwise the node shows just
            ' the bracketed program, e.g. " [ABC]".
            If dtADPG.DefaultView.Count = 1 Then
                NodeText = dtADPG.DefaultView.Item(0).Item("BEZ").ToString.TrimEnd
                'Zur Prüfung, ob Programm doppelt im Menü vorkommt
                dtADPG.DefaultView.Item(0).Item("XINADMEN") = iBSInt(dtADPG.DefaultView.Item(0).Item("XINADMEN")) + 1
            Else
                NodeText = ""
            End If
            ' With BEZ "Kasse" and program "ABC  " the text becomes "Kasse [ABC]" and the Tag
            ' "P_ABC".
            NodeText = NodeText & " [" & ue_PROGRAMM.TrimEnd & "]"
            uNodePGM.Text = NodeText
            uNodePGM.Tag = "P_" & ue_PROGRAMM.TrimEnd
            uNodePGM.Override.NodeAppearance.Image = My.Resources.App
            Return uNodePGM

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return Nothing
        Finally
            dtADPG.DefaultView.RowFilter = ""
        End Try
    End Function

    ''' <summary>
    ''' Clears the status text and the bold font on every node of the tree, undoing the highlight
    ''' left by uTreeMenu_DragOver.
    ''' </summary>
    Private Sub MacheFontNormal()
        Dim uNode As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing

        Try
            iBS_SetStatusText("")
            Dim nodeEnum As Infragistics.Win.UltraWinTree.NodeEnumerator
            nodeEnum = uTreeMenu.Nodes.GetEnumerator()
            'Loop through all Nodes to check all
            Do While nodeEnum.MoveNext()
                uNode = nodeEnum.Current()
                Call MacheFontNormalRekursiv(uNode)
            Loop


        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Clears bold on the node, then on each of its descendants, depth first.
    ''' </summary>
    Private Sub MacheFontNormalRekursiv(ByVal ue_uNode As Infragistics.Win.UltraWinTree.UltraTreeNode)
        Dim uNode As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing

        Try
            ue_uNode.Override.NodeAppearance.FontData.Bold = DefaultableBoolean.False
            Dim nodeEnum As Infragistics.Win.UltraWinTree.NodeEnumerator
            nodeEnum = ue_uNode.Nodes.GetEnumerator()
            'Loop through all Nodes to check all
            Do While nodeEnum.MoveNext()
                uNode = nodeEnum.Current()
                Call MacheFontNormalRekursiv(uNode)
            Loop

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds uTreeMenu from the ADMEN rows of the current VERFAHREN and the name in ucboNAME.
    ''' Rows are visited ordered by MEN_STUFE, then LFD_NR; a menu row registers itself in nodes at
    ''' index UMEN_STUFE - 1, and every row with MEN_STUFE above 1 attaches to nodes(MEN_STUFE - 1).
    ''' ue_men_stufe and ue_lfd_nr name the program row to make active, and ue_LesenADMEN True
    ''' resets the form to level 1.
    ''' </summary>
    Private Sub MenuLaden(ByVal ue_LesenADMEN As Boolean, _
                          ByVal ue_men_stufe As Integer, ByVal ue_lfd_nr As Integer)
        Dim cmd As OdbcCommand = Nothing
        Dim dv As DataView = Nothing
        Dim rowADMEN As DataRow = Nothing
        Dim parent As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing
        ' Index is a level number minus 1, so MEN_STUFE and UMEN_STUFE values must lie between 1
        ' and 1000 to be found here.
        Dim nodes(999) As Infragistics.Win.UltraWinTree.UltraTreeNode 'Um die Suche im Baum zu sparen
        Dim strText As String = ""
        Try
            ' Without a chosen name nothing is loaded and the tree keeps its current nodes.
            If ucboNAME.Value Is Nothing Then
                Exit Sub
            End If

            AktNAME = iBSStr(ucboNAME.ActiveRow.Cells.Item("NAME").Value)

            ' Old rows are removed outright, not marked deleted, so after the refill the table
            ' holds only the current menu and nothing stale is written on save.
            dtADMEN.Rows.Clear()
            uTreeMenu.Nodes.Clear()
            Dim parex As Integer
            For parex = 0 To nodes.Length - 1
                nodes(parex) = Nothing
            Next
            ' Usage counters restart at 0; Mache_uNodeProgramm adds 1 per program node it builds,
            ' so XINADMEN ends as the number of times a program appears in this menu.
            For Each row As DataRow In dtADPG.Rows
                row.Item("XINADMEN") = 0
            Next
            '
            'ADMEN laden
            '
            cmd = New OdbcCommand
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "SELECT * FROM ADMEN WHERE VERFAHREN = ? AND NAME = ?"
            cmd.CommandType = CommandType.Text
            cmd.Parameters.Clear()
            cmd.Parameters.Add("VERFAHREN", OdbcType.Char).Value = GLDLLVar.VERFAHREN
            cmd.Parameters.Add("NAME", OdbcType.Char).Value = AktNAME
            daADMEN.SelectCommand = cmd
            daADMEN.Fill(dtADMEN)

            '
            'Menü aufbauen
            '

            dv = New DataView(dtADMEN)
            ' Ordering by level number registers a parent menu before its entries: uNode2DataRow
            ' gives each menu a UMEN_STUFE above its own MEN_STUFE, and its entries carry that
            ' UMEN_STUFE as their MEN_STUFE. Within one level, LFD_NR restores the saved order.
            dv.Sort = "MEN_STUFE asc, LFD_NR asc"
            Dim rex As Integer
            For rex = 0 To dv.Count - 1
                rowADMEN = dv(rex).Row
                If rowADMEN.Item("ART").ToString.Trim = "M" Then
                    parent = New Infragistics.Win.UltraWinTree.UltraTreeNode
                    strText = rowADMEN.Item("TEXT").ToString.Trim
                    parent.Text = strText
                    ' The Tag keeps UMEN_STUFE as three digits, e.g. 20 becomes "M_020"; on save
                    ' uNode2DataRow rewrites it with a new number before reading it for the
                    ' children.
                    parent.Tag = "M_" & iBSInt(rowADMEN("UMEN_STUFE")).ToString("000")
                    parent.Override.LabelEdit = DefaultableBoolean.True
                    parent.Override.NodeAppearance.Image = My.Resources.Menu
                    If iBSInt(rowADMEN("MEN_STUFE")) = 1 Then
                        uTreeMenu.Nodes.Add(parent)
                    Else
                        ' An entry whose parent level was never registered is not added to the
                        ' tree.
                        If Not nodes(iBSInt(rowADMEN("MEN_STUFE")) - 1) Is Nothing Then
                            nodes(CInt(rowADMEN("MEN_STUFE")) - 1).Nodes.Add(parent)
                        End If
                    End If
                    nodes(CInt(rowADMEN("UMEN_STUFE")) - 1) = parent
                ElseIf rowADMEN.Item("ART").ToString.Trim = "P" Then
                    ' The program node is built, and counted in XINADMEN, before it is known
                    ' whether its parent level exists.
                    parent = Mache_uNodeProgramm(rowADMEN.Item("PROGRAMM").ToString)
                    If Not parent Is Nothing Then
                        If iBSInt(rowADMEN("MEN_STUFE")) = 1 Then
                            uTreeMenu.Nodes.Add(parent)
                        Else
                            If Not nodes(CInt(rowADMEN("MEN_STUFE")) - 1) Is Nothing Then
                                nodes(CInt(rowADMEN("MEN_STUFE")) - 1).Nodes.Add(parent)
                            End If
                        End If
                    End If
                    ' Makes the program node at the requested MEN_STUFE and LFD_NR the active
                    ' node.
                    If CInt(rowADMEN("MEN_STUFE")) = ue_men_stufe And CInt(rowADMEN("LFD_NR")) = ue_lfd_nr Then
                        uTreeMenu.ActiveNode = parent
                    End If
                ElseIf rowADMEN.Item("ART").ToString.Trim = "T" Then
                    parent = New Infragistics.Win.UltraWinTree.UltraTreeNode
                    strText = rowADMEN.Item("TEXT").ToString.Trim
                    parent.Text = strText
                    ' Text rows are tagged with their LFD_NR; uNode2DataRow only looks at the
                    ' prefix of this Tag.
                    parent.Tag = "T_" & iBSInt(rowADMEN("LFD_NR")).ToString("000")
                    parent.Override.LabelEdit = DefaultableBoolean.True
                    If iBSInt(rowADMEN("MEN_STUFE")) = 1 Then
                        uTreeMenu.Nodes.Add(parent)
                    Else
                        If Not nodes(CInt(rowADMEN("MEN_STUFE")) - 1) Is Nothing Then
                            nodes(CInt(rowADMEN("MEN_STUFE")) - 1).Nodes.Add(parent)
                        End If
                    End If
                End If
            Next


            If ue_LesenADMEN = True Then
                iBSEbene = 1
                Call Ebene()
            End If

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            dtADPG.DefaultView.RowFilter = ""
            If Not dv Is Nothing Then
                dv.Dispose()
            End If
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Appends the ADMEN row for one node to dtADMEN and, for a menu, the rows of all its
    ''' descendants, depth first. ue_LFD_NR and ue_UMEN_STUFE are ByRef counters shared by the whole
    ''' walk: each row takes the next LFD_NR, each menu the next UMEN_STUFE in steps of 10, and an
    ''' entry's MEN_STUFE is its parent's number read from the parent's Tag, or 1 at the root.
    ''' Starting from 9 and 0, root menu A holding program X and submenu B with text T gives A: LFD
    ''' 10, UMEN 10, level 1; X: LFD 11, level 10; B: LFD 12, UMEN 20, level 10; T: LFD 13, level
    ''' 20.
    ''' </summary>
    Private Function uNode2DataRow(ByRef ue_uNode As Infragistics.Win.UltraWinTree.UltraTreeNode, _
                                   ByRef ue_LFD_NR As Integer, _
                                   ByRef ue_UMEN_STUFE As Integer) As Boolean
        Dim rowADMEN As DataRow = Nothing
        Dim uNodeKind As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing
        Try
            If ue_uNode.Tag.ToString.StartsWith("M") = True Then
                rowADMEN = dtADMEN.NewRow
                rowADMEN.Item("VERFAHREN") = GLDLLVar.VERFAHREN
                rowADMEN.Item("NAME") = ucboNAME.Value.ToString
                If ue_uNode.Parent Is Nothing Then
                    rowADMEN.Item("MEN_STUFE") = 1
                Else
                    ' Mid(Tag, 3) drops the "M_" prefix, e.g. "M_020" gives 20.
                    rowADMEN.Item("MEN_STUFE") = iBSInt(Mid(ue_uNode.Parent.Tag.ToString, 3))
                End If
                ue_LFD_NR += 1
                rowADMEN.Item("LFD_NR") = ue_LFD_NR
                rowADMEN.Item("U_VERSION") = "!"
                rowADMEN.Item("ART") = "M"
                ue_UMEN_STUFE += 10
                rowADMEN.Item("UMEN_STUFE") = ue_UMEN_STUFE
                rowADMEN.Item("TEXT") = ue_uNode.Text.TrimEnd
                dtADMEN.Rows.Add(rowADMEN)
                ' Rewrites the Tag before the children are visited, because each child reads its
                ' MEN_STUFE from it; a menu added as "M_" thus has its number before its entries
                ' need it.
                ue_uNode.Tag = "M_" & ue_UMEN_STUFE.ToString("000")
                For rex As Integer = 0 To ue_uNode.Nodes.Count - 1
                    uNodeKind = ue_uNode.Nodes(rex)
                    Call uNode2DataRow(uNodeKind, ue_LFD_NR, ue_UMEN_STUFE)
                Next

            ElseIf ue_uNode.Tag.ToString.StartsWith("P") = True Then
                rowADMEN = dtADMEN.NewRow
                rowADMEN.Item("VERFAHREN") = GLDLLVar.VERFAHREN
                rowADMEN.Item("NAME") = ucboNAME.Value.ToString
                If ue_uNode.Parent Is Nothing Then
                    rowADMEN.Item("MEN_STUFE") = 1
                Else
                    rowADMEN.Item("MEN_STUFE") = iBSInt(Mid(ue_uNode.Parent.Tag.ToString, 3))
                End If
                ue_LFD_NR += 1
                rowADMEN.Item("LFD_NR") = ue_LFD_NR
                rowADMEN.Item("U_VERSION") = "!"
                rowADMEN.Item("ART") = "P"
                ' Programs and texts get UMEN_STUFE 0, since only menus open a level.
                rowADMEN.Item("UMEN_STUFE") = 0
                rowADMEN.Item("PROGRAMM") = Mid(ue_uNode.Tag.ToString, 3).TrimEnd
                dtADMEN.Rows.Add(rowADMEN)

            ElseIf ue_uNode.Tag.ToString.StartsWith("T") = True Then
                rowADMEN = dtADMEN.NewRow
                rowADMEN.Item("VERFAHREN") = GLDLLVar.VERFAHREN
                rowADMEN.Item("NAME") = ucboNAME.Value.ToString
                If ue_uNode.Parent Is Nothing Then
                    rowADMEN.Item("MEN_STUFE") = 1
                Else
                    rowADMEN.Item("MEN_STUFE") = iBSInt(Mid(ue_uNode.Parent.Tag.ToString, 3))
                End If
                ue_LFD_NR += 1
                rowADMEN.Item("LFD_NR") = ue_LFD_NR
                rowADMEN.Item("U_VERSION") = "!"
                rowADMEN.Item("ART") = "T"
                rowADMEN.Item("UMEN_STUFE") = 0
                rowADMEN.Item("TEXT") = ue_uNode.Text.TrimEnd
                dtADMEN.Rows.Add(rowADMEN)
            End If
            ' Returns True even for a Tag with none of the three prefixes; such a node adds no
            ' row.
            Return True

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return False
        End Try
    End Function

#End Region

#Region " Funktionen Form "

    ''' <summary>
    ''' Positions the form, opens the connection and loads all data, ending at level 1 with events
    ''' enabled.
    ''' </summary>
    Private Sub GLMENUVERW_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.Modal = True Then
            'Form wurde als Dialog aufgerufen, Position nicht reseten
        Else
            ' Only when GLDLLVar.MitMenueProgramm is set does the non-modal form move to
            ' StartPosX, StartPosY.
            If GLDLLVar.MitMenueProgramm = True Then
                Me.SetDesktopLocation(StartPosX, StartPosY)
            End If
        End If

        Me.Text = Me.Text & " [1.0]"
        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnSpeichern, "F8")

        cnnDBIBS.ConnectionString = GLDLLVar.cnnStrgDBIBS
        cnnDBIBS.Open()

        Call InitPGM()
        iBSEbene = 1
        Call Ebene()

        ' Enabled only now, so the value change raised while Laden_ucboNAME fills the combo does
        ' not start a second load through ucboNAME_ValueChanged.
        KeineEvents = False

    End Sub

    Private Sub GLMENUVERW_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' At level 1 the form may close: myPGMEnde, when set, is invoked with the form's Name
        ' before the connection closes.
        If iBSEbene = 1 Then
            If Not myPGMEnde Is Nothing Then
                myPGMEnde.Invoke(Me.Name)
            End If
            cnnDBIBS.Close()
        ElseIf iBSEbene = 2 Then
            MessageBox.Show("Bitte beenden Sie die Verarbeitung mit 'Änderungen verwerfen' oder 'Menü speichern'.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' At level 2 closing is cancelled until the user saves or discards.
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Minimizing hides the form.
    ''' </summary>
    Private Sub GLMENUVERW_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Me.WindowState = FormWindowState.Minimized Then
            Me.Hide()
        End If
    End Sub

    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click

    End Sub

    ''' <summary>
    ''' Routes the toolbar button through btnEnde, so both follow the level rules in btnEnde_Click.
    ''' </summary>
    Private Sub tsbEnde_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbEnde.Click
        Me.ActiveControl.CausesValidation = False
        btnEnde.PerformClick()

    End Sub

    Private Sub tsbEnde_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbEnde.MouseEnter
        ' The tooltip follows btnEnde's caption, which Ebene switches between ending and
        ' discarding.
        tsbEnde.ToolTipText = btnEnde.Text

    End Sub

    ''' <summary>
    ''' Routes the toolbar button through btnSpeichern.
    ''' </summary>
    Private Sub tsbSpeichern_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbSpeichern.Click
        btnSpeichern.PerformClick()

    End Sub

    Private Sub tsbSpeichern_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbSpeichern.MouseEnter
        tsbSpeichern.ToolTipText = btnSpeichern.Text

    End Sub

    ''' <summary>
    ''' Opens the program maintenance dialog with the same connection string and VERFAHREN, then
    ''' reloads the program list so the grid reflects ADPG after the dialog closes.
    ''' </summary>
    Private Sub btnPGM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPGM.Click
        Dim frmGL As New GLPGMVERW

        frmGL.Owner = Me
        frmGL.EincnnStrgDBIBS = GLDLLVar.cnnStrgDBIBS
        frmGL.EinVERFAHREN = GLDLLVar.VERFAHREN
        frmGL.ShowDialog()
        frmGL.Dispose()

        ' Raised around the reload so ucboNAME_ValueChanged ignores anything raised meanwhile.
        KeineEvents = True
        Call LadenADPG()
        KeineEvents = False

    End Sub

    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        ' At level 1 this closes the form; at level 2 it discards the edits after a confirmation
        ' that defaults to No.
        If iBSEbene = 1 Then
            Me.Close()
        ElseIf iBSEbene = 2 Then
            If MessageBox.Show("Sollen alle Änderungen wirklich verworfen werden ?", Me.Text, _
                                        MessageBoxButtons.YesNo, _
                                        MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub

            ' Reloading from the database throws away the edited tree; MenuLaden with True already
            ' sets level 1.
            Call MenuLaden(True, 0, 0)
            iBSEbene = 1
            Call Ebene()
        End If

    End Sub

    ''' <summary>
    ''' Saves the tree in two steps: dtADMEN is first rebuilt from the tree, then the pending
    ''' deletes and inserts are written in one transaction and the menu is reloaded.
    ''' </summary>
    Private Sub btnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click
        Dim uNode As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing
        ' LFD_NR starts at 9 so the first row gets 10; UMEN_STUFE starts at 0 so the first menu
        ' gets 10.
        Dim LFD_NR As Integer = 9
        Dim UMEN_STUFE As Integer = 0

        Try
            Me.Cursor = Cursors.WaitCursor
            ' Loaded rows are marked deleted rather than removed, so Update sends a DELETE for
            ' each; walking backwards keeps indexes valid when a row added but never saved is
            ' removed outright by Delete.
            For rex As Integer = dtADMEN.Rows.Count - 1 To 0 Step -1
                dtADMEN.Rows(rex).Delete()
            Next
            ' Only root nodes are walked here; uNode2DataRow descends into menus itself.
            For rex As Integer = 0 To uTreeMenu.Nodes.Count - 1
                uNode = uTreeMenu.Nodes(rex)
                Call uNode2DataRow(uNode, LFD_NR, UMEN_STUFE)
            Next
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            ' A failure while building rows leaves before anything is written.
            Exit Sub
        Finally
            Me.Cursor = Cursors.WaitCursor
        End Try

        Try
            Me.Cursor = Cursors.WaitCursor
            ' Deletes and inserts run in one transaction, so a failure rolls everything back and
            ' the stored menu stays as it was.
            transPGM = cnnDBIBS.BeginTransaction
            daADMEN.DeleteCommand.Transaction = transPGM
            daADMEN.InsertCommand.Transaction = transPGM
            ' The deleted old rows precede the appended new rows in the table, so their DELETE
            ' statements are sent before the INSERT statements.
            daADMEN.Update(dsPGM, "ADMEN")
            transPGM.Commit()

            ' Reading the rows back makes the Tags and the XINADMEN counts in the form match what
            ' was stored.
            Call MenuLaden(True, 0, 0)
            iBSEbene = 1
            Call Ebene()

        Catch ex As Exception
            transPGM.Rollback()
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub cmnuProgramme_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmnuProgramme.Opening
        ' The search menu opens only with a program row active, which tsmiPGMFinden_Click reads.
        If ugProgramme.ActiveRow Is Nothing Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Marks every occurrence of the active program in the tree through CheckAllChildNodes, one
    ''' call per root node.
    ''' </summary>
    Private Sub tsmiPGMFinden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiPGMFinden.Click
        Try
            ' Cleared first so CheckAllChildNodes may set it, which it does only while it is still
            ' Nothing.
            uTreeMenu.ActiveNode = Nothing

            Dim uNodeENum As Infragistics.Win.UltraWinTree.NodeEnumerator
            uNodeENum = uTreeMenu.Nodes.GetEnumerator
            Dim uNode As Infragistics.Win.UltraWinTree.UltraTreeNode
            Do While uNodeENum.MoveNext
                uNode = uNodeENum.Current
                Call CheckAllChildNodes(uNode, ugProgramme.ActiveRow.Cells("PROGRAMM").Value.ToString.TrimEnd)
            Loop

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Creates a menu name through GLMenuVerwKopieren, opened 130 pixels below and 25 pixels right
    ''' of this form's corner.
    ''' </summary>
    Private Sub tsbNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNeu.Click
        Dim frmMenuVerw As GLMenuVerwKopieren = Nothing
        Try
            frmMenuVerw = New GLMenuVerwKopieren

            frmMenuVerw.Owner = Me
            frmMenuVerw.EincnnstrgDBIBS = GLDLLVar.cnnStrgDBIBS
            frmMenuVerw.EinVERFAHREN = GLDLLVar.VERFAHREN
            frmMenuVerw.Top = Me.Top + 130
            frmMenuVerw.Left = Me.Left + 25

            If frmMenuVerw.ShowDialog = Windows.Forms.DialogResult.OK Then

                If frmMenuVerw.uteNAME.Text.Trim = "" Then
                    'nur einfach zurück
                Else
                    'Daten aktualisieren und Anzeige auslesen
                    Dim dt As DataTable = CType(ucboNAME.DataSource, DataTable)
                    ' The new name is added to the table bound to ucboNAME, which otherwise lists
                    ' only the names read in Laden_ucboNAME.
                    Dim row As DataRow = dt.NewRow
                    row.Item("NAME") = frmMenuVerw.uteNAME.Text.TrimEnd
                    dt.Rows.Add(row)

                    ucboNAME.Value = frmMenuVerw.uteNAME.Text.TrimEnd

                    ' False leaves iBSEbene as it is.
                    Call MenuLaden(False, 0, 0)
                End If
            End If


        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            If Not frmMenuVerw Is Nothing Then
                frmMenuVerw.Close()
                frmMenuVerw.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' After confirmation, deletes all rows of the current menu and writes this without a
    ''' transaction, then reloads the name list, which selects the first name and loads its menu.
    ''' </summary>
    Private Sub tsbLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLoeschen.Click
        If MessageBox.Show("Soll das Menü wirklich vollständig gelöscht werden ?", Me.Text, _
                            MessageBoxButtons.YesNo, _
                            MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

            Me.Cursor = Cursors.WaitCursor
            ' Processes pending messages so the wait cursor appears before the delete runs.
            Application.DoEvents()

            For rex As Integer = dtADMEN.Rows.Count - 1 To 0 Step -1
                dtADMEN.Rows(rex).Delete()
            Next

            Try
                ' Update sends a DELETE for each row marked above; nothing is written if this
                ' fails and the error is shown to the user.
                daADMEN.Update(dsPGM, "ADMEN")
                iBSEbene = 1
                Call Ebene()
                KeineEvents = True
                Call Laden_ucboNAME()
                KeineEvents = False
            Catch ex As Exception
                MessageBox.Show("Fehler beim Löschen des Menüs. [" & ex.Message.ToString & "]", Me.Text, _
                                MessageBoxButtons.OK)
            End Try
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub ucboNAME_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles ucboNAME.EditorButtonClick
        ' The combo's button with key "NEU" acts like the new-menu toolbar button.
        If e.Button.Key.ToString = "NEU" Then
            tsbNeu.PerformClick()
        End If
    End Sub

    Private Sub ucboNAME_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucboNAME.ValueChanged
        Try
            ' Ignored while the code itself changes the value.
            If KeineEvents = True Then Exit Sub
            ' At level 2 the switch is refused and AktNAME is put back, with KeineEvents raised so
            ' that restoring the value does not re-enter this handler.
            If iBSEbene = 2 Then
                MessageBox.Show("Bitte die Änderung komplett durchführen.", Me.Text, _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Information)
                KeineEvents = True
                ucboNAME.Value = AktNAME
                KeineEvents = False
                Exit Sub
            Else
                ' At level 1 the newly chosen menu is loaded and the form stays at level 1.
                MenuLaden(True, 0, 0)
            End If

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub ugProgramme_GiveFeedback(ByVal sender As Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles ugProgramme.GiveFeedback
        Try
            ' Custom cursors are used while dragging from the grid; when the effect is not Copy
            ' the form cursor returns to Default.
            e.UseDefaultCursors = False
            If e.Effect <> DragDropEffects.Copy Then
                Me.Cursor = Cursors.Default
            End If

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Configures the program grid: read-only cells, single row selection, row filtering, sorting
    ''' by PROGRAMM and four visible columns in a fixed order.
    ''' </summary>
    Private Sub ugProgramme_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugProgramme.InitializeLayout
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = CType(0, Infragistics.Win.UltraWinGrid.ScrollBounds)
        e.Layout.UseFixedHeaders = True

        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

        e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
        e.Layout.Override.HeaderClickAction = CType(2, Infragistics.Win.UltraWinGrid.HeaderClickAction)
        e.Layout.Override.FixedHeaderIndicator = CType(1, Infragistics.Win.UltraWinGrid.FixedHeaderIndicator)
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowSelectorHeaderStyle = CType(5, Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle)
        e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
        e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.HeaderStyle = CType(1, Infragistics.Win.HeaderStyle)

        ' Starts with a filter on XINVERFAHREN for "ja", the text the value list below gives to
        ' True.
        e.Layout.Bands(0).ColumnFilters.Item("XINVERFAHREN").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Equals, "ja")
        ' The second argument False sorts ascending.
        e.Layout.Bands(0).SortedColumns.Add("PROGRAMM", False)
        e.Layout.Bands(0).ScrollTipField = "BEZ"

        ' Shows True as "ja" and False as a blank.
        Dim columnvalue As New ValueList
        columnvalue.ValueListItems.Add(True, "ja")
        columnvalue.ValueListItems.Add(False, " ")

        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
        For Each col In e.Layout.Bands(0).Columns
            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
            Select Case col.Key.ToLower
                Case "programm"
                    col.Header.Caption = "Programm"
                    col.Width = 130
                    col.MinWidth = col.Width
                    col.MaxWidth = col.Width
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "bez"
                    col.Header.Caption = "Bezeichnung"
                    col.Width = 1
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "xinverfahren"
                    col.Header.Caption = "da"
                    col.Width = 40
                    col.MinWidth = col.Width
                    col.MaxWidth = col.Width
                    col.ValueList = columnvalue
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    col.Header.ToolTipText = "Programm ist aufrufbar"

                Case "xinadmen"
                    col.Header.Caption = "#Menü"
                    col.Width = 60 'Menge Programme im Menü
                    col.MinWidth = col.Width
                    col.MaxWidth = col.Width
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right

                ' Every other column, such as XALLES, is hidden and left out of the column
                ' chooser.
                Case Else
                    col.Hidden = True
                    col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
            End Select

        Next
        ' Sets the display order PROGRAMM, BEZ, XINVERFAHREN, XINADMEN, whatever the order of the
        ' table's columns.
        Dim VisiblePos As Integer = 0
        e.Layout.Bands(0).Columns("PROGRAMM").Header.VisiblePosition = VisiblePos
        VisiblePos += 1
        e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = VisiblePos
        VisiblePos += 1
        e.Layout.Bands(0).Columns("XINVERFAHREN").Header.VisiblePosition = VisiblePos
        VisiblePos += 1
        e.Layout.Bands(0).Columns("XINADMEN").Header.VisiblePosition = VisiblePos
        VisiblePos += 1


    End Sub

    ''' <summary>
    ''' Activates the row under the pointer, then starts a drag on the left button or shows the
    ''' search menu on the right button. A click on an element outside any row returns before
    ''' either; when no element is found at all, the earlier active row is used.
    ''' </summary>
    Private Sub ugProgramme_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ugProgramme.MouseDown
        Try
            Dim me_Element As UIElement = ugProgramme.DisplayLayout.UIElement.ElementFromPoint(New System.Drawing.Point(e.X, e.Y))
            If Not me_Element Is Nothing Then
                Dim rowTemp As Infragistics.Win.UltraWinGrid.UltraGridRow = TryCast(me_Element.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow), True), Infragistics.Win.UltraWinGrid.UltraGridRow)
                If Not rowTemp Is Nothing Then
                    ' Make this row active
                    rowTemp.Activate()
                    ' Now, select this row
                    ugProgramme.ActiveRow.Selected = True
                Else
                    Exit Sub
                End If
            End If
            Select Case e.Button
                Case System.Windows.Forms.MouseButtons.Left
                    If Not ugProgramme.ActiveRow Is Nothing Then
                        ' The drag carries only a string; uTreeMenu_DragDrop tells it apart from a
                        ' moved tree node and takes the program from the grid's active row.
                        uTreeMenu.DoDragDrop("PROGRAMM", DragDropEffects.Copy)
                    End If

                Case System.Windows.Forms.MouseButtons.Right
                    'Kontextmenü für Suche
                    cmnuProgramme.Show(ugProgramme, e.X, e.Y)

            End Select

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

#End Region

#Region " Funktionen uTreeMenu "

    ''' <summary>
    ''' Inserts the dragged node at the place chosen by the last uTreeMenu_DragOver, then sets level
    ''' 2. A tree node being moved is detached first; any other data becomes a new program node for
    ''' the grid's active row.
    ''' </summary>
    Private Sub uTreeMenu_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles uTreeMenu.DragDrop
        Dim uNodeDrop As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing
        Try
            Dim point As New Point(e.X, e.Y)
            ' Drag coordinates are screen coordinates and must be converted to tree client
            ' coordinates before the hit test.
            Dim scrPoint As Point = uTreeMenu.PointToClient(point)
            Dim DropLocation As Infragistics.Win.UltraWinTree.UltraTreeNode = uTreeMenu.GetNodeFromPoint(scrPoint.X, scrPoint.Y)
            If e.Data.GetDataPresent(GetType(Infragistics.Win.UltraWinTree.UltraTreeNode)) Then
                uNodeDrop = CType(e.Data.GetData(GetType(Infragistics.Win.UltraWinTree.UltraTreeNode)), Infragistics.Win.UltraWinTree.UltraTreeNode)
                uNodeDrop.Remove()

            Else
                uNodeDrop = Mache_uNodeProgramm(CStr(ugProgramme.ActiveRow.Cells("PROGRAMM").Value).ToString)
            End If
            If Not DropLocation Is Nothing Then
                If Not uNodeDrop Is Nothing Then
                    ' Into a menu places the node as its first child; a non-menu target ends here
                    ' without inserting.
                    If WohinDrop = enumWohinDrop.InMenu Then
                        If CStr(DropLocation.Tag).ToString.StartsWith("M") = True Then
                            DropLocation.Nodes.Insert(0, uNodeDrop)
                        Else
                            Exit Sub
                        End If
                    ElseIf WohinDrop = enumWohinDrop.VorEintrag Then
                        ' Before a node: inserting at the target's index pushes the target one
                        ' place down in its own collection.
                        If DropLocation.Parent Is Nothing Then
                            uTreeMenu.Nodes.Insert(DropLocation.Index, uNodeDrop)
                        Else
                            DropLocation.Parent.Nodes.Insert(DropLocation.Index, uNodeDrop)
                        End If
                    ElseIf WohinDrop = enumWohinDrop.NachEintrag Then
                        ' After a node: the new node goes directly behind the target in its own
                        ' collection.
                        If DropLocation.Parent Is Nothing Then
                            If DropLocation.Index < uTreeMenu.Nodes.Count Then
                                uTreeMenu.Nodes.Insert(DropLocation.Index + 1, uNodeDrop)
                            Else
                                uTreeMenu.Nodes.Add(uNodeDrop)
                            End If
                        Else
                            If DropLocation.Index < DropLocation.Parent.Nodes.Count Then
                                DropLocation.Parent.Nodes.Insert(DropLocation.Index + 1, uNodeDrop)
                            Else
                                DropLocation.Parent.Nodes.Add(uNodeDrop)
                            End If
                        End If
                    Else
                        Exit Sub
                    End If
                End If
            Else
                ' Dropping onto empty space, including an empty tree, puts the node at the top of
                ' the root level.
                uTreeMenu.Nodes.Insert(0, uNodeDrop)
            End If

            ' Clears the drop highlight and cursor, then marks the tree as changed.
            MacheFontNormal()
            Me.Cursor = Cursors.Default
            iBSEbene = 2
            Call Ebene()

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub uTreeMenu_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles uTreeMenu.DragEnter
        Try
            ' Only an empty tree gets the Copy effect here; for a non-empty tree
            ' uTreeMenu_DragOver decides per pointer position.
            If uTreeMenu.Nodes.Count = 0 Then
                e.Effect = DragDropEffects.Copy
            End If

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Decides, as the pointer moves, whether and where a drop is allowed, shows this with a bold
    ''' node, a pan cursor and the status text, and stores the choice in WohinDrop.
    ''' </summary>
    Private Sub uTreeMenu_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles uTreeMenu.DragOver
        Dim uNodeDrag As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing
        Try
            If uTreeMenu.Nodes.Count > 0 Then
                ' Starts as None, so each early exit below refuses the drop.
                e.Effect = DragDropEffects.None
                Call MacheFontNormal()
                Dim point As New Point(e.X, e.Y)
                Dim scrPoint As Point = uTreeMenu.PointToClient(point)
                Dim DropLocation As Infragistics.Win.UltraWinTree.UltraTreeNode = uTreeMenu.GetNodeFromPoint(scrPoint.X, scrPoint.Y)
                If Not DropLocation Is Nothing Then
                    If e.Data.GetDataPresent(GetType(Infragistics.Win.UltraWinTree.UltraTreeNode)) Then
                        uNodeDrag = CType(e.Data.GetData(GetType(Infragistics.Win.UltraWinTree.UltraTreeNode)), Infragistics.Win.UltraWinTree.UltraTreeNode)
                        ' A node cannot be dropped onto itself.
                        If uNodeDrag Is DropLocation Then
                            Exit Sub 'Root-Node
                        End If
                        ' A menu being moved may only target another menu node.
                        If CStr(DropLocation.Tag).ToString.StartsWith("M") = False And _
                            CStr(uNodeDrag.Tag).ToString.StartsWith("M") = True Then
                            Exit Sub
                        End If
                    End If
                    DropLocation.Override.NodeAppearance.FontData.Bold = DefaultableBoolean.True
                    'Folgender Zusatz stoppt Flattern beim markierten Node
                    If DropLocation.HasNodes AndAlso scrPoint.X <= DropLocation.Bounds.Height Then
                        DropLocation.ExpandAll()
                    End If

                    e.Effect = DragDropEffects.Copy

                    If CStr(DropLocation.Tag).ToString.StartsWith("M") = True Then
                        ' For a menu, the top 4 pixels mean before, 12 or more below the top mean
                        ' after, and the band between means into; with Bounds.Top 100, Y up to 104
                        ' is before, 105 to 111 into, 112 and more after.
                        If scrPoint.Y <= DropLocation.Bounds.Top + 4 Then
                            Me.Cursor = Cursors.PanNorth
                            WohinDrop = enumWohinDrop.VorEintrag
                            iBS_SetStatusText("Programm vor diesem Menü eintragen")
                        ElseIf scrPoint.Y >= DropLocation.Bounds.Top + 12 Then
                            Me.Cursor = Cursors.PanSouth
                            WohinDrop = enumWohinDrop.NachEintrag
                            iBS_SetStatusText("Programm nach diesem Menü eintragen")
                        Else
                            Me.Cursor = Cursors.PanEast
                            WohinDrop = enumWohinDrop.InMenu
                            iBS_SetStatusText("Programm in dieses Menü eintragen")
                        End If
                    Else
                        ' Other nodes split at half height: with Top 100 and Height 16, Y up to
                        ' 108 is before, anything lower after.
                        If scrPoint.Y <= DropLocation.Bounds.Top + (DropLocation.Bounds.Height / 2) Then
                            Me.Cursor = Cursors.PanNorth
                            WohinDrop = enumWohinDrop.VorEintrag
                            iBS_SetStatusText("Programm vor diesem Programm eintragen")
                        Else
                            Me.Cursor = Cursors.PanSouth
                            WohinDrop = enumWohinDrop.NachEintrag
                            iBS_SetStatusText("Programm nach diesem Programm eintragen")
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the menu export dialog with the current connection string and VERFAHREN, and disposes
    ''' it afterwards.
    ''' </summary>
    Private Sub tsmiGLMenuVerwExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiGLMenuVerwExport.Click
        Dim FrmExport As GLMenuVerwExport = Nothing
        Try
            FrmExport = New GLMenuVerwExport
            FrmExport.Owner = Me
            FrmExport.EincnnstrgDBIBS = GLDLLVar.cnnStrgDBIBS
            FrmExport.EinVERFAHREN = GLDLLVar.VERFAHREN
            FrmExport.ShowDialog()

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            If Not FrmExport Is Nothing Then
                FrmExport.Close()
                FrmExport.Dispose()
            End If
        End Try
    End Sub

    Private Sub tsmiLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiLoeschen.Click
        Try
            ' Removes the active node with all its descendants from the tree only; the database
            ' changes on the next save.
            uTreeMenu.ActiveNode.Remove()
            iBSEbene = 2
            Call Ebene()
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub uTreeMenu_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles uTreeMenu.MouseDown
        Try
            dragBoxFromMouseDown = Rectangle.Empty
            ' No drag or selection handling without a chosen menu name.
            If ucboNAME.Value Is Nothing OrElse ucboNAME.Value.ToString = "" Then
                Exit Sub
            End If

            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' Stores a box the size of SystemInformation.DragSize centred on the pointer; e.g.
                ' a 4 by 4 DragSize at (50, 30) spans (48, 28) to (52, 32).
                If Not uTreeMenu.ActiveNode Is Nothing Then
                    'http://support.microsoft.com/support/kb/articles/Q302/2/98.ASP
                    'Remember the point where the mouse down occurred. The DragSize indicates 
                    'the size that the mouse can move before a drag event should be started.                
                    Dim dragSize As Size = SystemInformation.DragSize

                    'Create a rectangle using the DragSize, with the mouse position being
                    'at the center of the rectangle.
                    dragBoxFromMouseDown = New Rectangle(New Point(e.X - CInt(dragSize.Width / 2), _
                                                                   e.Y - CInt(dragSize.Height / 2)), dragSize)
                End If
            ElseIf e.Button = MouseButtons.Right Then
                'Die folgenden beiden Zeilen sollen verhindern, daß an anderer Position der Root-Knoten aktiviert wird
                Dim objActiveNode As Infragistics.Win.UltraWinTree.UltraTreeNode = uTreeMenu.GetNodeFromPoint(e.Location)
                ' Right-clicking activates the node under the pointer, or clears ActiveNode on
                ' empty space, so cmnuuTreeMenu_Opening judges the clicked node.
                If Not objActiveNode Is Nothing Then
                    uTreeMenu.ActiveNode = objActiveNode
                    uTreeMenu.ActiveNode.Selected = True
                Else
                    uTreeMenu.ActiveNode = Nothing
                End If
            End If

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub uTreeMenu_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles uTreeMenu.MouseMove
        'http://support.microsoft.com/support/kb/articles/Q302/2/98.ASP
        Try
            ' Rectangle.Empty has X and Y 0, so the X > 0 and Y > 0 test treats it as no pending
            ' drag.
            If Not uTreeMenu.ActiveNode Is Nothing AndAlso _
               e.Button = Windows.Forms.MouseButtons.Left Then
                ' If the mouse moves outside the rectangle, start the drag.
                If (dragBoxFromMouseDown.X > 0 AndAlso dragBoxFromMouseDown.Y > 0 AndAlso Not dragBoxFromMouseDown.Contains(e.X, e.Y)) Then
                    ' Passes the node itself as data, which uTreeMenu_DragOver and
                    ' uTreeMenu_DragDrop recognise as a move within the tree.
                    uTreeMenu.DoDragDrop(uTreeMenu.ActiveNode, DragDropEffects.Copy)
                End If
            End If

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub uTreeMenu_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles uTreeMenu.MouseUp
        ' Releasing the button ends any pending drag box.
        dragBoxFromMouseDown = Rectangle.Empty

    End Sub

    ''' <summary>
    ''' Enables the tree menu entries by state. On an empty tree only adding a submenu is possible;
    ''' with nodes but no active node the menu is cancelled; otherwise insert before and after are
    ''' always allowed, submenu only for menus, rename for menus and texts, and delete for any node.
    ''' </summary>
    Private Sub cmnuuTreeMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmnuuTreeMenu.Opening
        Try
            tsmiMenuVor.Enabled = False
            tsmiMenuNach.Enabled = False
            tsmiMenuUnter.Enabled = False
            tsmiTextVor.Enabled = False
            tsmiTextNach.Enabled = False
            tsmiUmbenennen.Enabled = False
            tsmiLoeschen.Enabled = False

            If uTreeMenu.Nodes.Count = 0 Then
                ' tsmiMenuUnter_Click adds to the root when ActiveNode is Nothing.
                tsmiMenuUnter.Enabled = True
            Else
                If uTreeMenu.ActiveNode Is Nothing Then
                    e.Cancel = True
                Else
                    tsmiMenuVor.Enabled = True
                    tsmiMenuNach.Enabled = True
                    tsmiTextVor.Enabled = True
                    tsmiTextNach.Enabled = True

                    If uTreeMenu.ActiveNode.Tag.ToString.StartsWith("M") = True Then
                        tsmiMenuUnter.Enabled = True
                        tsmiUmbenennen.Enabled = True
                    ElseIf uTreeMenu.ActiveNode.Tag.ToString.StartsWith("T") = True Then
                        tsmiUmbenennen.Enabled = True
                    End If
                    tsmiLoeschen.Enabled = True
                End If
            End If

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a new menu node at the active node's index, which places it before that node, then
    ''' switches to level 2 and opens its label for editing.
    ''' </summary>
    Private Sub tsmiMenuVor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMenuVor.Click
        Dim uNodeNew As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing
        Try
            uNodeNew = Mache_uNodeMenuNeuerEintrag()
            If uTreeMenu.ActiveNode.Parent Is Nothing Then
                uTreeMenu.Nodes.Insert(uTreeMenu.ActiveNode.Index, uNodeNew)
            Else
                uTreeMenu.ActiveNode.Parent.Nodes.Insert(uTreeMenu.ActiveNode.Index, uNodeNew)
            End If
            iBSEbene = 2
            Call Ebene()
            uNodeNew.BeginEdit()
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a new menu node directly behind the active node in the same collection, then
    ''' switches to level 2 and opens its label for editing.
    ''' </summary>
    Private Sub tsmiMenuNach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMenuNach.Click
        Dim uNodeNew As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing
        Try
            uNodeNew = Mache_uNodeMenuNeuerEintrag()
            If uTreeMenu.ActiveNode.Parent Is Nothing Then
                If uTreeMenu.ActiveNode.Index < uTreeMenu.Nodes.Count Then
                    uTreeMenu.Nodes.Insert(uTreeMenu.ActiveNode.Index + 1, uNodeNew)
                Else
                    uTreeMenu.Nodes.Add(uNodeNew)
                End If
            Else
                If uTreeMenu.ActiveNode.Index < uTreeMenu.ActiveNode.Parent.Nodes.Count Then
                    uTreeMenu.ActiveNode.Parent.Nodes.Insert(uTreeMenu.ActiveNode.Index + 1, uNodeNew)
                Else
                    uTreeMenu.ActiveNode.Parent.Nodes.Add(uNodeNew)
                End If
            End If
            iBSEbene = 2
            Call Ebene()
            uNodeNew.BeginEdit()

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Adds a new menu as the first child of the active node, or as a root node when none is
    ''' active.
    ''' </summary>
    Private Sub tsmiMenuUnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMenuUnter.Click
        Dim uNodeNew As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing
        Try
            uNodeNew = Mache_uNodeMenuNeuerEintrag()
            If uTreeMenu.ActiveNode Is Nothing Then
                uTreeMenu.Nodes.Add(uNodeNew)
            Else
                If uTreeMenu.ActiveNode.Nodes.Count = 0 Then
                    uTreeMenu.ActiveNode.Nodes.Add(uNodeNew)
                Else
                    uTreeMenu.ActiveNode.Nodes.Insert(0, uNodeNew)
                End If
            End If

            iBSEbene = 2
            Call Ebene()
            uNodeNew.BeginEdit()

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub uTreeMenu_GiveFeedback(ByVal sender As Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles uTreeMenu.GiveFeedback
        Try
            ' While the tree has nodes, a non-Copy effect resets the cursor and WohinDrop, so a
            ' drop onto a node in that state inserts nothing.
            If uTreeMenu.Nodes.Count > 0 Then
                e.UseDefaultCursors = False
                If e.Effect <> DragDropEffects.Copy Then
                    Me.Cursor = Cursors.Default
                    WohinDrop = 0
                End If
            End If

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub uTreeMenu_ValidateLabelEdit(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTree.ValidateLabelEditEventArgs) Handles uTreeMenu.ValidateLabelEdit
        Try
            ' Rejects an empty label and keeps the editor open; any edit, even a rejected one,
            ' sets level 2.
            If e.LabelEditText.Trim = "" Then
                MessageBox.Show("Die Menübezeichnung darf nicht leer sein.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.StayInEditMode = True
                e.Cancel = True
            End If
            iBSEbene = 2
            Call Ebene()
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub uTreeMenu_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles uTreeMenu.DragLeave
        Try
            ' Removes the bold drop highlight when the drag leaves the tree.
            Call MacheFontNormal()
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub tsmiUmbenennen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiUmbenennen.Click
        Try
            ' Rename is only enabled for menu and text nodes by cmnuuTreeMenu_Opening.
            uTreeMenu.ActiveNode.BeginEdit()
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same as tsmiMenuVor_Click, but for a text node.
    ''' </summary>
    Private Sub tsmiTextVor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiTextVor.Click
        Dim uNodeNew As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing
        Try
            uNodeNew = Mache_uNodeTextNeuerEintrag()
            If uTreeMenu.ActiveNode.Parent Is Nothing Then
                uTreeMenu.Nodes.Insert(uTreeMenu.ActiveNode.Index, uNodeNew)
            Else
                uTreeMenu.ActiveNode.Parent.Nodes.Insert(uTreeMenu.ActiveNode.Index, uNodeNew)
            End If
            iBSEbene = 2
            Call Ebene()
            uNodeNew.BeginEdit()
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same as tsmiMenuNach_Click, but for a text node.
    ''' </summary>
    Private Sub tsmiTextNach_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiTextNach.Click
        Dim uNodeNew As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing
        Try
            uNodeNew = Mache_uNodeTextNeuerEintrag()
            If uTreeMenu.ActiveNode.Parent Is Nothing Then
                If uTreeMenu.ActiveNode.Index < uTreeMenu.Nodes.Count Then
                    uTreeMenu.Nodes.Insert(uTreeMenu.ActiveNode.Index + 1, uNodeNew)
                Else
                    uTreeMenu.Nodes.Add(uNodeNew)
                End If
            Else
                If uTreeMenu.ActiveNode.Index < uTreeMenu.ActiveNode.Parent.Nodes.Count Then
                    uTreeMenu.ActiveNode.Parent.Nodes.Insert(uTreeMenu.ActiveNode.Index + 1, uNodeNew)
                Else
                    uTreeMenu.ActiveNode.Parent.Nodes.Add(uNodeNew)
                End If
            End If
            iBSEbene = 2
            Call Ebene()
            uNodeNew.BeginEdit()
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' F1 is swallowed, F7 acts as btnEnde and F8 saves while saving is enabled; with saving
    ''' disabled, F8 goes on to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.F1 Then Return True
        If keyData = Keys.F7 Then btnEnde.PerformClick() : Return True
        If keyData = Keys.F8 And btnSpeichern.Enabled = True Then btnSpeichern.PerformClick() : Return True
        Return MyBase.ProcessDialogKey(keyData)

    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        'mit taste enter in eingabefeldern weiter tabben.
        If keyData = Keys.Enter Then
            ' Only Enter with the one LParam value tested here becomes Tab; every other Enter is
            ' handled normally.
            If CInt(msg.LParam) = 18612225 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

End Class
