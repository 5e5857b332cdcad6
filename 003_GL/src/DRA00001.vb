' Lists the spool-file header records of the current firm and procedure for a chosen date range,
' and lets the user open, print, export, delete, reassign and drag the spool files behind them.
' Load opens the shared ODBC connection, and InitPGM reads the display parameters before calling
' LesenDRKOPF. LesenDRKOPF fills dtDRKOPF, adds columns computed from the files under
' PfadDruckDir\FAnnn, and binds the table to the grid, which fires InitializeLayout.
' btnAnzeigen_Click sends the active row by its F_TYP to an Excel path, a List & Label path, an
' XLS call or a viewer dialog. Two fields carry state between handlers: LLVorlageAusDruckkopf is
' set by a context-menu item and consumed once by DruckenMitLL, and dragBoxFromMouseDown is armed
' on MouseDown, read on MouseMove and cleared on MouseUp.
Option Strict On
Option Explicit On

Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports CYLARIA.ENTW.IBS
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Shared
Imports System.Windows.Forms
Imports Infragistics.Win

Imports combit.Reporting
Imports Infragistics.Win.UltraWinTabControl

Partial Public Class DRA00001
    Inherits iBSForm

#Region "Felder"

    ''' <summary>
    ''' Opened in Load and closed in FormClosing. The header query, the delete, the template lookup
    ''' and the user-reassignment update all run on this connection, so it must already be open when
    ''' InitPGM first calls LesenDRKOPF.
    ''' </summary>
    Private cnnPGMDBIBS As New Data.Odbc.OdbcConnection

    ''' <summary>
    ''' Its SelectCommand is replaced on every LesenDRKOPF call. Inside that method a local command
    ''' variable has the same name, so the method reaches this field only through Me.
    ''' </summary>
    Private daDRKOPF As New Data.Odbc.OdbcDataAdapter
    ''' <summary>
    ''' Bound once as the grid's data source. Each refresh clears its rows and refills them in
    ''' place. The computed columns GROESSE, FEHLER, SONSTIGE, PDF and PFAD_OHNE_ERWEITERUNG are
    ''' added only on the first fill.
    ''' </summary>
    Private dtDRKOPF As New Data.DataTable

    ''' <summary>
    ''' Starts as True and is set to False as the last step of Load, after initialisation and
    ''' translation have finished.
    ''' </summary>
    Private KeineEvents As Boolean = True
    ''' <summary>
    ''' Holds the display options: MitSekunden controls the seconds in the time formats, and Groesse
    ''' controls whether the size column is visible. InitializeLayout reads it, so InitPGM must load
    ''' it before LesenDRKOPF first binds the grid, or that handler would hit a Nothing reference.
    ''' </summary>
    Private PAR_DRA00001 As clsParameterDRA00001 = Nothing

    Private dsPGM As New DataSet

    ''' <summary>
    ''' btnAnzeigen_Click creates a new DataSet here before each output, and DruckenMitLL fills it
    ''' from the spool XML. DruckenMitLL therefore depends on being called only after
    ''' btnAnzeigen_Click has created this field.
    ''' </summary>
    Private LLdsDruck As DataSet

    ''' <summary>
    ''' Hands a template over once, from tsmiLLVorlageDa_Click to DruckenMitLL. It holds either the
    ''' stored template text or the marker "aus-datei". DruckenMitLL copies and empties it, and
    ''' AfterRowActivate also empties it, so the template is never applied to a different row or a
    ''' later output.
    ''' </summary>
    Private LLVorlageAusDruckkopf As String = ""

    ''' <summary>
    ''' Rectangle.Empty means no drag is armed. MouseDown sets it to a box of the system drag size,
    ''' centred on the press point. MouseMove starts the drag only after the pointer leaves this
    ''' box.
    ''' </summary>
    Private dragBoxFromMouseDown As Rectangle = Rectangle.Empty

#End Region

#Region "Designer aufrufen"
    ''' <summary>
    ''' Opens the template designer for the active row's spool file. It reads the .L XML with its
    ''' inline schema and checks four extended properties: LLDataMember, LLAutoProjectType,
    ''' LLAutoMasterMode and LLAuswahlVorlage. A missing or invalid entry shows a message and
    ''' returns before any dialog appears. Callers must make sure an active row with a positive SPNR
    ''' exists, as tsmiLL_Click does.
    ''' </summary>
    Private Sub DesignerAufrufen()

        Dim myLL As New combit.Reporting.ListLabel

        Dim dsDaten As New DataSet
        ' Spool files are named <PfadDruckDir>\FA<firm as 3 digits>\<VERFAHREN><SPNR as 4 digits>.
        ' For example, PfadDruckDir "D:\Druck", Firma 7, VERFAHREN "GE" and SPNR 42 give
        ' "D:\Druck\FA007\GE0042.L". The same pattern is built again in several other methods of
        ' this form.
        Dim drucklistenPfad As String =
                iBSVariable.GLDLLVar.PfadDruckDir & "\FA" & iBSVariable.GLDLLVar.Firma.ToString("000") & "\" _
                & iBSVariable.GLDLLVar.VERFAHREN & iBSInt(ugAnzeige.ActiveRow.Cells("SPNR").Value).ToString("0000") & ".L"

        Try
            ' XmlReadMode.ReadSchema takes the table structure and the DataSet's
            ' ExtendedProperties from the file itself, so the checks below depend on the writer of
            ' the spool file storing them there.
            dsDaten.ReadXml(drucklistenPfad, XmlReadMode.ReadSchema)
        Catch ex As Exception
            MessageBox.Show("XML-Datei kann nicht gelesen werden: " & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        Dim LLDataMember As String = ""
        Try
            ' A missing key makes the indexer return Nothing, and ToString on Nothing throws a
            ' NullReferenceException. The Catch then reports the entry as missing, so the same Try
            ' covers both "absent" and "unreadable".
            LLDataMember = dsDaten.ExtendedProperties("LLDataMember").ToString
        Catch ex As Exception
            MessageBox.Show("Eintrag LLDataMember fehlt: " & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        Dim LLAutoProjectType As String = ""
        Try
            LLAutoProjectType = dsDaten.ExtendedProperties("LLAutoProjectType").ToString
            ' The comparison ignores case because of ToUpper. Only LIST and LABEL pass; the empty
            ' Case branches simply accept them, and any other value aborts.
            Select Case LLAutoProjectType.ToUpper
                Case ("LIST")
                Case ("LABEL")
                Case Else
                    MessageBox.Show("Unbekannter Projekttyp", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
            End Select
        Catch ex As Exception
            MessageBox.Show("Eintrag LLAutoProjectType fehlt: " & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        Dim LLAutoMasterMode As String = ""
        Try
            LLAutoMasterMode = dsDaten.ExtendedProperties("LLAutoMasterMode").ToString
            ' Same pattern as the project type: only ASVARIABLES or ASFIELDS, in any letter case,
            ' are accepted.
            Select Case LLAutoMasterMode.ToUpper
                Case ("ASVARIABLES")
                Case ("ASFIELDS")
                Case Else
                    MessageBox.Show("Unbekannter MasterMode", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
            End Select
        Catch ex As Exception
            MessageBox.Show("Eintrag LLAutoMasterMode fehlt: " & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        Dim LLAuswahlVorlage As String = ""
        Try
            LLAuswahlVorlage = dsDaten.ExtendedProperties("LLAuswahlVorlage").ToString
            ' A name made only of blanks counts as missing, because Trim turns it into an empty
            ' string.
            If LLAuswahlVorlage.Trim = "" Then
                MessageBox.Show("Vorlagenname fehlt", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show("Eintrag LLAuswahlVorlage fehlt: " & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try


        Try
            ' Replaces the instance created at the declaration. If creating it or assigning the
            ' licence fails, the instance is disposed and the designer is not opened.
            myLL = New combit.Reporting.ListLabel
            myLL.LicensingInfo = iBSVariable.GLDLLVar.LL_LicensingInfo
        Catch ex As Exception
            MessageBox.Show("Fehler beim Erzeugen des Drucks: " & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            myLL.Dispose()
            Exit Sub
        End Try


        myLL.CompressStorage = True


        myLL.DataSource = dsDaten
        myLL.DataMember = LLDataMember

        ' Both values were checked above, so exactly one branch of each Select sets the enum
        ' property.
        Select Case LLAutoMasterMode.ToUpper
            Case ("ASVARIABLES") : myLL.AutoMasterMode = combit.Reporting.LlAutoMasterMode.AsVariables
            Case ("ASFIELDS") : myLL.AutoMasterMode = combit.Reporting.LlAutoMasterMode.AsFields
        End Select
        myLL.AutoDialogTitle = "Vorlagen-Name: BBVB0010..."

        Select Case LLAutoProjectType.ToUpper
            Case ("LIST") : myLL.AutoProjectType = combit.Reporting.LlProject.List
            Case ("LABEL") : myLL.AutoProjectType = combit.Reporting.LlProject.Label
            Case Else
        End Select

        myLL.AutoProjectFile = iBSVariable.GLDLLVar.PfadLLVorlagen
        Dim LLVorlage As New DRLLVorlage
        ' The designer dialog gets the licence, the template folder, the procedure, the firm, the
        ' chosen template name and the loaded data with its data member. The project type and
        ' master mode passed here are fixed at List and AsVariables. ShowDialog is modal, so
        ' disposing the dialog and the ListLabel instance afterwards happens only after the user
        ' closes it.
        LLVorlage.DesignerAufrufen(iBSVariable.GLDLLVar.LL_LicensingInfo,
            iBSVariable.GLDLLVar.PfadLLVorlagen, iBSVariable.GLDLLVar.VERFAHREN,
            iBSVariable.GLDLLVar.Firma,
            0,
            LLAuswahlVorlage,
            dsDaten,
            LLDataMember,
            combit.Reporting.LlProject.List, combit.Reporting.LlAutoMasterMode.AsVariables)
        LLVorlage.ShowDialog()
        LLVorlage.Dispose()
        myLL.Dispose()
    End Sub

#End Region

    Private Sub DRA00001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Only a non-modal form shown from the menu program is moved to StartPosX/StartPosY. A
        ' modal form keeps its default position.
        If Me.Modal Then
        Else
            If iBSVariable.GLDLLVar.MitMenueProgramm Then
                Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
            End If
        End If

        Me.Text = Me.Text & " [1.0]"

        '*** ToolTips Funktionstasten
        tipFTaste.SetToolTip(btnAktualisieren, "F5")
        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnAnzeigen, "F8")

        '*** Connection String initialisieren
        cnnPGMDBIBS.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
        ' The connection is opened before InitPGM because InitPGM reads data through it at once.
        ' Load has no Try, so a failed Open stops the rest of the loading.
        cnnPGMDBIBS.Open()

        '*** PGM Init
        InitPGM()

        iBSTranslate.iBSTranslateControl(Me)

        ' Set last, after InitPGM and translation have run, as the end of initialisation.
        KeineEvents = False

    End Sub

    Private Sub DRA00001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Notifies the caller through the myPGMEnde delegate with the form's name before the
        ' connection is closed. When no delegate was assigned, the notification is skipped.
        If myPGMEnde IsNot Nothing Then
            myPGMEnde.Invoke(Me.Name)
        End If
        cnnPGMDBIBS.Close()
    End Sub

    Private Sub DRA00001_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' A minimised form is hidden instead of staying in the taskbar.
        If Me.WindowState = FormWindowState.Minimized Then
            Me.Hide()
        End If
    End Sub

#Region "ToolStrip"


    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        Me.Close()
    End Sub

    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    Private Sub tsbEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEnde.Click
        btnEnde.PerformClick()
    End Sub

    Private Sub tsbEnde_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbEnde.MouseEnter
        tsbEnde.ToolTipText = Me.btnEnde.Text
    End Sub

    Private Sub tsmiFZHilfe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiFZHilfe.Click
        ' Sends a simulated F1 to the form, which ProcessDialogKey turns into the help call.
        SendKeys.Send("{F1}")
    End Sub

#End Region

#Region "Drucken"
    ''' <summary>
    ''' Main output command. It checks the active row, picks which spool file to use, confirms that
    ''' the file exists, and then chooses by F_TYP: "E" goes to DruckenMitExcel, "L" to
    ''' DruckenMitLL, "O" to the XLS call with a template, and any other type opens the DRA00002
    ''' viewer. Any exception is passed to Fehlermeldung.
    ''' </summary>
    Private Sub btnAnzeigen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnzeigen.Click

        Try

            ' Returns silently when no row is active, when SPNR is blank, or when SPNR is not
            ' positive. No file name can be built without a positive SPNR.
            If ugAnzeige.ActiveRow Is Nothing Then Exit Sub
            If ugAnzeige.ActiveRow.Cells("SPNR").Value.ToString = "" Then Exit Sub
            If iBSInt(ugAnzeige.ActiveRow.Cells("SPNR").Value) <= 0 Then Exit Sub


            ' A new DataSet for each output, so ReadXml in DruckenMitLL never merges into the
            ' tables of an earlier output.
            LLdsDruck = New DataSet

            '*** Name der Druckdatei
            Dim DruPfadNamOhneSuffix As String = iBSVariable.GLDLLVar.PfadDruckDir _
                & "\FA" & iBSVariable.GLDLLVar.Firma.ToString("000") & "\" _
                & iBSVariable.GLDLLVar.VERFAHREN _
                & iBSInt(ugAnzeige.ActiveRow.Cells("SPNR").Value).ToString("0000")

            '*** Druckdatei auswählen
            Dim DruPfadName As String

            ' LesenDRKOPF writes "ja" into FEHLER or SONSTIGE when files with other extensions
            ' share this base name. If neither flag is set, the .L file is used directly.
            ' Otherwise DRA00001AW lets the user pick the extension, and cancelling ends the
            ' output.
            If ugAnzeige.ActiveRow.Cells("FEHLER").Value.ToString.Trim = "" _
                AndAlso ugAnzeige.ActiveRow.Cells("SONSTIGE").Value.ToString.Trim = "" Then
                DruPfadName = DruPfadNamOhneSuffix & ".L"
            Else
                Dim DRA00001AW As New DRA00001AW
                DRA00001AW.EinPfadnameOhneErweiterung = DruPfadNamOhneSuffix
                Dim theDialogResult As DialogResult = DRA00001AW.ShowDialog()
                If theDialogResult = Windows.Forms.DialogResult.OK Then
                    DruPfadName = DruPfadNamOhneSuffix & DRA00001AW.RausErweiterung
                Else
                    Exit Sub
                End If

            End If

            ' Checked after the choice, because the chosen extension or the .L file may be gone,
            ' or the list may be out of date.
            If Not My.Computer.FileSystem.FileExists(DruPfadName) Then
                MessageBox.Show("Die Druckdatei " & DruPfadName & " ist nicht vorhanden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            If ugAnzeige.ActiveRow.Cells("F_TYP").Value.ToString = "E" Then
                DruckenMitExcel(DruPfadName)
                Exit Sub
            End If

            If ugAnzeige.ActiveRow.Cells("F_TYP").Value.ToString = "L" Then
                DruckenMitLL(DruPfadName)
                Exit Sub
            End If
            If ugAnzeige.ActiveRow.Cells("F_TYP").Value.ToString = "O" Then
                Dim XLS_Aufrufe As New XLS_Aufrufe
                ' For type "O" the template is <PfadXLSVorlagen>\FA<firm>\<BEZNR without trailing
                ' blanks>.XLS. For example, BEZNR "ABC" for firm 7 gives "...\FA007\ABC.XLS".
                XLS_Aufrufe.DRA00001(DruPfadName,
                                iBSVariable.GLDLLVar.PfadXLSVorlagen & "\FA" & iBSVariable.GLDLLVar.Firma.ToString("000") & "\" _
                                & ugAnzeige.ActiveRow.Cells("BEZNR").Value.ToString.TrimEnd & ".XLS")
                XLS_Aufrufe.Dispose()
                Exit Sub
            End If

            ' Fallback for every other F_TYP: the viewer dialog gets the spool path and is closed
            ' and disposed when the user returns.
            Dim DRA00002 As New DRA00002
            DRA00002.EinPfadXMLDruck = DruPfadName
            DRA00002.ShowDialog()
            DRA00002.Close()
            DRA00002.Dispose()
        Catch ex As Exception
            Dim myStackTrace As New StackTrace
            Dim myFehlerbehandlung As New Fehlermeldung(myStackTrace, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Sets the output options that fit the row's type. Type "L" enables all five buttons and moves
    ''' an XLS choice back to preview. Types "E" and "O" force XLS and disable the rest. Every other
    ''' type allows only preview. radTIFF and radPreviewControl are not changed here. The pending
    ''' header template is cleared because it belonged to the previous row.
    ''' </summary>
    Private Sub ugAnzeige_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ugAnzeige.AfterRowActivate
        LLVorlageAusDruckkopf = ""
        If ugAnzeige.ActiveRow.Cells("F_TYP").Value.ToString.Trim = "L" Then
            If radXLS.Checked Then
                radVorschau.Checked = True
            End If
            radVorschau.Enabled = True
            radPDF.Enabled = True
            radDrucker.Enabled = True
            radXPS.Enabled = True
            radXLS.Enabled = True
        ElseIf ugAnzeige.ActiveRow.Cells("F_TYP").Value.ToString.Trim = "E" _
            OrElse ugAnzeige.ActiveRow.Cells("F_TYP").Value.ToString.Trim = "O" Then
            radXLS.Checked = True
            radVorschau.Enabled = False
            radPDF.Enabled = False
            radDrucker.Enabled = False
            radXPS.Enabled = False
            radXLS.Enabled = True
        Else
            radVorschau.Checked = True
            radVorschau.Enabled = True
            radPDF.Enabled = False
            radDrucker.Enabled = False
            radXPS.Enabled = False
            radXLS.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Excel output. It builds a template name, lets DRXLSVorlage choose the template file, then
    ''' passes the chosen template path, the spool path and False to the XLS_Aufrufe constructor,
    ''' which does the work.
    ''' </summary>
    Private Sub DruckenMitExcel(ByVal ue_DruPfad As String)
        Try
            Dim DRXLSVorlage As DRXLSVorlage

            Dim rueckPfad As String = ""

            Dim ueVorlagenName As String = ""
            ' With FORMULAR_L set, the name is BEZNR_FORMULAR_L; for example "ABC" and "X1" give
            ' "ABC_X1". Without it, the name is BEZNR alone.
            If Not ugAnzeige.ActiveRow.Cells("FORMULAR_L").Value.ToString.Trim = "" Then
                ueVorlagenName = ugAnzeige.ActiveRow.Cells("BEZNR").Value.ToString.Trim & "_" & ugAnzeige.ActiveRow.Cells("FORMULAR_L").Value.ToString.Trim
            Else
                ueVorlagenName = ugAnzeige.ActiveRow.Cells("BEZNR").Value.ToString.Trim
            End If
            DRXLSVorlage = New DRXLSVorlage
            DRXLSVorlage.VorlagenAuswahl(iBSVariable.GLDLLVar.PfadLLVorlagen,
                                     iBSVariable.GLDLLVar.VERFAHREN,
                                     iBSVariable.GLDLLVar.Firma,
                                     0,
                                     ueVorlagenName)

            ' The dialog is disposed on both branches. Cancelling returns before any Excel call is
            ' made.
            If DRXLSVorlage.ShowDialog = Windows.Forms.DialogResult.OK Then
                rueckPfad = DRXLSVorlage.RueckPfad
                DRXLSVorlage.Dispose()
            Else
                DRXLSVorlage.Dispose()
                Exit Sub
            End If

            Dim XLS_Aufrufe As New XLS_Aufrufe(rueckPfad, ue_DruPfad, False)
            XLS_Aufrufe.Dispose()

        Catch ex As Exception
            Dim myStackTrace As New StackTrace
            Dim myFehlerbehandlung As New Fehlermeldung(myStackTrace, ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' List &amp; Label output. It loads the spool XML into LLdsDruck and maps its project type and
    ''' master mode. It then finds the template path from the header template, the LLFormular entry
    ''' or a selection dialog, maps the output radio buttons to an LLAufruf format, and calls
    ''' Starten.
    ''' </summary>
    Private Sub DruckenMitLL(ByVal ue_DruPfad As String)

        Dim ProjektArt As combit.Reporting.LlProject = combit.Reporting.LlProject.List
        Dim LLMasterMode As combit.Reporting.LlAutoMasterMode = combit.Reporting.LlAutoMasterMode.None
        Dim sw As StreamWriter = Nothing

        ' Copied and emptied before any work, so the header template applies only to this one
        ' call, even if reading the file fails.
        Dim ueKopfLLVorlage As String = LLVorlageAusDruckkopf
        LLVorlageAusDruckkopf = ""


        Try

            'Drucken / Verarbeiten
            LLdsDruck.ReadXml(ue_DruPfad, XmlReadMode.ReadSchema)
        Catch ex As Exception
            MessageBox.Show("Druckdatei kann nicht gelesen werden. [" & ex.Message & "]", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' Recognises "list" and "label" in any case. Any other value shows a message, and the
        ' default List is kept. The master mode below follows the same pattern, with the default
        ' None.
        If CType(LLdsDruck.ExtendedProperties("LLAutoProjectType").ToString.ToLower, String) = "list" Then
            ProjektArt = combit.Reporting.LlProject.List
        ElseIf CType(LLdsDruck.ExtendedProperties("LLAutoProjectType").ToString.ToLower, String) = "label" Then
            ProjektArt = combit.Reporting.LlProject.Label
        Else
            MessageBox.Show("Falsche LLProjektArt")
        End If

        If CType(LLdsDruck.ExtendedProperties("LLAutoMasterMode").ToString.ToLower, String) = "asvariables" Then
            LLMasterMode = combit.Reporting.LlAutoMasterMode.AsVariables
        ElseIf CType(LLdsDruck.ExtendedProperties("LLAutoMasterMode").ToString.ToLower, String) = "asfields" Then
            LLMasterMode = combit.Reporting.LlAutoMasterMode.AsFields
        Else
            MessageBox.Show("Falscher LLAutoMasterMode")
        End If

        Try

            Dim LLPfadName As String
            LLPfadName = ""

            '*** die ausgedruckte LL-Vorlage suchen: XML-Infokopf
            If Not ueKopfLLVorlage = "" Then
                If ueKopfLLVorlage = "aus-datei" Then
                    '*** jetzt ist die LL-Vorlage in der tabelle LLVorlage zu finden
                    If LLdsDruck.Tables.Contains("LLVorlage") AndAlso LLdsDruck.Tables("LLVorlage").Rows.Count = 1 Then
                        ueKopfLLVorlage = iBSStr(LLdsDruck.Tables("LLVorlage").Rows(0).Item("InhaltVorlage"))
                    End If
                End If
                ' GetTempFileName creates an empty .tmp file, which is deleted. Its unique base
                ' name is then reused with the .LST extension in the temp folder. The template
                ' text is written there using the system default ANSI encoding.
                LLPfadName = My.Computer.FileSystem.GetTempFileName
                System.IO.File.Delete(LLPfadName)
                LLPfadName = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & Path.GetFileNameWithoutExtension(LLPfadName) & ".LST"

                sw = New StreamWriter(LLPfadName, False, System.Text.Encoding.Default)
                sw.Write(ueKopfLLVorlage)
                sw.Close()
            Else


                ' The LLFormular entry gives a file in the Standard subfolder of the template
                ' folder. When LLAuswahlVorlage is also present, the dialog's choice replaces that
                ' path. With neither entry, the path stays empty.
                If LLdsDruck.ExtendedProperties.Contains("LLFormular") Then
                    LLPfadName = iBSVariable.GLDLLVar.PfadLLVorlagen & "\Standard\" & LLdsDruck.ExtendedProperties("LLFormular").ToString
                End If

                If LLdsDruck.ExtendedProperties.Contains("LLAuswahlVorlage") Then
                    '*** benötigt wird das entsprechende LL-Dokument
                    Dim DRLLVorlage As New DRLLVorlage
                    Dim AusgabeFormateStruct As DRLLVorlage.structWelcheAusgabeformate
                    ' Exactly one flag is set to True, matching the checked output option, and the
                    ' dialog uses these flags. radDrucker has no branch of its own, so it falls
                    ' into the Else branch, which offers preview only.
                    If radPreviewControl.Checked Then
                        AusgabeFormateStruct.Mit_Vorschau = True
                        AusgabeFormateStruct.Mit_PreviewControl = True
                        AusgabeFormateStruct.Mit_PDF = False
                        AusgabeFormateStruct.Mit_XLS = False
                        AusgabeFormateStruct.Mit_XPS = False
                        AusgabeFormateStruct.Mit_TIFF = False
                    ElseIf radPDF.Checked Then
                        AusgabeFormateStruct.Mit_Vorschau = False
                        AusgabeFormateStruct.Mit_PreviewControl = False
                        AusgabeFormateStruct.Mit_PDF = True
                        AusgabeFormateStruct.Mit_XLS = False
                        AusgabeFormateStruct.Mit_XPS = False
                        AusgabeFormateStruct.Mit_TIFF = False
                    ElseIf radXLS.Checked Then
                        AusgabeFormateStruct.Mit_Vorschau = False
                        AusgabeFormateStruct.Mit_PreviewControl = False
                        AusgabeFormateStruct.Mit_PDF = False
                        AusgabeFormateStruct.Mit_XLS = True
                        AusgabeFormateStruct.Mit_XPS = False
                        AusgabeFormateStruct.Mit_TIFF = False
                    ElseIf radXPS.Checked Then
                        AusgabeFormateStruct.Mit_Vorschau = False
                        AusgabeFormateStruct.Mit_PreviewControl = False
                        AusgabeFormateStruct.Mit_PDF = False
                        AusgabeFormateStruct.Mit_XLS = False
                        AusgabeFormateStruct.Mit_XPS = True
                        AusgabeFormateStruct.Mit_TIFF = False
                    ElseIf radTIFF.Checked Then
                        AusgabeFormateStruct.Mit_Vorschau = False
                        AusgabeFormateStruct.Mit_PreviewControl = False
                        AusgabeFormateStruct.Mit_PDF = False
                        AusgabeFormateStruct.Mit_XLS = False
                        AusgabeFormateStruct.Mit_XPS = False
                        AusgabeFormateStruct.Mit_TIFF = True
                    Else
                        AusgabeFormateStruct.Mit_Vorschau = True
                        AusgabeFormateStruct.Mit_PreviewControl = False
                        AusgabeFormateStruct.Mit_PDF = False
                        AusgabeFormateStruct.Mit_XLS = False
                        AusgabeFormateStruct.Mit_XPS = False
                        AusgabeFormateStruct.Mit_TIFF = False
                    End If

                    ' Opens the template selection for the entry's base name, with the given
                    ' project type and Vorschau as the program's output format. OK returns the
                    ' chosen file path; cancelling ends the method before anything is printed.
                    DRLLVorlage.VorlagenAuswahl(iBSVariable.GLDLLVar.LL_LicensingInfo,
                                            iBSVariable.GLDLLVar.PfadLLVorlagen,
                                            iBSVariable.GLDLLVar.VERFAHREN,
                                            iBSVariable.GLDLLVar.Firma,
                                            0,
                                            LLdsDruck.ExtendedProperties("LLAuswahlVorlage").ToString,
                                            ProjektArt,
                                            DRLLVorlage.PGMAusgabeFormat.Vorschau)
                    DRLLVorlage.WelcheAusgabeFormate(AusgabeFormateStruct)
                    If DRLLVorlage.ShowDialog = Windows.Forms.DialogResult.OK Then
                        LLPfadName = DRLLVorlage.RueckLLPfad
                        DRLLVorlage.Dispose()
                    Else
                        DRLLVorlage.Dispose()
                        Exit Sub
                    End If


                End If
            End If
            Dim LLAufruf As New LLAufruf

            Dim theLLAusgabe As LLAufruf.CLSAusgabeFormat
            ' Maps the checked option to the LLAufruf output format. When none of the listed
            ' options is checked, the output falls back to Vorschau.
            If radPDF.Checked Then
                theLLAusgabe = LLAufruf.CLSAusgabeFormat.PDF
            ElseIf radDrucker.Checked Then
                theLLAusgabe = LLAufruf.CLSAusgabeFormat.DruckerAuswahlDialog
            ElseIf radXLS.Checked Then
                theLLAusgabe = LLAufruf.CLSAusgabeFormat.XLS
            ElseIf radXPS.Checked Then
                theLLAusgabe = LLAufruf.CLSAusgabeFormat.XPS
            ElseIf radTIFF.Checked Then
                theLLAusgabe = LLAufruf.CLSAusgabeFormat.TIFF
            ElseIf radPreviewControl.Checked Then
                theLLAusgabe = LLAufruf.CLSAusgabeFormat.PreviewControl
            Else
                theLLAusgabe = LLAufruf.CLSAusgabeFormat.Vorschau
            End If

            ' Starts the output with the user, the template path, the loaded data and the data
            ' member named in the spool file. A missing LLDataMember entry throws here, and the
            ' error goes to Fehlermeldung.
            LLAufruf.Starten(iBSVariable.GLDLLVar.LL_LicensingInfo,
                    iBSVariable.GLDLLVar.Benutzer,
                    LLPfadName,
                    LLdsDruck,
                    CType(LLdsDruck.ExtendedProperties("LLDataMember").ToString, String),
                    ProjektArt,
                    LLMasterMode,
                    theLLAusgabe,
                    "")

        Catch ex As Exception
            Dim myStackTrace As New StackTrace
            Dim myFehlerbehandlung As New Fehlermeldung(myStackTrace, ex, False, "")
        Finally
            ' Finally disposes the template writer even when writing failed before Close was
            ' reached.
            If sw IsNot Nothing Then
                sw.Dispose()
                sw = Nothing
            End If
        End Try
    End Sub

#End Region

#Region "Initialisieren des Progammes"
    ''' <summary>
    ''' Sets up the grid's layout store, the default date range and the output choice, loads the
    ''' parameters, reads the list, and shows or hides the special menu items.
    ''' </summary>
    Private Sub InitPGM()
        Try

            '*** Layout der Spalten wiederherstellen
            ugAnzeige.iBSFirma = 0
            ugAnzeige.iBSBenutzer = iBSVariable.GLDLLVar.Benutzer
            ugAnzeige.iBSProgramm = "DRA00001"
            ugAnzeige.iBSConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS

            ' Default range: the last ten days up to today. Both ends are dates without a time;
            ' LesenDRKOPF widens the end to include the whole last day.
            udteAnzeigenVon.DateTime = Now.AddDays(-10).Date
            udteAnzeigenBis.DateTime = Now.Date
            If iBSVariable.GLDLLVar.VoreinPDF Then
                radPDF.Checked = True
            End If
            ' Read before LesenDRKOPF because binding the grid fires InitializeLayout, which reads
            ' these parameters.
            PAR_DRA00001 = New clsParameterDRA00001
            PAR_DRA00001.Lesen()

            LesenDRKOPF()

            ' LesenDRKOPF already activates the last row; this repeats it after the list has been
            ' read.
            If ugAnzeige.Rows.Count > 0 Then
                ugAnzeige.Rows(ugAnzeige.Rows.Count - 1).Selected = True
                ugAnzeige.Rows(ugAnzeige.Rows.Count - 1).Activated = True
            End If

            ' Administrators and two specific customer codes keep the special menu. Of these, only
            ' one customer code also gets the multi-select items. Everyone else has the special
            ' menu hidden completely.
            If iBSVariable.GLDLLVar.Administrator = True OrElse iBSVariable.GLDLLVar.KundenKuerzel = "VELRENIX" OrElse iBSVariable.GLDLLVar.KundenKuerzel = "BELLEFEN" Then
                If iBSVariable.GLDLLVar.KundenKuerzel = "BELLEFEN" Then
                    tssMehrfachAuswahl.Visible = True
                    tsmiMehrfachAuswahl.Visible = True
                Else
                    tssMehrfachAuswahl.Visible = False
                    tsmiMehrfachAuswahl.Visible = False
                End If
            Else
                tsmiSonder.Visible = False
            End If

        Catch ex As Exception
            Dim myStackTrace As New StackTrace
            Dim myFehlerbehandlung As New Fehlermeldung(myStackTrace, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Refills dtDRKOPF from DRKOPF for the current firm and procedure within the chosen dates,
    ''' and, if the setting is on, only for the user's own records. It then works out each row's
    ''' label and inspects the spool folder to fill size and flag columns. Finally it binds the grid
    ''' on the first call and activates the last row.
    ''' </summary>
    Private Sub LesenDRKOPF()
        Dim daDRKOPF As Data.Odbc.OdbcCommand = Nothing
        Dim groesse As Double
        Dim PfadDatei As String = ""
        Dim PfadOhneErweiterung As String = ""
        Try
            Cursor = Cursors.WaitCursor

            dtDRKOPF.Rows.Clear()

            daDRKOPF = New Data.Odbc.OdbcCommand
            daDRKOPF.Connection = cnnPGMDBIBS
            ' The joins trim both sides, so fixed-length character keys padded with blanks still
            ' match. LEFT OUTER JOIN keeps headers whose program or user is missing from ADPG or
            ' ADUSER; their PGMBEZ or BENUTZERNAME is then null.
            daDRKOPF.CommandText = "SELECT " _
                & "DRKOPF.FIRMA, " _
                & "DRKOPF.VERFAHREN, " _
                & "DRKOPF.SPNR, " _
                & "DRKOPF.BEZNR, " _
                & "DRKOPF.BENUTZER, " _
                & "DRKOPF.F_TYP, " _
                & "DRKOPF.SEITEN, " _
                & "DRKOPF.ZL, " _
                & "DRKOPF.STELLEN, " _
                & "DRKOPF.OK, " _
                & "DRKOPF.BEGINN, " _
                & "DRKOPF.ENDE, " _
                & "DRKOPF.BEZNR_LANG, " _
                & "DRKOPF.FORMULAR_L, " _
                & "DRKOPF.ANZDRU_L, " _
                & "DRKOPF.BENUTZER_ORIGINAL, " _
                & "ADPG.BEZ AS PGMBEZ, " _
                & " ADUSER.NAME AS BENUTZERNAME " _
                & "FROM DRKOPF " _
                & "LEFT OUTER JOIN ADPG ON RTRIM(ADPG.PROGRAMM) = RTRIM(DRKOPF.BEZNR) " _
                & "LEFT OUTER JOIN ADUSER ON RTRIM(ADUSER.BENUTZER) = RTRIM(DRKOPF.BENUTZER) " _
                & "WHERE " _
                & "DRKOPF.FIRMA = ? " _
                & "  AND DRKOPF.VERFAHREN = ? " _
                & "  AND DRKOPF.BEGINN >= ? " _
                & "  AND DRKOPF.BEGINN < ?"

            ' The user filter is added as one more "?" placeholder. ODBC binds placeholders by
            ' position, so parameters must be added in the same order as the placeholders; the
            ' duplicate name BEGINN has no effect on binding.
            If iBSVariable.GLDLLVar.DruckVerwNurEigeneDateien Then
                daDRKOPF.CommandText = daDRKOPF.CommandText & " AND DRKOPF.BENUTZER = ?"
            End If

            daDRKOPF.CommandType = CommandType.Text
            daDRKOPF.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = iBSVariable.GLDLLVar.Firma
            daDRKOPF.Parameters.Add("VERFAHREN", Odbc.OdbcType.Char).Value = iBSVariable.GLDLLVar.VERFAHREN
            ' Upper bound is midnight after the "to" date, so the range is [from 00:00, to+1
            ' 00:00). For a "to" date D at any time of day, every record that starts on day D is
            ' included.
            daDRKOPF.Parameters.Add("BEGINN", Odbc.OdbcType.DateTime).Value = udteAnzeigenVon.DateTime.Date
            daDRKOPF.Parameters.Add("BEGINN", Odbc.OdbcType.DateTime).Value = udteAnzeigenBis.DateTime.AddDays(1).Date
            If iBSVariable.GLDLLVar.DruckVerwNurEigeneDateien Then
                daDRKOPF.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = iBSVariable.GLDLLVar.Benutzer
            End If

            '*** DataAdapter initialiseren
            Me.daDRKOPF.SelectCommand = daDRKOPF

            ' Fill appends to the cleared table. On the first call it also creates the columns
            ' from the query result.
            Me.daDRKOPF.Fill(dtDRKOPF)

            ' GROESSE serves as the marker for all five computed columns, so they are added only
            ' once. A second Add of the same column would throw a DuplicateNameException.
            If Not dtDRKOPF.Columns.Contains("GROESSE") Then
                dtDRKOPF.Columns.Add("GROESSE", GetType(Decimal))
                dtDRKOPF.Columns.Add("FEHLER", GetType(String))
                dtDRKOPF.Columns.Add("SONSTIGE", GetType(String))
                dtDRKOPF.Columns.Add("PDF", GetType(String))
                dtDRKOPF.Columns.Add("PFAD_OHNE_ERWEITERUNG", GetType(String))
            End If

            For Each row As DataRow In dtDRKOPF.Rows
                ' The first character of BEZNR_LANG controls the label. "&" appends the rest to
                ' PGMBEZ; "$" puts it in front; any other non-blank value replaces PGMBEZ. For
                ' example, PGMBEZ "Liste" with "&Kunde" gives "Liste Kunde", and with "$Kunde" it
                ' gives "Kunde Liste".
                If CStr(Mid(row("BEZNR_LANG").ToString, 1, 1)) = "&" Then
                    row("PGMBEZ") = RTrim(row("PGMBEZ").ToString) & " " & RTrim(Mid(row("BEZNR_LANG").ToString, 2))
                ElseIf CStr(Mid(row("BEZNR_LANG").ToString, 1, 1)) = "$" Then
                    row("PGMBEZ") = RTrim(Mid(row("BEZNR_LANG").ToString, 2)) & " " & RTrim(row("PGMBEZ").ToString)
                ElseIf row("BEZNR_LANG").ToString.Trim <> "" Then
                    row("PGMBEZ") = RTrim(row("BEZNR_LANG").ToString)
                End If
                If dtDRKOPF.Columns.Contains("BENUTZER_ORIGINAL") Then
                    row("BENUTZER_ORIGINAL") = iBSStr(row("BENUTZER_ORIGINAL")).TrimEnd
                End If
                ' Path without an extension, stored in the row so that the PDF tooltip step below
                ' can build the file name from it.
                PfadDatei = iBSVariable.GLDLLVar.PfadDruckDir _
                & "\FA" & iBSVariable.GLDLLVar.Firma.ToString("000") & "\" _
                & iBSVariable.GLDLLVar.VERFAHREN & iBSInt(row("SPNR")).ToString("0000")

                PfadOhneErweiterung = PfadDatei

                row("PFAD_OHNE_ERWEITERUNG") = PfadOhneErweiterung

                ' When the firm's spool folder is missing, the rows keep null size and flags
                ' instead of the file checks failing.
                If My.Computer.FileSystem.DirectoryExists(iBSVariable.GLDLLVar.PfadDruckDir & "\FA" & iBSVariable.GLDLLVar.Firma.ToString("000")) Then

                    '*** Datei mit Endung ".l"
                    Dim pfadL As String = PfadDatei & ".L"

                    If My.Computer.FileSystem.FileExists(pfadL) Then
                        ' Size in KB, rounded half away from zero. For example, 1536 bytes is 1.5,
                        ' which becomes 2, while 1535 bytes becomes 1. Only the .L file is
                        ' measured.
                        groesse = Math.Round(My.Computer.FileSystem.GetFileInfo(pfadL).Length / 1024, 0, MidpointRounding.AwayFromZero)

                        row("GROESSE") = groesse
                    End If

                    '*** andere Endungen mit Inhalt?
                    For Each datei As String In My.Computer.FileSystem.GetFiles(Path.GetDirectoryName(PfadOhneErweiterung), FileIO.SearchOption.SearchTopLevelOnly, Path.GetFileName(PfadOhneErweiterung) & ".*")
                        If Path.GetExtension(datei).ToUpper = ".L" Then
                        ElseIf Path.GetExtension(datei).ToUpper = ".F" Then
                            row("FEHLER") = "ja"
                        ElseIf Path.GetExtension(datei).ToUpper = ".PDF" Then
                            row("PDF") = "ja"
                        Else
                            row("SONSTIGE") = "ja"
                        End If
                    Next

                End If

            Next

            '*** Grid initialisieren
            If ugAnzeige.DataSource Is Nothing Then
                ugAnzeige.DataSource = dtDRKOPF
            End If

            If My.Computer.FileSystem.DirectoryExists(iBSVariable.GLDLLVar.PfadDruckDir & "\FA" & iBSVariable.GLDLLVar.Firma.ToString("000")) Then
                For Each r As UltraGridRow In ugAnzeige.Rows
                    ' PDF cells become buttons. Their tooltip shows the creation time, plus the
                    ' last-change time when the two differ when compared to the second.
                    If r.Cells("PDF").Value.ToString = "ja" Then
                        r.Cells("PDF").Style = UltraWinGrid.ColumnStyle.Button
                        Dim ac As New IO.FileInfo(r.Cells("PFAD_OHNE_ERWEITERUNG").Value.ToString & ".PDF")
                        r.Cells("PDF").ToolTipText = "erstellt am " & Format(ac.CreationTime, "General Date")
                        If Not ac.CreationTime.ToString("ddMMyyyyHHmmss") = ac.LastWriteTime.ToString("ddMMyyyyHHmmss") Then
                            r.Cells("PDF").ToolTipText &= ", zuletzt geändert am " & Format(ac.LastWriteTime, "General Date")
                        End If
                    End If
                Next
            End If


            ' The grid sorts by SPNR in ascending order, so the last row normally holds the
            ' highest spool number. Activating it fires AfterRowActivate, which sets the output
            ' options for that row.
            If ugAnzeige.Rows.Count > 0 Then
                ugAnzeige.Rows(ugAnzeige.Rows.Count - 1).Selected = True
                ugAnzeige.Rows(ugAnzeige.Rows.Count - 1).Activated = True
            End If


        Catch ex As Exception
            Dim myStackTrace As New StackTrace
            Dim myFehlerbehandlung As New Fehlermeldung(myStackTrace, ex, False, "")
        Finally
            ' The wait cursor is always reset, and the local command is disposed, even when
            ' reading failed.
            Cursor = Cursors.Default
            If daDRKOPF IsNot Nothing Then
                daDRKOPF.Dispose()
            End If
        End Try
    End Sub
#End Region

#Region "Anzeige"

    Private Sub MarkiereSPNR(ByVal ue_SPNR As Integer)
        For Each r In ugAnzeige.Rows
            If iBSInt(r.Cells("SPNR").Value) = ue_SPNR Then
                r.Appearance.BackColor = Color.Gold
                r.Activated = True
                Exit Sub
            Else
                r.Appearance.BackColor = Nothing
            End If
        Next
    End Sub

    ''' <summary>
    ''' Handles the three button columns: XLOE deletes the spool files and the header, PDF opens the
    ''' PDF, and XSTARKE passes the PDF to an external executable.
    ''' </summary>
    Private Sub ugAnzeige_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ugAnzeige.ClickCellButton
        Dim cmd As Data.Odbc.OdbcCommand = Nothing
        Dim SPNR As Integer = 0
        If e.Cell.Column.Key = "XLOE" Then
            ' Asks for confirmation unless "delete without asking" is checked; the default button
            ' is No.
            If Not tsmiLoeschenOhneAbfrage.Checked Then
                If MessageBox.Show("Soll die Druckdatei wirklich gelöscht werden?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            End If
            Cursor = Cursors.WaitCursor
            ' Lets the wait cursor appear before the file operations begin.
            Application.DoEvents()

            SPNR = iBSInt(ugAnzeige.ActiveRow.Cells("SPNR").Value)

            Dim pfad As String = iBSVariable.GLDLLVar.PfadDruckDir & "\FA" & iBSVariable.GLDLLVar.Firma.ToString("000")
            Dim muster As String = iBSVariable.GLDLLVar.VERFAHREN & SPNR.ToString("0000")
            '*** alle Dateien löschen
            Try

                ' Every file with this base name is deleted, whatever its extension. Then the grid
                ' row is removed without a prompt, and then the DRKOPF record. If a file cannot be
                ' deleted, the exception skips the later steps, so the row and the record stay.
                ' AcceptChanges stops the removed row from staying as a pending deletion in
                ' dtDRKOPF.
                For Each datei As String In My.Computer.FileSystem.GetFiles(pfad, FileIO.SearchOption.SearchTopLevelOnly, muster & ".*")
                    My.Computer.FileSystem.DeleteFile(datei)
                Next
                ugAnzeige.ActiveRow.Delete(False)
                cmd = New Data.Odbc.OdbcCommand
                cmd.Connection = cnnPGMDBIBS
                cmd.CommandText = "DELETE FROM DRKOPF WHERE FIRMA = ? " & _
                    "  AND VERFAHREN = ? " & _
                    "  AND SPNR = ?"

                cmd.CommandType = CommandType.Text
                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = iBSVariable.GLDLLVar.Firma
                cmd.Parameters.Add("VERFAHREN", Odbc.OdbcType.Char).Value = iBSVariable.GLDLLVar.VERFAHREN
                cmd.Parameters.Add("SPNR", Odbc.OdbcType.Int).Value = SPNR
                cmd.ExecuteNonQuery()
                dtDRKOPF.AcceptChanges()
            Catch ex As Exception
                MessageBox.Show("Fehler beim Löschen aufgetreten. (" & ex.Message & "]", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                Cursor = Cursors.Default
                If cmd IsNot Nothing Then
                    cmd.Dispose()
                End If
            End Try
        ElseIf e.Cell.Column.Key = "PDF" Then
            Try
                ugAnzeige.ActiveRow.Selected = True
                SPNR = iBSInt(ugAnzeige.ActiveRow.Cells("SPNR").Value)

                Dim Datei As String = iBSVariable.GLDLLVar.PfadDruckDir & "\FA" & iBSVariable.GLDLLVar.Firma.ToString("000") & "\" & iBSVariable.GLDLLVar.VERFAHREN & SPNR.ToString("0000") & ".PDF"

                ' With UseShellExecute the PDF opens in the application registered for it, and
                ' ErrorDialog shows the system message when that fails. Other exceptions are
                ' ignored.
                Dim psi As New ProcessStartInfo()
                psi.ErrorDialog = True
                psi.FileName = Datei
                psi.UseShellExecute = True

                Process.Start(psi)
            Catch ex As Exception
            End Try
        ElseIf e.Cell.Column.Key = "XSTARKE" Then
            Try
                ugAnzeige.ActiveRow.Selected = True
                SPNR = iBSInt(ugAnzeige.ActiveRow.Cells("SPNR").Value)

                Dim PfadDatei As String = iBSVariable.GLDLLVar.PfadDruckDir &
                    "\FA" & iBSVariable.GLDLLVar.Firma.ToString("000") & "\" _
                    & iBSVariable.GLDLLVar.VERFAHREN & SPNR.ToString("0000") & ".PDF"

                ' Starts an external executable with /PrintFile= followed by the PDF path in
                ' quotes, so paths with spaces stay one argument. Failures are ignored.
                Dim psi As New ProcessStartInfo()
                psi.ErrorDialog = True
                psi.FileName = "PDFCreator.exe"
                psi.Arguments = "/PrintFile=""" & PfadDatei & """"
                psi.UseShellExecute = True

                Process.Start(psi)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub tsmiLL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiLL.Click
        ' Uses the same row checks as btnAnzeigen_Click before opening the designer.
        If Not ugAnzeige.ActiveRow Is Nothing AndAlso Not ugAnzeige.ActiveRow.Cells("SPNR").Value.ToString = "" AndAlso iBSInt(ugAnzeige.ActiveRow.Cells("SPNR").Value) > 0 Then
            DesignerAufrufen()
        End If

    End Sub

    Private Sub ugAnzeige_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles ugAnzeige.DoubleClickRow
        btnAnzeigen.PerformClick()
    End Sub

    ''' <summary>
    ''' Adds the unbound button columns XLOE and XSTARKE, sets grid-wide behaviour, and sorts by
    ''' SPNR. It gives captions, widths and formats to the known columns and hides every other one,
    ''' such as FIRMA or VERFAHREN. It then sets a fixed column order, loads any saved layout over
    ''' these defaults, and translates the grid.
    ''' </summary>
    Private Sub ugAnzeige_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugAnzeige.InitializeLayout
        Dim i As Integer
        Try
            e.Layout.Bands(0).Columns.Add("XLOE")
            e.Layout.Bands(0).Columns.Add("XSTARKE")

            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
            e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill


            e.Layout.UseFixedHeaders = True

            e.Layout.Override.AllowColSizing = AllowColSizing.Free
            e.Layout.Override.SelectTypeCol = SelectType.None

            e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver
            e.Layout.Override.CellAppearance.BorderColor = Color.Silver

            e.Layout.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Vertical
            e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

            iBSuGrid_InitializeFilterRow(ugAnzeige)
            With e.Layout.Bands(0).Override
            End With
            ' Sorted by SPNR in ascending order, which the "activate last row" steps rely on.
            e.Layout.Bands(0).SortedColumns.Add("SPNR", False)
            For Each c As UltraGridColumn In e.Layout.Bands(0).Columns

                ' No cell can be edited; clicks select the whole row.
                c.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

                Select Case c.Key.ToLower
                    Case "xloe"
                        c.Header.Caption = ""
                        c.Width = 25
                        c.Style = UltraWinGrid.ColumnStyle.Button
                        c.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
                        c.CellButtonAppearance.Image = My.Resources.trash_16
                        c.AllowRowFiltering = DefaultableBoolean.False
                        c.CellAppearance.TextHAlign = HAlign.Center
                        c.Header.Appearance.TextHAlign = HAlign.Center
                        c.Header.ToolTipText = "Druckdatei löschen"

                    Case "spnr"
                        c.Header.Caption = "SpNr."
                        c.Width = 50
                        c.AllowRowFiltering = DefaultableBoolean.False
                    Case "benutzer"
                        c.Header.Caption = "erstellt von"
                        c.Width = 80
                    Case "benutzername"
                        c.Header.Caption = "Name"
                        c.Width = 100
                    Case "beznr"
                        c.Header.Caption = "Programm"
                        c.Width = 80
                    Case "pgmbez"
                        c.Header.Caption = "Bezeichnung"
                        c.Width = 250
                    Case "f_typ"
                        c.Header.Caption = "Typ"
                        c.Width = 40
                    Case "beginn"
                        c.Header.Caption = "Beginn"
                        c.Width = 100
                        ' PAR_DRA00001 must already be loaded here; InitPGM reads it before the
                        ' first binding.
                        If PAR_DRA00001.MitSekunden Then
                            c.Format = "dd.MM.yyyy HH:mm:ss"
                        Else
                            c.Format = "dd.MM.yyyy HH:mm"
                        End If
                        c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    Case "ende"
                        c.Header.Caption = "Ende"
                        c.Width = 40
                        If PAR_DRA00001.MitSekunden Then
                            c.Format = "HH:mm:ss"
                        Else
                            c.Format = "HH:mm"
                        End If
                        c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        c.AllowRowFiltering = DefaultableBoolean.False
                    Case "groesse"
                        ' The size column is hidden unless the parameter enables it, but it is
                        ' still set up so that a saved layout can refer to it.
                        If Not PAR_DRA00001.Groesse Then
                            c.Hidden = True
                        End If
                        c.Header.Caption = "Größe(KB)"
                        c.Width = 70
                        c.Format = "N0"
                        c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        c.AllowRowFiltering = DefaultableBoolean.False
                    Case "fehler"
                        c.Header.Caption = "P/F"
                        c.Width = 30
                        c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        c.AllowRowFiltering = DefaultableBoolean.False
                        c.Header.ToolTipText = "ja : es gibt ein Protokoll / eine Fehlerliste"
                    Case "sonstige"
                        c.Header.Caption = "..."
                        c.Width = 30
                        c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        c.AllowRowFiltering = DefaultableBoolean.False
                        c.Header.ToolTipText = "ja : es gibt weitere Listen"
                    Case "pdf"
                        c.Header.Caption = "PDF"
                        c.Width = 50
                        c.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always

                        c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        c.AllowRowFiltering = DefaultableBoolean.False
                        c.Header.ToolTipText = "ja : es gibt fertiges PDF"
                    Case "xstarke"
                        ' The DMS column is shown only for one specific customer code.
                        If iBSVariable.GLDLLVar.KundenKuerzel = "BELLEFEN" Then
                            c.Hidden = False
                        Else
                            c.Hidden = True
                        End If
                        c.Header.Caption = "->DMS"
                        c.Width = 50
                        c.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
                        c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        c.AllowRowFiltering = DefaultableBoolean.False
                    Case Else
                        c.Hidden = True
                End Select
            Next

            ' Positions are numbered in sequence. All fourteen named columns must exist: the
            ' computed ones come from LesenDRKOPF and the buttons from the start of this handler.
            ' A missing column throws, and the saved layout and translation are then skipped.
            i = 0
            e.Layout.Bands(0).Columns("XLOE").Header.VisiblePosition = i : i += 1
            e.Layout.Bands(0).Columns("SPNR").Header.VisiblePosition = i : i += 1
            e.Layout.Bands(0).Columns("BENUTZER").Header.VisiblePosition = i : i += 1
            e.Layout.Bands(0).Columns("BENUTZERNAME").Header.VisiblePosition = i : i += 1
            e.Layout.Bands(0).Columns("BEZNR").Header.VisiblePosition = i : i += 1
            e.Layout.Bands(0).Columns("PGMBEZ").Header.VisiblePosition = i : i += 1
            e.Layout.Bands(0).Columns("F_TYP").Header.VisiblePosition = i : i += 1
            e.Layout.Bands(0).Columns("BEGINN").Header.VisiblePosition = i : i += 1
            e.Layout.Bands(0).Columns("ENDE").Header.VisiblePosition = i : i += 1
            e.Layout.Bands(0).Columns("GROESSE").Header.VisiblePosition = i : i += 1
            e.Layout.Bands(0).Columns("FEHLER").Header.VisiblePosition = i : i += 1
            e.Layout.Bands(0).Columns("SONSTIGE").Header.VisiblePosition = i : i += 1
            e.Layout.Bands(0).Columns("PDF").Header.VisiblePosition = i : i += 1
            e.Layout.Bands(0).Columns("XSTARKE").Header.VisiblePosition = i : i += 1

            '*** Layout der Spalten wiederherstellen
            If ugAnzeige.iBSLayoutVerwalten Then
                ugAnzeige.iBSLayoutLaden()
            End If

            iBSTranslate.iBSTranslateGrid(ugAnzeige)
        Catch ex As Exception
            Dim myStackTrace As New StackTrace
            Dim myFehlerbehandlung As New Fehlermeldung(myStackTrace, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' For each data row, a tooltip shows the original creator when the record has been reassigned.
    ''' For one customer code, the DMS cell becomes a "-&gt;DMS" button only when a PDF exists;
    ''' otherwise it is a plain cell.
    ''' </summary>
    Private Sub ugAnzeige_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ugAnzeige.InitializeRow
        Try
            If e.Row.IsDataRow Then
                If iBSStr(e.Row.Cells("BENUTZER_ORIGINAL").Value).Trim <> "" AndAlso iBSStr(e.Row.Cells("BENUTZER_ORIGINAL").Value).TrimEnd <> iBSStr(e.Row.Cells("BENUTZER").Value).TrimEnd Then
                    e.Row.Cells("BENUTZER").ToolTipText = "ursprünglich erstellt von " & iBSStr(e.Row.Cells("BENUTZER_ORIGINAL").Value)

                End If

                If iBSVariable.GLDLLVar.KundenKuerzel = "BELLEFEN" Then
                    If iBSStr(e.Row.Cells("PDF").Value) = "ja" Then
                        e.Row.Cells("XSTARKE").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
                        e.Row.Cells("XSTARKE").Value = "->DMS"
                    Else
                        e.Row.Cells("XSTARKE").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
                    End If
                End If
            End If
        Catch ex As Exception
            Dim myStackTrace As New StackTrace
            Dim myFehlerbehandlung As New Fehlermeldung(myStackTrace, ex, False, "")
        End Try
    End Sub


    ''' <summary>
    ''' Left button: arms a drag only when pressing on a PDF cell, and only for one customer code.
    ''' Right button: activates and selects the row under the pointer, so the context menu works on
    ''' that row. Any exception is ignored so that normal cell activation keeps working.
    ''' </summary>
    Private Sub ugAnzeige_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ugAnzeige.MouseDown
        'Ziehen der PDF-Dateien per Drag&Drop
        Try
            dragBoxFromMouseDown = Rectangle.Empty
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Dim UI As UIElement = CType(sender, UltraGrid).DisplayLayout.UIElement.ElementFromPoint(e.Location)
                If UI IsNot Nothing Then
                    Dim cell As CellUIElement = CType(UI.GetAncestor(GetType(CellUIElement)), CellUIElement)
                    If cell IsNot Nothing Then
                        If iBSVariable.GLDLLVar.KundenKuerzel = "BELLEFEN" Then
                            If cell.Column.Key.ToUpper = "PDF" Then
                                ' A box of the system drag size centred on the press point. For a
                                ' 4×4 drag size at (100, 50), the box is (98, 48, 4, 4).
                                dragBoxFromMouseDown = New Rectangle(New Point(e.X - CInt(SystemInformation.DragSize.Width / 2), e.Y - CInt(SystemInformation.DragSize.Height / 2)), SystemInformation.DragSize)
                            End If
                        End If
                    End If
                End If
            ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
                If Not ugAnzeige.ActiveRow Is Nothing Then
                    ugAnzeige.ActiveRow.Selected = False
                    ugAnzeige.ActiveRow = Nothing
                End If
                Dim UI As UIElement = CType(sender, UltraGrid).DisplayLayout.UIElement.ElementFromPoint(e.Location)
                If UI IsNot Nothing Then
                    Dim cell As CellUIElement = CType(UI.GetAncestor(GetType(CellUIElement)), CellUIElement)
                    If cell IsNot Nothing Then
                        ugAnzeige.ActiveRow = CType(cell.GetContext(GetType(UltraGridCell)), UltraGridCell).Row
                        ugAnzeige.ActiveRow.Selected = True
                    End If
                End If
            End If
        Catch ex As Exception
            'fange alles ab, damit keine Probleme beim "normalen" aktivieren der Zelle auftreten!
        End Try

    End Sub

    Private Sub ugAnzeige_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ugAnzeige.MouseMove
        Try
            ' The drag starts when the left button is held, rows are selected, the box is armed
            ' and the pointer has left the box. The X>0 and Y>0 test treats Rectangle.Empty, at
            ' (0, 0), as not armed.
            If ugAnzeige.Selected.Rows.Count > 0 _
            AndAlso (e.Button = Windows.Forms.MouseButtons.Left) _
            AndAlso dragBoxFromMouseDown.X > 0 AndAlso dragBoxFromMouseDown.Y > 0 _
            AndAlso Not dragBoxFromMouseDown.Contains(e.X, e.Y) Then
                Dim fileCollection As New StringCollection
                ' In multi-select mode every selected row with a PDF is added. Otherwise the
                ' active row's PDF path is added without checking the PDF flag.
                If tsmiMehrfachAuswahl.Checked Then
                    For Each row As UltraGridRow In ugAnzeige.Selected.Rows
                        If iBSStr(row.Cells("PDF").Value) = "ja" Then
                            Dim datei As String = iBSVariable.GLDLLVar.PfadDruckDir & "\FA" & iBSVariable.GLDLLVar.Firma.ToString("000") & "\" & iBSVariable.GLDLLVar.VERFAHREN & iBSInt(row.Cells("SPNR").Value).ToString("0000") & ".PDF"
                            fileCollection.Add(datei)
                        End If
                    Next
                Else
                    Dim datei As String = iBSVariable.GLDLLVar.PfadDruckDir & "\FA" & iBSVariable.GLDLLVar.Firma.ToString("000") & "\" & iBSVariable.GLDLLVar.VERFAHREN & iBSInt(ugAnzeige.ActiveRow.Cells("SPNR").Value).ToString("0000") & ".PDF"
                    fileCollection.Add(datei)
                End If
                Dim data As New DataObject
                data.SetFileDropList(fileCollection)
                ' Offers the files as a file drop list for copying; DoDragDrop returns only when
                ' the drop is finished or cancelled.
                ugAnzeige.DoDragDrop(data, DragDropEffects.Copy)
            End If
        Catch ex As Exception
            Dim myStackTrace As New StackTrace
            Dim myFehlerbehandlung As New Fehlermeldung(myStackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub ugAnzeige_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ugAnzeige.MouseUp
        Try
            ' Disarms the drag so that a later move without a new press on a PDF cell does not
            ' start one.
            dragBoxFromMouseDown = Rectangle.Empty
        Catch ex As Exception
            Dim myStackTrace As New StackTrace
            Dim myFehlerbehandlung As New Fehlermeldung(myStackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub tsmiFZHilfe_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiFZHilfe.Click
        SendKeys.Send("{F1}")
    End Sub

    ''' <summary>
    ''' Opens the bulk-delete dialog for the current procedure and firm, then refreshes the list,
    ''' since files and records may have changed.
    ''' </summary>
    Private Sub tsmiLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiLoeschen.Click
        Dim DRA00001LOESCHEN As DRA00001LOESCHEN = Nothing
        Try

            DRA00001LOESCHEN = New DRA00001LOESCHEN
            DRA00001LOESCHEN.EinVerfahren = iBSVariable.GLDLLVar.VERFAHREN
            DRA00001LOESCHEN.EinFirma = iBSVariable.GLDLLVar.Firma
            DRA00001LOESCHEN.ShowDialog()
            btnAktualisieren.PerformClick()
        Catch ex As Exception
            Dim myStackTrace As New StackTrace
            Dim myFehlerbehandlung As New Fehlermeldung(myStackTrace, ex, False, "")
        Finally
            If DRA00001LOESCHEN IsNot Nothing Then
                DRA00001LOESCHEN.Close()
                DRA00001LOESCHEN.Dispose()
            End If
        End Try
    End Sub
    Private Sub tsmiMaskeBenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeBenden.Click
        btnEnde.PerformClick()
    End Sub

    Private Sub tsmiMaskeAktualisieren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeAktualisieren.Click
        LesenDRKOPF()
    End Sub

    Private Sub tsmiMaskeLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeLoeschen.Click
        tsmiLoeschen.PerformClick()
    End Sub

    Private Sub tsmiLoeschenOhneAbfrage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiLoeschenOhneAbfrage.Click
        ' Toggles whether the trash button deletes without asking.
        tsmiLoeschenOhneAbfrage.Checked = Not tsmiLoeschenOhneAbfrage.Checked
    End Sub

    Private Sub btnAktualisieren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAktualisieren.Click
        '*** Daten zum Anzeigen lesen
        LesenDRKOPF()
    End Sub

    ''' <summary>
    ''' Rebuilds the context menu on each opening. Conditional items are reset first, and the menu
    ''' is cancelled when no row is active. The designer needs the MitDesigner setting and type "L".
    ''' The header-template item needs type "L". Reassigning needs administrator rights or ownership
    ''' of the row. The archive item needs the ELO archive setting and a PDF. The billing item needs
    ''' procedure "GE", one of two licences and BEZNR "GEABRECHNUNG".
    ''' </summary>
    Private Sub cmnuAnzeige_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmnuAnzeige.Opening
        Try
            tsmiLL.Enabled = False
            tsmiLLVorlageDa.Visible = False
            tssGEABRECHNUNG.Visible = False
            tsmiGEABRECHNUNG.Visible = False


            If ugAnzeige.ActiveRow Is Nothing Then
                e.Cancel = True
                Exit Sub
            End If

            If iBSVariable.GLDLLVar.MitDesigner AndAlso ugAnzeige.ActiveRow.Cells("F_TYP").Value.ToString.Trim = "L" Then
                tsmiLL.Enabled = True
            End If

            If iBSStr(ugAnzeige.ActiveRow.Cells("F_TYP").Value).Trim = "L" Then
                tsmiLLVorlageDa.Visible = True
            End If

            ' Cleared before it is filled again, so the user list does not pile up over repeated
            ' openings.
            tsmiBenutzerAendern.DropDownItems.Clear()
            If iBSVariable.GLDLLVar.Administrator OrElse iBSStr(ugAnzeige.ActiveRow.Cells("BENUTZER").Value).TrimEnd = iBSVariable.GLDLLVar.Benutzer Then
                tsmiBenutzerAendern.Enabled = True

                BenutzerAendernLaden()
            Else
                tsmiBenutzerAendern.Enabled = False
            End If

            If iBSVariable.GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.ELO AndAlso iBSStr(ugAnzeige.ActiveRow.Cells("PDF").Value) = "ja" Then
                tssElo.Visible = True
                tsmiElo2Postbox.Visible = True
            Else
                tssElo.Visible = False
                tsmiElo2Postbox.Visible = False
            End If

            If iBSVariable.GLDLLVar.VERFAHREN = "GE" AndAlso (LizenzOK("GEABRECHNUNG", "EINZEL", True) OrElse LizenzOK("GEABRECHNUNG", "EINZEL_DATEI_SM", True)) AndAlso Not ugAnzeige.ActiveRow Is Nothing AndAlso ugAnzeige.ActiveRow.IsDataRow _
                AndAlso iBSStr(ugAnzeige.ActiveRow.Cells("BEZNR").Value).TrimEnd = "GEABRECHNUNG" Then
                tssGEABRECHNUNG.Visible = True
                tsmiGEABRECHNUNG.Visible = True
            End If
        Catch ex As Exception
            Dim myStackTrace As New StackTrace
            Dim myFehlerbehandlung As New Fehlermeldung(myStackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub tsmiPAR_DRA00001_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiPAR_DRA00001.Click
        ' This local variable is the parameter dialog and hides the field of the same name; the
        ' field is reached through Me.
        Dim PAR_DRA00001 As PAR_DRA00001 = Nothing
        Try

            PAR_DRA00001 = New PAR_DRA00001
            PAR_DRA00001.ShowDialog()

            ' The parameters are read again after the dialog. Column formats taken from them are
            ' applied in InitializeLayout.
            Me.PAR_DRA00001 = New clsParameterDRA00001
            Me.PAR_DRA00001.Lesen()
        Catch ex As Exception
            Dim myStackTrace As New StackTrace
            Dim myFehlerbehandlung As New Fehlermeldung(myStackTrace, ex, False, "")
        Finally
            If PAR_DRA00001 IsNot Nothing Then
                PAR_DRA00001.Close()
                PAR_DRA00001.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Edits the label of the active record. After OK, the refresh activates the last row, so the
    ''' loop activates the row with the edited SPNR again.
    ''' </summary>
    Private Sub tsmiDRA00001BEZEICHNUNG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiDRA00001BEZEICHNUNG.Click
        Dim frmDRA00001BEZEICHNUNG As DRA00001BEZEICHNUNG = Nothing
        Try
            frmDRA00001BEZEICHNUNG = New DRA00001BEZEICHNUNG
            frmDRA00001BEZEICHNUNG.EinVerfahren = iBSVariable.GLDLLVar.VERFAHREN
            frmDRA00001BEZEICHNUNG.EinFirma = iBSVariable.GLDLLVar.Firma
            frmDRA00001BEZEICHNUNG.EinSPNR = iBSInt(ugAnzeige.ActiveRow.Cells("SPNR").Value)
            If frmDRA00001BEZEICHNUNG.ShowDialog = Windows.Forms.DialogResult.OK Then
                btnAktualisieren.PerformClick()
                For Each row As UltraGridRow In ugAnzeige.Rows
                    If iBSInt(row.Cells("SPNR").Value) = frmDRA00001BEZEICHNUNG.EinSPNR Then
                        row.Activated = True
                        row.Selected = True
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            Dim myStackTrace As New StackTrace
            Dim myFehlerbehandlung As New Fehlermeldung(myStackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Passes BEZNR as short text, the label as long text and the PDF path of the active row to the
    ''' archive dialog. The menu item is visible only when the row has a PDF.
    ''' </summary>
    Private Sub tsmiElo2Postbox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiElo2Postbox.Click
        Dim DRA00001ELO As DRA00001ELO = Nothing
        Dim SPNR As Integer = 0
        Try

            SPNR = iBSInt(ugAnzeige.ActiveRow.Cells("SPNR").Value)
            Dim Datei As String = iBSVariable.GLDLLVar.PfadDruckDir & "\FA" & iBSVariable.GLDLLVar.Firma.ToString("000") & "\" & iBSVariable.GLDLLVar.VERFAHREN & SPNR.ToString("0000") & ".PDF"

            DRA00001ELO = New DRA00001ELO
            DRA00001ELO.EinKurztext = iBSStr(ugAnzeige.ActiveRow.Cells("BEZNR").Value)
            DRA00001ELO.EinLangtext = iBSStr(ugAnzeige.ActiveRow.Cells("PGMBEZ").Value)
            DRA00001ELO.EinPDF = Datei
            DRA00001ELO.ShowDialog()

        Catch ex As Exception
            Dim myStackTrace As New StackTrace
            Dim myFehlerbehandlung As New Fehlermeldung(myStackTrace, ex, False, "")
        Finally
            If DRA00001ELO IsNot Nothing Then
                DRA00001ELO.Close()
                DRA00001ELO.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads the template text stored in the active row's header, using the row's own FIRMA and
    ''' VERFAHREN values. A blank value becomes the marker "aus-datei", which makes DruckenMitLL
    ''' take the template from the spool file instead. The text is handed over through
    ''' LLVorlageAusDruckkopf, and btnAnzeigen then runs the output.
    ''' </summary>
    Private Sub tsmiLLVorlageDa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiLLVorlageDa.Click
        Dim cmd As Data.Odbc.OdbcCommand = Nothing
        Try
            cmd = New Data.Odbc.OdbcCommand
            cmd.Connection = cnnPGMDBIBS
            cmd.CommandText = "SELECT INHALT_LLVORLAGE FROM DRKOPF WHERE FIRMA = ? " & _
                "  AND VERFAHREN = ? " & _
                "  AND SPNR = ?"
            cmd.CommandType = CommandType.Text
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = iBSInt(ugAnzeige.ActiveRow.Cells("FIRMA").Value)
            cmd.Parameters.Add("VERFAHREN", Odbc.OdbcType.Char).Value = iBSStr(ugAnzeige.ActiveRow.Cells("VERFAHREN").Value)
            cmd.Parameters.Add("SPNR", Odbc.OdbcType.Int).Value = iBSInt(ugAnzeige.ActiveRow.Cells("SPNR").Value)
            Dim _InhaltLLVorlage As String = iBSStr(cmd.ExecuteScalar)

            '*** ist bei einigen Alt-Druckdateien nicht gefüllt worden!
            If _InhaltLLVorlage.Trim = "" Then
                _InhaltLLVorlage = "aus-datei"
            End If

            If _InhaltLLVorlage.Trim <> "" Then
                LLVorlageAusDruckkopf = _InhaltLLVorlage
                btnAnzeigen.PerformClick()
            End If
        Catch ex As Exception
            Dim myStackTrace As New StackTrace
            Dim myFehlerbehandlung As New Fehlermeldung(myStackTrace, ex, False, "")
        Finally
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Sub

    Private Sub tsmiGEABRECHNUNG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiGEABRECHNUNG.Click
        Try
            '*** PGM GEABRECHNUNG aufrufen, wenn es existiert
            myRufeFunktion.Invoke("ABRECHNUNG_EINZEL=" & iBSInt(ugAnzeige.ActiveRow.Cells("SPNR").Value).ToString)

        Catch ex As Exception
            Dim myStackTrace As New StackTrace
            Dim myFehlerbehandlung As New Fehlermeldung(myStackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the special dialog and refreshes afterwards, since it may change the list.
    ''' </summary>
    Private Sub tsmiDrucklistenVerschieben_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiDrucklistenVerschieben.Click
        Dim DRA00001SONDER As DRA00001SONDER = Nothing
        Try
            DRA00001SONDER = New DRA00001SONDER
            DRA00001SONDER.ShowDialog()
            btnAktualisieren.PerformClick()
        Catch ex As Exception
            Dim myStackTrace As New StackTrace
            Dim myFehlerbehandlung As New Fehlermeldung(myStackTrace, ex, False, "")
        Finally
            If DRA00001SONDER IsNot Nothing Then
                DRA00001SONDER.Close()
                DRA00001SONDER.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Multi-select allows extended row selection so that several PDFs can be dragged together.
    ''' btnAnzeigen is disabled because it works on only one row. Leaving multi-select clears the
    ''' selection.
    ''' </summary>
    Private Sub tsmiMehrfachAuswahl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMehrfachAuswahl.Click
        Try
            tsmiMehrfachAuswahl.Checked = Not tsmiMehrfachAuswahl.Checked
            If tsmiMehrfachAuswahl.Checked Then
                ugAnzeige.DisplayLayout.Override.SelectTypeRow = SelectType.Extended
                btnAnzeigen.Enabled = False
            Else
                ugAnzeige.DisplayLayout.Override.SelectTypeRow = SelectType.Single
                btnAnzeigen.Enabled = True
                ugAnzeige.Selected.Rows.Clear()
            End If
        Catch ex As Exception
            Dim myStackTrace As New StackTrace
            Dim myFehlerbehandlung As New Fehlermeldung(myStackTrace, ex, False, "")
        End Try
    End Sub


    ''' <summary>
    ''' Function keys: F1 opens help for this form, F5 refreshes, F7 and Escape close the form, and
    ''' F8 runs the output. Returning True marks the key as handled; any other key goes to the base
    ''' class.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If keyData = Keys.F1 Then
            '*** Hilfe
            Dim myGlobal As New telleRioGlobal
            myGlobal.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
            Return True
        ElseIf keyData = Keys.F5 Then
            btnAktualisieren.PerformClick()
            Return True
        ElseIf keyData = Keys.F7 Then
            btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            btnAnzeigen.PerformClick()
            Return True
        ElseIf keyData = Keys.Escape Then
            btnEnde.PerformClick()
            Return True
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Enter Then
            ' Enter is turned into Tab only when the message's LParam equals this one value; every
            ' other Enter is passed through unchanged.
            If iBSInt(msg.LParam) = 18612225 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    ''' <summary>
    ''' Fills the reassign submenu with the users from DBZugriff.BenutzerAusADFAUSER, sorted by user
    ''' ID, leaving out the current user. Each item shows "ID - Name", holds the ID in Tag, and
    ''' calls BenutzerAnedernSpeichern when clicked.
    ''' </summary>
    Private Sub BenutzerAendernLaden()

        Dim dt As DataTable = Nothing
        Dim i As Integer
        Dim tsmi As ToolStripMenuItem = Nothing

        Try
            dt = DBZugriff.BenutzerAusADFAUSER(iBSVariable.GLDLLVar.VERFAHREN, iBSVariable.GLDLLVar.Firma)
            dt.DefaultView.Sort = "BENUTZER ASC"
            For i = 0 To dt.DefaultView.Count - 1
                If iBSStr(dt.DefaultView(i).Item("BENUTZER")).TrimEnd = iBSVariable.GLDLLVar.Benutzer Then
                    Continue For
                End If

                tsmi = New ToolStripMenuItem
                tsmi.Name = "tsmiBenutzerAendern" & iBSVariable.GLDLLVar.Benutzer
                tsmi.Tag = iBSStr(dt.DefaultView(i).Item("BENUTZER")).TrimEnd
                tsmi.Text = iBSStr(dt.DefaultView(i).Item("BENUTZER")).TrimEnd & " - " & iBSStr(dt.DefaultView(i).Item("NAME")).TrimEnd
                AddHandler tsmi.Click, AddressOf BenutzerAnedernSpeichern
                tsmiBenutzerAendern.DropDownItems.Add(tsmi)
            Next
        Catch ex As Exception
            Dim myStackTrace As New StackTrace
            Dim myFehlerbehandlung As New Fehlermeldung(myStackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Reassigns the active record to the user held in the clicked item's Tag. It loads the single
    ''' DRKOPF row, saves the first creator in BENUTZER_ORIGINAL if that is still blank, changes
    ''' BENUTZER and writes the row back. If the record count is not one, nothing changes.
    ''' </summary>
    Private Sub BenutzerAnedernSpeichern(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim cmd As Data.Odbc.OdbcCommand = Nothing
        Dim da As Data.Odbc.OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        Dim tsmi As ToolStripMenuItem

        Try
            tsmi = CType(sender, ToolStripMenuItem)
            cmd = New Data.Odbc.OdbcCommand
            cmd.Connection = cnnPGMDBIBS
            cmd.CommandText = "SELECT * FROM DRKOPF WHERE FIRMA = ? " & _
             "  AND VERFAHREN = ? " & _
             "  AND SPNR = ?"

            cmd.CommandType = CommandType.Text
            cmd.Parameters.Add("FIRMA", Data.Odbc.OdbcType.Int).Value = iBSVariable.GLDLLVar.Firma
            cmd.Parameters.Add("VERFAHREN", Data.Odbc.OdbcType.Char).Value = iBSVariable.GLDLLVar.VERFAHREN
            cmd.Parameters.Add("SPNR", Data.Odbc.OdbcType.Int).Value = iBSInt(ugAnzeige.ActiveRow.Cells("SPNR").Value)

            da = New Data.Odbc.OdbcDataAdapter(cmd)
            ' The command builder derives the UPDATE from the SELECT * statement, which needs a
            ' primary key or unique column. True makes the parameter names follow the column
            ' names. If the UPDATE cannot be generated, the exception goes to Fehlermeldung.
            Dim builder As New Data.Odbc.OdbcCommandBuilder(da)
            da.UpdateCommand = builder.GetUpdateCommand(True)

            da.Fill(dt)

            If dt.Rows.Count = 1 Then
                ' The original creator is saved only once. For example, "ABC" reassigned to "XYZ"
                ' stores "ABC", and a later change to "QRS" keeps "ABC".
                If iBSStr(dt.Rows(0).Item("BENUTZER_ORIGINAL")) = "" Then
                    dt.Rows(0).Item("BENUTZER_ORIGINAL") = iBSStr(dt.Rows(0).Item("BENUTZER"))
                End If
                dt.Rows(0).Item("BENUTZER") = iBSStr(tsmi.Tag)
                da.Update(dt)
                ' The grid cell is updated directly instead of reading the whole list again.
                ugAnzeige.ActiveRow.Cells("BENUTZER").Value = iBSStr(tsmi.Tag)
            End If

        Catch ex As Exception
            Dim myStackTrace As New StackTrace
            Dim myFehlerbehandlung As New Fehlermeldung(myStackTrace, ex, False, "")
        Finally
            dt.Dispose()
            If da IsNot Nothing Then
                da.Dispose()
            End If
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Sub

#End Region
   
End Class
