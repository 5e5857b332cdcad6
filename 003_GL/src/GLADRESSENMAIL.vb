' Lets the user pick address groups in a tree and collects the matching addresses and contact
' persons into a grid, then opens a mail client with their e-mail addresses as BCC. The Load
' handler opens one ODBC connection, InitPGM builds the columns of dtMail and dtHilf, and
' LadeGruppen fills the group tree. btnOK_Click clears both tables and calls the search for the
' active tab. For groups, dtHilf gathers the IDENT/AP_LFDNR pairs of one top-level group at a time
' and dtMail keeps only pairs found in every such group. btnOK_Click then adds names and e-mails,
' binds dtMail to ugMail and switches to the MAIL tab, where the same button calls
' OeffneMailclient.
Imports System.Diagnostics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports System.Math
Imports iBSGlobal
Imports iBSVariable

Partial Public Class GLADRESSENMAIL

    ''' <summary>
    ''' Opened in the Load handler and closed in FormClosing; every query in this form runs on it,
    ''' so it must be open before LadeGruppen or any search runs.
    ''' </summary>
    Private cnnPGMDBIBS As New OdbcConnection()

    ''' <summary>
    ''' Result set bound to ugMail: one row per address (AP_LFDNR = 0) or per contact person
    ''' (AP_LFDNR &gt; 0); searches fill only IDENT and AP_LFDNR, and btnOK_Click fills the name and
    ''' e-mail columns afterwards.
    ''' </summary>
    Private dtMail As New DataTable()
    ''' <summary>
    ''' Scratch set of IDENT/AP_LFDNR pairs for the top-level group being searched;
    ''' Suche_ueber_Gruppen clears it before each group.
    ''' </summary>
    Private dtHilf As New DataTable()

    ''' <summary>
    ''' Stays True until the Load handler has finished setup, so that tab changes raised while the
    ''' form is built do not reload the trees.
    ''' </summary>
    Private KeineEvents As Boolean = True


#Region "Grundfunktionen für alle Programme"
    ' -----------------------------------------------------------------
    ' *
    ' Name:	    ProcessDialogKey
    ' *
    ' Aufgabe:	Funktionstasten auswerten
    '           F1 = Handbuch, F7/Esc = Ende, F8 = Suchen
    ' *
    ' -----------------------------------------------------------------
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Returning True after each handled key marks the key as consumed, so the base class does
        ' not process it again.
        If keyData = Keys.F1 Then ' Handbuch öffnen
            Dim iBS As New telleRioGlobal
            iBS.HilfeAufrufen(GLDLLVar.Verfahren_HOME, Me.Name)
            Return True
        End If

        ' Escape goes through btnEnde like F7, so both keys close the form the same way.
        If keyData = Keys.F7 OrElse keyData = Keys.Escape Then ' Ende 
            btnEnde.PerformClick()
            Return True
        End If

        If keyData = Keys.F8 Then ' Suchen 
            ' F8 runs the normal button handler, so on the MAIL tab it opens the mail client
            ' instead of searching.
            btnOK.Focus()
            btnOK.PerformClick()
            Return True
        End If

        ' All other keys keep the standard dialog handling.
        Return MyBase.ProcessDialogKey(keyData)
    End Function
#End Region

    ''' <summary>
    ''' Hands session values to the grid and defines the table columns; it must run only once,
    ''' because Columns.Add throws on a column name that already exists.
    ''' </summary>
    Private Sub InitPGM()

        Try
            ugMail.iBSFirma = 0
            ugMail.iBSBenutzer = GLDLLVar.Benutzer
            ugMail.iBSProgramm = Me.Name.ToUpper
            ugMail.iBSConnectionString = GLDLLVar.cnnStrgDBIBS

            ' Column order matters: Rows.Add in the search code passes values by position, so
            ' IDENT and AP_LFDNR must stay the first two columns.
            dtMail.Columns.Add("IDENT", GetType(Long))
            dtMail.Columns.Add("AP_LFDNR", GetType(Integer))
            dtMail.Columns.Add("GLADRES_NAME1", GetType(String))
            dtMail.Columns.Add("GLADAP_NAME_VORNAME", GetType(String))
            dtMail.Columns.Add("EMAIL", GetType(String))

            ' Same first two columns as dtMail, so pairs can be copied between the tables and
            ' matched by a RowFilter on both values.
            dtHilf.Columns.Add("IDENT", GetType(Long))
            dtHilf.Columns.Add("AP_LFDNR", GetType(Integer))


        Catch ex As Exception
            Dim objError As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Builds a two-level checkbox tree: one parent per NR_GLADTEXT and one child per GLADKLW row.
    ''' The parent Tag holds NR_GLADTEXT and the child Tag holds LFDNR; Suche_ueber_Gruppen reads
    ''' both back with CInt.
    ''' </summary>
    Private Sub LadeGruppen()

        Dim cmdDB As OdbcCommand = Nothing
        Dim dadDB As OdbcDataAdapter = Nothing
        Dim dtDB As New DataTable()

        ' The value -1 starts the first parent on the first row; this relies on no group having
        ' NR_GLADTEXT = -1.
        Dim lngNR_GLADTEXT As Integer = -1
        Dim uTreeNodeOB As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing
        Dim uTreeNodeUB As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing
        ' Running counter that gives every node in the tree, parent or child, a distinct key; for
        ' example, a group with two children gets keys 1, 2 and 3, and the next parent gets 4.
        Dim intKey As Integer = 0

        Try

            ' Runs again on every switch to the GRUPPEN tab, so earlier checkmarks are lost.
            utreeGruppen.Nodes.Clear()

            cmdDB = New OdbcCommand
            cmdDB.Connection = cnnPGMDBIBS
            ' The join takes the parent caption from the German GLADTEXT entry with fixed FIRMA,
            ' VERFAHREN, BENUTZER and NR values. Ordering by NR_GLADTEXT first keeps the rows of
            ' one group together, which the group-change test below relies on.
            cmdDB.CommandText = "SELECT GLADKLW.*, " & _
                                       "GLADTEXT.BEZ AS GLADTEXT_BEZ" & _
                                " FROM GLADKLW" & _
                                        " JOIN GLADTEXT ON GLADTEXT.FIRMA = 0 AND " & _
                                                          "GLADTEXT.VERFAHREN = '**' AND " & _
                                                          "GLADTEXT.BENUTZER = 'GLUSER' AND " & _
                                                          "GLADTEXT.NR = 1 AND " & _
                                                          "GLADTEXT.LFDNR = GLADKLW.NR_GLADTEXT AND " & _
                                                          "GLADTEXT.SPRACHE = 'D'" & _
                                " ORDER BY GLADKLW.NR_GLADTEXT, " & _
                                         "GLADKLW.BEZ, " & _
                                         "GLADKLW.LFDNR"
            cmdDB.CommandType = CommandType.Text

            dadDB = New OdbcDataAdapter(cmdDB)
            dadDB.Fill(dtDB)

            For Each drow As DataRow In dtDB.Rows

                ' A changed group number marks a new group; without the ORDER BY, the same group
                ' could get several parent nodes.
                If lngNR_GLADTEXT <> CInt(drow.Item("NR_GLADTEXT")) Then

                    lngNR_GLADTEXT = CInt(drow.Item("NR_GLADTEXT"))
                    uTreeNodeOB = New Infragistics.Win.UltraWinTree.UltraTreeNode
                    intKey = intKey + 1
                    uTreeNodeOB.Key = intKey.ToString()
                    uTreeNodeOB.Tag = drow.Item("NR_GLADTEXT").ToString()
                    uTreeNodeOB.Text = drow.Item("GLADTEXT_BEZ").ToString().TrimEnd()
                    uTreeNodeOB.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox

                    uTreeNodeOB.Override.NodeSpacingBefore = 5

                    utreeGruppen.Nodes.Add(uTreeNodeOB)

                End If

                uTreeNodeUB = New Infragistics.Win.UltraWinTree.UltraTreeNode
                intKey = intKey + 1
                uTreeNodeUB.Key = intKey.ToString()
                uTreeNodeUB.Tag = drow.Item("LFDNR").ToString()
                uTreeNodeUB.Text = drow.Item("BEZ").ToString().TrimEnd()
                uTreeNodeUB.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox

                ' uTreeNodeOB is set by then, because the first row always passes the group-change
                ' test above.
                uTreeNodeOB.Nodes.Add(uTreeNodeUB)

            Next

            ' Sorts the displayed nodes by text, so the display order can differ from the query
            ' order.
            utreeGruppen.Override.Sort = Infragistics.Win.UltraWinTree.SortType.Ascending
            ' When there is only one group, it is opened right away so its subgroups are visible.
            If utreeGruppen.Nodes.Count = 1 Then utreeGruppen.ExpandAll()

        Catch ex As Exception
            Dim objError As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            ' Disposed in Finally, so the table, adapter and command are released even if the
            ' query fails.
            dtDB.Dispose()

            If Not dadDB Is Nothing Then dadDB.Dispose()
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Builds one checkbox node for each distinct STATUS value in GLADRES and labels it with the
    ''' text from the ADR_STATUS parameter row; the Key and Tag hold the trimmed code.
    ''' </summary>
    Private Sub LadeStatus()

        Dim cmdDB As OdbcCommand = Nothing
        Dim dadDB As OdbcDataAdapter = Nothing
        Dim dtDB As New DataTable()
        Dim dvCodes As New DataTable()

        Dim strStatusCodes As String = ""
        Dim strStatusTexte As String = ""
        Dim uTreeNodeStatus As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing

        Try

            ' Status leeren
            utreeStatus.Nodes.Clear()

            ' StatusCodes laden und Bezeichnungen zuordnen
            Dim drStatusCodes As DataRow = DBZugriff.GetGLPARAM_1ROW(0, "ADR_STATUS", "*")
            ' Without a parameter row, strStatusCodes stays empty and GetItemID is called on an
            ' empty list.
            If Not drStatusCodes Is Nothing Then
                strStatusCodes = drStatusCodes.Item("DATEN").ToString
            End If

            cmdDB = New OdbcCommand
            cmdDB.Connection = cnnPGMDBIBS
            cmdDB.CommandText = "SELECT DISTINCT STATUS FROM GLADRES ORDER BY STATUS"
            cmdDB.CommandType = CommandType.Text

            dadDB = New OdbcDataAdapter(cmdDB)
            dadDB.Fill(dtDB)

            For Each drow As DataRow In dtDB.Rows

                uTreeNodeStatus = New Infragistics.Win.UltraWinTree.UltraTreeNode
                uTreeNodeStatus.Key = drow.Item("STATUS").ToString.TrimEnd

                uTreeNodeStatus.Tag = drow.Item("STATUS").ToString.TrimEnd

                strStatusTexte = GL.UFModule.GetItemID(strStatusCodes, drow.Item("STATUS").ToString.TrimEnd).TrimEnd
                ' When the lookup gives no text, the node shows the raw status code instead.
                If strStatusTexte <> "" Then
                    uTreeNodeStatus.Text = strStatusTexte
                Else
                    uTreeNodeStatus.Text = drow.Item("STATUS").ToString.TrimEnd
                End If
                uTreeNodeStatus.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox

                utreeStatus.Nodes.Add(uTreeNodeStatus)

            Next

        Catch ex As Exception
            Dim objError As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally

            ' dtDB is disposed here whether or not the query succeeded.
            dvCodes.DefaultView.RowFilter = ""
            dtDB.Dispose()

            If Not dadDB Is Nothing Then dadDB.Dispose()
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Turns user input into a SQL LIKE pattern. "*" becomes "%"; a value that then contains "%" is
    ''' returned unchanged, and any other value gets "%" added on both sides. For example, "Mei*"
    ''' becomes "Mei%" and "Meier" becomes "%Meier%", while "" becomes "%%", which matches every
    ''' value.
    ''' </summary>
    Private Function LikeWert(ue_Wert As String) As String

        ' Joker umsetzen
        ue_Wert = ue_Wert.Replace("*", "%")

        ' Wenn Wert bereits %-Zeichen hat, darf nichts mehr umgesetzt werden
        If InStr(ue_Wert, "%") > 0 Then

            Return ue_Wert

        Else

            ' Wert um %-Zeichen ergänzen
            Return "%" + ue_Wert + "%"

        End If

    End Function

    ''' <summary>
    ''' Joins the e-mail addresses of the grid rows into one BCC string separated by ";" and hands
    ''' it to a combit MailJob using the XMAPI provider with ShowDialog set. Duplicate addresses are
    ''' not removed.
    ''' </summary>
    Private Sub OeffneMailclient()

        Dim objMail As combit.Reporting.MailJob = Nothing
        Dim strBCC As String = ""

        Try

            For Each uGridRow As UltraGridRow In ugMail.Rows

                ' Rows hidden by the grid filter row and rows with a blank e-mail are skipped. For
                ' example, visible rows "a@x" and "b@y" and one filtered-out row give "a@x;b@y".
                If Not uGridRow.IsFilteredOut AndAlso iBSStr(uGridRow.Cells("EMAIL").Value).Trim <> "" Then
                    If strBCC <> "" Then strBCC += ";"
                    strBCC += iBSStr(uGridRow.Cells("EMAIL").Value).Trim
                End If

            Next uGridRow

            ' With no addresses, no mail job is created and nothing is shown.
            If strBCC = "" Then Exit Sub

            objMail = New combit.Reporting.MailJob()
            objMail.Provider = "XMAPI"
            objMail.BCC = strBCC
            objMail.ShowDialog = True

            objMail.Send()

        Catch ex As Exception
            Dim objError As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            ' The MailJob is disposed in Finally, even when Send throws.
            If Not objMail Is Nothing Then objMail.Dispose()
        End Try

    End Sub

    Private Sub Suche_ueber_Fibu()

    End Sub


    Private Sub Suche_Nach_Freistellung()

    End Sub
    ''' <summary>
    ''' Within one top-level group, the members of all checked subgroups are combined; across
    ''' top-level groups, only members found in each group are kept. Groups with no checked subgroup
    ''' are skipped. For example, if group 1 gives {10, 11, 12} and group 2 gives {11, 12, 13},
    ''' dtMail ends with {11, 12}. If a group that takes part finds no members, dtMail ends up
    ''' empty.
    ''' </summary>
    Private Sub Suche_ueber_Gruppen()
        Dim blnSucheErsterDurchgang As Boolean = True
        Dim blnGefunden As Boolean = False
        Dim intNR_GLADTEXT As Integer = 0
        Dim intNR_GLADKLW As Integer = 0

        Try

            For Each uTreeNodeOB As Infragistics.Win.UltraWinTree.UltraTreeNode In utreeGruppen.Nodes

                blnGefunden = False
                ' Emptied for each top-level group, so dtHilf holds only the current group's
                ' members when it is compared with dtMail.
                dtHilf.Rows.Clear()

                For Each uTreeNodeUB As Infragistics.Win.UltraWinTree.UltraTreeNode In uTreeNodeOB.Nodes
                    If uTreeNodeUB.CheckedState = CheckState.Checked Then

                        blnGefunden = True
                        ' The Tags were stored as strings by LadeGruppen and are converted back to
                        ' the numbers the queries need.
                        intNR_GLADTEXT = CInt(uTreeNodeOB.Tag)
                        intNR_GLADKLW = CInt(uTreeNodeUB.Tag)

                        Call Suche_ueber_Gruppen_LeseGruppe(intNR_GLADTEXT, intNR_GLADKLW)

                    End If
                Next

                If blnGefunden = True Then

                    ' The first group with a check seeds dtMail directly; dtMail is empty at this
                    ' point because btnOK_Click clears it.
                    If blnSucheErsterDurchgang = True Then

                        Dim objDR As DataRow

                        blnSucheErsterDurchgang = False

                        For Each objDR In dtHilf.Rows
                            ' Only the first two columns are given; the name and e-mail columns
                            ' stay DBNull until btnOK_Click fills them.
                            dtMail.Rows.Add(iBSLng(objDR("IDENT")), _
                                            iBSInt(objDR("AP_LFDNR")))
                        Next

                    Else

                        ' The loop runs backwards because rows are removed inside it; a forward
                        ' loop would skip the row after each removal.
                        Dim intRows As Integer

                        ' nur Adressen behalten, die auch in dieser Gruppe gefunden wurden
                        For intRows = dtMail.Rows.Count - 1 To 0 Step -1
                            ' A pair counts as present in this group when the filtered view of
                            ' dtHilf finds at least one row for it.
                            dtHilf.DefaultView.RowFilter = _
                                "IDENT=" & iBSLng(dtMail.Rows(intRows).Item("IDENT")) & " AND " & _
                                "AP_LFDNR=" & iBSInt(dtMail.Rows(intRows).Item("AP_LFDNR"))
                            If dtHilf.DefaultView.Count = 0 Then
                                dtMail.Rows.Remove(dtMail.Rows(intRows))
                            End If
                        Next intRows
                        ' The filter is reset so that later reads of dtHilf.DefaultView see all
                        ' rows again.
                        dtHilf.DefaultView.RowFilter = ""
                    End If

                End If
            Next

        Catch ex As Exception
            Dim objError As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub


    ''' <summary>
    ''' Adds the members of one subgroup to dtHilf. uchkGruppenGLADRES adds address assignments from
    ''' GLADKLZW with AP_LFDNR 0, and uchkGruppenGLADAP adds contact-person assignments from
    ''' GLADGRPZUORD. With neither box checked, nothing is added.
    ''' </summary>
    Private Sub Suche_ueber_Gruppen_LeseGruppe(ue_NR_GLADTEXT As Integer, ue_NR_GLADKLW As Integer)

        Dim cmdDB As OdbcCommand = Nothing
        Dim dadDB As OdbcDataAdapter = Nothing
        Dim dtDB As New DataTable()

        Dim dadDB2 As OdbcDataAdapter = Nothing
        Dim dtDB2 As New DataTable()

        Try

            ' Address-level hits get AP_LFDNR 0, which tells btnOK_Click to read the name and
            ' e-mail from GLADRES rather than from GLADAP.
            If uchkGruppenGLADRES.Checked Then

                cmdDB = New OdbcCommand
                cmdDB.Connection = cnnPGMDBIBS
                cmdDB.CommandText = "SELECT IDENT" & _
                                      " FROM GLADKLZW" & _
                                      " WHERE NR_GLADTEXT = ?" & _
                                      "   AND NR_GLADKLW = ?" & _
                                      " ORDER BY IDENT"
                cmdDB.CommandType = CommandType.Text
                ' ODBC binds "?" placeholders by position, so the parameters must be added in the
                ' order they appear in the SQL; their names are not used for binding.
                cmdDB.Parameters.Add("NR_GLADTEXT", OdbcType.Int).Value = ue_NR_GLADTEXT
                cmdDB.Parameters.Add("NR_GLADKLW", OdbcType.Int).Value = ue_NR_GLADKLW

                dadDB = New OdbcDataAdapter(cmdDB)
                dadDB.Fill(dtDB)

                For Each drow As DataRow In dtDB.Rows

                    ' Checked for duplicates first, because several subgroups of one group can
                    ' contain the same address.
                    dtHilf.DefaultView.RowFilter = _
                        "IDENT=" & iBSLng(drow.Item("IDENT")) & " AND AP_LFDNR=0"
                    If dtHilf.DefaultView.Count = 0 Then
                        dtHilf.Rows.Add(iBSLng(drow.Item("IDENT")), 0)
                    End If
                Next

            End If

            If uchkGruppenGLADAP.Checked Then

                ' The earlier command is disposed before the variable is reused; its adapter has
                ' already filled dtDB.
                If Not cmdDB Is Nothing Then cmdDB.Dispose()
                cmdDB = New OdbcCommand
                cmdDB.Connection = cnnPGMDBIBS
                cmdDB.CommandText = "SELECT IDENT, AP_LFDNR" & _
                                      " FROM GLADGRPZUORD" & _
                                      " WHERE NR_GRUPPE = ?" & _
                                      "   AND NR_UGRUPPE = ?" & _
                                      " ORDER BY IDENT, AP_LFDNR"
                cmdDB.CommandType = CommandType.Text
                ' The group number and subgroup number from the tree go into NR_GRUPPE and
                ' NR_UGRUPPE.
                cmdDB.Parameters.Add("NR_GRUPPE", OdbcType.Int).Value = ue_NR_GLADTEXT
                cmdDB.Parameters.Add("NR_UGRUPPE", OdbcType.Int).Value = ue_NR_GLADKLW

                dadDB2 = New OdbcDataAdapter(cmdDB)
                dadDB2.Fill(dtDB2)

                For Each drow As DataRow In dtDB2.Rows

                    dtHilf.DefaultView.RowFilter = _
                           "IDENT=" & iBSLng(drow.Item("IDENT")) & " AND " & _
                           "AP_LFDNR=" & iBSInt(drow.Item("AP_LFDNR"))
                    ' A pair is added only if it is not already in the set, so dtHilf holds no
                    ' duplicate pairs.
                    If dtHilf.DefaultView.Count = 0 Then
                        dtHilf.Rows.Add(iBSLng(drow.Item("IDENT")), _
                                        iBSInt(drow.Item("AP_LFDNR")))
                    End If

                Next

            End If

        Catch ex As Exception
            Dim objError As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally

            ' Reset in Finally, so a failed query does not leave dtHilf filtered for the caller.
            dtHilf.DefaultView.RowFilter = ""

            dtDB.Dispose()

            If Not dadDB Is Nothing Then dadDB.Dispose()
            dtDB2.Dispose()
            If Not dadDB2 Is Nothing Then dadDB2.Dispose()
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try

    End Sub

    Private Sub Suche_ueber_Status()

    End Sub


    Private Sub Suche_ueber_Wort()

    End Sub


#Region "Formular laden"
    ' -----------------------------------------------------------------
    ' *
    ' Name:	    EINSTGEEIN_Load
    ' *
    ' Aufgabe:	Formular und Verbindung initialisieren
    ' *
    ' -----------------------------------------------------------------
    Private Sub EINSTGEEIN_Load(sender As System.Object, e As System.EventArgs) _
                                                Handles MyBase.Load
        ' Order matters: the connection must be open before InitPGM and LadeGruppen, and
        ' KeineEvents is cleared only after setup. If Open throws, the rest is skipped and the
        ' tree stays empty.
        Try

            ' alle .. die bei allen PGMs gleich sind, gehören an dieser Stelle auch hier hin.
            If MyBase.Modal = True Then
            Else
                ' Das Programm wird durch das Hauptmenü mit der Windows-Standard-Methode 'ShowDialog()' gestartet.
                ' Das hat zur Folge, das sowohl das Hauptmenü wie auch die Maske modal sind und somit auch die Titelleisten desaktivieren.

                ' Sollen Hauptmenü und Start-Maske immer gleichzeitig verwendet werden können, muß die Start-Maske unmodal geöffnet werden.
                ' Dazu wird die Methode 'ShowDialog()' mit the Windows-Standard-Methode 'Show()' ersetzt.

                ' Da die Methode 'Show()' die Form unabhängig vom Hauptprogramm erscheinen läßt, stehen dem Programm die Properties 
                ' StartPosX und StartPosY zur Verfügung.
                If iBSVariable.GLDLLVar.MitMenueProgramm = True Then
                    ' Only the non-modal start from the main menu positions the form at the start
                    ' coordinates passed in.
                    MyBase.SetDesktopLocation(MyBase.StartPosX, MyBase.StartPosY)
                End If
            End If

            tipFTaste.SetToolTip(btnEnde, "F7")
            tipFTaste.SetToolTip(btnOK, "F8")

            cnnPGMDBIBS.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            ' Every later query uses this open connection.
            cnnPGMDBIBS.Open()

            ' Reiter transparent darstellen
            utcPGM.Appearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
            ' Client-Bereich deckend darstellen
            utcPGM.ClientAreaAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque

            InitPGM()

            ' Cleared before LadeGruppen, so from now on each tab switch reloads the tree for that
            ' tab.
            KeineEvents = False
            LadeGruppen()

        Catch ex As Exception
            Dim objError As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub
#End Region

    Private Sub EINSTGEEIN_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) _
                                                Handles MyBase.FormClosing
        ' Closes the shared connection when the form closes.
        cnnPGMDBIBS.Close()

    End Sub
#Region "Button Click Events"

    ' -----------------------------------------------------------------
    ' *
    ' Name:	    btnEnde_Click
    ' *
    ' Aufgabe:	Das Programm beenden
    ' *
    ' -----------------------------------------------------------------
    Private Sub btnEnde_Click(sender As System.Object, e As System.EventArgs) Handles btnEnde.Click

        ' For a modal form, setting DialogResult closes it; a non-modal form has to be closed
        ' explicitly.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        If Not Me.Modal Then Me.Close()

    End Sub
#End Region

    Private Sub utcPGM_ActiveTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.ActiveTabChangedEventArgs) _
                            Handles utcPGM.ActiveTabChanged
        Try
            ' Ignores tab changes while the form is still being set up.
            If KeineEvents = True Then
                Exit Sub
            End If

            ' The caption is reset to "Suchen" on every tab and changed only on MAIL, matching the
            ' MAIL check in btnOK_Click.
            btnOK.Text = "Suchen"

            Select Case utcPGM.ActiveTab.Key.ToUpper

                Case "GRUPPEN"

                    ' Gruppen laden
                    Call LadeGruppen()

                ' Like the group tree, the status tree is rebuilt each time its tab is selected,
                ' so its checkmarks are lost.
                Case "STATUS"

                    ' Stati laden
                    Call LadeStatus()

                Case "MAIL"

                    btnOK.Text = "Mail"

            End Select


        Catch ex As Exception
            Dim objError As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Try
            ' On the MAIL tab the button only sends mail; the current results are kept and not
            ' searched again.
            If utcPGM.ActiveTab.Key.ToUpper = "MAIL" Then
                Call OeffneMailclient()
                Exit Sub
            End If

            ' The grid is unbound before the tables are cleared and bound again only when the
            ' search finds rows, so after an empty result it stays empty.
            ugMail.DataSource = Nothing
            dtMail.Rows.Clear()
            dtHilf.Rows.Clear()

            Select Case utcPGM.ActiveTab.Key.ToUpper

                Case "GRUPPEN"

                    ' Suchen über Gruppen
                    Call Suche_ueber_Gruppen()

                Case "STATUS"

                    ' Suchen über Stati
                    Call Suche_ueber_Status()

                Case "WORT"

                    ' Suchen über WORTE
                    Call Suche_ueber_Wort()

                Case "FIBU"

                    ' Suchen über die Finanzbuchhaltung der Adresse
                    Call Suche_ueber_Fibu()

                Case "FS"

                    ' Suchen Freistellung
                    Call Suche_Nach_Freistellung()

            End Select

            If dtMail.Rows.Count > 0 Then

                For Each dr As DataRow In dtMail.Rows
                    ' AP_LFDNR 0 marks an address, whose name and e-mail come from GLADRES; any
                    ' other value is a contact person, read from GLADAP. There the name is shown
                    ' as "NAME, VORNAME", for example "Meier, Anna", or only "Meier" when the
                    ' first name is blank.
                    If iBSInt(dr("AP_LFDNR")) = 0 Then
                        Dim drGLADRES As DataRow = _
                            DBZugriff.GetGLADRES_1ROW(iBSLng(dr.Item("IDENT")))
                        ' If the lookup returns no row, the row stays in the grid with empty
                        ' columns, and OeffneMailclient skips it because its e-mail is blank.
                        If Not drGLADRES Is Nothing Then
                            dr("GLADRES_NAME1") = iBSStr(drGLADRES("NAME1")).TrimEnd
                            dr("EMAIL") = iBSStr(drGLADRES("E_MAIL1")).TrimEnd
                        End If
                    Else
                        Dim drGLADAP As DataRow = _
                            DBZugriff.GetGLADAP_1ROW(iBSLng(dr.Item("IDENT")), iBSInt(dr.Item("AP_LFDNR")))
                        If Not drGLADAP Is Nothing Then
                            dr("GLADRES_NAME1") = iBSStr(drGLADAP("GLADRES_NAME1")).TrimEnd
                            dr("GLADAP_NAME_VORNAME") = iBSStr(drGLADAP("NAME")).TrimEnd
                            If iBSStr(drGLADAP("VORNAME")).Trim <> "" Then
                                dr("GLADAP_NAME_VORNAME") = iBSStr(dr("GLADAP_NAME_VORNAME")) + ", " + _
                                                            iBSStr(drGLADAP("VORNAME")).TrimEnd
                            End If
                            dr("EMAIL") = iBSStr(drGLADAP("EMAIL1")).TrimEnd
                        End If
                    End If
                Next

                ' Die Datensätze anzeigen    
                ugMail.DataSource = dtMail

                ' Binding dtMail runs ugMail_InitializeLayout; switching to MAIL then raises
                ' ActiveTabChanged, which sets the button caption to "Mail".
                utcPGM.ActiveTab = utcPGM.Tabs("MAIL")
                utcPGM.ActiveTab.Selected = True

            Else
                ' Also shown when no subgroup was checked, because dtMail stays empty then.
                MessageBox.Show("Zu der angegebenen Suchkombination wurde keine Adresse gefunden.", Me.Text, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            Dim objError As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub utreeGruppen_AfterCheck(sender As Object, e As Infragistics.Win.UltraWinTree.NodeEventArgs) _
                            Handles utreeGruppen.AfterCheck
        Try

            ' Checking or unchecking a parent sets all of its children the same way. Only the
            ' children's states are read by the search, and changes on a child do not update its
            ' parent.
            If e.TreeNode.IsRootLevelNode Then

                For Each chldNode As Infragistics.Win.UltraWinTree.UltraTreeNode In e.TreeNode.Nodes
                    chldNode.CheckedState = e.TreeNode.CheckedState
                Next

            End If

        Catch ex As Exception
            Dim objError As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Makes the grid read-only with a filter row and fixed headers, sorted by IDENT and then
    ''' AP_LFDNR. It sets captions, widths and column order, hides any other column, and then
    ''' applies the saved user layout and translation.
    ''' </summary>
    Private Sub ugMail_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ugMail.InitializeLayout
        Try

            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
            e.Layout.UseFixedHeaders = True

            e.Layout.AutoFitStyle = AutoFitStyle.None
            e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowFilterMode = RowFilterMode.AllRowsInBand
            e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
            e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button

            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver

            e.Layout.Override.AllowAddNew = AllowAddNew.No
            e.Layout.Override.AllowDelete = DefaultableBoolean.False
            e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            e.Layout.Override.CellClickAction = CellClickAction.RowSelect

            ' Settings for the leftmost column of the grid.
            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            ' The row-selector header shows a column-chooser button with a filter image, and rows
            ' are numbered by list position.
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.ListIndex
            e.Layout.Override.SelectTypeCell = SelectType.Single
            e.Layout.Override.SelectTypeCol = SelectType.None
            e.Layout.Override.SelectTypeRow = SelectType.Single
            e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

            ' nur Filterzeile und keine Summenzeile anzeigen
            Call iBSuGrid_InitializeFilterRow(ugMail)

            ' Sortierung setzen
            e.Layout.Bands(0).SortedColumns.Add("IDENT", False)
            ' The second argument is "descending", so False sorts both columns ascending: first by
            ' address, then by contact person.
            e.Layout.Bands(0).SortedColumns.Add("AP_LFDNR", False)

            For Each Column As UltraGridColumn In e.Layout.Bands(0).Columns
                ' Every cell is disabled, so the grid cannot be edited; clicking a cell selects
                ' the whole row.
                Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                Select Case Column.Key.ToLower
                    Case "ident"

                        Column.Header.Caption = "Adr.Nr."

                        Column.Width = 60

                        Column.Format = "0"

                        Column.CellAppearance.TextHAlign = HAlign.Left

                        Column.Header.Appearance.TextHAlign = HAlign.Left

                        Column.Header.ToolTipText = "Adress-Nr."

                    Case "ap_lfdnr"

                        Column.Header.Caption = "Nr.AP"

                        Column.Width = 60

                        Column.Format = "0"

                        Column.CellAppearance.TextHAlign = HAlign.Left

                        Column.Header.Appearance.TextHAlign = HAlign.Left

                        Column.Header.ToolTipText = "Nr. des Ansprechpartners"

                    Case "gladres_name1"

                        Column.Header.Caption = "Name 1"

                        Column.Width = 200

                        Column.CellAppearance.TextHAlign = HAlign.Left

                        Column.Header.Appearance.TextHAlign = HAlign.Left

                        Column.Header.ToolTipText = "Name 1"

                    Case "gladap_name_vorname"

                        Column.Header.Caption = "Name AP"

                        Column.Width = 200

                        Column.CellAppearance.TextHAlign = HAlign.Left

                        Column.Header.Appearance.TextHAlign = HAlign.Left

                        Column.Header.ToolTipText = "Name des Ansprechpartners"

                    Case "email"

                        Column.Header.Caption = "Email"

                        Column.Width = 200

                        Column.CellAppearance.TextHAlign = HAlign.Left

                        Column.Header.Appearance.TextHAlign = HAlign.Left

                        Column.Header.ToolTipText = "Email"

                    Case Else

                        ' Columns other than the five known ones are hidden and left out of the
                        ' column chooser.
                        Column.Hidden = True

                        Column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                End Select
            Next

            ' Gives the five columns fixed positions 0 to 4, regardless of their order in the
            ' table.
            Dim intCols As Integer = 0

            ' Die Spaltenreihenfolge anpassen
            e.Layout.Bands(0).Columns("IDENT").Header.VisiblePosition = intCols
            intCols = intCols + 1
            e.Layout.Bands(0).Columns("AP_LFDNR").Header.VisiblePosition = intCols
            intCols = intCols + 1
            e.Layout.Bands(0).Columns("GLADRES_NAME1").Header.VisiblePosition = intCols
            intCols = intCols + 1
            e.Layout.Bands(0).Columns("GLADAP_NAME_VORNAME").Header.VisiblePosition = intCols
            intCols = intCols + 1
            e.Layout.Bands(0).Columns("EMAIL").Header.VisiblePosition = intCols
            intCols = intCols + 1

            ' Grid-Spalten verwalten
            If ugMail.iBSLayoutVerwalten Then
                ' Loaded after the defaults above, so a saved user layout overrides them.
                ugMail.iBSLayoutLaden()
            End If

            'Übersetzungsmodus
            iBSTranslate.iBSTranslateGrid(ugMail)
        Catch ex As Exception
            Dim objError As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub tsmiExcel_Click(sender As Object, e As EventArgs) Handles tsmiExcel.Click
        ' Exports the grid, with all rows expanded, to an Excel 2007 workbook whose first sheet is
        ' named "Adressen", saves it under a temporary name and opens it in the program registered
        ' for the file type.
        Dim wb As New Infragistics.Documents.Excel.Workbook(Infragistics.Documents.Excel.WorkbookFormat.Excel2007)
        Dim ws As Infragistics.Documents.Excel.Worksheet = Nothing
        Dim sfilename As String

        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' Lets the wait cursor appear before the export blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()

            '
            ' Alle Zeilen aufklappen
            '
            ugMail.Rows.ExpandAll(False)
            '
            ' Grid in das Workbook übergeben
            '
            xlsAusgabe.Export(ugMail, wb)
            '
            ' Dem Excel-Sheet einen Namen zuordnen
            '
            wb.Worksheets(0).Name = "Adressen"
            '
            ' Temporärer Name für das Excel-Sheet bilden
            '
            sfilename = My.Computer.FileSystem.GetTempFileName
            ' GetTempFileName creates an empty .tmp file; it is deleted because only its unique
            ' name is needed.
            IO.File.Delete(sfilename)
            ' Keeps the folder and base name and swaps the extension, so "tmp1A2B.tmp" becomes
            ' "tmp1A2B.XLSX" in the same folder.
            sfilename = IO.Path.GetDirectoryName(sfilename) & "\" & IO.Path.GetFileNameWithoutExtension(sfilename) & ".XLSX"

            ' After saving, Process.Start opens the file through its file association; the file is
            ' not deleted afterwards.
            wb.Save(sfilename)

            '
            ' Excel-Sheet aufrufen
            '
            Process.Start(sfilename)

        Catch Expc As Exception
            Dim objError As New Fehlermeldung(New StackTrace, Expc, False, "")
        Finally
            ws = Nothing
            wb = Nothing
            ' The cursor is restored in Finally, even if the export or opening the file fails.
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub
End Class
