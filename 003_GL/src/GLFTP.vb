' Lets a user browse an FTP server as a tree and download a chosen file, in text or binary mode,
' to a local path. The login button seeds the tree with a root node holding a "***" placeholder
' child. Activating a node expands it, and expanding a node that still holds the placeholder
' fetches its directory listing through LadeVerzeichnisFTP. Directories become tree nodes and
' files become hidden child nodes whose Tag holds the size. The shared DataTable dtDateien is
' refilled from those hidden nodes to feed the grid. A right click selects a grid row, and the
' context menu passes the item's Tag to DateiDownload, which streams the file to disk.
Imports Infragistics
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinTree
Imports System.IO
Imports Infragistics.Win.Misc
Imports Infragistics.Win
Imports System.Net

Partial Public Class GLFTP
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Set to True around programmatic re-activation in utreeServer_BeforeExpand and cleared at the
    ''' end of form load and in that handler's Finally.
    ''' </summary>
    Private KeineEvents As Boolean = True

    ''' <summary>
    ''' Grid source holding the files of the active directory, with columns DATEINAME, FULLNAME and
    ''' GROESSE, created once by InitPGM.
    ''' </summary>
    Private dtDateien As New DataTable

    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean

        ' F7 and Escape both close the form through the End button, so any Click logic on btnEnde
        ' runs for the keys too.
        If keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            Me.btnEnde.PerformClick()
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Enter is turned into Tab only when the message's LParam matches this exact value, and
        ' every other Enter passes through unchanged.
        If keyData = Keys.Enter Then
            If msg.LParam.ToInt32 = 18612225 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If


        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    ''' <summary>
    ''' ue_Art is the Tag of the clicked menu item, "ASCII" or "BINAER", and any other value leaves
    ''' UseBinary at the FtpWebRequest default. Returns False when the dialog is cancelled or any
    ''' step throws.
    ''' </summary>
    Private Function DateiDownload(ue_Art As String) As Boolean

        Dim DateiInfo As FileStream = Nothing
        Dim OutStream As Stream = Nothing
        Dim sfdDateiname As SaveFileDialog = Nothing
        Dim Dateiname As String
        Dim DateiGroesse As Long

        ' The size comes from the listing's fifth column, stored in GROESSE, and is only used for
        ' the progress percentage.
        DateiGroesse = iBSLng(ugAnzeige.ActiveRow.Cells("GROESSE").Value)

        Try
            sfdDateiname = New SaveFileDialog
            sfdDateiname.FileName = ugAnzeige.ActiveRow.Cells("DATEINAME").Value.ToString
            If sfdDateiname.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dateiname = sfdDateiname.FileName
                Cursor = Cursors.WaitCursor
                ' FileMode.Create truncates an existing file of the same name chosen in the
                ' dialog.
                DateiInfo = New FileStream(Dateiname, FileMode.Create)
            Else
                Return False
            End If

            Dim request As FtpWebRequest = Nothing

            request = WebRequest.Create("ftp://files.example/" & ugAnzeige.ActiveRow.Cells("FULLNAME").Value.ToString)
            request.Method = WebRequestMethods.Ftp.DownloadFile
            Select Case ue_Art
                Case "ASCII"
                    request.UseBinary = False
                Case "BINAER"
                    request.UseBinary = True
            End Select
            ' Credentials are read from the text boxes on every request, so edits take effect
            ' without logging in again.
            request.Credentials = New NetworkCredential(uteBenutzer.Text, utePasswort.Text)
            ' KeepAlive False closes the control connection after this single request.
            request.KeepAlive = False

            Dim FTPAntwort As FtpWebResponse = request.GetResponse()
            OutStream = FTPAntwort.GetResponseStream()
            Dim bytBuffer(1024) As Byte
            Dim lngGesamt As Long = 0
            Dim lngLesen As Integer = OutStream.Read(bytBuffer, 0, bytBuffer.Length)
            ' Each chunk is written before the next read, and the loop ends when Read returns 0 at
            ' the end of the stream.
            While (lngLesen > 0)
                lngGesamt += lngLesen
                DateiInfo.Write(bytBuffer, 0, lngLesen)
                lngLesen = OutStream.Read(bytBuffer, 0, 1024)
                If DateiGroesse > 0 Then
                    ' With a listed size of 2048 and 512 bytes received, this gives 512 * 100 /
                    ' 2048 = 25.
                    Dim lngProzent As Integer = (lngGesamt * 100) / DateiGroesse
                    Me.iBS_SetStatusText("Bisher gelesen: " & lngGesamt.ToString("N0") & " KB [" & lngProzent.ToString("0") & "%]")
                Else
                    Me.iBS_SetStatusText("Bisher gelesen: " & lngGesamt.ToString("N0") & " KB")
                End If
                ' DoEvents lets the status text repaint and the window stay responsive during the
                ' synchronous transfer.
                Application.DoEvents()
            End While

            Return True

        Catch ex As Exception
            Dim ST As New StackTrace
            Dim F As New Fehlermeldung(ST, ex)
            Return False
        Finally
            Me.iBS_SetStatusText("")
            If DateiInfo IsNot Nothing Then
                DateiInfo.Close()
                DateiInfo.Dispose()
            End If
            If OutStream IsNot Nothing Then OutStream.Close()
            If sfdDateiname IsNot Nothing Then sfdDateiname.Dispose()
            Cursor = Cursors.Default
        End Try


    End Function


    ''' <summary>
    ''' Called once from form load, because adding the same column names again would throw.
    ''' </summary>
    Private Function InitPGM() As Boolean

        Try


            dtDateien.Columns.Add("DATEINAME", GetType(String))
            dtDateien.Columns.Add("FULLNAME", GetType(String))
            dtDateien.Columns.Add("GROESSE", GetType(Long))
            ugAnzeige.DataSource = dtDateien

            Return True

        Catch ex As Exception
            Dim ST As New StackTrace
            Dim F As New Fehlermeldung(ST, ex)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Clears dtDateien, lists ue_Node's path on the server, and appends one child node per entry.
    ''' ue_NurDateien True skips directories. Expects Unix-style lines with at least nine
    ''' space-separated fields and skips shorter ones.
    ''' </summary>
    Public Function LadeVerzeichnisFTP(ue_Node As UltraTreeNode, ue_NurDateien As Boolean) As Boolean

        Try

            Cursor = Cursors.WaitCursor

            dtDateien.Rows.Clear()

            Dim request As FtpWebRequest = Nothing

            ' The node's FullPath is appended directly to the host, so the root node "/" lists the
            ' server root.
            request = WebRequest.Create("ftp://ftp.example" & ue_Node.FullPath)
            request.Method = WebRequestMethods.Ftp.ListDirectoryDetails
            request.Credentials = New NetworkCredential(uteBenutzer.Text, utePasswort.Text)
            request.KeepAlive = False

            Dim FTPAntwort As FtpWebResponse = request.GetResponse()
            ' Encoding.Default decodes names with the system ANSI code page.
            Using sr As New StreamReader(FTPAntwort.GetResponseStream(), System.Text.Encoding.Default)

                While Not sr.EndOfStream
                    Dim Zeile As String = sr.ReadLine
                    ' Lines ending in a dot are dropped, which excludes the "." and ".." entries.
                    If Zeile.EndsWith(".") = False AndAlso Zeile.EndsWith("..") = False Then
                        Dim SEP(0) As Char
                        SEP(0) = " "
                        Dim DirInfo As String() = Zeile.Split(SEP, StringSplitOptions.RemoveEmptyEntries)
                        If DirInfo.Length < 9 Then Continue While
                        Dim fileName As String = ""
                        Dim position As Integer = 0
                        ' Walks past the first eight fields by position in the original line, so
                        ' spaces inside the file name survive. For "-rw-r--r-- 1 u g 2048 Jan 1
                        ' 12:00 my file.txt", DirInfo(8) is "my" and Mid yields "my file.txt".
                        For i As Integer = 0 To 7
                            position = InStr(position + 1, Zeile, DirInfo(i)) + DirInfo(i).Length - 1
                        Next
                        position = InStr(position + 1, Zeile, DirInfo(8))
                        fileName = Mid(Zeile, position)
                        ' Only lines whose permission field starts with "-" count as files, and
                        ' every other type is handled as a directory.
                        If Mid(Zeile, 1, 1) = "-" Then
                            Dim TreeNodeDatei As New UltraTreeNode
                            TreeNodeDatei.Text = fileName
                            ' Files are hidden tree nodes whose Tag holds the size field, later
                            ' read back by utreeServer_AfterActivate for the grid.
                            TreeNodeDatei.Tag = DirInfo(4)
                            TreeNodeDatei.Visible = False
                            ue_Node.Nodes.Add(TreeNodeDatei)
                        Else
                            If ue_NurDateien = False Then
                                Dim TreeNodeVerzeichnis As New UltraTreeNode
                                TreeNodeVerzeichnis.Text = fileName
                                TreeNodeVerzeichnis.Tag = "VERZ"
                                ue_Node.Nodes.Add(TreeNodeVerzeichnis)
                                ' The "***" placeholder gives the directory an expander and marks
                                ' it as not yet loaded, so its listing is fetched on first expand.
                                Dim TreeNodeVerzeichnisDummy As New UltraTreeNode
                                TreeNodeVerzeichnisDummy.Tag = "***"
                                TreeNodeVerzeichnis.Nodes.Add(TreeNodeVerzeichnisDummy)
                            End If
                        End If
                    End If
                End While

            End Using

            ' The response is closed only on success, because an exception skips this line.
            FTPAntwort.Close()

            Return True

        Catch ex As Exception
            Dim ST As New StackTrace
            Dim F As New Fehlermeldung(ST, ex)
            Return False
        Finally
            Cursor = Cursors.Default
        End Try


    End Function

    Private Sub GLFTP_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Both branches are empty, so neither Modal nor MitMenueProgramm changes how the form
        ' loads.
        If Me.Modal = True Then
        Else
            If iBSVariable.GLDLLVar.MitMenueProgramm = True Then
            End If
        End If

        '-----> Feldbezeichnungs-Tooltips definieren
        tipFTaste.SetToolTip(btnEnde, "F7")

        InitPGM()

        KeineEvents = False
    End Sub

    Private Sub tsmiHilfeHilfe_Click(sender As Object, e As EventArgs) Handles tsmiHilfeHilfe.Click
        ''-----> Hilfe aufrufen
        SendKeys.Send("{F1}")
    End Sub

    Private Sub btnEnde_Click(sender As Object, e As EventArgs) Handles btnEnde.Click
        Close()
    End Sub

    ''' <summary>
    ''' Runs when dtDateien is bound. Rows are read-only, select one at a time and sort by DATEINAME
    ''' ascending. FULLNAME falls into Case Else and stays hidden, although DateiDownload still
    ''' reads it.
    ''' </summary>
    Private Sub ugAnzeige_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugAnzeige.InitializeLayout

        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
        e.Layout.UseFixedHeaders = True
        e.Layout.Override.AllowColSizing = AllowColSizing.Free
        '----> AutoFitStyle
        e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
        '<---- AutoFitStyle
        '----> Filtern
        e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
        e.Layout.Override.RowFilterMode = RowFilterMode.AllRowsInBand
        e.Layout.Override.HeaderClickAction = HeaderClickAction.Select
        e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
        '<---- Filtern
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        'Nicht hinzufügen
        e.Layout.Override.AllowAddNew = AllowAddNew.No
        e.Layout.Override.AllowDelete = DefaultableBoolean.False
        e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
        e.Layout.Override.CellClickAction = CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = DefaultableBoolean.True
        e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.SeparateElement
        e.Layout.Override.HeaderStyle = HeaderStyle.Default
        e.Layout.Override.SelectTypeCell = SelectType.Single
        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.SelectTypeRow = SelectType.Single
        e.Layout.Override.HeaderStyle = HeaderStyle.Standard
        e.Layout.Override.RowAlternateAppearance.BackColor = Color.Gainsboro
        e.Layout.Bands(0).SortedColumns.Add("DATEINAME", False)

        '-----> Spalten Design
        For Each ugcColumn As UltraGridColumn In e.Layout.Bands(0).Columns
            ugcColumn.CellActivation = Activation.NoEdit

            Select Case ugcColumn.Key.ToString.ToUpper
                Case "DATEINAME"
                    ugcColumn.Header.Caption = "Datei"
                    ugcColumn.Width = 120
                    ugcColumn.CellAppearance.TextHAlign = HAlign.Left
                    ugcColumn.Header.Appearance.TextHAlign = HAlign.Left
                Case "GROESSE"
                    ugcColumn.Header.Caption = "Größe [KB]"
                    ugcColumn.Width = 100
                    ' Equal minimum and maximum widths pin the size column at 100 pixels under
                    ' ResizeAllColumns.
                    ugcColumn.MinWidth = ugcColumn.Width
                    ugcColumn.MaxWidth = ugcColumn.Width
                    ugcColumn.Format = "N0"
                    ugcColumn.CellAppearance.TextHAlign = HAlign.Right
                    ugcColumn.Header.Appearance.TextHAlign = HAlign.Right
                Case Else
                    ugcColumn.Hidden = True
            End Select

        Next

        Dim intPosition As Integer

        intPosition = 0
        e.Layout.Bands(0).Columns("DATEINAME").Header.VisiblePosition = intPosition
        intPosition = intPosition + 1
        e.Layout.Bands(0).Columns("GROESSE").Header.VisiblePosition = intPosition
        intPosition = intPosition + 1

    End Sub

    ''' <summary>
    ''' Replaces any previous tree with a fresh root. Activating the root runs AfterActivate, which
    ''' expands it and triggers the first listing with the current credentials.
    ''' </summary>
    Private Sub btnAnmelden_Click(sender As Object, e As EventArgs) Handles btnAnmelden.Click
        Try

            utreeServer.Nodes.Clear()
            Dim TreeNode_Root As New UltraTreeNode
            TreeNode_Root.Text = "/"
            TreeNode_Root.Tag = "/"
            utreeServer.Nodes.Add(TreeNode_Root)

            Dim TreeNodeDummy As New UltraTreeNode
            TreeNodeDummy.Tag = "***"

            utreeServer.Nodes(0).Nodes.Add(TreeNodeDummy)

            utreeServer.Focus()
            utreeServer.ActiveNode = TreeNode_Root

        Catch ex As Exception
            Dim ST As New StackTrace
            Dim F As New Fehlermeldung(ST, ex)
        End Try

    End Sub

    ''' <summary>
    ''' A first activation expands the node, so BeforeExpand loads the listing before the loop below
    ''' reads the children.
    ''' </summary>
    Private Sub utreeServer_AfterActivate(sender As Object, e As NodeEventArgs) Handles utreeServer.AfterActivate

        Try

            dtDateien.Rows.Clear()
            If e.TreeNode.HasNodes = True Then
                If e.TreeNode.Nodes(0).Tag.ToString = "***" Then
                    e.TreeNode.Expanded = True
                End If
            End If

            For Each N As UltraTreeNode In e.TreeNode.Nodes
                ' Every child not tagged "VERZ" is treated as a file row, and a failed iBSLng
                ' conversion of its Tag lands in the Catch.
                If N.Tag.ToString <> "VERZ" Then
                    Dim DR As DataRow
                    DR = dtDateien.NewRow
                    DR.Item("DATEINAME") = N.Text
                    ' FULLNAME drops the first character of the tree path before it is appended to
                    ' the download host.
                    DR.Item("FULLNAME") = Mid(N.FullPath, 2)
                    DR.Item("GROESSE") = iBSLng(N.Tag)
                    dtDateien.Rows.Add(DR)
                End If
            Next

            ' Clearing the active row means the context menu stays closed until a row is picked
            ' again.
            ugAnzeige.Selected.Rows.Clear()
            ugAnzeige.ActiveRow = Nothing

        Catch ex As Exception
            Dim ST As New StackTrace
            Dim F As New Fehlermeldung(ST, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the children only while the placeholder is still the first child. On failure the
    ''' expand is cancelled and the placeholder kept, so a later expand retries.
    ''' </summary>
    Private Sub utreeServer_BeforeExpand(sender As Object, e As CancelableNodeEventArgs) Handles utreeServer.BeforeExpand

        Try
            If e.TreeNode.HasNodes = True Then
                If e.TreeNode.Nodes(0).Tag.ToString = "***" Then
                    If LadeVerzeichnisFTP(e.TreeNode, False) = True Then
                        ' The listing is appended after the placeholder, so Nodes(0) is still the
                        ' placeholder here.
                        e.TreeNode.Nodes(0).Remove()
                        KeineEvents = True
                        ' Re-activating the node lets AfterActivate run after the children exist,
                        ' filling the grid with its files.
                        utreeServer.ActiveNode = e.TreeNode
                        utreeServer.ActiveNode.Selected = True
                    Else
                        e.Cancel = True
                    End If
                End If
            End If

        Catch ex As Exception
            Dim ST As New StackTrace
            Dim F As New Fehlermeldung(ST, ex)
        Finally
            KeineEvents = False
        End Try

    End Sub


    Private Sub ugAnzeige_MouseDown(sender As Object, e As MouseEventArgs) Handles ugAnzeige.MouseDown

        Try

            ' Right click selects the data row under the pointer, so the context menu acts on it.
            ' Clicking empty space or a header leaves no active row.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ugAnzeige.Selected.Rows.Clear()
                ugAnzeige.ActiveRow = Nothing
                Dim uie_Element As Infragistics.Win.UIElement
                uie_Element = ugAnzeige.DisplayLayout.UIElement.ElementFromPoint(New Point(e.X, e.Y))
                If uie_Element IsNot Nothing Then
                    Dim ugrRow As Infragistics.Win.UltraWinGrid.UltraGridRow
                    ugrRow = TryCast(uie_Element.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow), True), Infragistics.Win.UltraWinGrid.UltraGridRow)
                    If ugrRow IsNot Nothing AndAlso ugrRow.IsDataRow = True Then
                        ugrRow.Activated = True
                        ugrRow.Selected = True
                    End If
                End If
            End If
        Catch ex As Exception
            Dim ST As New StackTrace
            Dim F As New Fehlermeldung(ST, ex)
        End Try


    End Sub

    Private Sub cmnuDownload_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmnuDownload.Opening

        Try

            ' Cancelling the menu when no row is active keeps DateiDownload from running without a
            ' row to read from.
            If ugAnzeige.ActiveRow Is Nothing Then
                e.Cancel = True
            End If

        Catch ex As Exception
            Dim ST As New StackTrace
            Dim F As New Fehlermeldung(ST, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Serves both menu items, and each item's Tag selects the transfer mode passed to
    ''' DateiDownload.
    ''' </summary>
    Private Sub tsmiASCII_Click(sender As Object, e As EventArgs) Handles tsmiASCII.Click, tsmiBINAER.Click

        Try

            Dim ctsmi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

            If DateiDownload(ctsmi.Tag.ToString) = True Then
                MessageBox.Show("Die Datei wurde vollständig heruntergeladen.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Die Datei wurde nicht heruntergeladen.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If


        Catch ex As Exception
            Dim ST As New StackTrace
            Dim F As New Fehlermeldung(ST, ex)
        End Try

    End Sub
End Class
