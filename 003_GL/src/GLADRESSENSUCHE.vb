' Shows a search dialog whose tabs offer different ways to find addresses, and returns the IDENT
' values of the matches in Rueck_dtIDENT. Load opens one ODBC connection for the life of the form
' and calls InitPGM, which adds the IDENT columns and sets which tabs are visible. It then builds
' the group tree, and the group or status tree is rebuilt whenever its tab becomes active. btnOK
' clears the result and helper tables, calls the search method for the active tab, and closes the
' dialog with OK when at least one IDENT was found. The group search uses dtHilf as a scratch
' table, and every query needs cnnPGMDBIBS to be open, so searches only work between Load and
' FormClosing.
Imports System
Imports System.Data
Imports System.Data.Odbc
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinTabControl
Imports CYLARIA.ENTW.iBS


Partial Public Class GLADRESSENSUCHE

    ''' <summary>
    ''' Shared connection for every query in the form; it is opened in Load and closed in
    ''' FormClosing.
    ''' </summary>
    Private cnnPGMDBIBS As New OdbcConnection
    ''' <summary>
    ''' Result table read by the caller after DialogResult OK. InitPGM gives it a single Long column
    ''' IDENT, and the search methods either fill it through adapters, where each query returns or
    ''' aliases a column named IDENT, or add rows to it directly.
    ''' </summary>
    Friend Rueck_dtIDENT As New DataTable
    ''' <summary>
    ''' Scratch table for the group search: it collects the IDENTs of one root group without
    ''' duplicates before they are merged into the result.
    ''' </summary>
    Private dtHilf As New DataTable
    ''' <summary>
    ''' Stays True until Load has finished initialising, so any ActiveTabChanged raised before then
    ''' does not load a tree.
    ''' </summary>
    Private KeineEvents As Boolean = True

#Region "  Form-Methoden "

    ''' <summary>
    ''' Funktionsaufruf durch F1 (globale Hilfe), F7/Esc (Ende) und F8 (Suchen)
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' F1 opens the help for this form by its name.
        If keyData = Keys.F1 Then
            Dim HI As New telleRioGlobal
            HI.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            ' F7 and Esc go through the Ende button, so both end the dialog the same way a click
            ' does.
            btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            ' Focus moves to the OK button before the click, so the input control that had focus
            ' gives it up before the search reads the control values.
            btnOK.Focus()
            btnOK.PerformClick()
            Return True
        Else
            ' All other keys get the default dialog key handling.
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

#End Region


#Region "  Methoden "

    ''' <summary>
    ''' Must run once per form instance: a second call would try to add the IDENT column again, and
    ''' the exception would end up in the catch block.
    ''' </summary>
    Private Sub InitPGM()

        Try
            Rueck_dtIDENT.Columns.Add("IDENT", GetType(Long))
            dtHilf.Columns.Add("IDENT", GetType(Long))

            ' Default target of the group search. Suche_ueber_Gruppen_LeseGruppe reads this value
            ' to choose between the address assignments (GLADRES) and the contact person
            ' assignments (GLADAP).
            uosGruppenWo.Value = "GLADRES"

            '--------------------------------------------------------------
            'Tab Finanzbuchhaltung
            If iBSVariable.GLDLLVar.VERFAHREN <> "FI" Then
                ' The FIBU tab, which feeds Suche_ueber_Fibu, is only shown when the current
                ' Verfahren is FI.
                utcPGM.Tabs("FIBU").Visible = False
            End If

            '--------------------------------------------------------------
            'Tab API
            If iBSVariable.GLDLLVar.KundenKuerzel = "OBLALIA_HL" Then
                ' The API tab is only shown for this one customer code and hidden for all others.
                utcPGM.Tabs("API").Visible = True
            Else
                utcPGM.Tabs("API").Visible = False
            End If


        Catch ex As Exception
            ' Any exception is handed to Fehlermeldung and the method returns, so setup can stop
            ' part way through.
            Dim EFM As New Fehlermeldung(New Diagnostics.StackTrace, ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a two-level checkbox tree: one root per NR_GLADTEXT, labelled with its German text,
    ''' and one child per GLADKLW row. It relies on the ORDER BY NR_GLADTEXT, because a new root is
    ''' only opened when the group number differs from the previous row's.
    ''' </summary>
    Private Sub LadeGruppen()

        Dim OdbcCommand_1 As OdbcCommand = Nothing
        Dim OdbcDataAdapter_1 As OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        ' The -1 start value makes the first row always open a root node, as long as NR_GLADTEXT
        ' is never -1.
        Dim i_Zuord_Alt As Integer = -1
        Dim NodeGruppen As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing
        Dim NodeUnterGruppen As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing
        ' One counter is shared by roots and children, so every key in the tree is unique. For
        ' example, group 1 gets key "1", its two children "2" and "3", and the next group "4".
        Dim i_Key As Integer = 0

        Try
            '------------------------------------------
            'den Baum aufbauen
            utreeGruppen.Nodes.Clear()

            OdbcCommand_1 = New OdbcCommand
            OdbcCommand_1.Connection = cnnPGMDBIBS
            ' Because of the inner JOIN, GLADKLW rows without a matching GLADTEXT entry (firma 0,
            ' '**', GLUSER, NR 1, language D) are left out of the tree.
            OdbcCommand_1.CommandText = "SELECT GLADKLW.*, GLADTEXT.BEZ AS GLADTEXT_BEZ" _
                                      & " FROM GLADKLW" _
                                      & " JOIN GLADTEXT ON GLADTEXT.FIRMA = 0" _
                                      & " AND GLADTEXT.VERFAHREN = '**'" _
                                      & " AND GLADTEXT.BENUTZER = 'GLUSER'" _
                                      & " AND GLADTEXT.NR = 1" _
                                      & " AND GLADTEXT.LFDNR = GLADKLW.NR_GLADTEXT" _
                                      & " AND GLADTEXT.SPRACHE = 'D'" _
                                      & " ORDER BY GLADKLW.NR_GLADTEXT, GLADKLW.BEZ, GLADKLW.LFDNR"
            OdbcCommand_1.CommandType = CommandType.Text

            OdbcDataAdapter_1 = New OdbcDataAdapter(OdbcCommand_1)
            OdbcDataAdapter_1.Fill(dt)

            For Each datarow As DataRow In dt.Rows
                ' A change in NR_GLADTEXT starts a new root. Every later row with the same number
                ' is added under that root.
                If i_Zuord_Alt <> CInt(datarow("NR_GLADTEXT")) Then
                    i_Zuord_Alt = CInt(datarow("NR_GLADTEXT"))

                    NodeGruppen = New Infragistics.Win.UltraWinTree.UltraTreeNode
                    i_Key += 1
                    NodeGruppen.Key = i_Key.ToString
                    ' The root Tag holds the group number as a string. Suche_ueber_Gruppen
                    ' converts it back with CInt and passes it on as the NR_GLADTEXT filter.
                    NodeGruppen.Tag = datarow("NR_GLADTEXT").ToString
                    NodeGruppen.Text = CStr(datarow("GLADTEXT_BEZ").ToString.TrimEnd)
                    NodeGruppen.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox

                    NodeGruppen.Override.NodeSpacingBefore = 5

                    utreeGruppen.Nodes.Add(NodeGruppen)
                End If

                NodeUnterGruppen = New Infragistics.Win.UltraWinTree.UltraTreeNode
                i_Key += 1
                NodeUnterGruppen.Key = i_Key.ToString
                ' The child Tag holds LFDNR, which the search passes on as NR_GLADKLW or
                ' NR_UGRUPPE.
                NodeUnterGruppen.Tag = datarow("LFDNR").ToString
                NodeUnterGruppen.Text = CStr(datarow("BEZ").ToString.TrimEnd)
                NodeUnterGruppen.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox

                ' NodeGruppen is always set here, because the first row always creates a root
                ' before its child is added.
                NodeGruppen.Nodes.Add(NodeUnterGruppen)
            Next

            ' The tree sorts its nodes ascending after they are built, so the order on screen
            ' comes from the tree sort, not from the query's ORDER BY.
            utreeGruppen.Override.Sort = SortType.Ascending
            ' When only one group exists, it is expanded straight away.
            If utreeGruppen.Nodes.Count = 1 Then utreeGruppen.ExpandAll()

        Catch ex As Exception
            Dim EFM As New Fehlermeldung(New Diagnostics.StackTrace, ex, False)
        Finally
            dt.Dispose()
            If OdbcDataAdapter_1 IsNot Nothing Then OdbcDataAdapter_1.Dispose()
            If OdbcCommand_1 IsNot Nothing Then OdbcCommand_1.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a flat checkbox tree with one node per distinct STATUS value in GLADRES. Each node is
    ''' labelled with the description from the ADR_STATUS parameter, or with the raw code when no
    ''' description is found.
    ''' </summary>
    Private Sub LadeStatus()

        Dim OdbcCommand_1 As OdbcCommand = Nothing
        Dim OdbcDataAdapter_1 As OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        Dim dtStatus As New DataTable
        Dim GLADSTATUS As String = ""
        Dim Bezeichnung As String = ""
        Dim Node As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing
        Dim glparam_row As DataRow = Nothing

        Try
            utreeStatus.Nodes.Clear()

            ' If no ADR_STATUS row exists, GLADSTATUS stays empty and every node falls back to
            ' showing its status code.
            glparam_row = DBZugriff.GetGLPARAM_1ROW(0, "ADR_STATUS", "*")
            If glparam_row IsNot Nothing Then
                GLADSTATUS = glparam_row.Item("DATEN").ToString
            End If

            OdbcCommand_1 = New OdbcCommand
            OdbcCommand_1.Connection = cnnPGMDBIBS
            OdbcCommand_1.CommandText = "SELECT DISTINCT STATUS FROM GLADRES ORDER BY STATUS"
            OdbcCommand_1.CommandType = CommandType.Text

            OdbcDataAdapter_1 = New OdbcDataAdapter(OdbcCommand_1)
            OdbcDataAdapter_1.Fill(dt)

            For Each dtRow As DataRow In dt.Rows
                Node = New Infragistics.Win.UltraWinTree.UltraTreeNode
                ' Key and Tag both hold the trimmed status code. Suche_ueber_Status reads the Tag
                ' as the value for its IN list.
                Node.Key = dtRow("STATUS").ToString.TrimEnd
                Node.Tag = dtRow("STATUS").ToString.TrimEnd

                ' UFModule.GetItemID receives the parameter string and the code; an empty result
                ' makes the node show the code itself.
                Bezeichnung = UFModule.GetItemID(GLADSTATUS, dtRow("STATUS").ToString.TrimEnd).TrimEnd

                If Bezeichnung <> "" Then
                    Node.Text = Bezeichnung
                Else
                    Node.Text = dtRow("STATUS").ToString.TrimEnd
                End If
                Node.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
                utreeStatus.Nodes.Add(Node)
            Next

        Catch ex As Exception
            Dim EFM As New Fehlermeldung(New Diagnostics.StackTrace, ex, False)
        Finally
            dtStatus.DefaultView.RowFilter = ""
            dt.Dispose()
            If OdbcDataAdapter_1 IsNot Nothing Then OdbcDataAdapter_1.Dispose()
            If OdbcCommand_1 IsNot Nothing Then OdbcCommand_1.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Turns the user's input into a LIKE pattern. '*' becomes '%', and input with no wildcard is
    ''' wrapped for a contains match. For example, "MEIER" becomes "%MEIER%", "MEI*" becomes "MEI%"
    ''' (prefix match), and "%ER" is used as it is. An underscore stays a single-character wildcard
    ''' in LIKE.
    ''' </summary>
    Private Function LikeWert(ue_Wert As String) As String
        ue_Wert = ue_Wert.Replace("*", "%")
        If InStr(ue_Wert, "%") > 0 Then
            Return ue_Wert
        Else
            Return "%" & ue_Wert & "%"
        End If
    End Function

    ''' <summary>
    ''' Returns every address whose API_AEND flag is 'J'.
    ''' </summary>
    Private Sub Suche_iBSAPI()

        Dim OdbcCommand_1 As OdbcCommand = Nothing
        Dim OdbcDataAdapter_1 As OdbcDataAdapter = Nothing
        Dim dt As New DataTable

        Try
            OdbcCommand_1 = New OdbcCommand
            OdbcCommand_1.Connection = cnnPGMDBIBS
            OdbcCommand_1.CommandText = "SELECT IDENT FROM GLADRES WHERE API_AEND = 'J' ORDER BY IDENT"

            OdbcDataAdapter_1 = New OdbcDataAdapter(OdbcCommand_1)
            ' Fills the result table directly, matching the returned IDENT column by name.
            OdbcDataAdapter_1.Fill(Rueck_dtIDENT)

        Catch ex As Exception
            Dim EFM As New Fehlermeldung(New Diagnostics.StackTrace, ex, False)
        Finally
            dt.Dispose()
            If OdbcDataAdapter_1 IsNot Nothing Then OdbcDataAdapter_1.Dispose()
            If OdbcCommand_1 IsNot Nothing Then OdbcCommand_1.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Finds addresses linked to FIPERS rows, filtered by firm, by the checked account types and by
    ''' an optional account number. It returns without querying when neither an account type nor an
    ''' account number is given.
    ''' </summary>
    Private Sub Suche_ueber_Fibu()

        Dim OdbcCommand_1 As OdbcCommand = Nothing
        Dim OdbcDataAdapter_1 As OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        Dim s_KTO As String = ""

        Try
            'Kontoart
            If uchkD.Checked = True Then
                ' Each checked type adds a comma-prefixed literal to the list. For example, D and
                ' K checked give ", 'D', 'K'".
                s_KTO = s_KTO & ", 'D'"
            End If
            If uchkDA.Checked = True Then
                s_KTO = s_KTO & ", 'DA'"
            End If
            If uchkK.Checked = True Then
                s_KTO = s_KTO & ", 'K'"
            End If
            If uchkKA.Checked = True Then
                s_KTO = s_KTO & ", 'KA'"
            End If
            If uchkG.Checked = True Then
                s_KTO = s_KTO & ", 'G'"
            End If

            ' With no account type and no account number there is nothing to filter on, so the
            ' result stays empty and btnOK reports that nothing was found.
            If s_KTO = "" AndAlso iBSLng(uneKTO.Value) <= 0 Then Exit Sub

            OdbcCommand_1 = New OdbcCommand
            OdbcCommand_1.Connection = cnnPGMDBIBS
            OdbcCommand_1.CommandText = "SELECT DISTINCT IDENT_ADRESSE AS IDENT FROM FIPERS"

            'Firma
            If uchkAlleFirmen.Checked = True Then
                ' The firms come from the FI firms available to the current user. Each one gets
                ' its own '?' placeholder and a matching parameter added in the same order,
                ' because ODBC binds parameters by position. For three firms the text becomes "
                ' WHERE FIRMA IN (?,?,?)".
                Dim FirmenTabelle As DataTable = DBZugriff.FirmenAusADFAUSER("FI", iBSVariable.GLDLLVar.Benutzer)
                OdbcCommand_1.CommandText &= " WHERE FIRMA IN ("
                For i As Integer = 0 To FirmenTabelle.Rows.Count - 1
                    OdbcCommand_1.CommandText &= "?"
                    OdbcCommand_1.Parameters.Add("FIRMA" & i, OdbcType.Int).Value = FirmenTabelle.Rows(i).Item("FIRMA")
                    If i < FirmenTabelle.Rows.Count - 1 Then
                        OdbcCommand_1.CommandText &= ","
                    Else
                        OdbcCommand_1.CommandText &= ")"
                    End If
                Next

            Else
                ' Without "all firms", only the current firm is searched.
                OdbcCommand_1.CommandText &= " WHERE FIRMA = ?"
                OdbcCommand_1.Parameters.Add("FIRMA", OdbcType.Int).Value = iBSVariable.GLDLLVar.Firma
            End If

            'Kontoart
            If s_KTO <> "" Then
                ' Mid drops the leading comma: ", 'D', 'K'" becomes " 'D', 'K'", giving "KTOA IN (
                ' 'D', 'K')". These values are fixed literals from the checkbox code, not user
                ' text.
                OdbcCommand_1.CommandText &= " AND KTOA IN (" & Mid(s_KTO, 2) & ")"
            End If

            ' The KTO placeholder comes after the firm placeholders in the text, so its parameter
            ' must be added after theirs.
            If iBSInt(uneKTO.Value) > 0 Then
                OdbcCommand_1.CommandText &= " AND KTO = ?"
                OdbcCommand_1.Parameters.Add("KTO", OdbcType.Numeric).Value = CLng(uneKTO.Value)
            End If

            ' IDENT_ADRESSE > 0 keeps only FIPERS rows that are linked to an address, and DISTINCT
            ' returns each address once.
            OdbcCommand_1.CommandText &= " AND IDENT_ADRESSE > 0 ORDER BY IDENT_ADRESSE"

            OdbcDataAdapter_1 = New OdbcDataAdapter(OdbcCommand_1)
            OdbcDataAdapter_1.Fill(Rueck_dtIDENT)

        Catch ex As Exception
            Dim EFM As New Fehlermeldung(New Diagnostics.StackTrace, ex, False)
        Finally
            dt.Dispose()
            If OdbcDataAdapter_1 IsNot Nothing Then OdbcDataAdapter_1.Dispose()
            If OdbcCommand_1 IsNot Nothing Then OdbcCommand_1.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the 'J' entries from GLFREISTELLUNG and, for each IDENT, looks only at its first row,
    ''' which is the latest GUELTIG_BIS because of the sort order. The IDENT is added to the result
    ''' when that latest date lies inside the optional From/To range.
    ''' </summary>
    Private Sub Suche_Nach_Freistellung()
        Dim cmd As OdbcCommand = Nothing
        Dim rdr As OdbcDataReader = Nothing
        ' Holds the previous IDENT so that later rows of the same IDENT can be skipped. The start
        ' value 0 means an IDENT of 0 would never be counted.
        Dim nStatus0 As Long = 0

        Try
            cmd = New OdbcCommand
            cmd.Connection = cnnPGMDBIBS
            cmd.CommandText = "SELECT IDENT, GUELTIG_BIS FROM GLFREISTELLUNG WHERE ART = 'J' ORDER BY IDENT ASC, GUELTIG_BIS DESC"

            ' The reader runs on the shared connection and is closed in Finally, so the connection
            ' is not left with an open reader.
            rdr = cmd.ExecuteReader
            While rdr.Read
                ' Example: IDENT 7 has one row with a late GUELTIG_BIS and one with an earlier
                ' date. Only the late date is tested, so if it falls outside the range, IDENT 7 is
                ' dropped even when the earlier date would fall inside it.
                If nStatus0 <> iBSLng(rdr("IDENT")) Then
                    nStatus0 = iBSLng(rdr("IDENT"))
                Else
                    Continue While
                End If

                ' An empty From or To editor leaves that side of the range open, and each bound
                ' includes its own date.
                If udteFS_ZeitraumVon.Value IsNot Nothing AndAlso iBSDate(rdr("GUELTIG_BIS")) < udteFS_ZeitraumVon.DateTime Then Continue While
                If udteFS_ZeitraumBis.Value IsNot Nothing AndAlso iBSDate(rdr("GUELTIG_BIS")) > udteFS_ZeitraumBis.DateTime Then Continue While

                Rueck_dtIDENT.Rows.Add(nStatus0)
            End While

        Catch ex As Exception
            Dim EFM As New Fehlermeldung(New Diagnostics.StackTrace, ex, False)
        Finally
            If rdr IsNot Nothing Then
                If Not rdr.IsClosed Then rdr.Close()
            End If
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Within one root group, the checked subgroups are combined with OR into dtHilf. Across root
    ''' groups that have at least one checked subgroup, the results are combined with AND. Example:
    ''' group A with a1 giving {1,2} and a2 giving {3} yields {1,2,3}; group B with b1 giving
    ''' {2,3,4} then reduces the result to {2,3}.
    ''' </summary>
    Private Sub Suche_ueber_Gruppen()

        ' The first root group with a selection seeds the result; every later one intersects with
        ' it. Once the result is empty, it stays empty.
        Dim bFirst As Boolean = True
        Dim bFoundOne As Boolean = False
        Dim GLADTEXT As Integer = 0
        Dim GLADKLW As Integer = 0

        Dim GruppenNode As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim UntergruppenNode As Infragistics.Win.UltraWinTree.UltraTreeNode

        Try
            '---------------------------------------------------------
            'Die ausgewählten Gruppen ermitteln und in dtHilf übertragen

            '-----------------------------------------------------------
            'Alle Untergruppen durchlaufen, die unter der untersten Gruppe angezeigt werden
            'Hier werden die Adressen in Tabelle dtHilf gesammelt
            For Each GruppenNode In utreeGruppen.Nodes

                bFoundOne = False
                ' dtHilf is reset for each root group, so it only ever holds one group's union.
                dtHilf.Rows.Clear()

                For Each UntergruppenNode In GruppenNode.Nodes
                    ' Only checked children count. A root's own check state matters only because
                    ' AfterCheck copies it to its children.
                    If UntergruppenNode.CheckedState = System.Windows.Forms.CheckState.Checked Then
                        'Es wurden ein oder mehrere Untergruppen angewählt
                        bFoundOne = True
                        ' The Tags are turned back into the numbers stored by LadeGruppen.
                        GLADTEXT = CInt(GruppenNode.Tag)
                        GLADKLW = CInt(UntergruppenNode.Tag)
                        Suche_ueber_Gruppen_LeseGruppe(GLADTEXT, GLADKLW)
                    End If
                Next

                If bFoundOne Then
                    'Sind Adressen vorhanden, die den angekreuzten Gruppen entsprechen, werden sie in dtHilf gesammelt.
                    If bFirst Then
                        'Beim Ersten Mal werden die Adressen einfach in die Rückgabetabelle übertragen
                        bFirst = False

                        'Die Adressen, die der angekreuzten Unteruntergruppe entsprechen, werden in die Rückgabetabelle kopiert
                        For Each datarow As DataRow In dtHilf.Rows
                            ' Seeds the result with this group's union. dtHilf has no duplicates,
                            ' so neither does the result.
                            Rueck_dtIDENT.Rows.Add(CLng(datarow("IDENT")))
                        Next

                    Else
                        'Ab dem zweiten Mal ist ein AND der Werte in der Rückgabetabelle und dtHilf zu bilden
                        'D.h. alle Zeilien die nicht im dtHilf vorkommen, sind aus der Rückgabetabelle zu entfernen

                        'Alle Zeilen aus Rückgabetabelle löschen, die nicht in dtHilf vorkommen
                        For i As Integer = Rueck_dtIDENT.Rows.Count - 1 To 0 Step -1
                            ' The filtered view is used as a membership test: a count of 0 means
                            ' this IDENT is missing from the current group's union.
                            dtHilf.DefaultView.RowFilter = "IDENT=" & CLng(Rueck_dtIDENT.Rows(i).Item("IDENT"))

                            If dtHilf.DefaultView.Count = 0 Then
                                Rueck_dtIDENT.Rows.Remove(Rueck_dtIDENT.Rows(i))
                            End If
                        Next

                    End If
                End If
            Next

        Catch ex As Exception
            Dim EFM As New Fehlermeldung(New Diagnostics.StackTrace, ex, False)
        End Try

    End Sub

    ''' <summary>
    ''' Adds the IDENTs of one group/subgroup pair to dtHilf, skipping IDENTs that are already
    ''' there. uosGruppenWo picks the source table; for any value other than the two handled here,
    ''' nothing is added.
    ''' </summary>
    Private Sub Suche_ueber_Gruppen_LeseGruppe(ue_NR_GLADTEXT As Integer, ue_NR_GLADKLW As Integer)

        Dim OdbcCommand_1 As OdbcCommand = Nothing
        Dim OdbcDataAdapter_1 As OdbcDataAdapter = Nothing
        Dim dt As New DataTable

        Dim OdbcDataAdapter_2 As OdbcDataAdapter = Nothing
        Dim dt_GLADGRPZUORD As New DataTable


        Try

            '-----------------------------------------------------------
            'Nach Gruppen suchen
            If iBSStr(uosGruppenWo.Value) = "GLADRES" Then

                OdbcCommand_1 = New OdbcCommand
                OdbcCommand_1.Connection = cnnPGMDBIBS
                OdbcCommand_1.CommandText = "SELECT IDENT FROM GLADKLZW" _
                                        & " WHERE NR_GLADTEXT = ?" _
                                        & "   AND NR_GLADKLW = ?" _
                                        & " ORDER BY IDENT"

                OdbcCommand_1.CommandType = CommandType.Text

                OdbcCommand_1.Parameters.Add("NR_GLADTEXT", OdbcType.Int).Value = ue_NR_GLADTEXT
                OdbcCommand_1.Parameters.Add("NR_GLADKLW", OdbcType.Int).Value = ue_NR_GLADKLW

                OdbcDataAdapter_1 = New OdbcDataAdapter(OdbcCommand_1)

                OdbcDataAdapter_1.Fill(dt)

                For Each datarow As DataRow In dt.Rows
                    ' The duplicate check means an address in two checked subgroups of the same
                    ' root is listed only once in dtHilf.
                    dtHilf.DefaultView.RowFilter = "IDENT=" & CLng(datarow("IDENT"))

                    If dtHilf.DefaultView.Count = 0 Then
                        dtHilf.Rows.Add(CLng(datarow("IDENT")))
                    End If
                Next
            End If


            '-----------------------------------------------------------
            'Nach Ansprechpartner suchen
            If iBSStr(uosGruppenWo.Value) = "GLADAP" Then

                OdbcCommand_1 = New OdbcCommand
                OdbcCommand_1.Connection = cnnPGMDBIBS
                OdbcCommand_1.CommandText = "SELECT IDENT FROM GLADGRPZUORD" _
                                         & " WHERE NR_GRUPPE = ?" _
                                         & "   AND NR_UGRUPPE = ?" _
                                         & " ORDER BY IDENT"

                OdbcCommand_1.CommandType = CommandType.Text

                OdbcCommand_1.Parameters.Add("NR_GRUPPE", OdbcType.Int).Value = ue_NR_GLADTEXT
                OdbcCommand_1.Parameters.Add("NR_UGRUPPE", OdbcType.Int).Value = ue_NR_GLADKLW

                OdbcDataAdapter_2 = New OdbcDataAdapter(OdbcCommand_1)

                OdbcDataAdapter_2.Fill(dt_GLADGRPZUORD)

                For Each datarow As DataRow In dt_GLADGRPZUORD.Rows
                    dtHilf.DefaultView.RowFilter = "IDENT=" & CLng(datarow("IDENT"))

                    If dtHilf.DefaultView.Count = 0 Then
                        dtHilf.Rows.Add(CLng(datarow("IDENT")))
                    End If
                Next
            End If


        Catch ex As Exception
            Dim EFM As New Fehlermeldung(New Diagnostics.StackTrace, ex, False)
        Finally
            ' Clears the last membership filter so that dtHilf's DefaultView is unfiltered again
            ' for the caller's count checks.
            dtHilf.DefaultView.RowFilter = ""

            dt.Dispose()
            If OdbcDataAdapter_1 IsNot Nothing Then OdbcDataAdapter_1.Dispose()

            dt_GLADGRPZUORD.Dispose()
            If OdbcDataAdapter_2 IsNot Nothing Then OdbcDataAdapter_2.Dispose()

            If OdbcCommand_1 IsNot Nothing Then OdbcCommand_1.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the addresses whose STATUS is one of the checked nodes. It adds one '?' per checked
    ''' node and binds the values in the same order; for example, A and C checked give ",?,?", which
    ''' becomes "IN (?,?)". With nothing checked, no query runs.
    ''' </summary>
    Private Sub Suche_ueber_Status()

        Dim OdbcCommand_1 As OdbcCommand = Nothing
        Dim OdbcDataAdapter_1 As OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        Dim s_Status As String = ""
        Dim StatusWerte As New List(Of String)
        Dim i As Integer

        Try
            For i = 0 To utreeStatus.Nodes.Count - 1
                If utreeStatus.Nodes(i).CheckedState = System.Windows.Forms.CheckState.Checked Then
                    s_Status = s_Status & ",?"
                    StatusWerte.Add(utreeStatus.Nodes(i).Tag.ToString)
                End If
            Next

            If s_Status <> "" Then
                OdbcCommand_1 = New OdbcCommand
                OdbcCommand_1.Connection = cnnPGMDBIBS
                OdbcCommand_1.CommandText = "SELECT IDENT FROM GLADRES WHERE STATUS IN (" & Mid(s_Status, 2) & ") ORDER BY IDENT"
                For j As Integer = 0 To StatusWerte.Count - 1
                    OdbcCommand_1.Parameters.Add("STATUS" & j, OdbcType.Char).Value = StatusWerte(j)
                Next

                OdbcDataAdapter_1 = New OdbcDataAdapter(OdbcCommand_1)
                OdbcDataAdapter_1.Fill(Rueck_dtIDENT)
            End If

        Catch ex As Exception
            Dim EFM As New Fehlermeldung(New Diagnostics.StackTrace, ex, False)
        Finally
            dt.Dispose()
            If OdbcDataAdapter_1 IsNot Nothing Then OdbcDataAdapter_1.Dispose()
            If OdbcCommand_1 IsNot Nothing Then OdbcCommand_1.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Searches the word in the chosen GLADRES columns, then in contact persons (GLADAP), then in
    ''' remarks (GLADBEM). Results are merged into Rueck_dtIDENT, and in every part only addresses
    ''' with a STATUS from 'A' to 'M' are kept.
    ''' </summary>
    Private Sub Suche_ueber_Wort()

        Dim OdbcCommand_1 As OdbcCommand = Nothing
        Dim OdbcDataAdapter_1 As OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        Dim s_Wort As String = ""

        Try
            ' An empty word stops the search before any query runs.
            If uteWORT.Text.Trim = "" Then
                MessageBox.Show("Nach welchem Wort soll gesucht werden?", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                uteWORT.Focus()
                Exit Sub
            End If

            ' True when any of the nine address column checkboxes is checked.
            If Not (uchkWORT_NAME1.Checked = False _
            AndAlso uchkWORT_NAME2.Checked = False _
            AndAlso uchkWORT_VORNAME.Checked = False _
            AndAlso uchkWORT_STRASSE.Checked = False _
            AndAlso uchkWORT_ORT.Checked = False _
            AndAlso uchkWORT_ORT_PF.Checked = False _
            AndAlso uchkWORT_E_MAIL1.Checked = False _
            AndAlso uchkWORT_INTERN_EMAIL.Checked = False) _
            OrElse uchkWORT_INTERNET.Checked = True Then


                OdbcCommand_1 = New OdbcCommand
                OdbcCommand_1.Connection = cnnPGMDBIBS
                ' The status range is a string comparison, so it keeps all codes that sort between
                ' 'A' and 'M'.
                OdbcCommand_1.CommandText = "SELECT IDENT FROM GLADRES WHERE STATUS >= 'A' AND STATUS <= 'M'"

                ' Each checked column adds its own OR term and a parameter with the same pattern,
                ' in the same order as the placeholders.
                If uchkWORT_NAME1.Checked = True Then
                    s_Wort = s_Wort & " OR UPPER(NAME1) LIKE ?"
                    OdbcCommand_1.Parameters.Add("NAME1", OdbcType.Char).Value = LikeWert(iBSStr(uteWORT.Value).ToUpper.TrimEnd)
                End If
                If uchkWORT_NAME2.Checked = True Then
                    s_Wort = s_Wort & " OR UPPER(NAME2) LIKE ?"
                    OdbcCommand_1.Parameters.Add("NAME2", OdbcType.Char).Value = LikeWert(iBSStr(uteWORT.Value).ToUpper.TrimEnd)
                End If
                If uchkWORT_VORNAME.Checked = True Then
                    s_Wort = s_Wort & " OR UPPER(VNAME) LIKE ?"
                    OdbcCommand_1.Parameters.Add("VNAME", OdbcType.Char).Value = LikeWert(iBSStr(uteWORT.Value).ToUpper.TrimEnd)
                End If
                If uchkWORT_STRASSE.Checked = True Then
                    s_Wort = s_Wort & " OR UPPER(STR) LIKE ?"
                    OdbcCommand_1.Parameters.Add("STR", OdbcType.Char).Value = LikeWert(iBSStr(uteWORT.Value).ToUpper.TrimEnd)
                End If
                If uchkWORT_ORT.Checked = True Then
                    s_Wort = s_Wort & " OR UPPER(ORT) LIKE ?"
                    OdbcCommand_1.Parameters.Add("ORT", OdbcType.Char).Value = LikeWert(iBSStr(uteWORT.Value).ToUpper.TrimEnd)
                End If
                If uchkWORT_ORT_PF.Checked = True Then
                    s_Wort = s_Wort & " OR UPPER(ORT_PF) LIKE ?"
                    OdbcCommand_1.Parameters.Add("ORT_PF", OdbcType.Char).Value = LikeWert(iBSStr(uteWORT.Value).ToUpper.TrimEnd)
                End If
                If uchkWORT_E_MAIL1.Checked = True Then
                    s_Wort = s_Wort & " OR UPPER(E_MAIL1) LIKE ?"
                    OdbcCommand_1.Parameters.Add("E_MAIL1", OdbcType.Char).Value = LikeWert(iBSStr(uteWORT.Value).ToUpper.TrimEnd)
                End If
                If uchkWORT_INTERN_EMAIL.Checked = True Then
                    s_Wort = s_Wort & " OR UPPER(INTERN_EMAIL) LIKE ?"
                    OdbcCommand_1.Parameters.Add("INTERN_EMAIL", OdbcType.Char).Value = LikeWert(iBSStr(uteWORT.Value).ToUpper.TrimEnd)
                End If
                If uchkWORT_INTERNET.Checked = True Then
                    s_Wort = s_Wort & " OR UPPER(INTERNET) LIKE ?"
                    OdbcCommand_1.Parameters.Add("INTERNET", OdbcType.Char).Value = LikeWert(iBSStr(uteWORT.Value).ToUpper.TrimEnd)
                End If
                ' Mid(s_Wort, 5) strips the leading " OR ". For NAME1 and ORT this gives
                ' "UPPER(NAME1) LIKE ? OR UPPER(ORT) LIKE ?". The parentheses keep the OR terms
                ' inside the status AND.
                OdbcCommand_1.CommandText &= " AND ( " & Mid(s_Wort, 5) & ") ORDER BY IDENT"
                OdbcCommand_1.CommandType = CommandType.Text
                OdbcDataAdapter_1 = New OdbcDataAdapter(OdbcCommand_1)
                OdbcDataAdapter_1.Fill(Rueck_dtIDENT)
                ' The command and adapter are disposed here because both variables are reused by
                ' the next query.
                OdbcDataAdapter_1.Dispose()
                OdbcCommand_1.Dispose()
            End If

            '------------------------------------------------------------------------
            'In Ansprechpartner suchen
            If Not (uchkWORT_AP_NAME1.Checked = False _
            AndAlso uchkWORT_AP_VORNAME.Checked = False _
            AndAlso uchkWORT_AP_STRASSE.Checked = False _
            AndAlso uchkWORT_AP_ORT.Checked = False _
            AndAlso uchkWORT_AP_EMAIL1.Checked = False) _
            OrElse uchkWORT_AP_EMAIL2.Checked = True Then

                ' s_Wort is reset so that the address terms do not carry over into the contact
                ' query.
                s_Wort = ""

                OdbcCommand_1 = New OdbcCommand
                OdbcCommand_1.Connection = cnnPGMDBIBS
                ' The LEFT JOIN keeps contacts even without a GLADRES row. Their STATUS is then
                ' checked in code below instead of in SQL.
                OdbcCommand_1.CommandText = "SELECT DISTINCT GLADAP.IDENT, GLADRES.STATUS FROM GLADAP" _
                                          & " LEFT JOIN GLADRES ON GLADRES.IDENT = GLADAP.IDENT"

                If uchkWORT_AP_NAME1.Checked = True Then
                    s_Wort = s_Wort & " OR UPPER(GLADAP.NAME) LIKE ?"
                    OdbcCommand_1.Parameters.Add("NAME", OdbcType.Char).Value = LikeWert(iBSStr(uteWORT.Value).ToUpper.TrimEnd)
                End If
                If uchkWORT_AP_VORNAME.Checked = True Then
                    s_Wort = s_Wort & " OR UPPER(GLADAP.VORNAME) LIKE ?"
                    OdbcCommand_1.Parameters.Add("VORNAME", OdbcType.Char).Value = LikeWert(iBSStr(uteWORT.Value).ToUpper.TrimEnd)
                End If
                If uchkWORT_AP_STRASSE.Checked = True Then
                    s_Wort = s_Wort & " OR UPPER(GLADAP.STRASSE) LIKE ?"
                    OdbcCommand_1.Parameters.Add("STRASSE", OdbcType.Char).Value = LikeWert(iBSStr(uteWORT.Value).ToUpper.TrimEnd)
                End If
                If uchkWORT_AP_ORT.Checked = True Then
                    s_Wort = s_Wort & " OR UPPER(GLADAP.ORT) LIKE ?"
                    OdbcCommand_1.Parameters.Add("ORT", OdbcType.Char).Value = LikeWert(iBSStr(uteWORT.Value).ToUpper.TrimEnd)
                End If
                If uchkWORT_AP_EMAIL1.Checked = True Then
                    s_Wort = s_Wort & " OR UPPER(GLADAP.EMAIL1) LIKE ?"
                    OdbcCommand_1.Parameters.Add("EMAIL1", OdbcType.Char).Value = LikeWert(iBSStr(uteWORT.Value).ToUpper.TrimEnd)
                End If
                If uchkWORT_AP_EMAIL2.Checked = True Then
                    s_Wort = s_Wort & " OR UPPER(GLADAP.EMAIL2) LIKE ?"
                    OdbcCommand_1.Parameters.Add("EMAIL2", OdbcType.Char).Value = LikeWert(iBSStr(uteWORT.Value).ToUpper.TrimEnd)
                End If
                OdbcCommand_1.CommandText &= " WHERE " & Mid(s_Wort, 5) & " ORDER BY GLADAP.IDENT"
                OdbcCommand_1.CommandType = CommandType.Text

                OdbcDataAdapter_1 = New OdbcDataAdapter(OdbcCommand_1)
                OdbcDataAdapter_1.Fill(dt)

                For Each datarow As DataRow In dt.Rows

                    ' These are the same 'A' to 'M' status bounds as in the address query, applied
                    ' here per row.
                    If iBSStr(datarow("STATUS")) < "A" Then Continue For
                    If iBSStr(datarow("STATUS")) > "M" Then Continue For
                    ' Skips IDENTs already found by an earlier part, so an address appears only
                    ' once in the result.
                    If Rueck_dtIDENT.Select("IDENT=" & iBSLng(datarow("IDENT"))).Length > 0 Then Continue For

                    Rueck_dtIDENT.Rows.Add(iBSLng(datarow("IDENT")))

                Next

                OdbcDataAdapter_1.Dispose()
                OdbcCommand_1.Dispose()
                ' Only the rows are cleared, so the remarks query below fills an empty dt.
                dt.Rows.Clear()
            End If

            ' The remarks search only looks at GLADBEM rows for '**' and GLUSER, using the same
            ' pattern on DATEN.
            If uchkWORT_BEMERKUNG.Checked = True Then

                OdbcCommand_1 = New OdbcCommand
                OdbcCommand_1.Connection = cnnPGMDBIBS
                OdbcCommand_1.CommandText = "SELECT DISTINCT GLADBEM.IDENT, GLADRES.STATUS FROM GLADBEM" _
                                          & " LEFT JOIN GLADRES ON GLADRES.IDENT = GLADBEM.IDENT" _
                                          & " WHERE GLADBEM.VERFAHREN = '**'" _
                                          & "   AND GLADBEM.BENUTZER = 'GLUSER'" _
                                          & "   AND UPPER(GLADBEM.DATEN) LIKE ?" _
                                          & " ORDER BY GLADBEM.IDENT"
                OdbcCommand_1.Parameters.Add("DATEN", OdbcType.Char).Value = LikeWert(iBSStr(uteWORT.Value).ToUpper.TrimEnd)

                OdbcCommand_1.CommandType = CommandType.Text
                OdbcDataAdapter_1 = New OdbcDataAdapter(OdbcCommand_1)
                OdbcDataAdapter_1.Fill(dt)

                For Each datarow As DataRow In dt.Rows

                    If iBSStr(datarow("STATUS")) < "A" Then Continue For
                    If iBSStr(datarow("STATUS")) > "M" Then Continue For
                    If Rueck_dtIDENT.Select("IDENT=" & iBSLng(datarow("IDENT"))).Length > 0 Then Continue For

                    Rueck_dtIDENT.Rows.Add(iBSLng(datarow("IDENT")))

                Next

                OdbcDataAdapter_1.Dispose()
                OdbcCommand_1.Dispose()
            End If

        Catch ex As Exception
            Dim EFM As New Fehlermeldung(New Diagnostics.StackTrace, ex, False)
        Finally
            dt.Dispose()
            If OdbcDataAdapter_1 IsNot Nothing Then OdbcDataAdapter_1.Dispose()
            If OdbcCommand_1 IsNot Nothing Then OdbcCommand_1.Dispose()
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' Positions the form, opens the shared connection and runs InitPGM, and only then allows tab
    ''' events. It builds the group tree directly; the status tree is loaded only when its tab is
    ''' activated.
    ''' </summary>
    Private Sub EINSTGEEIN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Me.Modal Then
        Else
            ' A non-modal form is only moved to the start position when it runs with the menu
            ' program.
            If iBSVariable.GLDLLVar.MitMenueProgramm = True Then
                Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
            End If
        End If

        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnOK, "F8")

        cnnPGMDBIBS.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
        cnnPGMDBIBS.Open()

        utcPGM.Appearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        utcPGM.ClientAreaAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque

        InitPGM()
        ' From here on, tab changes load their trees.
        KeineEvents = False

        'Erste Ansicht
        LadeGruppen()

    End Sub

    Private Sub EINSTGEEIN_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Closes the connection opened in Load.
        cnnPGMDBIBS.Close()
    End Sub

    Private Sub btnEnde_Click(sender As Object, e As EventArgs) Handles btnEnde.Click
        ' Setting DialogResult closes a form shown modally and reports Cancel to the caller.
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub utcPGM_ActiveTabChanged(sender As Object, e As ActiveTabChangedEventArgs) Handles utcPGM.ActiveTabChanged
        Try
            If KeineEvents Then Exit Sub

            ' The tree is rebuilt every time its tab is activated, so it reflects current data,
            ' but checks made earlier on that tab are lost.
            Select Case utcPGM.ActiveTab.Key.ToUpper

                Case "GRUPPEN"
                    LadeGruppen()

                Case "STATUS"
                    LadeStatus()

            End Select

        Catch ex As Exception
            Dim EFM As New Fehlermeldung(New Diagnostics.StackTrace, ex, False)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the search for the active tab into fresh tables and decides whether the dialog closes
    ''' with OK.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        Try

            ' Both tables are cleared first, because every search only adds rows to them.
            Rueck_dtIDENT.Rows.Clear()
            dtHilf.Rows.Clear()

            Select Case utcPGM.ActiveTab.Key.ToUpper

                Case "GRUPPEN"
                    Suche_ueber_Gruppen()

                Case "STATUS"
                    Suche_ueber_Status()

                Case "WORT"
                    Suche_ueber_Wort()

                Case "FIBU"
                    Suche_ueber_Fibu()

                Case "FS"
                    Suche_Nach_Freistellung()

                Case "API"
                    Suche_iBSAPI()

            End Select

            ' Above 1000 hits the user must confirm, and No is the default button. Answering No
            ' keeps the dialog open, and the rows are cleared on the next search.
            If Rueck_dtIDENT.Rows.Count > 0 Then
                If Rueck_dtIDENT.Rows.Count > 1000 Then
                    If MessageBox.Show("Es wurden " & Rueck_dtIDENT.Rows.Count & " Adressen gefunden. Wollen Sie diese wirklich anzeigen?",
                                       Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub
                End If
                ' OK closes the dialog; the caller then reads the IDENTs from Rueck_dtIDENT.
                DialogResult = Windows.Forms.DialogResult.OK

            Else
                ' An empty result, including a search that did not run, keeps the dialog open with
                ' this notice.
                MessageBox.Show("Zu der angegebenen Suchkombination wurde keine Adresse gefunden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            Dim EFM As New Fehlermeldung(New Diagnostics.StackTrace, ex, False)
        End Try

    End Sub

    Private Sub utreeGruppen_AfterCheck(sender As Object, e As NodeEventArgs) Handles utreeGruppen.AfterCheck
        '========================================================================================================
        'Checkt man einen Obknoten, sind auch alle Unterknoten zu markieren oder zu demarkieren
        '========================================================================================================

        Try
            ' Only a root's check state is copied down to its children. Setting a child raises
            ' AfterCheck for that child, but a child is not a root node, so nothing recurses, and
            ' children never change their root.
            If e.TreeNode.IsRootLevelNode Then

                For Each Knoten_2 In e.TreeNode.Nodes
                    Knoten_2.CheckedState = e.TreeNode.CheckedState
                Next

            End If

        Catch ex As Exception
            Dim EFM As New Fehlermeldung(New Diagnostics.StackTrace, ex, False)
        End Try

    End Sub
End Class
