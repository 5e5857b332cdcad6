' Shows a dialog that lists List & Label report templates (.LST files) found under a base folder.
' It either returns the template the user picks together with print options, or opens the chosen
' template in the List & Label designer. Before showing the form, the caller sets it up with the
' Mit*, WelcheAusgabeFormate and EingangsFarben methods. On Load, InitPGM adapts the controls to
' the mode, fills dtAnzeige through repeated ErmittleDateien calls and binds it to the grid. In
' selection mode btnOK copies the choices into the public Rueck* fields and closes with OK; in
' designer mode it calls LLDesignerAufrufen, which the new and copy buttons also use.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Shared

Public Class DRLLVorlage
    '### 1.4

    Public Enum PGMFunktion
        VorlagenAuswahl
        DesignerAufrufen
    End Enum
    ''' <summary>
    ''' Output target returned in RueckAusgabeFormat; btnOK maps any option-set value other than
    ''' XLS, PDF or XPS to Vorschau.
    ''' </summary>
    Public Enum PGMAusgabeFormat
        Vorschau
        PDF
        XLS
        StandardDrucker
        XPS
    End Enum
    ''' <summary>
    ''' Flags for which output formats stay in the option set; the constructor turns on preview and
    ''' PDF and turns off XLS and XPS until WelcheAusgabeFormate replaces them.
    ''' </summary>
    Public Structure structWelcheAusgabeformate
        Dim Mit_Vorschau As Boolean
        Dim Mit_PDF As Boolean
        Dim Mit_XLS As Boolean
        Dim Mit_XPS As Boolean
    End Structure

    Private ProgrammFunktion As PGMFunktion = PGMFunktion.VorlagenAuswahl
    Private EinLicensingInfo As String

    Private EinPfadLLVorlagen As String
    Private EinVerfahren As String
    Private EinAktFirma As Integer
    Private EinAktWerk As Integer
    ''' <summary>
    ''' Prefix that file names must start with; ErmittleDateien searches for this prefix followed by
    ''' any text and the template extension.
    ''' </summary>
    Private EinVorlagenName As String = ""

    ''' <summary>
    ''' Data source handed to the designer; LLDesignerAufrufen uses the DataSet first, then the
    ''' DataTable, then the DataView, whichever is set first.
    ''' </summary>
    Private EinDataSourceDataSet As DataSet = Nothing
    Private EinDataMember As String = ""
    Private EinDataSourceDataTable As DataTable = Nothing
    Private EinDataSourceDataView As DataView = Nothing

    Private EinAusgabeFormat As PGMAusgabeFormat = PGMAusgabeFormat.Vorschau

    Private EinAnzahl As Integer = 1
    Private EinAnzahlAnzeigen As Boolean = False

    Private EinErsterAufkleber As Integer = 1
    Private EinErsterAufkleberAnzeigen As Boolean = False

    Private EinAuswahMitDruVerw As Boolean = False
    Private EinMitZusatzAuswahl As Boolean = False
    Private EinZusatzAuswahlValueList As Infragistics.Win.ValueList = Nothing
    Private EinZusatzAuswahlErsterWert As String = ""
    Private EinMitZusatzDatum As Boolean = False
    Private EinZusatzDatumDateTime As DateTime = Now.Date
    Private EinZusatzDatumLabelText As String = ""

    Private EinWelcheAusgabeFormate As structWelcheAusgabeformate

    ''' <summary>
    ''' Grid colours as .NET colour names passed to Color.FromName; the marker text "_nothing_"
    ''' means no back colour is set.
    ''' </summary>
    Private EinUeber0 As String = "Bisque"
    Private EinUeber1 As String = "_nothing_"
    Private EinZebra1 As String = "_nothing_"
    Private EinZebra2 As String = "Gainsboro"

    ''' <summary>
    ''' Results for the caller, read after the dialog closes; they are only filled in selection
    ''' mode, by btnOK or, when exactly one template exists, already in Load.
    ''' </summary>
    Public RueckLLPfad As String
    Public RueckAusgabeFormat As PGMAusgabeFormat
    Public RueckAnzahl As Integer = 1
    Public RueckErsterAufkleber As Integer = 1
    Public RueckMitDruVerw As Boolean = False
    Public RueckZusatzAuswahl As String = ""
    Public RueckZusatzDatum As DateTime = Now.Date

    ''' <summary>
    ''' Starts True so that row activations fired while InitPGM binds the grid do not touch the
    ''' comment box; Load clears it once the data is in place.
    ''' </summary>
    Private KeineEvents As Boolean = True
    ''' <summary>
    ''' Set when only one template was found; the grid is then hidden and btnOK skips its active-row
    ''' check because RueckLLPfad is already set.
    ''' </summary>
    Private Nur1Satz As Boolean = False
    Private VorlagenExtension As String = "LST"

    Private dtAnzeige As DataTable
    Private dvAnzeige As DataView
    ''' <summary>
    ''' Scratch row reused by ErmittleDateien for each file it adds.
    ''' </summary>
    Private drAnzeige As DataRow

    ''' <summary>
    ''' Turns on the print-manager checkbox; without this call InitPGM hides the checkbox and
    ''' unchecks it, so RueckMitDruVerw comes back False.
    ''' </summary>
    Public Sub MitAuswahlDruVerw(Optional ue_MitDruVerw As Boolean = False)
        EinAuswahMitDruVerw = True
        uchkMitDruVerw.Checked = ue_MitDruVerw
    End Sub
    ''' <summary>
    ''' Supplies the entries and the start value for the extra option set; InitPGM loads them into
    ''' uosZusatzAuswahl and Load shows its panel.
    ''' </summary>
    Public Sub MitZusatzAuswahl(ue_ValueList As Infragistics.Win.ValueList, ue_ErsterWert As String)
        EinMitZusatzAuswahl = True
        EinZusatzAuswahlValueList = ue_ValueList
        EinZusatzAuswahlErsterWert = ue_ErsterWert
    End Sub
    ''' <summary>
    ''' Enables the extra date panel; an empty or blank label text keeps the designer label, and a
    ''' date not later than Date.MinValue is replaced by today in InitPGM.
    ''' </summary>
    Public Sub MitZusatzDatum(ue_LabelText As String, ue_Datum As DateTime)
        EinMitZusatzDatum = True
        EinZusatzDatumLabelText = ue_LabelText
        EinZusatzDatumDateTime = ue_Datum
    End Sub
    ''' <summary>
    ''' Clamps the first-label position to 1..99, for example 0 becomes 1 and 150 becomes 99, which
    ''' matches the range btnOK accepts back from the control.
    ''' </summary>
    Public Sub MitErsterAufkleber(Optional ue_ErsterAufkleber As Integer = 1)
        EinErsterAufkleberAnzeigen = True
        If ue_ErsterAufkleber < 1 Then
            EinErsterAufkleber = 1
        ElseIf ue_ErsterAufkleber > 99 Then
            EinErsterAufkleber = 99
        Else
            EinErsterAufkleber = ue_ErsterAufkleber
        End If
    End Sub
    Public Sub WelcheAusgabeFormate(ue_WelcheAusgabeFormate As structWelcheAusgabeformate)
        Try
            EinWelcheAusgabeFormate = ue_WelcheAusgabeFormate
        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' Each colour is assigned in its own Try so that one failing assignment falls back to
    ''' "_nothing_" without affecting the others.
    ''' </summary>
    Public Sub EingangsFarben(ue_Ueber0 As String, ue_Ueber1 As String, ue_Zebra1 As String, ue_Zebra2 As String)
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

    ''' <summary>
    ''' F1 is swallowed, F7 acts as the end button and F8 as OK, but F8 only clicks when a grid row
    ''' is active; every other key goes to the base form.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If keyData = Keys.F1 Then
            Return True

        ElseIf keyData = Keys.F7 Then
            btnEnde.PerformClick()
            Return True

        ElseIf keyData = Keys.F8 Then
            If ugLL.ActiveRow Is Nothing = False Then
                btnOK.PerformClick()
            End If
            Return True

        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    ''' <summary>
    ''' Adds one dtAnzeige row for each template file in one folder level, chosen by ue_Art.
    ''' Example: base path C:\LL, firm 5 and plant 2 give C:\LL\FA005 for FIRMA and
    ''' C:\LL\FA005\WE002 for WERK; FA000 and STANDARD use their own names as the subfolder.
    ''' </summary>
    Private Sub ErmittleDateien(ue_Art As String, ue_Firma As Integer, ue_Werk As Integer)

        Dim strPfad As String = EinPfadLLVorlagen
        Dim strPfadLLVorlage As String = ""
        Dim strLLKommentar As String = ""
        Dim strFehler As String = ""

        Select Case ue_Art
            Case "FA000", "STANDARD"
                strPfad = strPfad & "\" & ue_Art

            Case "FIRMA"
                strPfad = strPfad & "\FA" & ue_Firma.ToString("000")

            Case "WERK"
                strPfad = strPfad & "\FA" & ue_Firma.ToString("000") & "\WE" & ue_Werk.ToString("000")
        End Select

        ' A missing folder simply adds nothing, so firms or plants without their own templates are
        ' not an error.
        If My.Computer.FileSystem.DirectoryExists(strPfad) = True Then
            For Each strPfadLLVorlage In My.Computer.FileSystem.GetFiles(
                                             strPfad, FileIO.SearchOption.SearchTopLevelOnly, New String() {EinVorlagenName & "*." & VorlagenExtension})
                strPfadLLVorlage = strPfadLLVorlage.ToUpper

                Dim ffff As New System.IO.FileInfo(strPfadLLVorlage)
                ' Files of 10 bytes or less are skipped and never listed.
                If ffff.Length <= 10 Then
                    Continue For
                End If

                ' The file path has already been upper-cased, so NAME, PFAD and VERZEICHNIS all
                ' hold upper-case text.
                drAnzeige = dtAnzeige.NewRow
                drAnzeige.Item("NAME") = System.IO.Path.GetFileNameWithoutExtension(strPfadLLVorlage)
                drAnzeige.Item("PFAD") = strPfadLLVorlage
                Select Case ue_Art
                    Case "FA000", "STANDARD"
                        drAnzeige.Item("UVERZ") = ue_Art
                    Case "FIRMA"
                        drAnzeige.Item("UVERZ") = "FA" & ue_Firma.ToString("000")
                    Case "WERK"
                        drAnzeige.Item("UVERZ") = "FA" & ue_Firma.ToString("000") & "\WE" & ue_Werk.ToString("000")
                End Select

                drAnzeige.Item("VERZEICHNIS") = IO.Path.GetDirectoryName(strPfadLLVorlage)

                ' The comment shown in the grid is whatever text GL.LLKommentar.LeseKommentar
                ' leaves in strLLKommentar for this file.
                Dim objdrLL As New GL.LLKommentar
                objdrLL.LeseKommentar(strPfadLLVorlage, EinLicensingInfo, strLLKommentar, strFehler)
                drAnzeige.Item("KOMMENTAR") = strLLKommentar

                ' REIHENFOLGE ranks the most specific folder first once the view is sorted
                ' ascending: plant 1, firm 2, FA000 8, STANDARD 9.
                Select Case ue_Art
                    Case "STANDARD"
                        drAnzeige.Item("REIHENFOLGE") = 9
                    Case "FA000"
                        drAnzeige.Item("REIHENFOLGE") = 8
                    Case "FIRMA"
                        drAnzeige.Item("REIHENFOLGE") = 2
                    Case "WERK"
                        drAnzeige.Item("REIHENFOLGE") = 1
                End Select
                dtAnzeige.Rows.Add(drAnzeige)
            Next
        End If

    End Sub
    ''' <summary>
    ''' Sets up the controls for the current mode, builds dtAnzeige, fills it from all relevant
    ''' folders and binds the sorted view to the grid; Load treats a False result as a reason to
    ''' close.
    ''' </summary>
    Private Function InitPGM() As Boolean

        Select Case ProgrammFunktion
            Case PGMFunktion.VorlagenAuswahl
                btnNeu.Visible = False
                btnCopy.Visible = False
                ' In selection mode the comment box takes the full grid width and is read-only,
                ' since the comment button stays hidden.
                uteKOMMENTAR.Width = ugLL.Width
                btnKOMMENTAR.Visible = False
                uteKOMMENTAR.ReadOnly = True

                lblAusgabeFormat.Visible = True
                uosAusgabeFormat.Visible = True

                If EinAnzahlAnzeigen = True Then
                    lblAnzahl.Visible = True
                    uneAnzahl.Visible = True
                Else
                    lblAnzahl.Visible = False
                    uneAnzahl.Visible = False
                End If

                If EinErsterAufkleberAnzeigen = True Then
                    lblErsterAufkleber.Visible = True
                    uneErsterAufkleber.Visible = True
                Else
                    lblErsterAufkleber.Visible = False
                    uneErsterAufkleber.Visible = False
                End If

                If EinAuswahMitDruVerw = True Then
                    uchkMitDruVerw.Visible = True
                Else
                    uchkMitDruVerw.Visible = False
                    uchkMitDruVerw.Checked = False
                End If

                If EinMitZusatzAuswahl = True Then
                    uosZusatzAuswahl.ValueList = EinZusatzAuswahlValueList
                    uosZusatzAuswahl.Value = EinZusatzAuswahlErsterWert
                End If
                If EinMitZusatzDatum = True Then
                    ' Datum
                    If EinZusatzDatumLabelText.Trim <> "" Then
                        lblZusatzDatum.Text = EinZusatzDatumLabelText
                    End If
                    If EinZusatzDatumDateTime > Date.MinValue Then
                        udteZusatzDatum.DateTime = EinZusatzDatumDateTime
                    Else
                        udteZusatzDatum.DateTime = Now.Date
                    End If
                End If
                ' Entries are removed from the highest index down (3 XLS, 2 XPS, 1 PDF, 0
                ' preview), so each removal leaves the lower indexes in place.
                If EinWelcheAusgabeFormate.Mit_XLS = False Then
                    uosAusgabeFormat.Items.Remove(3)
                End If
                If EinWelcheAusgabeFormate.Mit_XPS = False Then
                    uosAusgabeFormat.Items.Remove(2)
                End If
                If EinWelcheAusgabeFormate.Mit_PDF = False Then
                    uosAusgabeFormat.Items.Remove(1)
                End If
                If EinWelcheAusgabeFormate.Mit_Vorschau = False Then
                    uosAusgabeFormat.Items.Remove(0)
                End If

                ' Example with the constructor defaults: XLS and XPS are removed, two items
                ' remain, the else branch runs, and because EinAusgabeFormat is Vorschau the value
                ' becomes "", which btnOK reads back as preview.
                If uosAusgabeFormat.Items.Count = 1 Then
                    If EinWelcheAusgabeFormate.Mit_PDF = True Then
                        uosAusgabeFormat.Value = "PDF"
                    ElseIf EinWelcheAusgabeFormate.Mit_XLS = True Then
                        uosAusgabeFormat.Value = "XLS"
                    ElseIf EinWelcheAusgabeFormate.Mit_XPS = True Then
                        uosAusgabeFormat.Value = "XPS"
                    Else
                        uosAusgabeFormat.Value = ""
                    End If
                Else
                    If EinAusgabeFormat = PGMAusgabeFormat.PDF And EinWelcheAusgabeFormate.Mit_PDF = True Then
                        uosAusgabeFormat.Value = "PDF"
                    ElseIf EinAusgabeFormat = PGMAusgabeFormat.XLS And EinWelcheAusgabeFormate.Mit_XLS = True Then
                        uosAusgabeFormat.Value = "XLS"
                    ElseIf EinAusgabeFormat = PGMAusgabeFormat.XPS And EinWelcheAusgabeFormate.Mit_XPS = True Then
                        uosAusgabeFormat.Value = "XPS"
                    Else
                        uosAusgabeFormat.Value = ""
                    End If
                End If

                uneAnzahl.Value = EinAnzahl
                uneErsterAufkleber.Value = EinErsterAufkleber

                ' Both modes search for the same extension; it feeds the search pattern, the
                ' designer checks, the open-file dialog and the NAME column header.
                VorlagenExtension = "LST"

            Case PGMFunktion.DesignerAufrufen
                btnEnde.Text = "Ende"
                btnOK.Text = "Bearbeiten"

                lblAusgabeFormat.Visible = False
                uosAusgabeFormat.Visible = False
                lblAnzahl.Visible = False
                uneAnzahl.Visible = False
                lblErsterAufkleber.Visible = False
                uneErsterAufkleber.Visible = False
                uchkMitDruVerw.Visible = False

                VorlagenExtension = "LST"
        End Select

        ' The table is rebuilt on each call; UVERZ, NAME and KOMMENTAR are the visible columns,
        ' while PFAD, VERZEICHNIS and REIHENFOLGE stay hidden and are used for the return value
        ' and for sorting.
        dtAnzeige = New DataTable
        dtAnzeige.Columns.Add("NAME", GetType(String))
        dtAnzeige.Columns.Add("PFAD", GetType(String))
        dtAnzeige.Columns.Add("UVERZ", GetType(String))
        dtAnzeige.Columns.Add("VERZEICHNIS", GetType(String))
        dtAnzeige.Columns.Add("KOMMENTAR", GetType(String))
        dtAnzeige.Columns.Add("REIHENFOLGE", GetType(Integer))

        Select Case ProgrammFunktion

            Case PGMFunktion.VorlagenAuswahl
                ' Selection mode looks only at the current firm, plus its plant folder when a
                ' plant above zero is set.
                ErmittleDateien("FIRMA", EinAktFirma, 0)

                If EinAktWerk > 0 Then
                    ErmittleDateien("WERK", EinAktFirma, EinAktWerk)
                End If

            Case PGMFunktion.DesignerAufrufen
                ' Designer mode probes every firm folder FA001 to FA999 and, when a plant is set,
                ' every plant folder WE001 to WE999 below it; starting at 1 keeps FA000 from being
                ' added twice by the call below.
                For ftma As Integer = 1 To 999
                    If My.Computer.FileSystem.DirectoryExists(EinPfadLLVorlagen & "\FA" & ftma.ToString("000")) = True Then
                        ErmittleDateien("FIRMA", ftma, 0)

                        If EinAktWerk > 0 Then
                            For werk As Integer = 1 To 999
                                If My.Computer.FileSystem.DirectoryExists(EinPfadLLVorlagen & "\FA" & ftma.ToString("000") & "\WE" & werk.ToString("000")) = True Then
                                    ErmittleDateien("WERK", ftma, werk)
                                End If
                            Next
                        End If
                    End If
                Next
        End Select

        ' The shared FA000 and STANDARD folders are added in every mode, after the firm and plant
        ' folders.
        ErmittleDateien("FA000", 0, 0)
        ErmittleDateien("STANDARD", 0, 0)

        dvAnzeige = New DataView(dtAnzeige)
        ' Selection mode sorts by folder rank so the most specific template comes first; designer
        ' mode sorts by path only.
        If ProgrammFunktion = PGMFunktion.VorlagenAuswahl Then
            dvAnzeige.Sort = "REIHENFOLGE asc, PFAD asc"
        Else
            dvAnzeige.Sort = "PFAD asc"
        End If

        ugLL.Text = EinPfadLLVorlagen & " [" & dtAnzeige.Rows.Count.ToString & " Vorlagen]         Suchbegriff: " & EinVorlagenName.ToUpper
        ugLL.DataSource = dvAnzeige

        Return True

    End Function

    ''' <summary>
    ''' Opens a template in the List &amp; Label designer after confirmation questions. Once the
    ''' designer closes, it writes the comment box into the saved file and updates the grid, adding
    ''' a row when ue_WOHER is NEU or COPY. The ListLabel object is always disposed and KeineEvents
    ''' reset, even on error.
    ''' </summary>
    Private Sub LLDesignerAufrufen(ue_WOHER As String, ue_PfadLLVorlage As String)

        Dim objLL As combit.Reporting.ListLabel = Nothing
        Dim strFehler As String = ""

        Try

            Dim strVerzeichnis As String = IO.Path.GetDirectoryName(ue_PfadLLVorlage)

            ' Compares the grandparent folder with the STANDARD folder, so the folder question is
            ' skipped for files inside a subfolder of STANDARD. Example: C:\LL\FA005\X.LST has
            ' folder FA005 and grandparent C:\LL, so the check below runs.
            If IO.Path.GetDirectoryName(strVerzeichnis).ToUpper <> EinPfadLLVorlagen.ToUpper & "\STANDARD" Then

                ' A folder starting with FA is accepted when the next three characters parse as an
                ' integer (FA005) or the name has exactly five characters; any other folder name
                ' leads to the question with No preselected.
                If Mid(IO.Path.GetFileName(strVerzeichnis).ToUpper, 1, 2) = "FA" Then
                    Dim iKlein As Integer
                    If (Integer.TryParse(Mid(IO.Path.GetFileName(strVerzeichnis), 3, 3), iKlein) = False) Then
                        If IO.Path.GetFileName(strVerzeichnis).Length <> 5 Then
                            If MessageBox.Show("Die ausgewählte Datei liegt nicht im Vorlagenverzeichnis. Trotzdem bearbeiten?", Me.Text,
                                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                                Exit Sub
                            End If
                        End If
                    End If
                Else
                    If MessageBox.Show("Die ausgewählte Datei liegt nicht im Vorlagenverzeichnis. Trotzdem bearbeiten?", Me.Text,
                                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        Exit Sub
                    End If
                End If

            End If

            ' The file name must start with the search prefix, ignoring case; for example, prefix
            ' RECH accepts RECHNUNG. The extension is only checked when the prefix matches, by
            ' comparing the text after the dot with VorlagenExtension.
            If Mid(IO.Path.GetFileNameWithoutExtension(ue_PfadLLVorlage), 1, EinVorlagenName.Length).ToUpper <> EinVorlagenName.ToUpper Then
                If MessageBox.Show("Die ausgewählte Datei beginnt falsch. Trotzdem bearbeiten?", Me.Text,
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    Exit Sub
                End If
            ElseIf Mid(IO.Path.GetExtension(ue_PfadLLVorlage).ToUpper, 2) <> VorlagenExtension Then
                If MessageBox.Show("Die ausgewählte Datei hat die falsche Endnung. Trotzdem bearbeiten?", Me.Text,
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    Exit Sub
                End If
            End If

            ' If the ListLabel object cannot be created or licensed, the error is passed to
            ' GL.Fehlermeldung and nothing else happens; Finally still disposes a partly created
            ' object.
            Try

                objLL = New combit.Reporting.ListLabel
                objLL.LicensingInfo = EinLicensingInfo

            Catch ex As Exception
                Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try

            objLL.CompressStorage = True

            If EinDataSourceDataSet Is Nothing = False Then
                objLL.DataSource = EinDataSourceDataSet
                objLL.DataMember = EinDataMember
            ElseIf EinDataSourceDataTable Is Nothing = False Then
                objLL.DataSource = EinDataSourceDataTable
            ElseIf EinDataSourceDataView Is Nothing = False Then
                objLL.DataSource = EinDataSourceDataView
            End If

            ' Opens the given file directly as a list project, with no file-selection dialog;
            ' Design() blocks until the user closes the designer.
            objLL.AutoMasterMode = combit.Reporting.LlAutoMasterMode.None
            objLL.AutoDialogTitle = "Vorlagen-Name: " & EinVorlagenName & "..."
            objLL.AutoProjectType = combit.Reporting.LlProject.List
            objLL.AutoProjectFile = ue_PfadLLVorlage
            objLL.AutoShowSelectFile = False
            objLL.Design()

            ' If the project file does not exist after the designer closes (for a new name that
            ' was never saved), the comment box is restored from the active row and nothing is
            ' written.
            If My.Computer.FileSystem.FileExists(objLL.AutoProjectFile) = False Then

                If ugLL.ActiveRow Is Nothing = False Then
                    uteKOMMENTAR.Text = ugLL.ActiveRow.Cells("KOMMENTAR").Value.ToString
                Else
                    uteKOMMENTAR.Text = ""
                End If

                Exit Sub
            End If


            ' Only .LST and .LBL projects get the comment written into them; for any other
            ' extension the grid is left unchanged.
            If IO.Path.GetExtension(objLL.AutoProjectFile).ToUpper = ".LST" Or IO.Path.GetExtension(objLL.AutoProjectFile).ToUpper = ".LBL" Then
                Dim objLLKOMMENTAR As New GL.LLKommentar
                objLLKOMMENTAR.SchreibeKommentar(objLL.AutoProjectFile, EinLicensingInfo, uteKOMMENTAR.Text, strFehler)
            Else
                Exit Sub
            End If

            ' Blocks AfterRowActivate while rows are added or changed, so it cannot overwrite
            ' uteKOMMENTAR before that text is stored in the row.
            KeineEvents = True

            Dim objGRow As UltraGridRow
            objGRow = ugLL.ActiveRow
            If ue_WOHER = "NEU" Or ue_WOHER = "COPY" Then
                ' Sorting is cleared before AddNew and restored afterwards as a group-by on
                ' VERZEICHNIS, which places the new row under its folder; ExpandAll then makes it
                ' visible.
                ugLL.DisplayLayout.Bands(0).SortedColumns.Clear()
                objGRow = ugLL.DisplayLayout.Bands(0).AddNew
                objLL.AutoProjectFile = objLL.AutoProjectFile.ToUpper

                objGRow.Cells("NAME").Value = IO.Path.GetFileNameWithoutExtension(objLL.AutoProjectFile)
                objGRow.Cells("PFAD").Value = objLL.AutoProjectFile
                objGRow.Cells("VERZEICHNIS").Value = IO.Path.GetDirectoryName(objLL.AutoProjectFile)
                ugLL.DisplayLayout.Bands(0).SortedColumns.Add("VERZEICHNIS", False, True)
                ugLL.Rows.ExpandAll(True)
            End If

            objGRow.Cells("KOMMENTAR").Value = uteKOMMENTAR.Text
            ' Events are enabled again before the row is activated, so the activation handler
            ' refreshes the comment box and the buttons for the updated row.
            KeineEvents = False
            objGRow.Activated = True
            objGRow.Selected = True

            ' Commits the edited or added row to the bound view, so later reads of its cells see
            ' the stored values.
            ugLL.PerformAction(UltraGridAction.CommitRow)

        Catch ex As Exception
            MessageBox.Show("Fehler beim Designer. [" & ex.Message & "]", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If objLL Is Nothing = False Then
                objLL.Dispose()
            End If
            KeineEvents = False
        End Try

    End Sub

    ''' <summary>
    ''' The constructor sets the default output formats, preview and PDF; WelcheAusgabeFormate may
    ''' later replace them before the form loads.
    ''' </summary>
    Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Initialisierungen nach dem InitializeComponent()-Aufruf hinzufügen.
        EinWelcheAusgabeFormate.Mit_Vorschau = True
        EinWelcheAusgabeFormate.Mit_PDF = True
        EinWelcheAusgabeFormate.Mit_XLS = False
        EinWelcheAusgabeFormate.Mit_XPS = False
    End Sub

    ''' <summary>
    ''' Builds the form for the chosen mode, fills the template list and sizes the panels. Selection
    ''' mode closes with Cancel when no template exists and skips the grid when exactly one exists;
    ''' errors go to GL.Fehlermeldung and the cursor is always reset.
    ''' </summary>
    Private Sub DRLLVorlage_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Panel heights in pixels; hidden optional panels get 0, so the form shrinks to what is
        ' actually shown.
        Dim lngHPanVorlage As Integer = 128
        Dim lngHPanKommentar As Integer = 90
        Dim lngHPanZusatzAuswahl As Integer = 35
        Dim lngHPanZusatzDatum As Integer = 35
        Dim lngHPanUnten As Integer = 40

        Try

            ' The first-label controls take the position of the count controls, so both pairs
            ' share the same spot on the form.
            lblErsterAufkleber.Left = lblAnzahl.Left
            lblErsterAufkleber.Top = lblAnzahl.Top
            uneErsterAufkleber.Left = uneAnzahl.Left
            uneErsterAufkleber.Top = uneAnzahl.Top

            Dim objTranslate As New GL.UebersetzeInfragistics

            Select Case ProgrammFunktion
                Case PGMFunktion.VorlagenAuswahl
                    Me.Text = "Firma " & Format(EinAktFirma, "000") & " : " & Me.Text & "  [1.4]"
                Case PGMFunktion.DesignerAufrufen
                    Me.Text = "Firma " & Format(EinAktFirma, "000") & " : " & "Designer für List&Label-Vorlagen  [1.4]"

            End Select

            Me.Cursor = Cursors.WaitCursor

            tipFTaste.SetToolTip(btnEnde, "F7")
            tipFTaste.SetToolTip(btnOK, "F8")

            If InitPGM() = False Then

                RueckLLPfad = ""
                Me.Close()
                Me.Dispose()
                Exit Sub

            End If

            KeineEvents = False

            If ProgrammFunktion = PGMFunktion.VorlagenAuswahl Then

                ' No matching template: the user is told the prefix and the dialog ends with
                ' Cancel, so the caller must check DialogResult before reading RueckLLPfad.
                If dtAnzeige.Rows.Count = 0 Then
                    MessageBox.Show("Es gibt keine Vorlage für >" & EinVorlagenName & "<",
                                    Me.Name, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                    Me.Close()
                    Me.Dispose()
                    Exit Sub
                End If

                Dim booAuswahl As Boolean
                If dtAnzeige.Rows.Count = 1 Then
                    booAuswahl = True
                Else
                    booAuswahl = False
                End If

                If booAuswahl = True Then
                    lngHPanVorlage = 30
                End If


                ' With one template, the result is taken at once, count and first label are
                ' limited to 1..9 and 1..99 (out-of-range values become 1), and the grid is
                ' replaced by a read-only path field.
                If booAuswahl = True Then
                    Nur1Satz = True
                    RueckLLPfad = dtAnzeige.Rows(0).Item("PFAD").ToString
                    If GL.GLModule.iBSInt(uneAnzahl.Value) >= 1 AndAlso Not GL.GLModule.iBSInt(uneAnzahl.Value) > 9 Then
                        RueckAnzahl = CInt(uneAnzahl.Value)
                    Else
                        RueckAnzahl = 1
                    End If
                    If GL.GLModule.iBSInt(uneErsterAufkleber.Value) >= 1 AndAlso Not GL.GLModule.iBSInt(uneErsterAufkleber.Value) > 99 Then
                        RueckErsterAufkleber = CInt(uneErsterAufkleber.Value)
                    Else
                        RueckErsterAufkleber = 1
                    End If

                    uteLLPfad.Text = RueckLLPfad
                    uneAnzahl.Value = RueckAnzahl
                    uneErsterAufkleber.Value = RueckErsterAufkleber
                    ugLL.Visible = False
                Else
                    ' With several templates, the first row of the sorted view is activated; since
                    ' KeineEvents is already False, this also loads its comment.
                    ugLL.Rows(0).Activated = True
                    ugLL.ActiveRow.Selected = True
                    lblLLPfad.Visible = False
                    uteLLPfad.Visible = False
                End If

                If EinMitZusatzAuswahl = True Then
                    panZusatzAuswahl.Visible = True
                Else
                    panZusatzAuswahl.Visible = False
                    lngHPanZusatzAuswahl = 0
                End If
                If EinMitZusatzDatum = True Then
                    panZusatzDatum.Visible = True
                Else
                    panZusatzDatum.Visible = False
                    lngHPanZusatzDatum = 0
                End If


            ElseIf ProgrammFunktion = PGMFunktion.DesignerAufrufen Then

                If dtAnzeige.Rows.Count > 0 Then

                    ugLL.Rows(0).Activated = True
                    ugLL.ActiveRow.Selected = True

                End If

                panZusatzAuswahl.Visible = False
                lngHPanZusatzAuswahl = 0
                panZusatzDatum.Visible = False
                lngHPanZusatzDatum = 0
                lblLLPfad.Visible = False
                uteLLPfad.Visible = False
                lblAusgabeFormat.Visible = False
                uosAusgabeFormat.Visible = False
                lblAnzahl.Visible = False
                uneAnzahl.Visible = False
                lblErsterAufkleber.Visible = False
                uneErsterAufkleber.Visible = False

            End If

            ' The form height is 90 plus the panel heights. Example: one template and no extra
            ' panels give 90+30+90+0+0+40 = 250; several templates with both extras give
            ' 90+128+90+35+35+40 = 418.
            Me.Height = 90 + lngHPanVorlage + lngHPanKommentar + lngHPanZusatzAuswahl + lngHPanZusatzDatum + lngHPanUnten

            ' Panels are stacked top to bottom in a fixed order, each starting where the previous
            ' one ends; a zero-height panel takes no space.
            panVorlage.Height = lngHPanVorlage
            Dim lngTop As Integer = panVorlage.Top + panVorlage.Height
            panKommentar.Top = lngTop
            panKommentar.Height = lngHPanKommentar
            lngTop = panKommentar.Top + panKommentar.Height
            panZusatzAuswahl.Top = lngTop
            panZusatzAuswahl.Height = lngHPanZusatzAuswahl
            lngTop = panZusatzAuswahl.Top + panZusatzAuswahl.Height
            panZusatzDatum.Top = lngTop
            panZusatzDatum.Height = lngHPanZusatzDatum
            lngTop = panZusatzDatum.Top + panZusatzDatum.Height
            panUnten.Top = lngTop
            panUnten.Height = lngHPanUnten

            ' Only the template panel is anchored on all sides, so resizing the form grows the
            ' list while the lower panels stay attached to the bottom edge.
            panVorlage.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            panKommentar.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            If EinMitZusatzAuswahl = True Then
                panZusatzAuswahl.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            End If
            If EinMitZusatzDatum = True Then
                panZusatzDatum.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            End If
            panUnten.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right

        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns the selection (selection mode) or opens the active template in the designer
    ''' (designer mode); with no active row it does nothing, unless Nur1Satz is set.
    ''' </summary>
    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click

        If Nur1Satz = True Then
        ElseIf ugLL.ActiveRow Is Nothing = True Then
            Exit Sub
        End If

        Select Case ProgrammFunktion
            Case PGMFunktion.VorlagenAuswahl

                Try
                    If Nur1Satz = False Then
                        RueckLLPfad = ugLL.ActiveRow.Cells("PFAD").Value.ToString
                    End If
                    ' Out-of-range values fall back to 1 instead of being clamped: a count outside
                    ' 1..9 or a first label outside 1..99 is returned as 1.
                    If GL.GLModule.iBSInt(uneAnzahl.Value) >= 1 AndAlso Not GL.GLModule.iBSInt(uneAnzahl.Value) > 9 Then
                        RueckAnzahl = CInt(uneAnzahl.Value)
                    Else
                        RueckAnzahl = 1
                    End If
                    If GL.GLModule.iBSInt(uneErsterAufkleber.Value) >= 1 AndAlso Not GL.GLModule.iBSInt(uneErsterAufkleber.Value) > 99 Then
                        RueckErsterAufkleber = CInt(uneErsterAufkleber.Value)
                    Else
                        RueckErsterAufkleber = 1
                    End If
                    Select Case uosAusgabeFormat.Value.ToString
                        Case "XLS"
                            RueckAusgabeFormat = PGMAusgabeFormat.XLS
                        Case "PDF"
                            RueckAusgabeFormat = PGMAusgabeFormat.PDF
                        Case "XPS"
                            RueckAusgabeFormat = PGMAusgabeFormat.XPS
                        Case Else
                            RueckAusgabeFormat = PGMAusgabeFormat.Vorschau
                    End Select
                    RueckMitDruVerw = uchkMitDruVerw.Checked
                    ' RueckZusatzAuswahl keeps its previous value when the option set has no
                    ' value.
                    If EinMitZusatzAuswahl = True Then
                        If Not uosZusatzAuswahl.Value Is Nothing Then
                            RueckZusatzAuswahl = uosZusatzAuswahl.Value.ToString
                        End If
                    End If
                    If EinMitZusatzDatum = True Then
                        RueckZusatzDatum = udteZusatzDatum.DateTime
                    End If
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Me.Close()
                Catch ex As Exception
                    Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                End Try

            Case PGMFunktion.DesignerAufrufen

                LLDesignerAufrufen("", ugLL.ActiveRow.Cells("PFAD").Value.ToString)

        End Select

    End Sub
    Private Sub btnEnde_Click(sender As System.Object, e As System.EventArgs) Handles btnEnde.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Copies the active row's comment into the text box and, in designer mode, enables the
    ''' row-dependent buttons only while a row is active; it does nothing while KeineEvents is set.
    ''' </summary>
    Private Sub ugLL_AfterRowActivate(sender As System.Object, e As System.EventArgs) Handles ugLL.AfterRowActivate
        If KeineEvents = True Then
            Exit Sub
        End If

        If ugLL.ActiveRow Is Nothing = False Then

            uteKOMMENTAR.Text = ugLL.ActiveRow.Cells("KOMMENTAR").Value.ToString

            If ProgrammFunktion = PGMFunktion.DesignerAufrufen Then
                btnOK.Enabled = True
                btnCopy.Enabled = True
                btnKOMMENTAR.Enabled = True
            End If

        Else
            uteKOMMENTAR.Text = ""
            If ProgrammFunktion = PGMFunktion.DesignerAufrufen Then
                btnOK.Enabled = False
                btnCopy.Enabled = False
                btnKOMMENTAR.Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' A double-click runs the same path as the OK button, but only when a row is active.
    ''' </summary>
    Private Sub ugLL_DoubleClickRow(sender As System.Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles ugLL.DoubleClickRow
        If ugLL.ActiveRow Is Nothing = False Then
            btnOK.PerformClick()
        End If
    End Sub
    Private Sub ugLL_InitializeLayout(sender As System.Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugLL.InitializeLayout

        ' ExtendLastColumn stretches the last visible column, KOMMENTAR, over the remaining width,
        ' which is why its set width is only 1.
        e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = ScrollBounds.ScrollToFill
        e.Layout.UseFixedHeaders = True
        e.Layout.Override.AllowRowFiltering = DefaultableBoolean.True
        e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
        e.Layout.Override.RowSelectors = DefaultableBoolean.True
        e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText
        e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
        e.Layout.Override.HeaderClickAction = HeaderClickAction.SortMulti
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.HeaderStyle = HeaderStyle.Standard

        ' "_nothing_" resets the header back colour to Nothing; any other text is resolved as a
        ' colour name.
        If EinUeber0 = "_nothing_" Then
            e.Layout.Override.HeaderAppearance.BackColor = Nothing
        Else
            e.Layout.Override.HeaderAppearance.BackColor = Color.FromName(EinUeber0)
        End If

        With e.Layout.Bands(0).Override
            If EinUeber0 = "_nothing_" Then
                .HeaderAppearance.BackColor = Nothing
            Else
                .HeaderAppearance.BackColor = Color.FromName(EinUeber0)
            End If
            If EinZebra1 = "_nothing_" Then
                .RowAppearance.BackColor = Nothing
            Else
                .RowAppearance.BackColor = Color.FromName(EinZebra1)
            End If
            If EinZebra2 = "_nothing_" Then
                .RowAlternateAppearance.BackColor = Nothing
            Else
                .RowAlternateAppearance.BackColor = Color.FromName(EinZebra2)
            End If
        End With

        ' Every column is read-only, and all columns except UVERZ, NAME and KOMMENTAR are hidden.
        For Each Spalte As UltraGridColumn In e.Layout.Bands(0).Columns

            Spalte.CellActivation = Activation.NoEdit

            Select Case Spalte.Key.ToString.ToUpper
                Case "UVERZ"
                    Spalte.Header.Caption = ""
                    Spalte.Width = 100

                Case "NAME"
                    Spalte.Header.Caption = "List & Label - Vorlage " & " (." & VorlagenExtension & ")"
                    Spalte.Width = 250

                Case "KOMMENTAR"
                    Spalte.Header.Caption = "Kommentar"
                    Spalte.Width = 1

                Case Else
                    Spalte.Hidden = True

            End Select

        Next

        ' Fixes the visible order UVERZ, NAME, KOMMENTAR, regardless of the order of the table's
        ' columns.
        Dim intPos As Integer = 0
        e.Layout.Bands(0).Columns("UVERZ").Header.VisiblePosition = intPos
        intPos += 1
        e.Layout.Bands(0).Columns("NAME").Header.VisiblePosition = intPos
        intPos += 1
        e.Layout.Bands(0).Columns("KOMMENTAR").Header.VisiblePosition = intPos
        intPos += 1

        GL.iBSTranslate.iBSTranslateGrid(ugLL)

    End Sub
    ''' <summary>
    ''' Shared handler for the new and copy buttons; the button name chooses the mode, and the
    ''' chosen file is then opened through LLDesignerAufrufen with NEU or COPY.
    ''' </summary>
    Private Sub btnNeuCopy_Click(sender As System.Object, e As System.EventArgs) Handles btnNeu.Click, btnCopy.Click
        Dim btnSender As Button
        Dim strNeuCopy As String = ""

        btnSender = CType(sender, System.Windows.Forms.Button)

        If btnSender.Name.ToUpper = "BTNNEU" Then
            strNeuCopy = "NEU"
        ElseIf btnSender.Name.ToUpper = "BTNCOPY" Then
            strNeuCopy = "COPY"
        End If


        Dim ofd As New OpenFileDialog

        ofd.Title = EinVorlagenName & "***." & VorlagenExtension
        ofd.InitialDirectory = EinPfadLLVorlagen & "..."
        ofd.Filter = "List & Label-Dateien (*." & VorlagenExtension & ")|*." & VorlagenExtension & "|Alle Dateien (*.*)|*.*"
        ofd.AddExtension = True
        ofd.DefaultExt = VorlagenExtension
        ' CheckFileExists is off so that a name for a new template can be typed; an existing file
        ' is rejected just below.
        ofd.CheckFileExists = False
        ofd.CheckPathExists = True

        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If My.Computer.FileSystem.FileExists(ofd.FileName) = True Then
                MessageBox.Show("Die ausgewählte Vorlage existiert bereits.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            ' For a copy, the active row's template is copied to the new name first, and that copy
            ' is then opened in the designer.
            If strNeuCopy = "COPY" Then
                My.Computer.FileSystem.CopyFile(ugLL.ActiveRow.Cells("PFAD").Value.ToString, ofd.FileName, showUI:=FileIO.UIOption.AllDialogs)
            End If
            LLDesignerAufrufen(strNeuCopy, ofd.FileName)
        End If

    End Sub
    ''' <summary>
    ''' Writes the comment box into the active row's template file and then updates and commits the
    ''' grid cell, so the list matches the file without a reload.
    ''' </summary>
    Private Sub btnKOMMENTAR_Click(sender As System.Object, e As System.EventArgs) Handles btnKOMMENTAR.Click
        Dim strFehler As String = ""
        Dim objLLKOMMENTAR As New GL.LLKommentar
        objLLKOMMENTAR.SchreibeKommentar(ugLL.ActiveRow.Cells("PFAD").Value.ToString, EinLicensingInfo, uteKOMMENTAR.Text, strFehler)
        ugLL.ActiveRow.Cells("KOMMENTAR").Value = uteKOMMENTAR.Text
        ugLL.PerformAction(UltraGridAction.CommitRow)
    End Sub
    ''' <summary>
    ''' Selects the whole comment when the box gets focus, so typing replaces the old text.
    ''' </summary>
    Private Sub uteKOMMENTAR_Enter(sender As Object, e As System.EventArgs) Handles uteKOMMENTAR.Enter
        uteKOMMENTAR.SelectAll()
    End Sub
End Class
