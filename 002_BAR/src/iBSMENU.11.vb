' This partial form is the main menu shell that starts, tracks and ends child program forms. On
' load it reads the file version and registers PGMStart, RufeFunktion and PGMEnde as callbacks in
' GL.GLModule, then runs InitPGM and L_START. Each started program gets a row in the shared
' AKTIVEPGM table of AppVar.dsiBS, a menu item under tsmiFenster and a node in tvwAktivePGM;
' PGMStart adds all three and PGMEnde removes them. The company combo stays disabled while any row
' exists. Tree double-clicks, Return/F8 keys and window menu clicks all end in PGMStart through
' Menu_DoubleClick or PGMName_Click, and closing the form deletes the user's temporary files.
Imports CYLARIA.ENTW.iBS
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Threading
Imports GL.iBSVariable
Imports System.Runtime.InteropServices
Partial Public Class iBSMENU
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Shows only the PRO column in the PVANZ grid, as a read-only single-level layout in group T1;
    ''' every other column is hidden and removed from the column chooser. A layout error is reported
    ''' through GL.Fehlermeldung, and the rest of the layout is skipped.
    ''' </summary>
    Private Sub PVANZ_InitializeLayout(ByVal sender As Object, _
                                   ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) _
                                   Handles PVANZ.InitializeLayout
        Try
            Dim Band As UltraGridBand = e.Layout.Bands(0)
            ' With one level and the single group T1, every column sits on level 0 of one row,
            ' which the Level assignments below rely on.
            Band.LevelCount = 1
            Band.GroupHeadersVisible = False ' Keine Gruppierung der Spaltennamen sichtbar machen (Zeile Bezeichnung)
            ' The group must exist before columns are assigned to Band.Groups("T1") further down.
            Band.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
            ' Leere Zeilen bei DropDown anzeigen
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            ' Nicht umschalten in Bearbeiten
            e.Layout.Override.CellClickAction = CellClickAction.RowSelect
            ' kein Sort bei Click auf Spalten Header
            e.Layout.Override.HeaderClickAction = HeaderClickAction.SortMulti

            ' If the band has no PRO column, this lookup throws and the Catch skips all remaining
            ' layout settings.
            Band.Columns("PRO").Style = ColumnStyle.DropDownList
            Band.Columns("PRO").Group = Band.Groups("T1")
            Band.Columns("PRO").Level = 0

            'Zeile Selector
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton
            e.Layout.Override.RowSelectorStyle = HeaderStyle.Standard
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.RowSelectorAppearance.Image = My.Resources.play_16
            e.Layout.Override.MaxSelectedRows = 10
            e.Layout.Override.ShowInkButton = ShowInkButton.Always

            e.Layout.Override.BorderStyleRow = UIElementBorderStyle.Dotted

            ' Row height comes from PVANZ_ZH, and column headers are hidden for band 0.
            PVANZ.DisplayLayout.Override.DefaultRowHeight = PVANZ_ZH
            PVANZ.DisplayLayout.Bands(0).ColHeadersVisible = False
            PVANZ.AllowDrop = True
            e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
            e.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.True
            PVANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            PVANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

            PVANZ.DisplayLayout.Bands(0).Columns("PRO").Style = ColumnStyle.DropDownList
            PVANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.Black
            PVANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.Gold

            ' Only PRO is visible, so it is placed at header position 0 after the loop.
            Dim XCount As Integer
            For Each SpaltenName As UltraGridColumn In Band.Columns
                SpaltenName.CellActivation = Activation.NoEdit
                SpaltenName.Group = Band.Groups("T1")

                ' The key is lowered, so a column keyed "PRO" or "Pro" both match the "pro" case.
                Select Case SpaltenName.Key.ToLower
                    Case "pro"
                        SpaltenName.Header.Caption = "P r o j e k t f a v o r i t e n"
                        SpaltenName.Header.ToolTipText = "Projektfavoriten"
                        SpaltenName.Header.Appearance.TextHAlign = HAlign.Center
                        SpaltenName.Header.Appearance.TextVAlign = VAlign.Middle
                        SpaltenName.Header.Appearance.ForeColor = Color.Black
                        SpaltenName.Header.Appearance.BackColor = Color.Gainsboro
                        SpaltenName.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        SpaltenName.Width = 60
                        SpaltenName.CellActivation = Activation.NoEdit
                        SpaltenName.CellAppearance.TextHAlign = HAlign.Center
                        SpaltenName.CellAppearance.TextVAlign = VAlign.Middle
                        SpaltenName.CellAppearance.ForeColor = Color.Black
                        SpaltenName.CellAppearance.BackColor = Color.Gainsboro
                        SpaltenName.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        SpaltenName.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        SpaltenName.Level = 0
                        SpaltenName.TabStop = True
                    Case Else
                        SpaltenName.Hidden = True
                        SpaltenName.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                End Select

            Next

            XCount = 0
            e.Layout.Bands(0).Columns("PRO").Header.VisiblePosition = XCount
            XCount += 1

        Catch ex As Exception
            ' The error is passed on with a stack trace that includes file and line information.
            Dim st As New StackTrace(True)
            Dim F As New GL.Fehlermeldung(st, ex, False)
        End Try
        ' Runs outside the Try, so the grid is translated even when the layout failed partway.
        GL.iBSTranslate.iBSTranslateGrid(PVANZ)
    End Sub

    ''' <summary>
    ''' ART "AUS" hides the progress bar UPB and shows F3 again; any other ART hides F3, resets UPB
    ''' and sets its maximum from V_MAX. Totals of 50 and above are scaled down to a small step
    ''' count, so the caller can step once per block of items instead of once per item.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
            F3.Show()
        Else
            F3.Hide()
            UPB.Value = 0
            UPB.Show()
            ' The bar takes the width of the favourites tree.
            UPB.Width = CInt(tvwFAV.Width)
            Select Case V_MAX
                ' Values below 50, including zero and negatives, are kept unchanged as the
                ' maximum.
                Case Is < 50
                Case Is < 100
                    ' Example: 80 gives 80 / 10 - 1 = 7.
                    V_MAX = CInt(Math.Round(CDbl(V_MAX / 10 - 1), 0, MidpointRounding.AwayFromZero))
                Case Is < 500
                    V_MAX = CInt(Math.Round(CDbl(V_MAX / 50 - 1), 0, MidpointRounding.AwayFromZero))
                Case Is < 1000
                    ' Example: 750 gives 750 / 100 - 1 = 6.5, which AwayFromZero rounds to 7 (the
                    ' default banker's rounding would give 6).
                    V_MAX = CInt(Math.Round(CDbl(V_MAX / 100 - 1), 0, MidpointRounding.AwayFromZero))
                Case Is < 2000
                    V_MAX = CInt(Math.Round(CDbl(V_MAX / 200 - 1), 0, MidpointRounding.AwayFromZero))
                Case Is < 3000
                    V_MAX = CInt(Math.Round(CDbl(V_MAX / 300 - 1), 0, MidpointRounding.AwayFromZero))
                Case Is < 4000
                    V_MAX = CInt(Math.Round(CDbl(V_MAX / 400 - 1), 0, MidpointRounding.AwayFromZero))
                Case Is < 5000
                    V_MAX = CInt(Math.Round(CDbl(V_MAX / 500 - 1), 0, MidpointRounding.AwayFromZero))
                Case Else
                    ' Example: 6000 gives 6000 / 1000 - 1 = 5.
                    V_MAX = CInt(Math.Round(CDbl(V_MAX / 1000 - 1), 0, MidpointRounding.AwayFromZero))
            End Select
            UPB.Maximum = V_MAX
            ' UPB_WiN keeps the themed look; otherwise the fill uses the configured colours
            ' UPB_FARBE_V and UPB_FARBE_H.
            If UPB_WiN Then
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Alpha.UseAlphaLevel
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If
            ' Each PerformStep then advances the bar by one scaled unit.
            UPB.Step = 1
        End If
    End Sub

    ''' <summary>
    ''' On closing, L_SETZE_VG and L_SETZE_PF run first, then temporary files of the current user
    ''' are removed, and L_LIZ_AB runs last.
    ''' </summary>
    Private Sub iBSMENU_FormClosed(ByVal sender As Object, _
                                  ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        L_SETZE_VG()
        L_SETZE_PF()
        Try
            Dim DateiName As String = ""
            ' Only files directly in TMPDIR whose names contain AppVar.BENUTZER are deleted, and a
            ' failing delete is ignored so the loop goes on.
            If My.Computer.FileSystem.DirectoryExists(TMPDIR) Then
                For Each DateiName In My.Computer.FileSystem.GetFiles(TMPDIR, _
                            Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, _
                            "*" & AppVar.BENUTZER & "*.*")
                    ' The cleanup runs on the UI thread, so Refresh is needed for the status text
                    ' to appear before each delete.
                    Me.iBS_SetStatusText("Löschen der temporären Dateien [" & DateiName & "]")
                    Me.Refresh()
                    Try
                        System.IO.File.Delete(DateiName)
                    Catch ex As Exception
                    End Try

                Next
                Try
                    ' The path is built by plain concatenation, so TMPDIR must end with a
                    ' directory separator for this to name a user subfolder; the folder is removed
                    ' recursively and errors are ignored.
                    If System.IO.Directory.Exists(TMPDIR & AppVar.BENUTZER) Then
                        System.IO.Directory.Delete(TMPDIR & AppVar.BENUTZER, True)
                    End If
                Catch ex As Exception
                End Try

                Me.iBS_SetStatusText("")
                Me.Refresh()
            End If
        Catch ex As Exception
        End Try
        ' Called outside the Try, so it runs even if the cleanup threw.
        L_LIZ_AB()

    End Sub

    ''' <summary>
    ''' Reads the AssemblyFileVersion attribute into AppVar.VerfahrenVersion, falling back to the
    ''' assembly version only if reading throws. It then registers this form's handlers with
    ''' GL.GLModule before InitPGM and L_START run.
    ''' </summary>
    Private Sub BLMENU_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            Dim M_ASS As System.Reflection.Assembly
            Dim Attributes() As Object
            Dim i As Integer
            Dim AssInfo As System.Reflection.AssemblyFileVersionAttribute
            M_ASS = System.Reflection.Assembly.GetExecutingAssembly()
            Attributes = M_ASS.GetCustomAttributes(True)
            ' If several file version attributes are present, the last one wins; with none,
            ' VerfahrenVersion is left unchanged.
            For i = 0 To Attributes.Length - 1
                If TypeOf Attributes(i) Is Reflection.AssemblyFileVersionAttribute Then
                    AssInfo = CType(Attributes(i), System.Reflection.AssemblyFileVersionAttribute)
                    AppVar.VerfahrenVersion = AssInfo.Version
                End If
            Next i
        Catch ex As Exception
            AppVar.VerfahrenVersion = My.Application.Info.Version.ToString
        End Try
        GL.GLModule.MenuPGMinAssembly(AddressOf iBSSubs.PGMinAssembly)
        GL.GLModule.MenuPGMStart(AddressOf PGMStart)
        GL.GLModule.MenuRufeFunktion(AddressOf RufeFunktion)
        GL.GLModule.MenuPGMEnde(AddressOf PGMEnde)
        ' InitPGM resets KeineEvents itself; it is cleared again here in case InitPGM exited
        ' early.
        InitPGM()
        KeineEvents = False
        L_START()

    End Sub

    ''' <summary>
    ''' Return in any of the three trees is turned into F8, so Enter opens the selected entry like a
    ''' double-click. F1 opens help, Escape and F7 end the application, and handled keys return True
    ''' so the base class does not act on them.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        If keyData = Keys.Return Then
            If tvwMenu.Focused OrElse tvwFAV.Focused OrElse tvwAktivePGM.Focused Then
                keyData = Keys.F8
            End If
        End If

        Dim finfo As GL.telleRioGlobal
        If keyData = Keys.F1 Then
            finfo = New GL.telleRioGlobal()
            finfo.HilfeAufrufen(AppVar.KA_HOME, Me.Name)
            Return True
        ElseIf keyData = Keys.Escape Or keyData = Keys.F7 Then
            ApplicationEnde()
            Return True
        ElseIf keyData = Keys.F8 Then
            ' F8 is only handled when focus runs from splLinks to splLinksOben to tvwMenu or
            ' tvwFAV, or from splLinks to tvwAktivePGM; any other F8 goes to the base class.
            If Me.ActiveControl IsNot Nothing AndAlso Me.ActiveControl.Name.ToLower = "spllinks" AndAlso splLinks.ActiveControl IsNot Nothing AndAlso splLinks.ActiveControl.Name.ToLower = "spllinksoben" Then
                If splLinksOben.ActiveControl.Name.ToLower = "tvwmenu" Then
                    Menu_DoubleClick(tvwMenu)
                    Return True
                ElseIf splLinksOben.ActiveControl.Name.ToLower = "tvwfav" Then
                    Menu_DoubleClick(tvwFAV)
                    Return True
                End If
            ElseIf splLinks.ActiveControl IsNot Nothing AndAlso splLinks.ActiveControl.Name.ToLower = "tvwaktivepgm" Then
                Menu_DoubleClick(tvwAktivePGM)
                Return True
            End If
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Called through GL.GLModule when a child program ends. The program name is matched
    ''' case-insensitively, and its menu item, AKTIVEPGM row and tree node are removed.
    ''' </summary>
    Public Sub PGMEnde(ByVal ue_PGMName As String)

        ' Ending KABPR111 copies PROJEKT_NR into PROZUF_NR and refreshes project data with "J".
        If ue_PGMName = "KABPR111" Then
            PROZUF_NR = PROJEKT_NR
            L_PR_AKT("J")
        End If
        For Each AktZeile As DataRow In AppVar.dsiBS.Tables("AKTIVEPGM").Rows
            If UCase(AktZeile("NAME").ToString) = UCase(ue_PGMName) Then
                Dim Item As ToolStripMenuItem = CType(AktZeile("MENUITEM"), ToolStripMenuItem)
                tsmiFenster.DropDownItems.Remove(Item)
                ' Exit For follows right after the change, so enumeration does not continue over a
                ' modified row collection.
                AktZeile.Delete()
                ' TreeNodeCollection key lookups ignore case, so the uppercase name finds the node
                ' that PGMStart named with the original spelling.
                tvwAktivePGM.Nodes.Item(UCase(ue_PGMName)).Remove()
                Exit For
            End If
        Next
        ' The company can be changed again only once no program is open.
        If AppVar.dsiBS.Tables("AKTIVEPGM").Rows.Count = 0 Then
            tscbFirma.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Starts or re-activates the program named by the list entry with ID "PGM"; if several such
    ''' entries exist, the last one wins. An open program is restored and activated. Otherwise its
    ''' form type is resolved by name, created through its parameterless constructor and shown, then
    ''' registered in the window menu, the active tree and AKTIVEPGM. Any failure after lookup is
    ''' shown as a message box.
    ''' </summary>
    Public Sub PGMStart(ByVal ue_LISTE As ArrayList)
        Dim fo As Form = Nothing
        Dim ifo As iBSForm = Nothing
        Dim PGMName As String = ""
        Dim bez As String = ""
        Dim fns As String
        Dim PGMBereitsOffen As Boolean
        Dim LID As String = ""
        Dim LWert As String = ""

        Dim LANZ As Boolean = True
        Dim LVON As Integer
        Dim LBIS As Integer
        Dim LZAEHL As Integer
        For LZAEHL = 0 To ue_LISTE.Count - 1
            ' Entries may be GL.SListe or the local SListe; any other element type makes the cast
            ' throw here, outside the Try.
            If TypeOf ue_LISTE(LZAEHL) Is GL.SListe Then
                Dim objCurrent_SL As GL.SListe = CType(ue_LISTE(LZAEHL), GL.SListe)
                LID = objCurrent_SL.ID
                LWert = objCurrent_SL.Wert
            Else
                Dim objCurrent_SL As SListe = CType(ue_LISTE(LZAEHL), SListe)
                LID = objCurrent_SL.ID
                LWert = objCurrent_SL.Wert
            End If
            If LID = "PGM" Then
                If LWert = "GLADRESSEN" Then
                    ' When variant "002" is forbidden, the address program is replaced by PASUCH.
                    If BAR_Global.VerboteneVarianten.IndexOf("002") >= 0 Then
                        LWert = "PASUCH"
                    End If
                End If
                PGMName = LWert
                ' The display name BEZ is looked up by uppercase name; with no match, the program
                ' name itself is used as the caption.
                AppVar.dsiBS.Tables("PGM").DefaultView.RowFilter = "NAME='" & UCase(PGMName) & "'"
                If AppVar.dsiBS.Tables("PGM").DefaultView.Count > 0 Then
                    bez = CStr(AppVar.dsiBS.Tables("PGM").DefaultView.Item(0).Item("BEZ"))
                Else
                    bez = PGMName
                End If
            End If
        Next
        ' Example: "kabpr111" gives "<AssemblyName>.KABPR111". Type.GetType without an assembly
        ' name searches only the calling assembly and the core library.
        fns = (My.Application.Info.AssemblyName & "." & PGMName.ToUpper)
        PGMBereitsOffen = False
        ' Comparing in uppercase means any spelling of an open program re-activates the existing
        ' form instead of creating a second one.
        For Each zeile As DataRow In AppVar.dsiBS.Tables("AKTIVEPGM").Rows
            If UCase(zeile.Item("NAME").ToString) = PGMName.ToUpper() Then
                fo = CType(zeile.Item("FORM"), Form)
                fo.Show()
                fo.WindowState = FormWindowState.Normal
                fo.Activate()
                PGMBereitsOffen = True
                Exit For
            End If
        Next
        If Not PGMBereitsOffen Then
            Try
                Cursor = Cursors.WaitCursor
                Dim Neu_Item As ToolStripMenuItem
                Dim Neu_Node As TreeNode
                Dim NZeile As DataRow
                Dim temp_PGMName As String = PGMName.ToUpper()
                Dim oType As Type = Type.GetType(fns)
                If oType Is Nothing Then
                    ' Only names starting with DR or GL are looked up in the GL module when the
                    ' local assembly has no such type.
                    If PGMName.ToUpper().StartsWith("DR") OrElse PGMName.ToUpper().StartsWith("GL") Then
                        oType = GL.GLModule.ProgrammAusGLModule(PGMName)
                    End If
                End If
                If oType IsNot Nothing Then
                    Dim construktorinfo As Reflection.ConstructorInfo = oType.GetConstructor(Type.EmptyTypes)
                    ' A missing parameterless constructor leaves construktorinfo as Nothing, so
                    ' the call throws and the message box reports it.
                    ifo = CType(construktorinfo.Invoke(Type.EmptyTypes), iBSForm)
                    Select Case construktorinfo.ReflectedType.Name
                        Case "DRA00001"
                            ' DRA00001 also sets whether print management shows only the current
                            ' user's files.
                            Dim vbf As New iBSFunktionen : GLDLLVar.DruckVerwNurEigeneDateien = vbf.CheckDruDatNurBenutzer()
                    End Select
                    GL.GLiBSMenu.PGMStartInit(ifo, PGM_StartPosition, Me, tlpRechts, panMenu)
                    ifo.Show()
                    ' A form that disposed itself while showing is not registered; the Finally
                    ' still resets the cursor.
                    If ifo.IsDisposed Then Exit Sub
                Else
                    ' The type name becomes the exception message shown in the message box.
                    Throw New TypeLoadException(fns)
                End If
                Neu_Item = New ToolStripMenuItem
                Neu_Item.Name = UCase(PGMName)
                Neu_Item.Tag = UCase(PGMName)
                Neu_Item.Text = bez
                tsmiFenster.DropDownItems.Add(Neu_Item)
                ' Clicking this item calls PGMStart again with the Tag, which re-activates the
                ' open form.
                AddHandler Neu_Item.Click, AddressOf PGMName_Click
                Neu_Node = GL.GLiBSMenu.Programm2TreeNode(PGMName, bez)
                ' PGMEnde finds the node by this name.
                Neu_Node.Name = PGMName
                tvwAktivePGM.Nodes.Add(Neu_Node)
                NZeile = AppVar.dsiBS.Tables("AKTIVEPGM").NewRow
                NZeile("NAME") = PGMName
                NZeile("FORM") = ifo
                NZeile("MENUITEM") = Neu_Item
                AppVar.dsiBS.Tables("AKTIVEPGM").Rows.Add(NZeile)
                ' The company is locked while programs are open; PGMEnde unlocks it when AKTIVEPGM
                ' becomes empty.
                tscbFirma.Enabled = False
            Catch ex As Exception
                MsgBox("Programm " & bez & " [" & UCase(PGMName) & "] fehlt [" & ex.Message & "]")
            Finally
                Cursor = Cursors.Default
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Command names are compared in uppercase. FZINFO shows a modal dialog that is always disposed
    ''' in Finally. FZMENUEINLESEN reloads tvwMenu from XML when AppVar.MENNAME is a rooted path,
    ''' and otherwise through LadenMenu.
    ''' </summary>
    Public Sub RufeFunktion(ByVal ue_Funktion As String)
        Dim ambo As iZALLELIN = Nothing
        Try
            If ue_Funktion.ToUpper() = "FZINFO" Then
                ambo = New iZALLELIN
                ambo.ShowDialog()
            ElseIf ue_Funktion.ToUpper() = "FZMENUEINLESEN" Then
                If System.IO.Path.IsPathRooted(AppVar.MENNAME) Then
                    GL.GLiBSMenu.LadenMenuAusXML(tvwMenu)
                Else
                    GL.GLiBSMenu.LadenMenu(tvwMenu)
                End If
            ElseIf ue_Funktion.ToUpper().StartsWith("PGM_STARTPOSITION=") Then
                Dim Teile() As String
                ' Example: "pgm_startposition=obenrechts" splits into "PGM_STARTPOSITION" and
                ' "OBENRECHTS" and selects the top-right position; any other value, including an
                ' empty one, selects maximised.
                Teile = Split(ue_Funktion.ToUpper(), "=")
                If Teile.Length = 2 AndAlso Teile(1) = "OBENRECHTS" Then
                    PGM_StartPosition = GL.GLiBSMenu.enumStartPosition.eSpaltenObenRechts
                Else
                    PGM_StartPosition = GL.GLiBSMenu.enumStartPosition.eMaximierungVorPositionen
                End If
            End If
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim F As New GL.Fehlermeldung(st, ex, False)
        Finally
            If ambo IsNot Nothing Then
                ambo.Close() : ambo.Dispose()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Closes every active program form, then closes the menu only if AKTIVEPGM is empty
    ''' afterwards; if any row remains, the menu stays open.
    ''' </summary>
    Private Sub ApplicationEnde()
        If AppVar.dsiBS.Tables("AKTIVEPGM").Rows.Count > 0 Then
            Dim aktiveform As Form
            ' The loop runs backwards by index, so rows removed while forms close do not shift
            ' rows that have not been visited yet.
            For i = AppVar.dsiBS.Tables("AKTIVEPGM").Rows.Count - 1 To 0 Step -1
                Dim dw As DataRow = AppVar.dsiBS.Tables("AKTIVEPGM").Rows(i)
                aktiveform = CType(dw.Item("FORM"), Form)
                aktiveform.Close()
            Next

        End If
        If AppVar.dsiBS.Tables("AKTIVEPGM").Rows.Count = 0 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Prepares the menu: it fills the company combo, runs the company switch, builds menus, reads
    ''' parameters, starts the print timer and opens both ODBC connections.
    ''' </summary>
    Private Sub InitPGM()
        Try
            Dim Zeile As DataRow
            Dim I As Integer
            Me.Cursor = Cursors.WaitCursor
            Default_picIBS1 = picIBS1.Image
            GL.GLiBSMenu.LadenBild2IBSMENU(picIBS1, Default_picIBS1, GL.GLiBSMenu.enumBildAktion.eUrsprung)
            GL.GLiBSMenu.LadenBild2IBSMENU(picIBS4, Nothing, GL.GLiBSMenu.enumBildAktion.eUrsprung)
            Try
                ' The row whose FIRMA equals AppVar.FIRMA becomes the selection; errors while
                ' filling are ignored, and KeineEvents is reset in every case.
                For Each Zeile In AppVar.dsiBS.Tables("FIRMA").Rows
                    I = tscbFirma.Items.Add(Format(CStr(Zeile.Item("DISPLAY")), Nothing))
                    If CInt(Zeile.Item("FIRMA")) = AppVar.FIRMA Then
                        tscbFirma.SelectedIndex = I
                    End If
                Next
            Catch ex As Exception
            Finally
                KeineEvents = False
            End Try
            iBSFirmenWechsel.FirmenWechsel_AusiBSMENU(Me)
            GL.GLiBSMenu.Mache_tsmiAdministration(tsmiAdministration)
            GL.GLiBSMenu.Mache_tsmiFenster(tsmiFenster)
            GL.GLiBSMenu.Mache_tsmiFZ(tsmiFZ)
            GL.GLiBSMenu.LeseParameterDOT_PROGRAMME()
            ' BatchZeit holds the start time before the print management timer starts.
            BatchZeit = Now
            timerDruckVerwaltung.Start()

            Try
                cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
                cnnPGMDBIBS.Open()
                cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
                cnnPGMKAIBS.Open()
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim F As New GL.Fehlermeldung(st, ex, False)
                ' If either connection fails, the error is reported and initialisation stops here;
                ' the outer Finally still restores the cursor.
                Exit Sub
            End Try


        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim F As New GL.Fehlermeldung(st, ex, False)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Nodes without a Tag are ignored. Tag "PGMENDE" ends the application, and a Tag starting "P_"
    ''' starts the program named by the rest, e.g. "P_KABPR111" starts KABPR111; other tags do
    ''' nothing.
    ''' </summary>
    Private Sub Menu_DoubleClick(ByVal ue_TVW As TreeView)
        If ue_TVW.SelectedNode Is Nothing OrElse ue_TVW.SelectedNode.Tag Is Nothing Then Exit Sub
        If ue_TVW.SelectedNode.Tag.ToString = "PGMENDE" Then
            ApplicationEnde()
        ElseIf Mid(ue_TVW.SelectedNode.Tag.ToString, 1, 2) = "P_" Then
            Dim LISTE As New ArrayList
            LISTE.Add(New SListe("PGM", Mid(ue_TVW.SelectedNode.Tag.ToString, 3)))
            PGMStart(LISTE)
        End If
    End Sub

    ''' <summary>
    ''' The Tag is the uppercase program name set in PGMStart.
    ''' </summary>
    Private Sub PGMName_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim LISTE As New ArrayList
        Dim Item As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        LISTE.Add(New SListe("PGM", Item.Tag.ToString))
        PGMStart(LISTE)
    End Sub

    Private Sub tvwMenu_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwMenu.DoubleClick
        Menu_DoubleClick(tvwMenu)
    End Sub

    Private Sub tvwFAV_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwFAV.DoubleClick
        Menu_DoubleClick(tvwFAV)
    End Sub

    Private Sub tvwAktivePGM_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwAktivePGM.DoubleClick
        Menu_DoubleClick(tvwAktivePGM)
    End Sub

    ''' <summary>
    ''' Each paint draws a fixed caption in blue Arial 12 at (5, 3); the Using block disposes the
    ''' font after every paint.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub toolsPGM_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles toolsPGM.Paint
        Using Schrift As New Font("Arial", 12)
            e.Graphics.DrawString("Programme", Schrift, Brushes.Blue, 5, 3)
        End Using
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub toolsFAV_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles toolsFAV.Paint
        Using Schrift As New Font("Arial", 12)
            e.Graphics.DrawString("Favoriten", Schrift, Brushes.Blue, 5, 3)
        End Using
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub toolsAktivePGM_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles toolsAktivePGM.Paint
        Using Schrift As New Font("Arial", 12)
            e.Graphics.DrawString("Aktive Programme", Schrift, Brushes.Blue, 5, 3)
        End Using
    End Sub

    Private Sub toolsPGMEnde_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles toolsPGMEnde.Click
        ApplicationEnde()
    End Sub

    ''' <summary>
    ''' Invalidate requests a repaint, so the end button is redrawn with the changed hover flag.
    ''' </summary>
    Private Sub toolsPGMEnde_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles toolsPGMEnde.MouseEnter
        PGMEnde_MouseEnter = True
        toolsPGMEnde.Invalidate()
    End Sub

    Private Sub toolsPGMEnde_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles toolsPGMEnde.MouseLeave
        PGMEnde_MouseEnter = False
        toolsPGMEnde.Invalidate()
    End Sub

End Class
