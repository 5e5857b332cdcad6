' Shows a dialog for picking an Excel template from a folder tree and returns the chosen file path
' to the caller. The caller first sets the inputs through VorlagenAuswahl, and optionally
' MitAuswahlDruVerw and EingangsFarben, because the Load handler reads them. On load, the form
' reads the stored default template, and InitPGM builds a table by scanning the company, plant,
' FA000 and STANDARD folders through ErmittleDateien. It then binds that table, sorted by folder
' priority, to the grid. Load then handles the cases of zero, one or several templates. OK writes
' RueckPfad and RueckMitDruVerw. The context menu saves or deletes the user's default template.
Imports System.IO
Imports System.ComponentModel
Imports System.Data.Odbc
Imports System.Runtime.InteropServices
Imports telleRioWindowsControls2
Imports Infragistics.Win.UltraWinGrid
Imports EloixClientCS

Partial Public Class DRXLSVorlage

#Region "Defines"

    ''' <summary>
    ''' Has a single member, so every Select Case on ProgrammFunktion in this class takes the
    ''' VorlagenAuswahl branch.
    ''' </summary>
    Public Enum PGMFunktion
        VorlagenAuswahl
    End Enum

#End Region


#Region "Eingangsvariablen"

    ''' <summary>
    ''' Selects the branch taken in InitPGM, Load and btnOK_Click; VorlagenAuswahl sets it again
    ''' explicitly.
    ''' </summary>
    Private ProgrammFunktion As PGMFunktion = PGMFunktion.VorlagenAuswahl
    ' Für Vorlagenauswahl
    Private EinPfadVorlagen As String
    Private EinVerfahren As String
    ''' <summary>
    ''' Company number, formatted to three digits to build the FA folder name (5 gives FA005) and
    ''' the form caption.
    ''' </summary>
    Private EinAktFirma As Integer
    ''' <summary>
    ''' Plant number; InitPGM scans the WE plant folder only when this is greater than 0.
    ''' </summary>
    Private EinAktWerk As Integer
    ''' <summary>
    ''' Prefix for the file search: "ABC" searches "ABC*.XLSX". It is also the PROGRAMM key when the
    ''' stored default is deleted, and it appears uppercased in the grid caption.
    ''' </summary>
    Private EinVorlagenName As String = ""
    ''' <summary>
    ''' Stays False unless MitAuswahlDruVerw was called; InitPGM then hides and unchecks the
    ''' checkbox, so RueckMitDruVerw comes back False.
    ''' </summary>
    Private EinAuswahMitDruVerw As Boolean = False

    ''' <summary>
    ''' When True and exactly one template is found, Load closes the dialog with OK without the user
    ''' seeing a grid.
    ''' </summary>
    Public EinOhneMaskeNur1Satz As Boolean = False
    ' Farben
    Private EinUeber0 As String = "Bisque"
    Private EinUeber1 As String = "_nothing_"
    Private EinZebra1 As String = "_nothing_"
    Private EinZebra2 As String = "Gainsboro"

    ''' <summary>
    ''' Full uppercased path of the chosen template: taken from the grid row on OK, or set during
    ''' Load when only one template exists.
    ''' </summary>
    Public RueckPfad As String
    Public RueckMitDruVerw As Boolean = False

    ''' <summary>
    ''' Blocks ugXLS_AfterRowActivate while the grid is being bound; Load clears it only after
    ''' InitPGM has run.
    ''' </summary>
    Private KeineEvents As Boolean = True
    ''' <summary>
    ''' Set in Load when exactly one template exists; btnOK_Click then keeps the RueckPfad set in
    ''' Load and does not read the hidden grid.
    ''' </summary>
    Private Nur1Satz As Boolean = False
    ''' <summary>
    ''' Extension for the second search pass; XLSX files are always searched first.
    ''' </summary>
    Private VorlagenExtension As String = "XLS"

    ''' <summary>
    ''' One row per template name and directory; ErmittleDateien filters its DefaultView to detect
    ''' rows that already exist.
    ''' </summary>
    Private dtAnzeige As DataTable
    ''' <summary>
    ''' Separate sorted view bound to the grid, so the RowFilter changes ErmittleDateien makes on
    ''' the DefaultView do not affect what the grid shows.
    ''' </summary>
    Private dvAnzeige As DataView
    ''' <summary>
    ''' Scratch row reused by both search passes of ErmittleDateien.
    ''' </summary>
    Private drAnzeige As DataRow

    ''' <summary>
    ''' Created in Load and filled by Lesen; its UVERZ and NAME preselect a grid row, and the
    ''' context menu writes them through Speichern.
    ''' </summary>
    Private GLPGM_DRXLSVorlage As clsGLPGM_DRXLSVorlage = Nothing
#End Region

#Region "Public-Funktionen"

    ''' <summary>
    ''' Must run before the form loads, because InitPGM reads EinAuswahMitDruVerw during Load; the
    ''' argument sets the checkbox's initial state.
    ''' </summary>
    Public Sub MitAuswahlDruVerw(Optional ByVal ue_MitDruVerw As Boolean = False)
        EinAuswahMitDruVerw = True
        uchkMitDruVerw.Checked = ue_MitDruVerw
    End Sub
    ''' <summary>
    ''' Einstellen der Auswahl-Funktion
    ''' </summary>
    ''' <param name="ue_PfadVorlagen"></param>
    ''' <param name="ue_Verfahren"></param>
    ''' <param name="ue_AktFirma"></param>
    ''' <param name="ue_AktWerk"></param>
    ''' <param name="ue_VorlagenName"></param>
    Public Sub VorlagenAuswahl(ByVal ue_PfadVorlagen As String, ByVal ue_Verfahren As String, ByVal ue_AktFirma As Integer, ByVal ue_AktWerk As Integer, ByVal ue_VorlagenName As String)
        ' Only stores the values; they are read later during Load, so this must be called before
        ' the form is shown.
        Try
            ProgrammFunktion = PGMFunktion.VorlagenAuswahl
            EinPfadVorlagen = ue_PfadVorlagen
            EinVerfahren = ue_Verfahren
            EinAktFirma = ue_AktFirma
            EinAktWerk = ue_AktWerk
            EinVorlagenName = ue_VorlagenName
        Catch ex As Exception
            Dim objFehler As Fehlermeldung
            objFehler = New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' Must be called before the grid layout is initialised; each colour has its own Try, so one
    ''' failure falls back to "_nothing_" without affecting the others.
    ''' </summary>
    Public Sub EingangsFarben(ByVal ue_Ueber0 As String, ByVal ue_Ueber1 As String, ByVal ue_Zebra1 As String, ByVal ue_Zebra2 As String)
        Try
            EinUeber0 = ue_Ueber0
        Catch ex As Exception
            EinUeber0 = "_nothing_"
        End Try
        Try
            EinUeber1 = ue_Ueber1
        Catch ex As Exception
            EinUeber1 = "_nothing_"
        End Try
        Try
            EinZebra1 = ue_Zebra1
        Catch ex As Exception
            EinZebra1 = "_nothing_"
        End Try
        Try
            EinZebra2 = ue_Zebra2
        Catch ex As Exception
            EinZebra2 = "_nothing_"
        End Try
    End Sub

#End Region

#Region "Tasten Allgemein"
    ''' <summary>
    ''' F7 works as Cancel, F8 works as OK only when a grid row is active, and F1 is consumed so it
    ''' reaches no other handler; other keys go to the base class.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            Case Keys.F1
                Return True
            Case Keys.F7
                btnEnde.PerformClick()
                Return True
            Case Keys.F8
                If Not ugXLS.ActiveRow Is Nothing Then
                    btnOK.PerformClick()
                End If
                Return True
        End Select
        Return MyBase.ProcessDialogKey(keyData)
    End Function

#End Region

#Region "Funktionen"

    ''' <summary>
    ''' Builds the folder from the kind of search. For a root R, FIRMA with company 5 gives R\FA005,
    ''' WERK with company 5 and plant 2 gives R\FA005\WE002, and FA000 or STANDARD append the kind
    ''' unchanged. An unknown kind searches R itself, and a missing folder adds no rows.
    ''' </summary>
    Private Sub ErmittleDateien(ByVal ue_Art As String, ByVal ue_Firma As Integer, ByVal ue_Werk As Integer)
        Dim PfadVorlagen As String = EinPfadVorlagen
        Try
            Dim ausgabedatei As String
            Select Case ue_Art
                Case Is = "FA000", "STANDARD"
                    PfadVorlagen &= "\" & ue_Art
                Case Is = "FIRMA"
                    PfadVorlagen &= "\FA" & ue_Firma.ToString("000")
                Case Is = "WERK"
                    PfadVorlagen &= "\FA" & ue_Firma.ToString("000") & "\WE" & ue_Werk.ToString("000")
            End Select

            If My.Computer.FileSystem.DirectoryExists(PfadVorlagen) Then
                ' XLSX-Dateien
                For Each ausgabedatei In My.Computer.FileSystem.GetFiles(PfadVorlagen, FileIO.SearchOption.SearchTopLevelOnly, EinVorlagenName & "*.XLSX")
                    ' Uppercasing makes NAME, PFAD and VERZEICHNIS consistent for the RowFilter
                    ' comparison and for the returned path.
                    ausgabedatei = ausgabedatei.ToUpper()
                    ' Doubling apostrophes escapes them inside the DataView filter expression; the
                    ' filter finds an existing row with the same name in the same directory.
                    dtAnzeige.DefaultView.RowFilter = "NAME='" & Path.GetFileNameWithoutExtension(ausgabedatei).Replace("'", "''") & "' AND VERZEICHNIS='" & Path.GetDirectoryName(ausgabedatei).Replace("'", "''") & "'"
                    ' A match occurs when a folder is scanned twice. For example, company 0 makes
                    ' the FIRMA folder R\FA000, the same as the FA000 scan, so the row is updated
                    ' and keeps its FIRMA values for UVERZ and REIHENFOLGE.
                    If dtAnzeige.DefaultView.Count = 1 Then
                        dtAnzeige.DefaultView(0).Item("EXTENSION") = "XLSX"
                        dtAnzeige.DefaultView(0).Item("PFAD") = ausgabedatei
                    Else
                        drAnzeige = dtAnzeige.NewRow()
                        drAnzeige.Item("NAME") = Path.GetFileNameWithoutExtension(ausgabedatei)
                        drAnzeige.Item("EXTENSION") = "XLSX"
                        drAnzeige.Item("PFAD") = ausgabedatei
                        Select Case ue_Art
                            Case Is = "FA000", "STANDARD"
                                drAnzeige.Item("UVERZ") = ue_Art
                            Case Is = "FIRMA"
                                drAnzeige.Item("UVERZ") = "FA" & ue_Firma.ToString("000")
                            Case Is = "WERK"
                                ' UVERZ holds the folder relative to the root, such as
                                ' FA005\WE002; Load compares it with the stored default, and the
                                ' context menu checks it.
                                drAnzeige.Item("UVERZ") = "FA" & ue_Firma.ToString("000") & "\WE" & ue_Werk.ToString("000")
                        End Select
                        drAnzeige.Item("VERZEICHNIS") = Path.GetDirectoryName(ausgabedatei)
                        Select Case ue_Art
                            ' A lower REIHENFOLGE means a more specific folder: WERK 1, FIRMA 2,
                            ' FA000 8, STANDARD 9. The grid sorts on this, so plant templates come
                            ' first.
                            Case Is = "STANDARD" : drAnzeige.Item("REIHENFOLGE") = 9
                            Case Is = "FA000" : drAnzeige.Item("REIHENFOLGE") = 8
                            Case Is = "FIRMA" : drAnzeige.Item("REIHENFOLGE") = 2
                            Case Is = "WERK" : drAnzeige.Item("REIHENFOLGE") = 1
                        End Select

                        dtAnzeige.Rows.Add(drAnzeige)
                    End If
                Next

                ' XLS-Dateien
                For Each ausgabedatei In My.Computer.FileSystem.GetFiles(PfadVorlagen, FileIO.SearchOption.SearchTopLevelOnly, EinVorlagenName & "*." & VorlagenExtension)
                    ausgabedatei = ausgabedatei.ToUpper()
                    dtAnzeige.DefaultView.RowFilter = "NAME='" & Path.GetFileNameWithoutExtension(ausgabedatei).Replace("'", "''") & "' AND VERZEICHNIS='" & Path.GetDirectoryName(ausgabedatei).Replace("'", "''") & "'"
                    ' This pass only adds a row when no row of the same name exists in the same
                    ' directory, so an XLSX template replaces an XLS template of the same name.
                    ' This depends on the XLSX pass running first.
                    If dtAnzeige.DefaultView.Count = 0 Then
                        drAnzeige = dtAnzeige.NewRow()
                        drAnzeige.Item("NAME") = Path.GetFileNameWithoutExtension(ausgabedatei)
                        ' Records VorlagenExtension, not the extension of the file actually found.
                        drAnzeige.Item("EXTENSION") = VorlagenExtension
                        drAnzeige.Item("PFAD") = ausgabedatei
                        Select Case ue_Art
                            Case Is = "FA000", "STANDARD"
                                drAnzeige.Item("UVERZ") = ue_Art
                            Case Is = "FIRMA"
                                drAnzeige.Item("UVERZ") = "FA" & ue_Firma.ToString("000")
                            Case Is = "WERK"
                                drAnzeige.Item("UVERZ") = "FA" & ue_Firma.ToString("000") & "\WE" & ue_Werk.ToString("000")
                        End Select
                        drAnzeige.Item("VERZEICHNIS") = Path.GetDirectoryName(ausgabedatei)
                        Select Case ue_Art
                            Case Is = "STANDARD" : drAnzeige.Item("REIHENFOLGE") = 9
                            Case Is = "FA000" : drAnzeige.Item("REIHENFOLGE") = 8
                            Case Is = "FIRMA" : drAnzeige.Item("REIHENFOLGE") = 2
                            Case Is = "WERK" : drAnzeige.Item("REIHENFOLGE") = 1
                        End Select
                        dtAnzeige.Rows.Add(drAnzeige)
                    End If
                Next
            End If
        Catch ex As Exception
            Dim objFehler As Fehlermeldung
            objFehler = New Fehlermeldung(New StackTrace, ex, False, "")
        Finally

            ' Runs even when the scan throws, so the DefaultView never stays filtered on the last
            ' file.
            dtAnzeige.DefaultView.RowFilter = ""
        End Try
    End Sub

    ''' <summary>
    ''' Initialisierung der einzelnen Programmfunktionen
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function InitPGM() As Boolean

        Select Case ProgrammFunktion
            Case PGMFunktion.VorlagenAuswahl
        End Select


        '-----------------------------------------------------
        ' Initialisierung des Gridaufbaus der Abstimm-Datei
        '-----------------------------------------------------
        dtAnzeige = New DataTable
        ' Schema of the template table; KOMMENTAR is never filled here, and REIHENFOLGE is an
        ' Integer so the sort is numeric.
        dtAnzeige.Columns.Add("NAME", GetType(String))
        dtAnzeige.Columns.Add("EXTENSION", GetType(String))
        dtAnzeige.Columns.Add("PFAD", GetType(String))
        dtAnzeige.Columns.Add("UVERZ", GetType(String))
        dtAnzeige.Columns.Add("VERZEICHNIS", GetType(String))
        dtAnzeige.Columns.Add("KOMMENTAR", GetType(String))
        dtAnzeige.Columns.Add("REIHENFOLGE", GetType(Integer))

        Select Case ProgrammFunktion
            Case PGMFunktion.VorlagenAuswahl
                ' Shows the print-management checkbox only when the caller asked for it.
                If EinAuswahMitDruVerw Then
                    uchkMitDruVerw.Visible = True
                Else
                    uchkMitDruVerw.Visible = False
                    uchkMitDruVerw.Checked = False
                End If
                ' Scans run in the order FIRMA, WERK, FA000, STANDARD. The same name in different
                ' folders gives separate rows; only identical folders merge rows.
                ErmittleDateien("FIRMA", EinAktFirma, 0)
                If EinAktWerk > 0 Then
                    ErmittleDateien("WERK", EinAktFirma, EinAktWerk)
                End If
        End Select
        ' FA000 and STANDARD are scanned regardless of ProgrammFunktion.
        ErmittleDateien("FA000", 0, 0)
        ErmittleDateien("STANDARD", 0, 0)

        ' Sorting by REIHENFOLGE and then PFAD puts the most specific folder first, and
        ' alphabetical order within a folder.
        dvAnzeige = New DataView(dtAnzeige)
        If ProgrammFunktion = PGMFunktion.VorlagenAuswahl Then
            dvAnzeige.Sort = "REIHENFOLGE asc, PFAD asc"
        Else
            dvAnzeige.Sort = "PFAD asc"
        End If

        ' The caption counts every row found, for example "R [3 Vorlagen]         Suchbegriff:
        ' ABC".
        ugXLS.Text = EinPfadVorlagen & " [" & dtAnzeige.Rows.Count.ToString() & " Vorlagen]         Suchbegriff: " & EinVorlagenName.ToUpper
        ugXLS.DataSource = dvAnzeige


        Return True

    End Function

#End Region

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub
    ''' <summary>
    ''' The stored default is read before InitPGM fills the grid, and events are enabled only after
    ''' binding; the row count then decides whether to cancel, return a single template, or let the
    ''' user choose.
    ''' </summary>
    Private Sub DRXLSVorlage_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim objUebersetzung As New UebersetzeInfragistics
        Try
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()
            Select Case ProgrammFunktion
                Case PGMFunktion.VorlagenAuswahl
                    ' Company 7 gives a caption such as "Firma 007 : <title>  [1.0]".
                    Me.Text = "Firma " & Format(EinAktFirma, "000") & " : " & Me.Text & "  [1.0]"
            End Select
            '-----------------------------------------------------------------------------
            ' Tooltip initialisieren für Funktionstasten
            '-----------------------------------------------------------------------------
            tipFTaste.SetToolTip(btnEnde, "F7")
            tipFTaste.SetToolTip(btnOK, "F8")

            ugXLS.ContextMenuStrip = cmnuDefault

            GLPGM_DRXLSVorlage = New clsGLPGM_DRXLSVorlage
            GLPGM_DRXLSVorlage.Lesen(EinVorlagenName)

            ' InitPGM in this class always returns True; a False result would clear RueckPfad and
            ' close the form.
            If Not InitPGM() Then
                RueckPfad = ""
                Me.Close()
                If Not Me.Modal Then Me.Dispose()
                Exit Sub
            End If
            KeineEvents = False

            Select Case ProgrammFunktion
                Case PGMFunktion.VorlagenAuswahl

                    ' With no template, the dialog shows a message and closes with Cancel, and
                    ' RueckPfad is not assigned.
                    If dtAnzeige.Rows.Count = 0 Then
                        MessageBox.Show("Es gibt keine Vorlage für >" & EinVorlagenName & "<", Me.Name, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Me.DialogResult = DialogResult.Cancel
                        Me.Close()
                        If Not Me.Modal Then Me.Dispose()
                    ElseIf dtAnzeige.Rows.Count = 1 Then
                        ' With one template, the grid is hidden, the path box shows the path and
                        ' the form shrinks to 160 pixels; it stays open for confirmation unless
                        ' EinOhneMaskeNur1Satz is set.
                        Nur1Satz = True
                        RueckPfad = dtAnzeige.Rows(0).Item("PFAD").ToString()
                        utePfad.Text = RueckPfad
                        ugXLS.Visible = False
                        Me.Height = 160
                        If EinOhneMaskeNur1Satz Then
                            Me.DialogResult = Windows.Forms.DialogResult.OK
                            Me.Close()
                        End If
                    Else
                        ' The first sorted row, the most specific folder, is the fallback; the
                        ' loop then moves to the stored default if its UVERZ and NAME match,
                        ' ignoring case.
                        ugXLS.Rows(0).Activated = True
                        For Each objRow As UltraGridRow In ugXLS.Rows
                            If iBSStr(objRow.Cells("UVERZ").Value).ToUpper = GLPGM_DRXLSVorlage.UVERZ.ToUpper AndAlso
                            iBSStr(objRow.Cells("NAME").Value).ToUpper = GLPGM_DRXLSVorlage.NAME.ToUpper Then
                                objRow.Activated = True
                                Exit For
                            End If
                        Next

                        ugXLS.ActiveRow.Selected = True
                        lblLLPfad.Visible = False
                        utePfad.Visible = False
                    End If


            End Select

            ' Translation runs last, so captions set above are translated as well.
            iBSTranslate.iBSTranslateControl(Me)

        Catch ex As Exception
            Dim objFehler As Fehlermeldung
            objFehler = New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#Region "Buttons"
    ''' <summary>
    ''' Klick auf Button-Ausgeben
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' With several templates, OK does nothing until a row is active.
        If Nur1Satz = False AndAlso ugXLS.ActiveRow Is Nothing Then
            Exit Sub
        End If

        Select Case ProgrammFunktion
            Case PGMFunktion.VorlagenAuswahl
                Try

                    If Nur1Satz = False Then
                        RueckPfad = ugXLS.ActiveRow.Cells("PFAD").Value.ToString
                    End If
                    ' Is False when the checkbox was hidden, because InitPGM unchecked it.
                    RueckMitDruVerw = uchkMitDruVerw.Checked
                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                Catch ex As Exception
                End Try

        End Select

    End Sub

    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click

        ' Cancel leaves RueckPfad unchanged, and in the single-template case Load has already set
        ' it, so callers have to check DialogResult.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
#End Region

#Region "Grid"

    Private Sub ugXLS_AfterRowActivate(ByVal sender As Object, ByVal e As EventArgs) Handles ugXLS.AfterRowActivate
        If KeineEvents Then Exit Sub
        If Not ugXLS.ActiveRow Is Nothing Then

        End If
    End Sub

    ''' <summary>
    ''' A double click works the same as pressing OK.
    ''' </summary>
    Private Sub ugXLS_DoubleClickRow(sender As Object, e As DoubleClickRowEventArgs) Handles ugXLS.DoubleClickRow
        If Not ugXLS.ActiveRow Is Nothing Then
            btnOK.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Sets up a read-only grid with row selection, multi-column sorting and filtering, and colours
    ''' from EingangsFarben. Only UVERZ, NAME, EXTENSION and KOMMENTAR are visible, placed at
    ''' positions 0 to 3; every other column is hidden.
    ''' </summary>
    Private Sub ugXLS_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugXLS.InitializeLayout

        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        e.Layout.EmptyRowSettings.ShowEmptyRows = True

        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem

        e.Layout.UseFixedHeaders = True
        e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True

        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti

        'ZEILENTRENNER
        e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
        e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver

        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        ' The header colour is set both at layout level and on band 0, with the same "_nothing_"
        ' rule.
        If EinUeber0 = "_nothing_" Then
            e.Layout.Override.HeaderAppearance.BackColor = Nothing
        Else
            e.Layout.Override.HeaderAppearance.BackColor = System.Drawing.Color.FromName(EinUeber0)
        End If
        With e.Layout.Bands.Item(0).Override
            If EinUeber0 = "_nothing_" Then
                .HeaderAppearance.BackColor = Nothing
            Else
                .HeaderAppearance.BackColor = System.Drawing.Color.FromName(EinUeber0)
            End If
            ' Zeilen und alternative Zeilen

            If EinZebra1 = "_nothing_" Then
                .RowAppearance.BackColor = Nothing
            Else
                .RowAppearance.BackColor = System.Drawing.Color.FromName(EinZebra1)
            End If
            If EinZebra2 = "_nothing_" Then
                .RowAlternateAppearance.BackColor = Nothing
            Else
                .RowAlternateAppearance.BackColor = System.Drawing.Color.FromName(EinZebra2)
            End If
        End With

        For Each column As UltraGridColumn In e.Layout.Bands.Item(0).Columns
            column.CellActivation = Activation.NoEdit
            Select Case column.Key.ToString.ToUpper
                Case Is = "UVERZ"
                    column.Header.Caption = ""
                    column.Width = 100
                Case Is = "NAME"
                    ' With the default extension the header reads "Excel - Vorlage  (.XLSX,
                    ' .XLS)".
                    column.Header.Caption = "Excel - Vorlage" & "  (.XLSX, ." & VorlagenExtension & ")"
                    column.Width = 250
                Case Is = "EXTENSION"
                    column.Header.Caption = ""
                    column.Width = 80
                Case Is = "KOMMENTAR"
                    column.Header.Caption = "Kommentar"
                    ' Width 1 is enough because ExtendLastColumn stretches the last visible
                    ' column, and KOMMENTAR is placed last below.
                    column.Width = 1
                Case Else
                    column.Hidden = True
            End Select
        Next

        Dim Spalte As Integer = 0

        ' Spaltenpositionierung
        e.Layout.Bands.Item(0).Columns.Item("UVERZ").Header.VisiblePosition = Spalte : Spalte += 1
        e.Layout.Bands.Item(0).Columns.Item("NAME").Header.VisiblePosition = Spalte : Spalte += 1
        e.Layout.Bands.Item(0).Columns.Item("EXTENSION").Header.VisiblePosition = Spalte : Spalte += 1
        e.Layout.Bands.Item(0).Columns.Item("KOMMENTAR").Header.VisiblePosition = Spalte : Spalte += 1

        ' Translates grid captions after they are set above.
        iBSTranslate.iBSTranslateGrid(ugXLS)

    End Sub

    ''' <summary>
    ''' Saving a default is enabled only for rows from the STANDARD or FA000 folders; FIRMA rows for
    ''' company 0 also carry UVERZ FA000.
    ''' </summary>
    Private Sub cmnuDefault_Opening(sender As Object, e As CancelEventArgs) Handles cmnuDefault.Opening
        Try
            If Not ugXLS.ActiveRow Is Nothing AndAlso (iBSStr(ugXLS.ActiveRow.Cells("UVERZ").Value).ToUpper = "STANDARD" OrElse iBSStr(ugXLS.ActiveRow.Cells("UVERZ").Value).ToUpper = "FA000") Then
                tsmiDefaultVorlage.Enabled = True
            Else
                tsmiDefaultVorlage.Enabled = False
            End If
        Catch ex As Exception
            Dim objFehler As Fehlermeldung
            objFehler = New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' Stores the active row's folder and name through Speichern; the next Load preselects that
    ''' row.
    ''' </summary>
    Private Sub tsmiDefaultVorlage_Click(sender As Object, e As EventArgs) Handles tsmiDefaultVorlage.Click
        Try
            If ugXLS.ActiveRow Is Nothing Then Exit Sub

            GLPGM_DRXLSVorlage.UVERZ = iBSStr(ugXLS.ActiveRow.Cells("UVERZ").Value)
            GLPGM_DRXLSVorlage.NAME = iBSStr(ugXLS.ActiveRow.Cells("NAME").Value)
            GLPGM_DRXLSVorlage.Speichern()

        Catch ex As Exception
            Dim objFehler As Fehlermeldung
            objFehler = New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the user's stored default for this template name from GLEINSTELL. The in-memory
    ''' GLPGM_DRXLSVorlage values are not changed, so the current grid is unaffected.
    ''' </summary>
    Private Sub tsmiDefaultEntfernen_Click(sender As Object, e As EventArgs) Handles tsmiDefaultEntfernen.Click
        Dim objGLDB As OdbcConnection = Nothing
        Dim objGLDT As OdbcCommand = Nothing
        Try
            objGLDB = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            objGLDB.Open()

            objGLDT = New OdbcCommand
            objGLDT.Connection = objGLDB

            ' ODBC binds the ? placeholders by position, so the parameters must be added in the
            ' order FIRMA, IDENT, PROGRAMM, BENUTZER.
            objGLDT.CommandText = "DELETE FROM GLEINSTELL" &
                                  " WHERE FIRMA = ?" &
                                  "   AND IDENT = ?" &
                                  "   AND PROGRAMM = ?" &
                                  "   AND BENUTZER = ?"
            ' Company is always 0 here, so the key depends only on template name and user.
            objGLDT.Parameters.Add("FIRMA", OdbcType.Char).Value = 0
            objGLDT.Parameters.Add("IDENT", OdbcType.VarChar).Value = "XLSVORLAGE"
            objGLDT.Parameters.Add("PROGRAMM", OdbcType.VarChar).Value = EinVorlagenName.ToUpper
            objGLDT.Parameters.Add("BENUTZER", OdbcType.VarChar).Value = iBSVariable.GLDLLVar.Benutzer
            objGLDT.ExecuteNonQuery()

        Catch ex As Exception
            Dim objFehler As Fehlermeldung
            objFehler = New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            ' Disposes the command and closes the connection even when the delete fails.
            If objGLDT IsNot Nothing Then
                objGLDT.Dispose()
            End If
            If Not objGLDB Is Nothing Then
                If Not objGLDB.State = System.Data.ConnectionState.Closed Then objGLDB.Close()
                objGLDB.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' A right click activates and selects the row under the pointer, so the context menu acts on
    ''' that row. Empty rows, which appear because ShowEmptyRows is on, and summary rows are
    ''' ignored.
    ''' </summary>
    Private Sub ugXLS_MouseDown(sender As Object, e As MouseEventArgs) Handles ugXLS.MouseDown
        Try
            If e.Button = MouseButtons.Right Then
                Dim element As Infragistics.Win.UIElement = ugXLS.DisplayLayout.UIElement.ElementFromPoint(New Drawing.Point(e.X, e.Y))
                If Not element Is Nothing Then
                    Dim oRow As UltraGridRow = TryCast(element.GetContext(GetType(UltraGridRow), True), UltraGridRow)
                    If Not oRow Is Nothing Then
                        If Not oRow.IsEmptyRow AndAlso Not oRow.IsSummaryRow Then
                            oRow.Activated = True
                            oRow.Selected = True
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Dim objFehler As Fehlermeldung
            objFehler = New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

#Region "Menü"

#End Region
#End Region

End Class
