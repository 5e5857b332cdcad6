' A dialog that lists List & Label template files matching a search name. It either returns the
' chosen template with its output settings, or opens the List & Label designer to edit, create or
' copy templates. A caller first fills the Ein* fields through VorlagenAuswahl or a
' DesignerAufrufen overload, plus optional Mit*, NurAusgabeFormatPDF, WelcheAusgabeFormate and
' EingangsFarben calls, and then shows the form. On Load, InitPGM sets up the controls for the
' chosen mode, builds dtAnzeige, fills it through ErmittleDateien from the firm, plant, FA000 and
' STANDARD folders, and binds it sorted to ugLL. In selection mode btnOK_Click writes the Rueck*
' fields and closes with OK; in designer mode it passes the active row's path to
' LLDesignerAufrufen, which runs the designer and writes the comment back to file and grid.
' KeineEvents mutes the row-activation handler while the table is built or rows are changed.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Data.Odbc
Imports combit.Reporting
Imports Infragistics.Win
Imports telleRio_Base

Partial Public Class DRLLVorlage

#Region " Enumerationen "
    ' ************************************************************************ Enumerationen **************************************************
    Public Enum PGMAusgabeFormat
        ''' <summary>
        ''' Members count from 0: Vorschau 0, PDF 1, XLS 2, StandardDrucker 3, XPS 4, NadelDrucker
        ''' 5. TIFF is pinned to 7, so 6 has no member. btnOK_Click maps the selected list value
        ''' back onto these members, and any unknown value becomes Vorschau.
        ''' </summary>
        Vorschau
        PDF
        XLS
        StandardDrucker    ' nicht benutzen
        XPS
        NadelDrucker       ' Verfahren wird übergeben, z.B. FIBL04.TTY_NormalText
        TIFF = 7
    End Enum
    ''' <summary>
    ''' Werk, für das die Vorlage gilt; Alle = 0 wie bei den Aufrufen mit Werk 0.
    ''' </summary>
    Public Enum RPMASTERCANRUN
        Alle = 0
    End Enum
    ''' <summary>
    ''' Selects the dialog mode. The VorlagenAuswahl or DesignerAufrufen entry methods set it, and
    ''' InitPGM, Load, the OK button and row activation read it to decide which controls show and
    ''' what OK does.
    ''' </summary>
    Public Enum PGMFunktion
        VorlagenAuswahl
        DesignerAufrufen
    End Enum
#End Region

#Region " Strukturierte Typen und Arrays von diesen "
    ''' <summary>
    ''' Flags for which output formats InitPGM leaves in the format list; the constructor presets
    ''' preview and PDF as the allowed ones.
    ''' </summary>
    Structure structWelcheAusgabeformate
        Public Mit_Vorschau As Boolean
        Public Mit_PreviewControl As Boolean
        Public Mit_PDF As Boolean
        Public Mit_XLS As Boolean
        Public Mit_XPS As Boolean
        Public Mit_TIFF As Boolean
    End Structure
#End Region

#Region " Klassenvariable "
    ' *********************************************************** Eingangsvariable *************************************************

    Private ProgrammFunktion As DRLLVorlage.PGMFunktion = PGMFunktion.VorlagenAuswahl
    ''' <summary>
    ''' Passed to every ListLabel instance created here and to each LLKommentar read and write call.
    ''' </summary>
    Private EinLicensingInfo As String

    ''' <summary>
    ''' Root folder of the templates. Firm folders FAnnn with plant subfolders WEnnn, plus FA000 and
    ''' STANDARD, are looked for directly below it, e.g. root\FA005\WE012.
    ''' </summary>
    Private EinPfadLLVorlagen As String
    Private EinVerfahren As String
    Private EinAktFirma As Integer
    Private EinAktWerk As Integer

    ''' <summary>
    ''' Search prefix: ErmittleDateien lists only files whose name starts with it. It also keys the
    ''' default lookup in Load and the delete in tsmiDefaultEntfernen_Click, and appears in titles
    ''' and messages.
    ''' </summary>
    Private EinVorlagenName As String = ""
    ''' <summary>
    ''' Each DesignerAufrufen overload sets only its own data-source field. LLDesignerAufrufen gives
    ''' the DataSet priority, then the DataTable, then the DataView.
    ''' </summary>
    Private EinDataSourceDataSet As DataSet = Nothing
    Private EinDataMember As String = ""
    Private EinDataSourceDataTable As DataTable = Nothing
    Private EinDataSourceDataView As DataView = Nothing
    ''' <summary>
    ''' Decides the template extension that InitPGM picks (List LST, Label LBL, Card CRD); any other
    ''' project type makes InitPGM fail with an error message.
    ''' </summary>
    Private EinProjektArt As combit.Reporting.LlProject = combit.Reporting.LlProject.List
    Private EinAutoMasterMode As LlAutoMasterMode = LlAutoMasterMode.None
    Private EinAusgabeFormat As PGMAusgabeFormat = PGMAusgabeFormat.Vorschau
    ''' <summary>
    ''' Copies count, kept within 1..9 by the VorlagenAuswahl overload that takes it; the field is
    ''' shown only when EinAnzahlAnzeigen is set.
    ''' </summary>
    Private EinAnzahl As Integer = 1
    Private EinAnzahlAnzeigen As Boolean = False
    ''' <summary>
    ''' First label position, kept within 1..99 by MitErsterAufkleber, e.g. 0 becomes 1 and 150
    ''' becomes 99.
    ''' </summary>
    Private EinErsterAufkleber As Integer = 1
    Private EinErsterAufkleberAnzeigen As Boolean = False
    Private EinAuswahMitDruVerw As Boolean = False
    Private EinMitZusatzAuswahl As Boolean = False
    ''' <summary>
    ''' Items and initial value for the extra selection box; InitPGM applies them only when
    ''' EinMitZusatzAuswahl is set.
    ''' </summary>
    Private EinZusatzAuswahlValueList As Infragistics.Win.ValueList = Nothing
    Private EinZusatzAuswahlErsterWert As String = ""
    Private EinMitMehrfachAuswahl As Boolean = False
    Private EinMitZusatzDatum As Boolean = False
    ''' <summary>
    ''' Default for the extra date; InitPGM falls back to today's date if the stored value is
    ''' Date.MinValue.
    ''' </summary>
    Private EinZusatzDatumDateTime As DateTime = Now.Date
    Private EinZusatzDatumLabelText As String = ""

    ''' <summary>
    ''' Starts with the constructor's defaults and is replaced by WelcheAusgabeFormate or
    ''' NurAusgabeFormatPDF; the last such call before Load is the one InitPGM sees.
    ''' </summary>
    Private EinWelcheAusgabeFormate As structWelcheAusgabeformate
    ''' <summary>
    ''' Non-empty only after the String overload of WelcheAusgabeFormate. InitPGM then adds a TTY
    ''' entry and selects it, and btnOK_Click returns NadelDrucker for it.
    ''' </summary>
    Private TTY_AusgabeGeraet As String = ""

    ''' <summary>
    ''' Colour names handed to Color.FromName in ugLL_InitializeLayout for header, normal rows and
    ''' alternate rows; the marker _nothing_ means no colour is set for that part.
    ''' </summary>
    Private EinUeber0 As String = "Bisque"
    Private EinUeber1 As String = "_nothing_"
    Private EinZebra1 As String = "_nothing_"
    Private EinZebra2 As String = "Gainsboro"

    ' ********************************************************** Rückgabevariable **************************************************
    Public RueckLLPfad As String = ""
    ''' <summary>
    ''' These fields, together with RueckLLPfad above, are what the caller reads after the dialog
    ''' closed with OK. RueckLLPfad holds one path, or under multiple selection several paths each
    ''' followed by the character ¿.
    ''' </summary>
    Public RueckAusgabeFormat As PGMAusgabeFormat
    ''' <summary>
    ''' RueckAnzahl ends up within 1..9 and RueckErsterAufkleber within 1..99; out-of-range control
    ''' values are replaced by 1, not clamped.
    ''' </summary>
    Public RueckAnzahl As Integer = 1
    Public RueckErsterAufkleber As Integer = 1
    Public RueckMitDruVerw As Boolean = False
    Public RueckZusatzAuswahl As String = ""
    ''' <summary>
    ''' Only overwritten when the extra date is enabled; otherwise it keeps the date taken when the
    ''' form object was created.
    ''' </summary>
    Public RueckZusatzDatum As DateTime = Now.Date

    ' **************************************************** Verwendete Klassen - Objekte / Strukturierte Variable *******************
    Private KeineEvents As Boolean = True
    ''' <summary>
    ''' Set by Load when exactly one template exists; the grid is hidden then, and btnOK_Click keeps
    ''' the path already stored in RueckLLPfad. KeineEvents above starts True so
    ''' ugLL_AfterRowActivate ignores activations until Load has finished InitPGM.
    ''' </summary>
    Private Nur1Satz As Boolean = False

    ''' <summary>
    ''' Default only: InitPGM overwrites it from EinProjektArt before any folder is scanned, because
    ''' ErmittleDateien builds its file pattern from it.
    ''' </summary>
    Private VorlagenExtension As String = "LST"
    ''' <summary>
    ''' Display table and its sorted view, bound to ugLL; drAnzeige is the row being filled by
    ''' ErmittleDateien.
    ''' </summary>
    Private dtAnzeige As DataTable
    Private dvAnzeige As DataView
    Private drAnzeige As DataRow

    ''' <summary>
    ''' Created only in selection mode during Load; its UVERZ and NAME preselect a grid row and are
    ''' saved through the context menu. In designer mode it stays Nothing.
    ''' </summary>
    Private GLPGM_DRLLVorlage As clsGLPGM_DRLLVorlage = Nothing
#End Region

#Region " Ereignisse "
#End Region

#Region " Eigenschaften (Properties) "
#End Region

#Region " Methoden - private (Sub / Function /Property) "

    ''' <summary>
    ''' Adds one dtAnzeige row per template found in one folder. STANDARD and FA000 use that folder
    ''' name, FIRMA uses FAnnn, and WERK uses FAnnn\WEnnn, with numbers padded to three digits.
    ''' Example: root C:\LL, firm 5, plant 12 and Art WERK give C:\LL\FA005\WE012. Only that folder
    ''' is searched, not its subfolders, and a missing folder adds nothing.
    ''' </summary>
    Private Sub ErmittleDateien(ByVal ue_Art As String, ByVal ue_Firma As Integer, ByVal ue_Werk As Integer)

        Dim Pfad As String = EinPfadLLVorlagen
        Dim Datei As String = ""
        Dim VorlKommentar As String = ""

        Dim LLKomment As LLKommentar
        Dim strError As String = ""

        Select Case ue_Art
            Case "FA000", "STANDARD"
                Pfad &= "\" & ue_Art
            Case "FIRMA"
                Pfad &= "\FA" & ue_Firma.ToString("000")
            Case "WERK"
                Pfad &= "\FA" & ue_Firma.ToString("000") & "\WE" & ue_Werk.ToString("000")
        End Select

        If My.Computer.FileSystem.DirectoryExists(Pfad) = True Then
            ' Pattern example: name RECHNUNG with extension LST gives RECHNUNG*.LST, so
            ' RECHNUNG_A.LST matches as well.
            For Each Datei In My.Computer.FileSystem.GetFiles(Pfad, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, EinVorlagenName & "*." & VorlagenExtension)

                ' Haben wir eine Datei (keine Kopieruhr)?
                Dim detailInfo As New IO.FileInfo(Datei)
                ' Datei über 10 Byte?
                If detailInfo.Length <= 10 Then
                    ' Files of 10 bytes or less get no row; the jump lands on the label just
                    ' before Next.
                    GoTo nurWeiter
                End If

                'Name und Pfad eintragen
                drAnzeige = dtAnzeige.NewRow

                ' NAME is the file name without extension; PFAD is the full path that is later
                ' returned to the caller or opened in the designer.
                drAnzeige.Item("NAME") = IO.Path.GetFileNameWithoutExtension(Datei)
                drAnzeige.Item("PFAD") = Datei

                ' Übergeordnetes Verzeichnis
                Select Case ue_Art
                    ' UVERZ holds the folder relative to the root, e.g. FA005\WE012 for a plant.
                    ' cmnuDefault_Opening and the default lookup in Load compare against it.
                    Case "FA000", "STANDARD"
                        drAnzeige.Item("UVERZ") = ue_Art
                    Case "FIRMA"
                        drAnzeige.Item("UVERZ") = "FA" & ue_Firma.ToString("000")
                    Case "WERK"
                        drAnzeige.Item("UVERZ") = "FA" & ue_Firma.ToString("000") & "\WE" & ue_Werk.ToString("000")
                End Select

                ' Verzeichnis eintragen
                drAnzeige.Item("VERZEICHNIS") = IO.Path.GetDirectoryName(Datei)

                'kommentar in Vorlage lesen
                LLKomment = New LLKommentar
                ' The template's stored comment is read into VorlKommentar, which is then copied
                ' to KOMMENTAR; strError is not inspected here.
                LLKomment.LeseKommentar(Datei, EinLicensingInfo, VorlKommentar, strError)

                'vklkomment in DataTable übertragen
                drAnzeige.Item("KOMMENTAR") = VorlKommentar

                ' REIHENFOLGE ranks the source: plant 1, firm 2, FA000 8, STANDARD 9. With the
                ' ascending sort in selection mode, the most specific templates come first. A file
                ' found both in FA005\WE012 and in STANDARD appears twice, with the plant copy
                ' above.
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

                'drtabelle muss schon aufgebaut sein!
                dtAnzeige.Rows.Add(drAnzeige)
nurWeiter:
            Next
        End If

    End Sub

    ''' <summary>
    ''' Prepares the form for the current mode, builds and fills dtAnzeige, and binds it to ugLL.
    ''' Returns False only when the project type is not List, Label or Card, after showing an error;
    ''' Load then closes the form. Order matters: VorlagenExtension must be set before
    ''' ErmittleDateien runs, and the columns must exist before any row is added.
    ''' </summary>
    Private Function InitPGM() As Boolean

        Select Case ProgrammFunktion
            ' In selection mode the designer-only buttons are hidden, and the comment box spans
            ' the grid width and is read-only.
            Case PGMFunktion.VorlagenAuswahl
                ' Ausgetauschte Buttons verstecken
                btnNeu.Visible = False
                btnCopy.Visible = False

                ' Kommentarfeld vergrößern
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

                ' Without the print-management option the checkbox is hidden and also unchecked,
                ' so RueckMitDruVerw returns False.
                If EinAuswahMitDruVerw = True Then
                    uchkMitDruVerw.Visible = True
                    ' Default ist die Anzeige abgeschaltet.
                Else
                    uchkMitDruVerw.Visible = False
                    uchkMitDruVerw.Checked = False
                End If

                ' The extra selection box is filled here, but Load decides whether its panel is
                ' visible.
                If EinMitZusatzAuswahl = True Then
                    uosZusatzAuswahl.ValueList = EinZusatzAuswahlValueList
                    uosZusatzAuswahl.Value = EinZusatzAuswahlErsterWert
                End If

                If EinMitZusatzDatum = True Then
                    ' A blank label text keeps the form's own caption; a Date.MinValue default is
                    ' replaced by today.
                    If EinZusatzDatumLabelText.Trim <> "" Then
                        lblZusatzDatum.Text = EinZusatzDatumLabelText
                    End If
                    If EinZusatzDatumDateTime > Date.MinValue Then
                        udteZusatzDatum.DateTime = EinZusatzDatumDateTime
                    Else
                        udteZusatzDatum.DateTime = Now.Date
                    End If
                End If

                ' Each disallowed format removes one fixed item, taken in descending order: XLS 3,
                ' XPS 2, PDF 1, preview 0. TIFF is appended only when it is allowed.
                If Not EinWelcheAusgabeFormate.Mit_XLS Then
                    uosAusgabeFormat.Items.Remove(3)
                End If
                If Not EinWelcheAusgabeFormate.Mit_XPS Then
                    uosAusgabeFormat.Items.Remove(2)
                End If
                If Not EinWelcheAusgabeFormate.Mit_PDF Then
                    uosAusgabeFormat.Items.Remove(1)
                End If
                If Not EinWelcheAusgabeFormate.Mit_Vorschau Then
                    uosAusgabeFormat.Items.Remove(0)
                End If
                If EinWelcheAusgabeFormate.Mit_TIFF Then
                    uosAusgabeFormat.Items.Add("TIFF", "TIFF")
                End If

                ' Ausgabe-Format setzen
                If uosAusgabeFormat.Items.Count = 1 Then
                    If EinWelcheAusgabeFormate.Mit_PDF Then
                        uosAusgabeFormat.Value = "PDF"
                    ElseIf EinWelcheAusgabeFormate.Mit_XLS Then
                        uosAusgabeFormat.Value = "XLS"
                    ElseIf EinWelcheAusgabeFormate.Mit_XPS Then
                        uosAusgabeFormat.Value = "XPS"
                    ElseIf EinWelcheAusgabeFormate.Mit_TIFF Then
                        uosAusgabeFormat.Value = "TIFF"
                    Else
                        uosAusgabeFormat.Value = ""
                    End If
                ElseIf EinAusgabeFormat = PGMAusgabeFormat.PDF AndAlso EinWelcheAusgabeFormate.Mit_PDF Then
                    uosAusgabeFormat.Value = "PDF"
                ElseIf EinAusgabeFormat = PGMAusgabeFormat.XLS AndAlso EinWelcheAusgabeFormate.Mit_XLS Then
                    uosAusgabeFormat.Value = "XLS"
                ElseIf EinAusgabeFormat = PGMAusgabeFormat.XPS AndAlso EinWelcheAusgabeFormate.Mit_XPS Then
                    uosAusgabeFormat.Value = "XPS"
                Else
                    uosAusgabeFormat.Value = ""
                End If

                ' A needle-printer device overrides the format choice: a TTY entry is added and
                ' selected even after the format items were removed.
                If TTY_AusgabeGeraet <> "" Then
                    uosAusgabeFormat.ValueList.ValueListItems.Add("TTY", "Nadeldrucker")
                    uosAusgabeFormat.Value = "TTY"
                End If

                uneAnzahl.Value = EinAnzahl
                uneErsterAufkleber.Value = EinErsterAufkleber

                ' The extension picked here feeds the search pattern in ErmittleDateien and the
                ' caption of the NAME column.
                If EinProjektArt = LlProject.List Then
                    VorlagenExtension = "LST"
                ElseIf EinProjektArt = LlProject.Label Then
                    VorlagenExtension = "LBL"
                ElseIf EinProjektArt = LlProject.Card Then
                    VorlagenExtension = "CRD"
                Else
                    MessageBox.Show("Falsche List&Label-Projektart.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

            ' Designer mode renames OK to Bearbeiten and hides all output controls; it still needs
            ' a valid project type to know the extension.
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

                If EinProjektArt = LlProject.List Then
                    VorlagenExtension = "LST"
                ElseIf EinProjektArt = LlProject.Label Then
                    VorlagenExtension = "LBL"
                ElseIf EinProjektArt = LlProject.Card Then
                    VorlagenExtension = "CRD"
                Else
                    MessageBox.Show("Falsche List&Label-Projektart.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
        End Select

        ' Tabelle aufbauen 
        dtAnzeige = New DataTable
        dtAnzeige.Columns.Add("XAW", GetType(Boolean))
        ' XAW defaults to False, so every new row starts unchecked for multiple selection.
        dtAnzeige.Columns("XAW").DefaultValue = False
        dtAnzeige.Columns.Add("NAME", GetType(String))
        dtAnzeige.Columns.Add("PFAD", GetType(String))
        dtAnzeige.Columns.Add("UVERZ", GetType(String))
        dtAnzeige.Columns.Add("VERZEICHNIS", GetType(String))
        dtAnzeige.Columns.Add("KOMMENTAR", GetType(String))
        dtAnzeige.Columns.Add("REIHENFOLGE", GetType(Integer))

        ' Selection mode scans only the current firm and, for a plant above 0, that plant's
        ' folder. Designer mode probes every FA001..FA999 folder. When EinAktWerk is above 0, it
        ' also probes WE001..WE999 below each firm folder that exists, which means up to 999 more
        ' existence checks per firm. FA000 and STANDARD are scanned last in both modes.
        Select Case ProgrammFunktion
            Case PGMFunktion.VorlagenAuswahl
                ErmittleDateien("FIRMA", EinAktFirma, 0)
                If EinAktWerk > 0 Then
                    ErmittleDateien("WERK", EinAktFirma, EinAktWerk)
                End If
            Case PGMFunktion.DesignerAufrufen
                For intfA As Integer = 1 To 999
                    If My.Computer.FileSystem.DirectoryExists(EinPfadLLVorlagen & "\FA" & intfA.ToString("000")) = True Then
                        ErmittleDateien("FIRMA", intfA, 0)
                        If EinAktWerk > 0 Then
                            For intWe As Integer = 1 To 999
                                If My.Computer.FileSystem.DirectoryExists(EinPfadLLVorlagen & "\FA" & intfA.ToString("000") & "\WE" & intWe.ToString("000")) = True Then
                                    ErmittleDateien("WERK", intfA, intWe)
                                End If
                            Next
                        End If
                    End If
                Next
        End Select
        ErmittleDateien("FA000", 0, 0)
        ErmittleDateien("STANDARD", 0, 0)

        ' Selection sorts by REIHENFOLGE, then path, so the most specific template is row 0.
        ' Designer mode sorts by path only, which groups rows by folder.
        dvAnzeige = New DataView(dtAnzeige)
        If ProgrammFunktion = PGMFunktion.VorlagenAuswahl Then
            dvAnzeige.Sort = "REIHENFOLGE asc, PFAD asc"
        Else
            dvAnzeige.Sort = "PFAD asc"
        End If

        ' The grid caption shows root, row count and upper-cased search term, e.g. C:\LL [3
        ' Vorlagen] Suchbegriff: RECHNUNG.
        ugLL.Text = EinPfadLLVorlagen & " [" & dtAnzeige.Rows.Count.ToString & " Vorlagen]         Suchbegriff: " & EinVorlagenName.ToUpper

        ugLL.DataSource = dvAnzeige

        Return True

    End Function

    ''' <summary>
    ''' Opens the List &amp; Label designer on ue_PfadLLVorlage with the caller's data source, then
    ''' writes the comment box text into the saved file and updates the grid. ue_WOHER NEU or COPY
    ''' marks a file just chosen in btnNeuCopy_Click, which gets a new grid row; any other value
    ''' updates the active row. If the designer leaves no file on disk, only the comment box is
    ''' reset.
    ''' </summary>
    Private Sub LLDesignerAufrufen(ByVal ue_WOHER As String, ByVal ue_PfadLLVorlage As String)

        Dim LL As combit.Reporting.ListLabel = Nothing
        Dim strError As String = ""
        Dim WertNummerisch As Integer

        ' -------------------------------------------------------- Verzeichnis ----------------------------------------------------------
        Dim LLPfad As String = IO.Path.GetDirectoryName(ue_PfadLLVorlage)

        ' The structure check applies only to files two levels below root\STANDARD: their folder
        ' must be FA plus three digits, five characters in all. Example: root\STANDARD\FA005\X.LST
        ' passes silently, while root\STANDARD\ALT\X.LST prompts. Files anywhere else skip all the
        ' prompts.
        If IO.Path.GetDirectoryName(LLPfad).ToUpper = EinPfadLLVorlagen.ToUpper & "\STANDARD" Then
            ' -------------------------------------------------- Muss in bestehende Struktur passen ------------------------------------------------

            If Mid(IO.Path.GetFileName(LLPfad).ToUpper, 1, 2) = "FA" AndAlso _
                        Integer.TryParse(Mid(IO.Path.GetFileName(LLPfad), 3, 3), WertNummerisch) = True AndAlso _
                        IO.Path.GetFileName(LLPfad).Length = 5 Then
                ' hier liegen wir schon richtig
            Else
                ' Each question defaults to No, and answering No leaves before a ListLabel object
                ' is created.
                If MessageBox.Show("Die ausgewählte Datei liegt nicht im Vorlagenverzeichnis. Trotzdem bearbeiten?", Me.Text, _
                                  MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If

                ' Prüfung auf gleichen Beginn und EndKennung
                If Mid(IO.Path.GetFileNameWithoutExtension(ue_PfadLLVorlage), 1, EinVorlagenName.Length).ToUpper <> EinVorlagenName.ToUpper Then
                    ' The prefix compare is case-insensitive over the length of EinVorlagenName.
                    ' The extension is checked only when the prefix matches, with the dot cut off
                    ' so .lst compares as LST.
                    If MessageBox.Show("Die ausgewählte Datei beginnt falsch. Trotzdem bearbeiten?", Me.Text, _
                              MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    End If
                Else
                    If Mid(IO.Path.GetExtension(ue_PfadLLVorlage).ToUpper, 2) <> VorlagenExtension Then
                        If MessageBox.Show("Die ausgewählte Datei hat die falsche Endnung. Trotzdem bearbeiten?", Me.Text, _
                                              MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If

        ' ------------------------------------------------------ Den Designer aufrufen --------------------------------------------------
        Try

            Dim LLKomment As LLKommentar
            Dim drrActRow As UltraWinGrid.UltraGridRow
            Try
                ' If creating the ListLabel object or setting its licence fails, a Fehlermeldung
                ' is built from the stack trace and the exception, and the method leaves; Finally
                ' still disposes an instance that was created.
                LL = New combit.Reporting.ListLabel
                LL.LicensingInfo = EinLicensingInfo

            Catch ex As Exception
                Dim st As New StackTrace
                Dim CFehler As New Fehlermeldung(st, ex)
                Exit Sub
            End Try

            LL.CompressStorage = True

            ' DataSet wins over DataTable, and DataTable over DataView; only the DataSet branch
            ' sets DataMember. With none set, no data source is assigned.
            If EinDataSourceDataSet IsNot Nothing Then
                ' Für den New Designer (LLx) benötigen wir folgendes:
                '	Hier lesen die Listen/Etiketten/Diagramme ihre Daten aus der jeweils passenden Tabelle: 
                LL.DataSource = EinDataSourceDataSet

                LL.DataMember = EinDataMember

            ElseIf EinDataSourceDataTable IsNot Nothing Then
                LL.DataSource = EinDataSourceDataTable
            ElseIf EinDataSourceDataView IsNot Nothing Then
                LL.DataSource = EinDataSourceDataView
            End If

            LL.AutoMasterMode = EinAutoMasterMode

            LL.AutoDialogTitle = "Vorlagen-Name: " & EinVorlagenName & "..."
            LL.AutoProjectType = EinProjektArt

            ' eine festzulegende Datei	soll bearbeitet werden
            LL.AutoProjectFile = ue_PfadLLVorlage
            ' Verzeichnis darf nicht verändert werden. Nur für Vorlagenauswahl
            LL.AutoShowSelectFile = False
            ' AutoProjectFile fixes the file and AutoShowSelectFile False skips file selection.
            ' After Design returns, AutoProjectFile is read again as the file the designer ended
            ' with.
            LL.Design()

            'Prüfen ob die in LL ausgewählte Vorlagen existiert
            If Not My.Computer.FileSystem.FileExists(LL.AutoProjectFile) Then
                'keine Datei vorhanden dann bleibt Kommentar wie er war
                If ugLL.ActiveRow IsNot Nothing Then
                    ' If the designer left no file on disk, the comment box is restored from the
                    ' active row, and any edit typed before opening is dropped.
                    uteKOMMENTAR.Text = ugLL.ActiveRow.Cells("KOMMENTAR").Value.ToString
                Else
                    uteKOMMENTAR.Text = ""
                End If
                Exit Sub
            End If

            ' -------------------------------------------------------- LL-Kommentar -------------------------------------------------

            ' Feststellen, ob Rückgabe der LL von der Druckverwaltung vom Designer einer Listenänderung ist
            If IO.Path.GetExtension(LL.AutoProjectFile).ToUpper = ".LST" OrElse IO.Path.GetExtension(LL.AutoProjectFile).ToUpper = ".LBL" Then
                ' Only LST and LBL files get the comment written back; any other extension ends
                ' the method here without touching the grid.
                LLKomment = New LLKommentar
                LLKomment.SchreibeKommentar(LL.AutoProjectFile, EinLicensingInfo, uteKOMMENTAR.Text, strError)

            Else
                Exit Sub
            End If

            ' -------------------------------------------------------- Übertragung in Grid --------------------------------------------
            KeineEvents = True
            ' KeineEvents above keeps ugLL_AfterRowActivate from overwriting the comment box while
            ' rows are added and activated; Finally resets it even on error.
            drrActRow = ugLL.ActiveRow

            ' For a new or copied file, the column sort is cleared before the row is added. The
            ' path is upper-cased, and the grid is then re-sorted by VERZEICHNIS and fully
            ' expanded. UVERZ and REIHENFOLGE stay empty on such rows.
            If ue_WOHER = "NEU" OrElse ue_WOHER = "COPY" Then
                'Aktuellen Sortierung aufheben und auf die neue Zeile sortieren
                ugLL.DisplayLayout.Bands(0).SortedColumns.Clear()

                drrActRow = ugLL.DisplayLayout.Bands(0).AddNew

                LL.AutoProjectFile = LL.AutoProjectFile.ToUpper

                drrActRow.Cells("NAME").Value = IO.Path.GetFileNameWithoutExtension(LL.AutoProjectFile)
                drrActRow.Cells("PFAD").Value = LL.AutoProjectFile   ' in Großbuchstaben 
                drrActRow.Cells("VERZEICHNIS").Value = IO.Path.GetDirectoryName(LL.AutoProjectFile)

                'Sortierung hinzufügen
                ugLL.DisplayLayout.Bands(0).SortedColumns.Add("VERZEICHNIS", False, True)

                'expand 
                ugLL.Rows.ExpandAll(True)
            End If

            ' The comment goes into the row so the grid matches the file just written; the row is
            ' then activated, selected and committed.
            drrActRow.Cells("KOMMENTAR").Value = uteKOMMENTAR.Text
            KeineEvents = False

            'actualisieren
            drrActRow.Activated = True
            drrActRow.Selected = True
            Me.ugLL.PerformAction(UltraWinGrid.UltraGridAction.CommitRow)
        Catch ex As Exception
            ' Any error from the designer or the grid update is shown with its message; Finally
            ' disposes the ListLabel instance on every path.
            MessageBox.Show("Fehler beim Designer. [" & ex.Message & "]", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If LL IsNot Nothing Then
                LL.Dispose()
            End If

            KeineEvents = False
        End Try

    End Sub

#End Region

#Region " Methoden - public and friend "

    ''' <summary>
    ''' Enables the print-management checkbox and presets its state. InitPGM shows the checkbox only
    ''' when this was called; otherwise it forces it unchecked.
    ''' </summary>
    Public Sub MitAuswahlDruVerw(Optional ByVal ue_MitDruVerw As Boolean = False)
        EinAuswahMitDruVerw = True
        uchkMitDruVerw.Checked = ue_MitDruVerw
    End Sub

    ''' <summary>
    ''' Turns on the XAW check column: OK then returns all checked paths, and a double-click no
    ''' longer confirms.
    ''' </summary>
    Public Sub MitMehrfachAuswahl()
        EinMitMehrfachAuswahl = True
    End Sub

    ''' <summary>
    ''' Used in selection mode only; the value picked comes back in RueckZusatzAuswahl.
    ''' </summary>
    Public Sub MitZusatzAuswahl(ue_ValueList As Infragistics.Win.ValueList, ue_ErsterWert As String)
        EinMitZusatzAuswahl = True
        EinZusatzAuswahlValueList = ue_ValueList
        EinZusatzAuswahlErsterWert = ue_ErsterWert
    End Sub

    ''' <summary>
    ''' Shows the date panel with this label and default date; the chosen date comes back in
    ''' RueckZusatzDatum.
    ''' </summary>
    Public Sub MitZusatzDatum(ue_LabelText As String, ue_Datum As Date)
        EinMitZusatzDatum = True
        EinZusatzDatumLabelText = ue_LabelText
        EinZusatzDatumDateTime = ue_Datum
    End Sub

    ''' <summary>
    ''' Shows the first-label field; the value is clamped to 1..99 before InitPGM puts it into the
    ''' control.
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

    ''' <summary>
    ''' Leaves PDF as the only allowed format. A needle-printer device set earlier is kept, since
    ''' TTY_AusgabeGeraet is not touched here.
    ''' </summary>
    Public Sub NurAusgabeFormatPDF()
        EinWelcheAusgabeFormate.Mit_Vorschau = False
        EinWelcheAusgabeFormate.Mit_PDF = True
        EinWelcheAusgabeFormate.Mit_XLS = False
        EinWelcheAusgabeFormate.Mit_XPS = False
        EinWelcheAusgabeFormate.Mit_TIFF = False
    End Sub

    ''' <summary>
    ''' Selection entry without a copies field: the count stays 1 and is hidden. All inputs are only
    ''' stored here; the form applies them on Load, so this call has to come before the form is
    ''' shown.
    ''' </summary>
    Public Sub VorlagenAuswahl(ByVal ue_LicensingInfo As String, ByVal ue_PfadLLVorlagen As String, ByVal ue_Verfahren As String, _
                                ByVal ue_AktFirma As Integer, ByVal ue_AktWerk As Integer, ByVal ue_VorlagenName As String, _
                                ByVal ue_ProjektArt As combit.Reporting.LlProject, ByVal ue_AusgabeFormat As DRLLVorlage.PGMAusgabeFormat)

        Try

            ' ---------------------------------------------------- Eingabevariable belegen --------------------------------------------
            ProgrammFunktion = PGMFunktion.VorlagenAuswahl
            EinLicensingInfo = ue_LicensingInfo
            EinPfadLLVorlagen = ue_PfadLLVorlagen
            EinVerfahren = ue_Verfahren
            EinAktFirma = ue_AktFirma
            EinAktWerk = ue_AktWerk
            EinVorlagenName = ue_VorlagenName
            EinProjektArt = ue_ProjektArt
            EinAusgabeFormat = ue_AusgabeFormat
            EinAnzahl = 1
            EinAnzahlAnzeigen = False

        Catch ex As Exception
            Dim st As New StackTrace
            Dim CFehler As New Fehlermeldung(st, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same as the other overload, but shows the copies field; ue_Anzahl is clamped to 1..9, e.g. 0
    ''' gives 1 and 12 gives 9.
    ''' </summary>
    Public Sub VorlagenAuswahl(ByVal ue_LicensingInfo As String, ByVal ue_PfadLLVorlagen As String, ByVal ue_Verfahren As String, _
                                ByVal ue_AktFirma As Integer, ByVal ue_AktWerk As Integer, ByVal ue_VorlagenName As String, _
                                ByVal ue_ProjektArt As combit.Reporting.LlProject, ByVal ue_AusgabeFormat As DRLLVorlage.PGMAusgabeFormat, _
                                ByVal ue_Anzahl As Integer)

        Try
            ' ---------------------------------------------------- Eingabevariable belegen --------------------------------------------
            ProgrammFunktion = PGMFunktion.VorlagenAuswahl
            EinLicensingInfo = ue_LicensingInfo
            EinPfadLLVorlagen = ue_PfadLLVorlagen
            EinVerfahren = ue_Verfahren
            EinAktFirma = ue_AktFirma
            EinAktWerk = ue_AktWerk
            EinVorlagenName = ue_VorlagenName
            EinProjektArt = ue_ProjektArt
            EinAusgabeFormat = ue_AusgabeFormat
            If ue_Anzahl < 1 Then
                EinAnzahl = 1
            ElseIf ue_Anzahl > 9 Then
                EinAnzahl = 9
            Else
                EinAnzahl = ue_Anzahl
            End If
            EinAnzahlAnzeigen = True

        Catch ex As Exception
            Dim st As New StackTrace
            Dim CFehler As New Fehlermeldung(st, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces all format flags and clears any needle-printer device, so it undoes the String
    ''' overload.
    ''' </summary>
    Public Sub WelcheAusgabeFormate(ByVal ue_WelcheAusgabeFormate As structWelcheAusgabeformate)
        Try

            EinWelcheAusgabeFormate = ue_WelcheAusgabeFormate
            TTY_AusgabeGeraet = ""

        Catch ex As Exception
            Dim st As New StackTrace
            Dim CFehler As New Fehlermeldung(st, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Switches to needle-printer output: all format flags are cleared, so InitPGM removes the
    ''' format items and adds only TTY, selected. An empty string leaves no format allowed and no
    ''' TTY entry.
    ''' </summary>
    Public Sub WelcheAusgabeFormate(ByVal ue_TTY_AusgabeGeraet As String)
        Try

            EinWelcheAusgabeFormate.Mit_Vorschau = False
            EinWelcheAusgabeFormate.Mit_PDF = False
            EinWelcheAusgabeFormate.Mit_XLS = False
            EinWelcheAusgabeFormate.Mit_XPS = False
            EinWelcheAusgabeFormate.Mit_TIFF = False
            TTY_AusgabeGeraet = ue_TTY_AusgabeGeraet

        Catch ex As Exception
            Dim st As New StackTrace
            Dim CFehler As New Fehlermeldung(st, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Designer entry with a DataSet and a DataMember; the two overloads below differ only in which
    ''' data-source field they fill.
    ''' </summary>
    Public Sub DesignerAufrufen(ByVal ue_LicensingInfo As String, ByVal ue_PfadLLVorlagen As String, ByVal ue_Verfahren As String, _
                                    ByVal ue_AktFirma As Integer, ByVal ue_AktWerk As Integer, ByVal ue_VorlagenName As String, _
                                    ByVal ue_DataSourceDataSet As DataSet, ByVal ue_DataMember As String, _
                                    ByVal ue_ProjektArt As combit.Reporting.LlProject, ByVal ue_AutoMasterMode As combit.Reporting.LlAutoMasterMode)
        Try

            ' ---------------------------------------------------- Eingabevariable belegen --------------------------------------------
            ProgrammFunktion = PGMFunktion.DesignerAufrufen
            EinLicensingInfo = ue_LicensingInfo
            EinPfadLLVorlagen = ue_PfadLLVorlagen
            EinVerfahren = ue_Verfahren
            EinAktFirma = ue_AktFirma
            EinAktWerk = ue_AktWerk
            EinVorlagenName = ue_VorlagenName
            EinDataSourceDataSet = ue_DataSourceDataSet
            EinDataMember = ue_DataMember
            EinProjektArt = ue_ProjektArt
            EinAutoMasterMode = ue_AutoMasterMode

        Catch ex As Exception
            Dim st As New StackTrace
            Dim CFehler As New Fehlermeldung(st, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Designer entry with a DataTable as data source; DataMember is not used on this path.
    ''' </summary>
    Public Sub DesignerAufrufen(ByVal ue_LicensingInfo As String, ByVal ue_PfadLLVorlagen As String, ByVal ue_Verfahren As String, _
                                    ByVal ue_AktFirma As Integer, ByVal ue_AktWerk As Integer, ByVal ue_VorlagenName As String, _
                                    ByVal ue_DataSourceDataTable As DataTable, _
                                    ByVal ue_ProjektArt As combit.Reporting.LlProject, ByVal ue_AutoMasterMode As combit.Reporting.LlAutoMasterMode)

        Try

            ' ---------------------------------------------------- Eingabevariable belegen --------------------------------------------
            ProgrammFunktion = PGMFunktion.DesignerAufrufen
            EinLicensingInfo = ue_LicensingInfo
            EinPfadLLVorlagen = ue_PfadLLVorlagen
            EinVerfahren = ue_Verfahren
            EinAktFirma = ue_AktFirma
            EinAktWerk = ue_AktWerk
            EinVorlagenName = ue_VorlagenName
            EinDataSourceDataTable = ue_DataSourceDataTable
            EinProjektArt = ue_ProjektArt
            EinAutoMasterMode = ue_AutoMasterMode

        Catch ex As Exception
            Dim st As New StackTrace
            Dim CFehler As New Fehlermeldung(st, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Designer entry with a DataView as data source, which LLDesignerAufrufen uses only if no
    ''' DataSet or DataTable field is set.
    ''' </summary>
    Public Sub DesignerAufrufen(ByVal ue_LicensingInfo As String, ByVal ue_PfadLLVorlagen As String, ByVal ue_Verfahren As String, _
                                    ByVal ue_AktFirma As Integer, ByVal ue_AktWerk As Integer, ByVal ue_VorlagenName As String, _
                                    ByVal ue_DataSourceDataView As DataView, _
                                    ByVal ue_ProjektArt As combit.Reporting.LlProject, ByVal ue_AutoMasterMode As combit.Reporting.LlAutoMasterMode)

        Try

            ' ---------------------------------------------------- Eingabevariable belegen --------------------------------------------
            ProgrammFunktion = PGMFunktion.DesignerAufrufen
            EinLicensingInfo = ue_LicensingInfo
            EinPfadLLVorlagen = ue_PfadLLVorlagen
            EinVerfahren = ue_Verfahren
            EinAktFirma = ue_AktFirma
            EinAktWerk = ue_AktWerk
            EinVorlagenName = ue_VorlagenName
            EinDataSourceDataView = ue_DataSourceDataView
            EinProjektArt = ue_ProjektArt
            EinAutoMasterMode = ue_AutoMasterMode

        Catch ex As Exception
            Dim st As New StackTrace
            Dim CFehler As New Fehlermeldung(st, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Stores the colour names used by ugLL_InitializeLayout; pass _nothing_ to keep the grid's
    ''' default colour for a part. The layout is built during Load, so this has to be called before
    ''' the form is shown.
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

#Region " Methoden - protected and overrides "

    ''' <summary>
    ''' F1 is swallowed, F7 clicks Ende, and F8 clicks OK only when a row is active; the tooltips
    ''' set in Load name these keys. All other keys go to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Windows.Forms.Keys.F1 Then
            Return True

        ElseIf keyData = Windows.Forms.Keys.F7 Then
            btnEnde.PerformClick()
            Return True

        ElseIf keyData = Windows.Forms.Keys.F8 Then
            If ugLL.ActiveRow IsNot Nothing Then
                btnOK.Focus()
                btnOK.PerformClick()
            End If
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If

    End Function

#End Region

#Region " Methoden - Konstruktor / Destruktor "

    ''' <summary>
    ''' After InitializeComponent the allowed formats default to preview and PDF; the other Ein*
    ''' inputs keep their field defaults until an entry method is called.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        'Standard der zuzulassenden Formate
        EinWelcheAusgabeFormate.Mit_Vorschau = True
        EinWelcheAusgabeFormate.Mit_PreviewControl = False
        EinWelcheAusgabeFormate.Mit_PDF = True
        EinWelcheAusgabeFormate.Mit_XLS = False
        EinWelcheAusgabeFormate.Mit_XPS = False
        EinWelcheAusgabeFormate.Mit_TIFF = False

    End Sub

#End Region

#Region " Ereignisbehandlung "
    ''' <summary>
    ''' Builds the dialog for the mode: title, InitPGM, the cases of zero, one or many templates,
    ''' and then a vertical stack of panels whose heights are chosen here. The form height is 90
    ''' plus all panel heights: 90+128+90+35+35+40 = 418 with both extra panels, or 90+30+90+0+0+40
    ''' = 250 for a single template without extras.
    ''' </summary>
    Private Sub DRLLVorlage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim DefaultPanVorlageHeight As Integer = 128
        Dim DefaultPanKommentarHeight As Integer = 90
        Dim DefaultPanZusatzAuswHeight As Integer = 35
        Dim DefaultPanZusatzDatumHeight As Integer = 35
        Dim DefaultPanUntenHeight As Integer = 40
        Dim TopNext As Integer

        Try

            'Ausleihe Anzahl, Erster Aufkleber in Druckverwaltung positonieren
            lblErsterAufkleber.Left = lblAnzahl.Left
            ' The first-label controls are moved onto the position of the count controls, so both
            ' pairs use the same spot.
            lblErsterAufkleber.Top = lblAnzahl.Top
            uneErsterAufkleber.Left = uneAnzahl.Left
            uneErsterAufkleber.Top = uneAnzahl.Top

            'Übersetzung Laborieren (Problem mit Infragistic verweo
            Dim uebersetz As New UebersetzeInfragistics

            ' The title shows the firm with three digits, e.g. Firma 005. Only selection mode gets
            ' the context menu and loads the stored default for EinVorlagenName.
            Select Case ProgrammFunktion
                Case PGMFunktion.VorlagenAuswahl
                    Me.Text = "Firma " & Format(EinAktFirma, "000") & " : " & Me.Text & "  [1.4]"
                    ugLL.ContextMenuStrip = cmnuDefault
                    GLPGM_DRLLVorlage = New clsGLPGM_DRLLVorlage
                    GLPGM_DRLLVorlage.Lesen(EinVorlagenName)
                Case PGMFunktion.DesignerAufrufen
                    Me.Text = "Firma " & Format(EinAktFirma, "000") & " : Designer für List&Label-Vorlagen  [1.4]"
                    ugLL.ContextMenuStrip = Nothing
            End Select
            Me.Cursor = Cursors.WaitCursor

            tipFTaste.SetToolTip(btnEnde, "F7")
            tipFTaste.SetToolTip(btnOK, "F8")

            ' On failure the path result is cleared and the form closed; an instance not shown
            ' modally is also disposed.
            If InitPGM() = False Then
                ' Fehler beim Einlesen
                RueckLLPfad = ""
                Me.Close()
                If Not Me.Modal Then Me.Dispose()
                Return
            End If

            ' Row-activation events are enabled only after the grid is bound and filled.
            KeineEvents = False

            If ProgrammFunktion = PGMFunktion.VorlagenAuswahl Then
                ' No template found: a warning names the search term, and the dialog closes with
                ' Cancel.
                If dtAnzeige.Rows.Count = 0 Then
                    MessageBox.Show("Es gibt keine Vorlage für >" & EinVorlagenName & "<", Me.Name, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    Me.Close()
                    If Not Me.Modal Then Me.Dispose()
                    Return

                ElseIf dtAnzeige.Rows.Count = 1 Then
                    ' Exactly one template: its path becomes the result at once, the grid is
                    ' hidden, and the template panel shrinks to 30, so OK only confirms the
                    ' settings.
                    Nur1Satz = True

                    ' Panel Vorlage ausblenden, nur noch wichtige drunter anzeigen
                    DefaultPanVorlageHeight = 30

                    ' -------------------------------------------------------- Rückgabewerte festlegen --------------------------------
                    RueckLLPfad = dtAnzeige.Rows.Item(0).Item("PFAD").ToString
                    ' Control values outside 1..9 for copies or 1..99 for the first label fall
                    ' back to 1. They are written back so the fields show exactly what will be
                    ' returned.
                    If iBSInt(uneAnzahl.Value) >= 1 AndAlso iBSInt(uneAnzahl.Value) <= 9 Then
                        RueckAnzahl = CInt(uneAnzahl.Value)
                    Else
                        RueckAnzahl = 1
                    End If
                    If iBSInt(uneErsterAufkleber.Value) >= 1 AndAlso iBSInt(uneErsterAufkleber.Value) <= 99 Then
                        RueckErsterAufkleber = CInt(uneErsterAufkleber.Value)
                    Else
                        RueckErsterAufkleber = 1
                    End If


                    uteLLPfad.Text = RueckLLPfad
                    uneAnzahl.Value = RueckAnzahl
                    uneErsterAufkleber.Value = RueckErsterAufkleber
                    ' -----------------------------------------------------------------------------------------------------------------
                    ugLL.Visible = False

                Else
                    ' Row 0 is the most specific template after the sort. The stored default,
                    ' matched case-insensitively on UVERZ and NAME, takes over if present, and
                    ' only the first match counts.
                    ugLL.Rows(0).Activated = True
                    For Each drr As UltraWinGrid.UltraGridRow In ugLL.Rows
                        If iBSStr(drr.Cells("UVERZ").Value).ToUpper = GLPGM_DRLLVorlage.UVERZ.ToUpper AndAlso iBSStr(drr.Cells("NAME").Value).ToUpper = GLPGM_DRLLVorlage.NAME.ToUpper Then
                            drr.Activated = True
                            Exit For
                        End If
                    Next
                    ' If no stored default matches, row 0 stays active and is selected.
                    ugLL.ActiveRow.Selected = True

                    lblLLPfad.Visible = False
                    uteLLPfad.Visible = False
                End If

                'ZusatzAUswahl
                If EinMitZusatzAuswahl = True Then
                    ' A hidden extra panel also gets height 0, so the panels below it move up.
                    panZusatzAuswahl.Visible = True
                Else
                    panZusatzAuswahl.Visible = False
                    DefaultPanZusatzAuswHeight = 0
                End If

                'Zusatzdatum
                If EinMitZusatzDatum = True Then
                    panZusatzDatum.Visible = True
                Else
                    panZusatzDatum.Visible = False
                    DefaultPanZusatzDatumHeight = 0
                End If

            ElseIf ProgrammFunktion = PGMFunktion.DesignerAufrufen Then
                ' Designer mode activates the first row when any exist, and hides every control
                ' not needed for editing.
                If dtAnzeige.Rows.Count > 0 Then
                    ugLL.Rows(0).Activated = True
                    ugLL.ActiveRow.Selected = True
                End If

                panZusatzAuswahl.Visible = False
                DefaultPanZusatzAuswHeight = 0

                panZusatzDatum.Visible = False
                DefaultPanZusatzDatumHeight = 0

                lblLLPfad.Visible = False
                uteLLPfad.Visible = False

                lblAusgabeFormat.Visible = False
                uosAusgabeFormat.Visible = False
                lblAnzahl.Visible = False
                uneAnzahl.Visible = False
                lblErsterAufkleber.Visible = False
                uneErsterAufkleber.Visible = False

            End If

            ' --------------------------------------------------------- Infomationen für alle Anzeigen - 1 --------------------------------
            Me.Height = 90 + DefaultPanVorlageHeight + DefaultPanKommentarHeight + DefaultPanZusatzAuswHeight + DefaultPanZusatzDatumHeight + DefaultPanUntenHeight

            ' Each panel starts where the previous one ends, so a panel of height 0 takes no
            ' space.
            panVorlage.Height = DefaultPanVorlageHeight
            TopNext = panVorlage.Top + panVorlage.Height

            panKommentar.Top = TopNext
            panKommentar.Height = DefaultPanKommentarHeight
            TopNext = panKommentar.Top + panKommentar.Height

            panZusatzAuswahl.Top = TopNext
            panZusatzAuswahl.Height = DefaultPanZusatzAuswHeight
            TopNext = panZusatzAuswahl.Top + panZusatzAuswahl.Height

            panZusatzDatum.Top = TopNext
            panZusatzDatum.Height = DefaultPanZusatzDatumHeight
            TopNext = panZusatzDatum.Top + panZusatzDatum.Height

            panUnten.Top = TopNext
            panUnten.Height = DefaultPanUntenHeight

            'anchor
            panVorlage.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            ' Only the template panel stretches with the form; the panels below are anchored to
            ' the bottom edge, and unused extra panels keep their default anchor.
            panKommentar.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            If EinMitZusatzAuswahl = True Then
                panZusatzAuswahl.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            End If
            If EinMitZusatzDatum = True Then
                panZusatzDatum.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            End If
            panUnten.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right

        Catch ex As Exception
            Dim st As New StackTrace
            Dim CFehler As New Fehlermeldung(st, ex)
        Finally
            ' The wait cursor set above is reset whether Load succeeded or not.
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' In selection mode, collects the Rueck* results and closes with OK. In designer mode, opens
    ''' the active row's template in the designer and keeps the dialog open. Without a single
    ''' template, multiple selection or an active row, nothing happens.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        '1 Satz Signalisiert in Druckverw. alles abstellen
        Dim intLP As Integer = 0

        Try

            ' Nur1Satz needs no row because the path was set in Load; with multiple selection the
            ' check column counts, not the active row.
            If Nur1Satz Then
                ' alles ist ok
            ElseIf EinMitMehrfachAuswahl = False AndAlso ugLL.ActiveRow Is Nothing Then
                Exit Sub
            End If

            Select Case ProgrammFunktion

                Case PGMFunktion.VorlagenAuswahl
                    Try
                        If Nur1Satz = False Then
                            If EinMitMehrfachAuswahl = True Then
                                ' im Grid alle mit Kennzeichen abholen
                                For Each drr As UltraWinGrid.UltraGridRow In ugLL.Rows
                                    ' Checked rows are joined in grid order with ¿ after each
                                    ' path, so two rows give A.LST¿B.LST¿. If none is checked, the
                                    ' method returns without closing.
                                    If iBSBool(drr.Cells("XAW").Value) = True Then
                                        RueckLLPfad &= iBSStr(drr.Cells("PFAD").Value) & "¿"
                                        intLP += 1
                                    End If
                                Next
                                If RueckLLPfad = "" Then
                                    Exit Sub
                                End If
                                ' Print management is switched off, with a warning, when more than
                                ' one template is checked.
                                If intLP > 1 AndAlso uchkMitDruVerw.Checked = True Then
                                    uchkMitDruVerw.Checked = False
                                    MessageBox.Show("Bei Mehrfachauswahl wird nicht in die Druckverwaltung abegstellt.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                End If

                            Else
                                RueckLLPfad = iBSStr(ugLL.ActiveRow.Cells("PFAD").Value)
                            End If
                        End If
                        ' -------------------------------------------------------------------- Entweder Mehrfachauswahl oder Einzelauswahl --------------------------------------------

                        ' -------------------------------------------------------- Restliche Rückgabewerte festlegen --------------------------------------------
                        If iBSInt(uneAnzahl.Value) >= 1 AndAlso iBSInt(uneAnzahl.Value) <= 9 Then
                            RueckAnzahl = CInt(uneAnzahl.Value)
                        Else
                            RueckAnzahl = 1
                        End If
                        If iBSInt(uneErsterAufkleber.Value) >= 1 AndAlso iBSInt(uneErsterAufkleber.Value) <= 99 Then
                            RueckErsterAufkleber = CInt(uneErsterAufkleber.Value)
                        Else
                            RueckErsterAufkleber = 1
                        End If

                        ' Maps the list value back to the enum; empty or unknown values, including
                        ' a preview item, give Vorschau.
                        Select Case uosAusgabeFormat.Value.ToString
                            Case "XLS"
                                RueckAusgabeFormat = PGMAusgabeFormat.XLS
                            Case "PDF"
                                RueckAusgabeFormat = PGMAusgabeFormat.PDF
                            Case "XPS"
                                RueckAusgabeFormat = PGMAusgabeFormat.XPS
                            Case "TTY"
                                RueckAusgabeFormat = PGMAusgabeFormat.NadelDrucker
                            Case "TIFF"
                                RueckAusgabeFormat = PGMAusgabeFormat.TIFF
                            Case Else
                                RueckAusgabeFormat = PGMAusgabeFormat.Vorschau
                        End Select
                        RueckMitDruVerw = uchkMitDruVerw.Checked
                        ' The extra selection is taken only when enabled and set; otherwise
                        ' RueckZusatzAuswahl keeps its empty default.
                        If EinMitZusatzAuswahl AndAlso uosZusatzAuswahl.Value IsNot Nothing Then
                            RueckZusatzAuswahl = uosZusatzAuswahl.Value.ToString
                        End If
                        If EinMitZusatzDatum Then
                            RueckZusatzDatum = udteZusatzDatum.DateTime
                        End If
                        ' ---------------------------------------------------------------------------------------------------------------------------------------------------------

                        Me.DialogResult = Windows.Forms.DialogResult.OK

                        Me.Close()
                    Catch ex As Exception
                        Dim st As New StackTrace
                        Dim CFehler As New Fehlermeldung(st, ex)
                    End Try

                Case PGMFunktion.DesignerAufrufen

                    ' An empty origin makes LLDesignerAufrufen update the active row after editing
                    ' instead of adding one.
                    LLDesignerAufrufen("", ugLL.ActiveRow.Cells("PFAD").Value.ToString)

            End Select
        Catch ex As Exception
            Dim st As New StackTrace
            Dim CFehler As New Fehlermeldung(st, ex)
        End Try

    End Sub

    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click

        ' The Rueck* fields are not reset here, so DialogResult is what tells cancel from OK.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Me.Close()
    End Sub

    ''' <summary>
    ''' Keeps the comment box in step with the active row. In designer mode it also enables or
    ''' disables the edit, copy and comment buttons. It does nothing while KeineEvents is set.
    ''' </summary>
    Private Sub ugLL_AfterRowActivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ugLL.AfterRowActivate

        If KeineEvents = True Then
            Exit Sub
        End If

        If ugLL.ActiveRow IsNot Nothing Then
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
    ''' With multiple selection a double-click does nothing extra; otherwise it confirms like OK.
    ''' </summary>
    Private Sub ugLL_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles ugLL.DoubleClickRow
        '1 Satz Signalisiert in Druckverw. alles abstellen
        If EinMitMehrfachAuswahl = True Then

        ElseIf Not ugLL.ActiveRow Is Nothing Then
            btnOK.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Runs when ugLL receives its data source in InitPGM, and sets row-select behaviour, colours
    ''' and column layout. Every column starts read-only and untabbable. Then only XAW, UVERZ, NAME
    ''' and KOMMENTAR are shown, in that order; PFAD, VERZEICHNIS and REIHENFOLGE stay hidden.
    ''' </summary>
    Private Sub ugLL_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugLL.InitializeLayout

        ' ---------------------------------------------------------- Grid-Einstellungen --------------------------------------------
        Dim intColPos As Integer

        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill

        'add und delete in Grid abstellen!
        e.Layout.UseFixedHeaders = True

        e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti

        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver

        'Grid koloriern
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        ' _nothing_ clears the header colour; any other name is resolved with Color.FromName, on
        ' both layout and band level.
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
            ' Zebra1 colours normal rows and Zebra2 alternate rows; the defaults give plain rows
            ' and Gainsboro alternate rows.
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

        ' Alle Spalten auf CellButton setzen, damit Enter selektieren ausgeschaltet wird 
        For Each dgc As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            dgc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
            dgc.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
            dgc.TabStop = False

            ' XAW is visible only with multiple selection, 25 wide with an empty caption; UVERZ
            ' has no caption either.
            Select Case dgc.Key.ToString.ToUpper
                Case "XAW"
                    If EinMitMehrfachAuswahl = True Then
                        dgc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        dgc.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Edit
                        dgc.TabStop = True
                    Else
                        dgc.Hidden = True
                    End If
                    dgc.Header.Caption = ""
                    dgc.Width = 25

                    dgc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                    dgc.TabStop = True
                    dgc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                    dgc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                Case "UVERZ"
                    dgc.Header.Caption = ""
                    dgc.Width = 100
                Case "NAME"
                    dgc.Header.Caption = "List & Label - Vorlage  (." & VorlagenExtension & ")"
                    dgc.Width = 250
                Case "KOMMENTAR"
                    dgc.Header.Caption = "Kommentar"
                    ' KOMMENTAR is the last visible column, so with ExtendLastColumn its width of
                    ' 1 grows to fill the remaining space.
                    dgc.Width = 1
                Case Else
                    dgc.Hidden = True
            End Select

        Next

        '-----------------------------Spaltenanordnung

        intColPos = 0
        ' Positions 0 to 3 fix the visible order, whatever the column order of the table.
        e.Layout.Bands(0).Columns("XAW").Header.VisiblePosition = intColPos
        intColPos = intColPos + 1
        e.Layout.Bands(0).Columns("UVERZ").Header.VisiblePosition = intColPos
        intColPos = intColPos + 1
        e.Layout.Bands(0).Columns("NAME").Header.VisiblePosition = intColPos
        intColPos = intColPos + 1
        e.Layout.Bands(0).Columns("KOMMENTAR").Header.VisiblePosition = intColPos
        intColPos = intColPos + 1

        'Uebersetzung Laborieren 
        iBSTranslate.iBSTranslateGrid(ugLL)

    End Sub

    ''' <summary>
    ''' Shared handler for the new and copy buttons, told apart by control name. The file dialog
    ''' accepts a name that does not exist yet and refuses an existing file. COPY first copies the
    ''' active row's template to the new name, NEU hands over a path with no file, and both then
    ''' call LLDesignerAufrufen with NEU or COPY.
    ''' </summary>
    Private Sub btnNeuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeu.Click, btnCopy.Click
        Dim wohin As String = ""

        ' The cast expects a Button, which both buttons this handler is wired to are.
        Dim zBtnKey As Windows.Forms.Button = CType(sender, Windows.Forms.Button)

        If zBtnKey.Name.ToUpper = "BTNNEU" Then
            wohin = "NEU"
        ElseIf zBtnKey.Name.ToUpper = "BTNCOPY" Then
            wohin = "COPY"
        End If

        Dim ofdFile As New OpenFileDialog
        ' The dialog title shows the expected pattern, e.g. RECHNUNG***.LST, and the filter offers
        ' the current extension first.
        ofdFile.Title = EinVorlagenName & "***." & VorlagenExtension
        ofdFile.InitialDirectory = EinPfadLLVorlagen & "..."
        ofdFile.Filter = "List & Label-Dateien (*." & VorlagenExtension & ")|*." & VorlagenExtension & "|Alle Dateien (*.*)|*.*"
        ofdFile.AddExtension = True
        ofdFile.DefaultExt = VorlagenExtension
        ofdFile.CheckFileExists = False
        ofdFile.CheckPathExists = True

        If ofdFile.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' Because CheckFileExists is False the dialog allows new names; this check keeps NEU
            ' and COPY from overwriting an existing template.
            If My.Computer.FileSystem.FileExists(ofdFile.FileName) = True Then
                MessageBox.Show("Die ausgewählte Vorlage existiert bereits.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' The copy runs with the shell's progress and error dialogs; the designer then opens
            ' the copy, not the source.
            If wohin = "COPY" Then
                ' es wird eine Kopie angelegt
                My.Computer.FileSystem.CopyFile(ugLL.ActiveRow.Cells("PFAD").Value.ToString, ofdFile.FileName, FileIO.UIOption.AllDialogs)
            End If

            ' ---------------------------------------- designer aufrufen --------------------------
            LLDesignerAufrufen(wohin, ofdFile.FileName)

        End If

    End Sub

    ''' <summary>
    ''' Writes the comment box text into the active template file and mirrors it into the grid row.
    ''' The button is hidden in selection mode; in designer mode ugLL_AfterRowActivate disables it
    ''' when no row is active.
    ''' </summary>
    Private Sub btnKOMMENTAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKOMMENTAR.Click

        Dim strError As String = ""
        Dim LLKomment As New LLKommentar

        'klkomment schreiben
        LLKomment.SchreibeKommentar(ugLL.ActiveRow.Cells("PFAD").Value.ToString, EinLicensingInfo, uteKOMMENTAR.Text, strError)

        'Kommentar komplett in Griduebertragen
        ugLL.ActiveRow.Cells("KOMMENTAR").Value = uteKOMMENTAR.Text

        'actualisieren
        Me.ugLL.PerformAction(UltraWinGrid.UltraGridAction.CommitRow)

    End Sub

    ''' <summary>
    ''' Selecting all text on focus lets typing replace the old comment.
    ''' </summary>
    Private Sub uteKOMMENTAR_Enter(sender As Object, e As EventArgs) Handles uteKOMMENTAR.Enter
        uteKOMMENTAR.SelectAll()
    End Sub

    ''' <summary>
    ''' Right-click activates and selects the data row under the pointer, so the context menu works
    ''' on that row; empty and summary rows are ignored.
    ''' </summary>
    Private Sub ugLL_MouseDown(sender As Object, e As MouseEventArgs) Handles ugLL.MouseDown
        Try
            If e.Button = MouseButtons.Right Then
                Dim ui As Infragistics.Win.UIElement = ugLL.DisplayLayout.UIElement.ElementFromPoint(New System.Drawing.Point(e.X, e.Y))
                If ui IsNot Nothing Then
                    Dim r As Infragistics.Win.UltraWinGrid.UltraGridRow = TryCast(ui.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow), True),
                                                                                  Infragistics.Win.UltraWinGrid.UltraGridRow)
                    If r IsNot Nothing AndAlso Not r.IsEmptyRow AndAlso Not r.IsSummaryRow Then
                        r.Activated = True
                        r.Selected = True
                    End If
                End If
            End If

        Catch ex As Exception
            Dim st As New StackTrace
            Dim CFehler As New Fehlermeldung(st, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Setting a default is offered only for templates from the STANDARD or FA000 folders.
    ''' </summary>
    Private Sub cmnuDefault_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmnuDefault.Opening
        Try
            If ugLL.ActiveRow IsNot Nothing AndAlso
                (iBSStr(ugLL.ActiveRow.Cells("UVERZ").Value).ToUpper = "STANDARD" OrElse
                iBSStr(ugLL.ActiveRow.Cells("UVERZ").Value).ToUpper = "FA000") Then
                tsmiDefaultVorlage.Enabled = True
            Else
                tsmiDefaultVorlage.Enabled = False
            End If
        Catch ex As Exception
            Dim st As New StackTrace
            Dim CFehler As New Fehlermeldung(st, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Stores the active row's UVERZ and NAME as the default; Load uses them next time to preselect
    ''' that row.
    ''' </summary>
    Private Sub tsmiDefaultVorlage_Click(sender As Object, e As EventArgs) Handles tsmiDefaultVorlage.Click
        Try
            If ugLL.ActiveRow Is Nothing Then
                Exit Sub
            End If

            GLPGM_DRLLVorlage.UVERZ = iBSStr(ugLL.ActiveRow.Cells("UVERZ").Value)
            GLPGM_DRLLVorlage.NAME = iBSStr(ugLL.ActiveRow.Cells("NAME").Value)

            GLPGM_DRLLVorlage.Speichern()

        Catch ex As Exception
            Dim st As New StackTrace
            Dim CFehler As New Fehlermeldung(st, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the GLEINSTELL rows for firm 0, IDENT LLVORLAGE, the upper-cased EinVorlagenName and
    ''' the current user; the open grid is not changed. The statement uses positional ? markers, so
    ''' the parameters must be added in the order FIRMA, IDENT, PROGRAMM, BENUTZER; their names do
    ''' not bind them.
    ''' </summary>
    Private Sub tsmiDefaultEntfernen_Click(sender As Object, e As EventArgs) Handles tsmiDefaultEntfernen.Click

        Dim cnn As OdbcConnection = Nothing
        Dim cmd As OdbcCommand = Nothing

        Try
            cnn = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            cnn.Open()
            cmd = New OdbcCommand
            cmd.Connection = cnn

            'eintrag suchen
            cmd.CommandText = "DELETE FROM GLEINSTELL" &
                              " WHERE FIRMA = ?" &
                              "   AND IDENT = ?" &
                              "   AND PROGRAMM = ?" &
                              "   AND BENUTZER = ?"

            cmd.Parameters.Add("FIRMA", OdbcType.Char).Value = 0
            cmd.Parameters.Add("IDENT", OdbcType.VarChar).Value = "LLVORLAGE"
            cmd.Parameters.Add("PROGRAMM", OdbcType.VarChar).Value = EinVorlagenName.ToUpper
            cmd.Parameters.Add("BENUTZER", OdbcType.VarChar).Value = iBSVariable.GLDLLVar.Benutzer

            cmd.ExecuteNonQuery()

        Catch ex As Exception
            Dim st As New StackTrace
            Dim CFehler As New Fehlermeldung(st, ex)
        Finally
            ' Command and connection are disposed even on error, and the connection is closed
            ' first if it is still open.
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If

            If cnn IsNot Nothing Then
                If cnn.State <> ConnectionState.Closed Then
                    cnn.Close()
                End If
                cnn.Dispose()
            End If
        End Try

    End Sub

#End Region

End Class
