' Event handlers for the main menu form: picture changes, context menus on the program tree
' (tvwMenu) and the favourites tree (tvwFAV), switching company, notice dialogs, starting external
' programs, and recording and listing users in the table KAVOR. A right-click first selects the
' node under the pointer, and the Opening handlers then decide from that node's Tag whether a menu
' may appear. Every dialog is built the same way: the shared string ASKText is filled with
' PutItemID keys, DollarStatus is reset, and ASK is called. The database methods share cnnPGMKAIBS
' and the adapter/table pairs daKASFIT/dtKASFIT and daKAVOR/dtKAVOR, replacing the SelectCommand
' on each call.
Imports BAR.BAR_Global
Imports BAR.BAR_Subs
Imports GL.GLModule
Imports GL.GLiBSMenu
Imports GL.VerwalteGLPARAM
Imports GL.UC
Imports GL.UFModule
Imports CYLARIA.ENTW.iBS

Imports System.ComponentModel
Imports System.Data.Odbc
Imports GL

Partial Public Class iBSMENU
    Inherits iBSForm

    '###################################################

    '###################################################

#Region "GLOBALE iBSMENU-Methoden (iBSMENU-Programm-Events)"

#Region "Kontextmenü tvwMenu, tvwFAV, tvwQuick, Hinzufügen"

    ''' <summary>
    ''' The debugger steps over this paint handler, so it does not stop on every repaint.
    ''' </summary>
    <DebuggerStepThrough()>
    Private Sub toolsPGMEnde_Paint(sender As Object, e As PaintEventArgs) Handles toolsPGMEnde.Paint

        ' PGMEnde_MouseEnter picks the font: bold 12-point Arial while the flag is True, regular
        ' otherwise. The text and the 5,3 offset are the same in both cases, so only the weight
        ' changes.
        If PGMEnde_MouseEnter = True Then
            Using Schrift1 As Font = New Font("Arial", 12, FontStyle.Bold)
                e.Graphics.DrawString("Programmende", Schrift1, Brushes.Blue, 5, 3)
            End Using
        Else
            Using Schrift1 As Font = New Font("Arial", 12)
                e.Graphics.DrawString("Programmende", Schrift1, Brushes.Blue, 5, 3)
            End Using
        End If

    End Sub

    Private Sub tsmiPicAendern_Click(sender As Object, e As EventArgs) Handles tsmiPicAendern.Click

        Dim tsmi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

        Dim cms As ContextMenuStrip = CType(tsmi.Owner, ContextMenuStrip)

        ' The context menu must have been opened on a PictureBox, because CType on SourceControl
        ' only succeeds for one.
        Dim pb As PictureBox = CType(cms.SourceControl, PictureBox)

        Dim PicNummer As Integer = iBSInt(Mid$(pb.Name, 7, 1))

        ' The clicked picture box and Default_picIBS1 go to LadenBild2IBSMENU, with bilAendern
        ' asking for the image to be replaced.
        LadenBild2IBSMENU(pb, Default_picIBS1, enumBildAktion.bilAendern)

    End Sub

    Private Sub tsmiPicEntfernen_Click(sender As Object, e As EventArgs) Handles tsmiPicEntfernen.Click

        Dim tsmi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

        Dim cms As ContextMenuStrip = CType(tsmi.Owner, ContextMenuStrip)

        Dim pb As PictureBox = CType(cms.SourceControl, PictureBox)

        Dim PicNummer As Integer = iBSInt(Mid$(pb.Name, 7, 1))

        ' Same call as the change handler, but with bilEntfernen.
        LadenBild2IBSMENU(pb, Default_picIBS1, enumBildAktion.bilEntfernen)

    End Sub

    Private Sub tvwMenu_MouseClick(sender As Object, e As MouseEventArgs) Handles tvwMenu.MouseClick

        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' A right-click does not select a TreeView node by itself, so the node under the
            ' pointer is selected here before cmnuMenu_Opening reads SelectedNode. On empty space
            ' GetNodeAt returns Nothing, and the Opening handler then cancels the menu.
            tvwMenu.SelectedNode = tvwMenu.GetNodeAt(e.X, e.Y)
        End If

    End Sub

    Private Sub tvwFAV_MouseClick(sender As Object, e As MouseEventArgs) Handles tvwFAV.MouseClick

        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Same right-click selection for the favourites tree, feeding cmnuFAV_Opening.
            tvwFAV.SelectedNode = tvwFAV.GetNodeAt(e.X, e.Y)
        End If

    End Sub

    Private Sub cmnuMenu_Opening(sender As Object, e As CancelEventArgs) Handles cmnuMenu.Opening

        ' Only nodes whose Tag starts with "P" are programs. The program name is the Tag from its
        ' third character on, so a Tag "P:ABC" gives "ABC" and the caption "ABC - " plus the node
        ' text. Any other node, or no selection, cancels the menu.
        If tvwMenu.SelectedNode IsNot Nothing AndAlso Mid$(tvwMenu.SelectedNode.Tag.ToString, 1, 1) = "P" Then
            tsmiMenuPGMName.Text = Mid$(tvwMenu.SelectedNode.Tag.ToString, 3) & " - " & tvwMenu.SelectedNode.Text
        Else
            e.Cancel = True
        End If

    End Sub

    Private Sub cmnuFAV_Opening(sender As Object, e As CancelEventArgs) Handles cmnuFAV.Opening

        If tvwFAV.SelectedNode IsNot Nothing AndAlso Mid$(tvwFAV.SelectedNode.Tag.ToString, 1, 1) = "P" Then
            tsmiFAVPGMName.Text = Mid$(tvwFAV.SelectedNode.Tag.ToString, 3) & " - " & tvwFAV.SelectedNode.Text

            ' The first favourite cannot move up and the last cannot move down. The two menu items
            ' are enabled from the node's siblings each time the menu opens.
            If tvwFAV.SelectedNode.PrevNode Is Nothing Then
                tsmiFAVPGMnachOben.Enabled = False
            Else
                tsmiFAVPGMnachOben.Enabled = True
            End If

            If tvwFAV.SelectedNode.NextNode Is Nothing Then
                tsmiFAVPGMnachUnten.Enabled = False
            Else
                tsmiFAVPGMnachUnten.Enabled = True
            End If
        Else
            e.Cancel = True
        End If

    End Sub

    Private Sub tsmiZuFavoriten_Click(sender As Object, e As EventArgs) Handles tsmiZuFavoriten.Click

        Dim FAVTreeNode As TreeNode

        ' Only the root nodes of tvwFAV are checked, comparing the program name part of the Tags
        ' without regard to case, so "P:abc" and "X:ABC" count as the same program. A match leaves
        ' without adding anything. SelectedNode is not checked for Nothing here because cmnuMenu
        ' only opens when a program node is selected.
        For NodeIndex As Integer = 0 To tvwFAV.Nodes.Count - 1
            ' Prüfung ob das ausgewählte Programm schon in den Favoriten ist.
            If Mid$(tvwFAV.Nodes(NodeIndex).Tag.ToString, 3).ToUpper = Mid$(tvwMenu.SelectedNode.Tag.ToString, 3).ToUpper Then
                Exit Sub
            End If
        Next

        ' The new favourite is built from the program name and the display text of the menu node,
        ' and it is appended at the end of tvwFAV before VerwaltenFavoriten is called with
        ' Hinzufuegen.
        FAVTreeNode = Programm2TreeNode(Mid$(tvwMenu.SelectedNode.Tag.ToString, 3), tvwMenu.SelectedNode.Text)
        tvwFAV.Nodes.Add(FAVTreeNode)

        ' Verwaltung der Favoriten nach der Anmeldung
        VerwaltenFavoriten(tvwFAV, enumFavoritenAktion.Hinzufuegen)

    End Sub

    Private Sub tsmiMenuPGMName_Click(sender As Object, e As EventArgs) Handles tsmiMenuPGMName.Click

        ' Starting a program from the context menu goes through the same path as a double-click on
        ' the tree.
        Menu_DoubleClick(tvwMenu)

    End Sub

    Private Sub tsmiFAVPGMName_Click(sender As Object, e As EventArgs) Handles tsmiFAVPGMName.Click

        Menu_DoubleClick(tvwFAV)

    End Sub

#End Region

    Private Sub tsmiDateiBeenden_Click(sender As Object, e As EventArgs)

        ' Ending the program is left to ApplicationEnde.
        ApplicationEnde()

    End Sub

    Private Sub tsmiBGWAKTI_Click(sender As Object, e As EventArgs) Handles tsmiBGWAKTI.Click

        ' The dialog receives a copy of the BGWAktion table, so changes made in the dialog stay
        ' out of AppVar.dsiBS. It is disposed after ShowDialog because a modal form is not
        ' disposed when it closes.
        Dim GLBGWAKTI As New GLBGWAKTI()

        '######################################################################
        ' Datenübergabe an das Form - Beginn
        '######################################################################

        GLBGWAKTI.EindtAnzeige = AppVar.dsiBS.Tables("BGWAktion").Copy()

        '######################################################################
        ' Datenübergabe an das Form - Ende
        '######################################################################

        GLBGWAKTI.ShowDialog()

        GLBGWAKTI.Dispose()

    End Sub


#End Region

#Region "Auswerten Tastatur und Maus"

    Private Sub tsmiEinstellungenFuerAlle_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub tsmiEinstellungenFuerMich_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub tscbFirma_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tscbFirma.SelectedIndexChanged

        ' KeineEvents suppresses the handler while the combo box is changed by code, so filling
        ' the list does not start a company switch.
        If KeineEvents = True Then
            Exit Sub
        End If

        ' The first three characters of the selected entry are taken as the company number; an
        ' entry "012 ..." sets AppVar.FIRMA to 12. The three FirmenWechsel calls and
        ' SpeichernEinlogFirma all run after this assignment.
        AppVar.FIRMA = iBSInt(Mid$(tscbFirma.SelectedItem.ToString, 1, 3))

        ' Bei einem Firmenwechsel müssen die Werte in der DB, dem aktuellen AppVar automatisch und ohne weiteren Programmcode angepasst werd
        Call iBSFirmenWechsel.FirmenWechsel_BenutzerFirma()

        Call iBSFirmenWechsel.FirmenWechsel_AusStartSettings()

        Call iBSFirmenWechsel.FirmenWechsel_AusiBSMENU(Me)

        SpeichernEinlogFirma(AppVar.VERFAHREN, AppVar.BENUTZER, AppVar.FIRMA)

        '####################################################################
        ' Daten aus dem Programmstart holen

        Dim cmdDB As New OdbcCommand

        Try

            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.Parameters.Clear()

            ' The ? is a positional ODBC placeholder, filled by the single FIRMA parameter added
            ' below.
            cmdDB.CommandText = "SELECT * FROM KASFIT WHERE FIRMA = ? "

            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA

            cmdDB.CommandType = CommandType.Text

            daKASFIT.SelectCommand = cmdDB

            ' The table is cleared before Fill so that rows of the previously selected company do
            ' not remain next to the new ones.
            dtKASFIT.Clear()
            daKASFIT.Fill(dtKASFIT)

            ' If the company has no KASFIT row, a one-button notice is shown. Exit Sub inside the
            ' Try still runs Finally, so the command is disposed, but L_PR_LIST is skipped and the
            ' company parameters keep their old values.
            If dtKASFIT.Rows.Count = 0 Then

                ASKText = ""
                PutItemID(ASKText, "T0", "Firma nicht gefunden !")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")

                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")

                PutItemID(ASKText, "BI", "!")

                ' DollarStatus is reset to 0 before every ASK call in this file, so a value left
                ' over from an earlier dialog is not read as the new answer.
                DollarStatus = 0
                ASK()
                Exit Sub

            End If

            ' Lesen der Firmenparameter

            PR_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("PR_FIRMA"))
            ' All parameters are read from row 0 only. If several KASFIT rows match the company,
            ' the others are ignored.
            SD_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("SD_FIRMA"))
            MA_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("MA_FIRMA"))
            KT_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("KT_FIRMA"))
            FA_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("FA_FIRMA"))
            US_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("US_FIRMA"))
            EH_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("EH_FIRMA"))
            ZB_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("ZB_FIRMA"))
            PA_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("PA_FIRMA"))
            KA_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("KA_FIRMA"))
            GE_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("GE_FIRMA"))
            LO_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("LO_FIRMA"))
            TL_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("TL_FIRMA"))
            GW_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("GW_FIRMA"))
            ST_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("ST_FIRMA"))
            UV_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("UV_FIRMA"))

        Catch ex As Exception

            ' On an error, the stack trace and the exception are handed to a new Fehlermeldung.
            ' The handler does not return, so control continues to L_PR_LIST.
            Dim errST As New StackTrace(True)
            Dim errSF As StackFrame = errST.GetFrame(0)
            Dim errLNR As Integer = errSF.GetFileLineNumber()
            Dim errMSG As Fehlermeldung = New Fehlermeldung(errST, ex)

        Finally

            cmdDB.Dispose()

        End Try

        ' Runs after the company parameters were loaded, and also after a failed read.
        Call L_PR_LIST()   ' Liste der Programme in den Bereichen NEUAUFTRAG, ARTIKELEINSATZ, ZEITEINSATZ, BAUSTELLENEINSATZ, MASCHINENEINSATZ, AUFTRAGSBEARBEITUNG

    End Sub

    Private Sub tsmiPGMausFAV_Click(sender As Object, e As EventArgs) Handles tsmiPGMausFAV.Click

        ' Removing and moving favourites works on the node selected in tvwFAV. The menu items that
        ' call this were only enabled if that node is a program and, for moves, has a neighbour in
        ' that direction.
        VerwaltenFavoriten(tvwFAV, enumFavoritenAktion.Entfernen)

    End Sub

    Private Sub tsmiFAVPGMnachOben_Click(sender As Object, e As EventArgs) Handles tsmiFAVPGMnachOben.Click

        VerwaltenFavoriten(tvwFAV, enumFavoritenAktion.nachOben)

    End Sub

    Private Sub tsmiFAVPGMnachUnten_Click(sender As Object, e As EventArgs) Handles tsmiFAVPGMnachUnten.Click

        VerwaltenFavoriten(tvwFAV, enumFavoritenAktion.nachUnten)

    End Sub

    Private Sub tsm_AM_Click(sender As Object, e As EventArgs) Handles tsm_AM.Click

        ASKText = ""
        ' Chr(34) puts quotation marks around the "?" in the menu path shown to the user. The
        ' dialog has only an OK button, so the answer is not checked.
        PutItemID(ASKText, "T0", "Rufen Sie die Änderungsmitteilungen bitte über: " & "" & "-->" & Chr(34) & "?" & Chr(34) & "-->BauauftragsInformationsSystem (=Alt+B) auf")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")

        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")

        PutItemID(ASKText, "BI", "!")

        BAR_Global.DollarStatus = 0
        ASK()

    End Sub

    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs)

        L_INFO("INFO")

    End Sub

    Private Sub tsm_AM_ALL_Click(sender As Object, e As EventArgs) Handles tsm_AM_ALL.Click

        L_INFO("ALL")

    End Sub

    Private Sub tsm_AM_KAL_Click(sender As Object, e As EventArgs) Handles tsm_AM_KAL.Click

        L_INFO("KAL")

    End Sub

    Private Sub tsm_AM_MAS_Click(sender As Object, e As EventArgs) Handles tsm_AM_MAS.Click

        L_INFO("MAS")

    End Sub

    Private Sub tsm_AM_AUS_Click(sender As Object, e As EventArgs) Handles tsm_AM_AUS.Click

        L_INFO("AUS")

    End Sub

    Private Sub tsm_AM_ALF_Click(sender As Object, e As EventArgs) Handles tsm_AM_ALF.Click

        L_INFO("ALF")

    End Sub

    ''' <summary>
    ''' Shows the same one-button notice for every menu entry that calls it, pointing to the
    ''' information system menu path.
    ''' </summary>
    Private Sub L_INFO(_art As String)

        ASKText = ""
        PutItemID(ASKText, "T0", "Rufen Sie die Änderungsmitteilungen bitte über: " & "" & "-->" & Chr(34) & "?" & Chr(34) & "-->BauauftragsInformationsSystem (=Alt+B) auf")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")

        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")

        PutItemID(ASKText, "BI", "!")

        BAR_Global.DollarStatus = 0
        ASK()

    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click

        ' The KAS111 module starts the client; the alternative entries below call the master or
        ' client variant in the same way.
        Call KAS111.KAS111_FASTVIEWER_CLIENT()

    End Sub

    Private Sub tsm_FastMaster_Click(sender As Object, e As EventArgs)

        Call KAS111.KAS111_FASTVIEWER_MASTER()

    End Sub

    Private Sub tsm_FastClient_Click(sender As Object, e As EventArgs)

        Call KAS111.KAS111_FASTVIEWER_CLIENT()

    End Sub

    Private Sub tsm_FastMaster_Alt_Click(sender As Object, e As EventArgs)

        ' The executable is started at a fixed path. If it is missing or cannot be started,
        ' Process.Start throws, and the error goes only to Fehlermeldung; no other action follows.
        Dim ReturnProcess As New Process

        Try

            ReturnProcess.StartInfo.FileName = "E:\fvw.exe"
            ReturnProcess.Start()

        Catch ex As Exception

            Dim errST As New StackTrace(True)
            Dim errSF As StackFrame = errST.GetFrame(0)
            Dim errMSG As Fehlermeldung = New Fehlermeldung(errST, ex)

        End Try

    End Sub

    Private Sub tsm_Explorer_Click(sender As Object, e As EventArgs)

        '#######################################################################################

        Dim ReturnProcess As New Process

        Try
            ' The same launch pattern is used for each tool below: one fixed path, with failures
            ' passed to Fehlermeldung.
            ReturnProcess.StartInfo.FileName = "C:\windows\Explorer.exe"
            ReturnProcess.Start()
        Catch ex As Exception
            Dim errST As New StackTrace(True)
            Dim errSF As StackFrame = errST.GetFrame(0)
            Dim errMSG As Fehlermeldung = New Fehlermeldung(errST, ex)
        End Try

    End Sub

    Private Sub tsm_FileZilla_Click(sender As Object, e As EventArgs)

        '#######################################################################################

        Dim ReturnProcess As New Process

        Try
            ' Start failures such as a missing install directory end in the Catch, and the menu
            ' click then does nothing else.
            ReturnProcess.StartInfo.FileName = "C:\Program Files (x86)\FileZilla FTP Client\filezilla.exe"
            ReturnProcess.Start()
        Catch ex As Exception
            Dim errST As New StackTrace(True)
            Dim errSF As StackFrame = errST.GetFrame(0)
            Dim errMSG As Fehlermeldung = New Fehlermeldung(errST, ex)
        End Try


    End Sub

    Private Sub tsm_UltraEdit_Click(sender As Object, e As EventArgs)

        '#######################################################################################

        Dim ReturnProcess As New Process

        Try
            ' Ultraedit
            ReturnProcess.StartInfo.FileName = "C:\Program Files (x86)\UltraEdit\UEDIT32.EXE"
            ReturnProcess.Start()
        Catch ex As Exception
            Dim errST As New StackTrace(True)
            Dim errSF As StackFrame = errST.GetFrame(0)
            Dim errMSG As Fehlermeldung = New Fehlermeldung(errST, ex)
        End Try

    End Sub

    Private Sub tsm_SQL_Click(sender As Object, e As EventArgs)

        '#######################################################################################

        Dim ReturnProcess As New Process

        Try
            ' Same launch pattern, with the path fixed in code.
            ReturnProcess.StartInfo.FileName = "C:\oracle\SQLDeveloper\sqldeveloper.exe"
            ReturnProcess.Start()
        Catch ex As Exception
            Dim errST As New StackTrace(True)
            Dim errSF As StackFrame = errST.GetFrame(0)
            Dim errMSG As Fehlermeldung = New Fehlermeldung(errST, ex)
        End Try

    End Sub

    Private Sub tsm_DOS_Click(sender As Object, e As EventArgs)

        '#######################################################################################

        Dim ReturnProcess As New Process

        Try
            ' Same launch pattern for the command shell.
            ReturnProcess.StartInfo.FileName = "C:\WINDOWS\system32\cmd.exe"
            ReturnProcess.Start()
        Catch ex As Exception
            Dim errST As New StackTrace(True)
            Dim errSF As StackFrame = errST.GetFrame(0)
            Dim errMSG As Fehlermeldung = New Fehlermeldung(errST, ex)
        End Try

    End Sub

    Private Sub tsm_PicPick_Click(sender As Object, e As EventArgs)

        '#######################################################################################

        Dim ReturnProcess As New Process

        Try
            ' Same launch pattern; the Process object is created anew on each click.
            ReturnProcess.StartInfo.FileName = "C:\Program Files (x86)\PicPick\picpick.exe"
            ReturnProcess.Start()
        Catch ex As Exception
            Dim errST As New StackTrace(True)
            Dim errSF As StackFrame = errST.GetFrame(0)
            Dim errMSG As Fehlermeldung = New Fehlermeldung(errST, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Makes sure a KAVOR row exists for program BARSTART and the current user. A row is inserted
    ''' only when the select returns none, so repeated calls for the same user add at most one row.
    ''' </summary>
    Private Sub L_ANMELDEN()

        Dim cmdDB As New OdbcCommand
        Dim cmdBuilder As OdbcCommandBuilder = Nothing

        cmdDB.Parameters.Clear()

        Try

            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmdDB.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "BARSTART"
            cmdDB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER

            cmdDB.CommandType = CommandType.Text

            ' daKAVOR and dtKAVOR are shared with L_AKTIVE_USER, so the SelectCommand set here
            ' replaces whatever that method left on the adapter.
            daKAVOR.SelectCommand = cmdDB

            dtKAVOR.Clear()

            ' The command builder derives INSERT, UPDATE and DELETE from the select. Passing True
            ' makes the generated parameters use column names. The update and delete commands can
            ' only be generated if the selected columns include a key.
            cmdBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cmdBuilder.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmdBuilder.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmdBuilder.GetDeleteCommand(True)

            ' Fill returns the number of rows added. Zero means the user is not yet recorded, so a
            ' row with DRVOR "Programmstart" is added and written back through the generated
            ' InsertCommand.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim NewAngemeldeterBenutzer As DataRow = dtKAVOR.NewRow()
                NewAngemeldeterBenutzer("DRVOR") = "Programmstart"
                NewAngemeldeterBenutzer("PROGRAMM") = "BARSTART"
                NewAngemeldeterBenutzer("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(NewAngemeldeterBenutzer)

                daKAVOR.Update(dtKAVOR)
            End If

        Catch ex As Exception

            ' Any database failure while selecting or inserting ends here, with a notice that
            ' names the user.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Anmelden des Benutzer's: " & AppVar.BENUTZER)
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")

            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")

            PutItemID(ASKText, "BI", "!")

            BAR_Global.DollarStatus = 0
            ASK()

        Finally

            ' The builder is still Nothing if the failure happened before it was created, so it is
            ' disposed only when it exists.
            If cmdBuilder IsNot Nothing Then
                cmdBuilder.Dispose()
            End If
            cmdDB.Dispose()

        End Try

    End Sub

    Private Sub tsm_HILFE_Click(sender As Object, e As EventArgs) Handles tsm_HILFE.Click

        ' The help entry refreshes the list of users who have a BARSTART row.
        L_AKTIVE_USER()

    End Sub

    Private Sub L_AKTIVE_USER()

        ' Deklaration der Variablen

        Dim cmdDB As New OdbcCommand

        Dim _User As String = ""

        '####################################################################
        'Auslesen der Parameter der letzten Anmeldung

        cmdDB.Parameters.Clear()

        Try

            cmdDB.Connection = cnnPGMKAIBS
            ' The rows come back sorted by BENUTZER, so the first row is the alphabetically first
            ' user.
            cmdDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? " & "ORDER BY BENUTZER"

            cmdDB.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "BARSTART"

            cmdDB.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdDB
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' With no rows, DD_AKTIV keeps its previous items and text. With rows, it is rebuilt
            ' in query order and its text set to the first trimmed name; for stored users "B " and
            ' "A " it lists "A", "B" and shows "A".
            If dtKAVOR.Rows.Count > 0 Then

                DD_AKTIV.Items.Clear()

                For Each Entry As DataRow In dtKAVOR.Rows
                    If _User = "" Then
                        _User = iBSStr(Entry("BENUTZER")).Trim
                    End If
                    DD_AKTIV.Items.Add(iBSStr(Entry("BENUTZER")).Trim)
                Next

                DD_AKTIV.Text = _User
            End If


        Catch ex As Exception

        Finally
            cmdDB.Dispose()
        End Try

        '####################################################################

    End Sub

    Private Sub tsm_IBSBAR_EXE_Click(sender As Object, e As EventArgs) Handles tsm_IBSBAR_EXE.Click

        ASKText = ""
        PutItemID(ASKText, "T0", "Die Bauauftragsrechnung für das Verzeichnis 'I:\DOTNET\iBSBAR_LL27' wird jetzt ausgeführt")
        PutItemID(ASKText, "T1", "und das Programm an diesem PC beendet.")
        PutItemID(ASKText, "T2", "Beachten Sie bitte, daß alle anderen Anwender der Bauauftragsrechnung auch das Programm beenden!")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "Den Download mit 'Ausführen' starten.")
        PutItemID(ASKText, "T5", "Anschließend entpacken nach " & Chr(34) & "X:\DOTNET\iBSBAR" & Chr(34) & " [X=Laufwerk 'I' oder 'K'... . ]")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "I")
        BAR_Global.DollarStatus = 0
        ASK()

        ' Only a DollarStatus of 1 or less after ASK continues. Any larger value leaves without
        ' starting anything or closing the form.
        If BAR_Global.DollarStatus > 1 Then
            Exit Sub
        End If

        ' The text of IBSBAR_LL27_EXE is passed to Process.Start as the target, and this form is
        ' closed right after, as the dialog announced.
        System.Diagnostics.Process.Start(IBSBAR_LL27_EXE.Text)
        Me.Close()

    End Sub

    Private Sub F3_Click(sender As Object, e As EventArgs) Handles F3.Click

        ' F3 rebuilds the program list on demand, with DollarStatus preset to 999 rather than the
        ' 0 that is set before each ASK.
        DollarStatus = 999
        L_PR_LIST()         ' Aufbau der aktuellen Anwenderprogramme

    End Sub

#End Region

End Class
