' Builds the print data set for the user list and runs a user-maintenance form through three
' levels held in iBSEbene: 99 for searching, 1 for showing a user read from ADUSER, and 2 for
' editing. Load opens cnnPGMDBIBS, enters level 99 and clicks btnSpeichern, whose level-99 branch
' runs LadeHIUSER and ends the search. Changing a field of a shown user switches to level 2.
' btnSpeichern then writes ADUSER and ADFAUSER in one transaction on the shared connection and
' copies the saved row into dtHIUSER. btnEnde steps back one level, or closes the form from level
' 1. Most handlers pass errors to Fehlermeldung and do not rethrow them.
Imports System.Data.Odbc
Imports iBSWindowsControls2
Imports iBS = CYLARIA.ENTW.iBS


Partial Public Class GLBENUTZER
    Inherits iBS.iBSForm

#Region " Drucken "
    ''' <summary>
    ''' Hands LLdsDRUCK to the report engine, so LLdsDRUCK must already have been built by
    ''' Mache_LLdsDRUCK. With LLDesignerAufrufen set, it opens the designer for the GLBENUTZERLISTE
    ''' template as a modal dialog and disposes it once the dialog closes. Otherwise it prints
    ''' through LLAufruf with KOPF as the data member.
    ''' </summary>
    Private Sub EndeDrucken()
        Dim LLDesigner As DRLLVorlage
        Dim LLAufrufen As LLAufruf
        Dim ClsAusgabeFormat As LLAufruf.CLSAusgabeFormat
        Try
            If LLDesignerAufrufen Then
                LLDesigner = New DRLLVorlage
                ' Both branches use a List project with master data as variables, the same values
                ' stored in the data set's extended properties; the designer reads templates from
                ' GLDLLVar.PfadLLVorlagen, printing from PfadLLVorlage.
                LLDesigner.DesignerAufrufen(GLDLLVar.LL_LicensingInfo, GLDLLVar.PfadLLVorlagen,
                    GLDLLVar.VERFAHREN, GLDLLVar.Firma, 0, "GLBENUTZERLISTE", LLdsDRUCK, "KOPF",
                    combit.Reporting.LlProject.List, combit.Reporting.LlAutoMasterMode.AsVariables)
                LLDesigner.ShowDialog()
                LLDesigner.Dispose()
            Else
                LLAufrufen = New LLAufruf
                ' Only PDF maps to file output; every other AusgabeFormat value falls back to the
                ' preview.
                If AusgabeFormat = DRLLVorlage.PGMAusgabeFormat.PDF Then
                    ClsAusgabeFormat = LLAufruf.CLSAusgabeFormat.PDF
                Else
                    ClsAusgabeFormat = LLAufruf.CLSAusgabeFormat.Vorschau
                End If

                LLAufrufen.Starten(GLDLLVar.LL_LicensingInfo, GLDLLVar.Benutzer, PfadLLVorlage,
                    LLdsDRUCK, "KOPF", combit.Reporting.LlProject.List,
                    combit.Reporting.LlAutoMasterMode.AsVariables, ClsAusgabeFormat, "")
            End If
        Catch ex As Exception
            ' The error is reported with the current stack trace, and the method then simply
            ' returns without printing.
            Dim myST As New StackTrace()
            Dim myEX As Exception = ex
            Dim myError As New Fehlermeldung(myST, myEX, False)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares a new print run by emptying Adresse and KOPF and stamping AktDatumZeit with the
    ''' current time. It returns False only when this fails, for example when LLdsDRUCK or one of
    ''' the tables does not exist yet, after the error has been reported.
    ''' </summary>
    Private Function InitDrucken() As Boolean
        Try
            ' Adresse is the child of KOPF through relation V0, so it is emptied before its parent
            ' and no address row is left pointing at a removed header.
            LLdsDRUCK.Tables("Adresse").Rows.Clear()
            LLdsDRUCK.Tables("KOPF").Rows.Clear()
            AktDatumZeit = Now()
            Return True
        Catch ex As Exception
            Dim myST As New StackTrace()
            Dim myEX As Exception = ex
            Dim myError As New Fehlermeldung(myST, myEX, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creates a new LLdsDRUCK, replacing any earlier one, with three tables chained by relations.
    ''' KOPF links to Adresse through Verbindung (relation V0), and Adresse links to Ansprechpartner
    ''' through AdressNummer (relation AP). The extended properties record the template name,
    ''' project type, master mode and data member, matching the arguments EndeDrucken passes.
    ''' </summary>
    Private Sub Mache_LLdsDRUCK()
        Try
            LLdsDRUCK = New DataSet("GLBENUTZERLISTE.Druck")
            LLdsDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", "GLBENUTZERLISTE")
            LLdsDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List")
            LLdsDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables")
            LLdsDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF")

            'KOPFDaten  -  Verbindung  -  Adressen
            Dim dt As New DataTable("KOPF")
            dt.Columns.Add("Bezeichnung", GetType(String))
            dt.Columns.Add("DatumZeit", GetType(Date))
            dt.Columns.Add("Verbindung", GetType(Int32))
            dt.Columns.Add("Firma", GetType(Decimal))
            dt.Columns.Add("Firma_Bezeichnung", GetType(String))
            dt.Columns.Add("Datum", GetType(String))
            dt.Columns.Add("Uhrzeit", GetType(String))
            dt.Columns.Add("Benutzer_kurz", GetType(String))
            dt.Columns.Add("Benutzer", GetType(String))
            dt.Columns.Add("Anwendungs_Name", GetType(String))
            dt.Columns.Add("Anwendungs_Release", GetType(String))
            dt.Columns.Add("Anwendungs_Copyright", GetType(String))
            dt.Columns.Add("Programm_Name", GetType(String))
            dt.Columns.Add("Formular", GetType(String))

            LLdsDRUCK.Tables.Add(dt)

            Dim dt1 As New DataTable("Adresse")
            dt1.Columns.Add("Verbindung", GetType(Int32))
            dt1.Columns.Add("AdressNummer", GetType(Int64))
            dt1.Columns.Add("Status_kurz", GetType(String))
            dt1.Columns.Add("Status_lang", GetType(String))
            dt1.Columns.Add("Name1", GetType(String))
            dt1.Columns.Add("Name2", GetType(String))
            dt1.Columns.Add("Vorname", GetType(String))
            dt1.Columns.Add("Strasse", GetType(String))
            dt1.Columns.Add("Länderkennzeichen", GetType(String))
            dt1.Columns.Add("PLZ_Strasse", GetType(String))
            dt1.Columns.Add("Ort", GetType(String))
            dt1.Columns.Add("Telefon", GetType(String))
            dt1.Columns.Add("Telefax", GetType(String))
            dt1.Columns.Add("Email1", GetType(String))

            LLdsDRUCK.Tables.Add(dt1)

            Dim dt2 As New DataTable("Ansprechpartner")
            dt2.Columns.Add("AdressNummer", GetType(Int64))
            dt2.Columns.Add("Nummer", GetType(Int32))
            dt2.Columns.Add("Name", GetType(String))
            dt2.Columns.Add("Vorname", GetType(String))
            dt2.Columns.Add("Strasse", GetType(String))
            dt2.Columns.Add("Länderkennzeichen", GetType(String))
            dt2.Columns.Add("PLZ_Strasse", GetType(String))
            dt2.Columns.Add("Ort", GetType(String))
            dt2.Columns.Add("Telefon", GetType(String))
            dt2.Columns.Add("Telefax", GetType(String))
            dt2.Columns.Add("Email1", GetType(String))

            LLdsDRUCK.Tables.Add(dt2)

            Dim relation As DataRelation
            ' A DataRelation built this way also adds a unique constraint on the parent column and
            ' a foreign key on the child column. So two KOPF rows with Verbindung 1 fail on the
            ' second add, and while constraints are enforced each Adresse row needs a KOPF row
            ' with its Verbindung.
            relation = New DataRelation("V0", dt.Columns("Verbindung"), dt1.Columns("Verbindung"))
            LLdsDRUCK.Relations.Add(relation)

            ' Likewise AdressNummer becomes unique in Adresse, and each Ansprechpartner row must
            ' refer to an existing address number.
            relation = New DataRelation("AP", dt1.Columns("AdressNummer"), dt2.Columns("AdressNummer"))
            LLdsDRUCK.Relations.Add(relation)
        Catch ex As Exception
            Dim myST As New StackTrace()
            Dim myEX As Exception = ex
            Dim myError As New Fehlermeldung(myST, myEX, False)
        End Try
    End Sub

#End Region

#Region " GLBENUTZER "

    ''' <summary>
    ''' Each grid added directly to the form stores its layout under program ADUSER for the current
    ''' user with company 0, using the main IBS connection string. ControlAdded fires only for
    ''' direct children of the form, so grids inside containers are not set up here.
    ''' </summary>
    Private Sub GLBENUTZER_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded
        If TypeOf e.Control Is iBS.iBSuGrid Then
            With CType(e.Control, iBS.iBSuGrid)
                If .iBSLayoutVerwalten Then .iBSLayoutVerwalten = True
                .iBSFirma = 0
                .iBSBenutzer = GLDLLVar.Benutzer
                .iBSProgramm = "ADUSER"
                .iBSConnectionString = GLDLLVar.cnnStrgDBIBS
            End With
        End If
    End Sub

    Private Sub GLBENUTZER_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The start position is applied only when the form runs under the menu program.
            If GLDLLVar.MitMenueProgramm Then SetDesktopLocation(StartPosX, StartPosY)
            Me.Text = MyBase.Text
            tipFTaste.SetToolTip(btnEnde, "F7")
            tipFTaste.SetToolTip(btnSpeichern, "F8")
            cnnPGMDBIBS.ConnectionString = GLDLLVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            ' The connection must be open before InitPGM runs. If InitPGM fails, the form is
            ' closed at once (disposed by its caller when shown as a dialog).
            If Not InitPGM() Then
                Me.Close()
                If Not Me.Modal Then Me.Dispose()
                Exit Sub
            End If
            iBSEbene = 99
            InitSuchen("SUCHEN")
            Ebene()
            uteNAME.Select()
            iBSTranslateControl(Me)
            ' With iBSEbene at 99, this click takes the search branch of btnSpeichern_Click, so
            ' the form opens with LadeHIUSER already run and the search ended.
            btnSpeichern.PerformClick()
        Catch ex As System.Exception
            Dim myST As New StackTrace()
            Dim myEX As Exception = ex
            Dim myError As New Fehlermeldung(myST, myEX, False)
        Finally
            ' KeineEvents is cleared whatever happens, so the change handlers stay inactive until
            ' loading has finished.
            KeineEvents = False
        End Try
    End Sub

    ''' <summary>
    ''' If Close happens while KeineEvents is still set, for example from Load before its Finally
    ''' runs, neither myPGMEnde nor the connection close is reached. Otherwise a modeless form
    ''' reports its name through myPGMEnde before cnnPGMDBIBS is closed.
    ''' </summary>
    Private Sub GLBENUTZER_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If KeineEvents Then Exit Sub
            If Not Me.Modal AndAlso myPGMEnde IsNot Nothing Then
                myPGMEnde(Me.Name)
            End If
            cnnPGMDBIBS.Close()
        Catch ex As System.Exception
            Dim myST As New StackTrace()
            Dim myEX As Exception = ex
            Dim myError As New Fehlermeldung(myST, myEX, False)
        End Try
    End Sub

    ''' <summary>
    ''' Only a modeless form with a myPGMEnde callback is hidden when minimized; modal forms and
    ''' forms without the callback minimize normally.
    ''' </summary>
    Private Sub GLBENUTZER_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Not Me.Modal AndAlso myPGMEnde IsNot Nothing Then
            If Me.WindowState = FormWindowState.Minimized Then Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Steps back one level. From 1 it closes the form. From 2 it drops the edit by rereading the
    ''' active grid row's user from ADUSER. From 99 it first cancels the search with
    ''' InitSuchen("ABBRUCH"). With no active row, an empty user name goes to LeseADUSER, and other
    ''' levels do nothing.
    ''' </summary>
    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        Dim Benutzer As String = ""
        If iBSEbene = 1 Then
            Me.Close()
        ElseIf iBSEbene = 2 Then
            iBSEbene = 1
            Ebene()
            If ugAnzeige.ActiveRow IsNot Nothing Then
                Benutzer = iBSStr(ugAnzeige.ActiveRow.Cells("BENUTZER").Value)
            Else
                Benutzer = ""
            End If
            LeseADUSER(Benutzer)
            MacheStatistik()
            uteBENUTZER.Focus()
        ElseIf iBSEbene = 99 Then
            InitSuchen("ABBRUCH")
            iBSEbene = 1
            Ebene()
            If ugAnzeige.ActiveRow IsNot Nothing Then
                Benutzer = iBSStr(ugAnzeige.ActiveRow.Cells("BENUTZER").Value)
            Else
                Benutzer = ""
            End If
            LeseADUSER(Benutzer)
            MacheStatistik()
            uteBENUTZER.Focus()
        End If
    End Sub

    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    ''' <summary>
    ''' Toolbar and menu entries forward to the buttons through PerformClick, so the level checks in
    ''' btnEnde_Click and btnSpeichern_Click apply to every way of triggering them.
    ''' </summary>
    Private Sub tsbEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEnde.Click
        btnEnde.PerformClick()
    End Sub

    Private Sub tsmiDateiBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeBeenden.Click
        btnEnde.PerformClick()
    End Sub

    Private Sub tsbNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNeu.Click
        btnNeu.PerformClick()
    End Sub

    Private Sub tsbEnde_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbEnde.MouseEnter
        ' The tooltip is copied on hover, so it always shows the button's current caption.
        tsbEnde.ToolTipText = btnEnde.Text
    End Sub

    Private Sub tsbSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSpeichern.Click
        btnSpeichern.PerformClick()
    End Sub

    Private Sub tsbSpeichern_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbSpeichern.MouseEnter
        tsbSpeichern.ToolTipText = btnSpeichern.Text
    End Sub

    ''' <summary>
    ''' Starts a new user by clearing every input and switching to level 2; the optional blocks are
    ''' cleared only when their feature flag is set. With uchkZuordnungUebernehmen checked, the
    ''' current rows in dtZuVERF and dtZuFIRMA are kept and only their DATAROW column is set to
    ''' DBNull. Otherwise Normiere_ugZuordnung resets the assignment grid.
    ''' </summary>
    Private Sub btnNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeu.Click
        Try
            iBSVariante = iBS.iBSForm.iBSEnumVariante.Neu
            uteBENUTZER.Text = ""
            uteNAME.Text = ""
            utePASSWORT.Text = ""
            uchkKZ_ADMIN.Checked = False
            uchkIst_Pruefer.Checked = False
            udteGUELTIG_VON.Value = Nothing
            udteGUELTIG_BIS.Value = Nothing
            If MitBearbeiterDaten Then
                uteBearbeiter.Text = ""
                uteBearbeiterEmail.Text = ""
                uteBearbeiterTelefon.Text = ""
                uteBearbeiterFax.Text = ""
            End If
            If MitSystemBenutzer Then uteSystemBenutzer.Text = ""
            If MitELO Then
                uteELO_RunAs.Text = ""
                uchkELO_KeineMeldung.Checked = False
            End If
            If MitSMTP Then
                uteSMTP_Benutzer.Text = ""
                uteSMTP_Passwort.Text = ""
            End If
            uchkKeineAdressenVerwalten.Checked = False

            InitAdressFelder()
            If uchkZuordnungUebernehmen.Checked Then
                For Each ZeileZuVERF As DataRow In dtZuVERF.Rows
                    ZeileZuVERF("DATAROW") = DBNull.Value
                Next
                For Each ZeileZuFIRMA As DataRow In dtZuFIRMA.Rows
                    ZeileZuFIRMA("DATAROW") = DBNull.Value
                Next
            Else
                Normiere_ugZuordnung()
            End If
            iBSEbene = 2
            Ebene()
            uteBENUTZER.Focus()
        Catch ex As System.Exception
            Dim myST As New StackTrace()
            Dim myEX As Exception = ex
            Dim myError As New Fehlermeldung(myST, myEX, False)
        End Try
    End Sub

    Private Sub tsbSuchen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSuchen.Click
        Try
            ' Setting level 99 before InitSuchen and Ebene puts the form into search mode, and the
            ' next btnSpeichern click then takes its search branch.
            iBSEbene = 99
            uteBENUTZER.Text = ""
            InitSuchen("SUCHEN")
            Ebene()
        Catch ex As System.Exception
            Dim myST As New StackTrace()
            Dim myEX As Exception = ex
            Dim myError As New Fehlermeldung(myST, myEX, False)
        End Try
    End Sub

    ''' <summary>
    ''' At level 2 it saves a new or changed user, and at level 99 it runs the search through
    ''' LadeHIUSER and ends it with EndeSuchen(False). A save commits only if both writes succeed.
    ''' The saved ADUSER row is then copied into dtHIUSER, the user's grid row is activated and the
    ''' user is reread. Finally the form returns to level 1.
    ''' </summary>
    Private Sub btnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click
        Dim NeueZeile As DataRow = Nothing
        Dim bOK As Boolean = True
        Dim ugActRow As Integer = 0
        Try
            Cursor = Cursors.WaitCursor
            If iBSEbene = 2 Then
                ' Any other Variante at level 2 only shows a message and still falls through to
                ' the return to level 1 below.
                If iBSVariante = iBS.iBSForm.iBSEnumVariante.Neu OrElse _
                    iBSVariante = iBS.iBSForm.iBSEnumVariante.Ändern Then
                    ' Exit Sub inside Try still runs Finally, so the wait cursor is reset on this
                    ' early exit and on the rollback exit.
                    If Not Pruefungen() Then
                        Exit Sub
                    End If

                    transPGM = cnnPGMDBIBS.BeginTransaction

                    bOK = SchreibeADUSER(uteBENUTZER.Text)
                    If bOK Then bOK = SchreibeADFAUSER(uteBENUTZER.Text)

                    If bOK Then
                        transPGM.Commit()
                        ' The check runs only after a commit and only when the RunAs text differs
                        ' from the value held in iBSMerkmal01; leading and trailing blanks are
                        ' ignored in the comparison.
                        If MitELO AndAlso iBSStr(uteELO_RunAs.iBSMerkmal01).Trim <> uteELO_RunAs.Text.Trim Then
                            CheckArchivSystemELO(False)
                        End If
                    Else
                        ' After the rollback the level stays 2, so the input is kept and can be
                        ' corrected and saved again.
                        transPGM.Rollback()
                        uteBENUTZER.Focus()
                        Exit Sub
                    End If

                    If bOK Then
                        If iBSVariante = iBS.iBSForm.iBSEnumVariante.Neu Then
                            NeueZeile = dtHIUSER.NewRow
                            ' The key comes from the first dtADUSER row, the same row whose
                            ' columns are copied below.
                            NeueZeile("BENUTZER") = iBSStr(dtADUSER.Rows(0)("BENUTZER"))
                            dtHIUSER.Rows.Add(NeueZeile)
                        ElseIf iBSVariante = iBS.iBSForm.iBSEnumVariante.Ändern Then
                            For r As Integer = 0 To dtHIUSER.Rows.Count - 1
                                ' Trailing blanks are ignored on both sides, so a padded value
                                ' such as "MAIER   " matches the typed "MAIER".
                                If iBSStr(dtHIUSER.Rows(r)("BENUTZER")).TrimEnd = uteBENUTZER.Text.TrimEnd Then
                                    NeueZeile = dtHIUSER.Rows(r)
                                    Exit For
                                End If
                            Next r
                        End If
                        ' Only columns present in both tables are copied, so columns that exist
                        ' only in dtHIUSER keep their values.
                        For Each myColumn As DataColumn In dtHIUSER.Columns
                            If dtADUSER.Columns.Contains(myColumn.ColumnName) Then
                                NeueZeile(myColumn.ColumnName) = dtADUSER.Rows(0)(myColumn.ColumnName)
                            End If
                        Next
                        If iBSVariante = iBS.iBSForm.iBSEnumVariante.Neu Then
                            For ugActRow = 0 To ugAnzeige.Rows.Count - 1
                                If iBSStr(ugAnzeige.Rows(ugActRow).Cells("BENUTZER").Value).TrimEnd = uteBENUTZER.Text.TrimEnd Then
                                    Exit For
                                End If
                            Next
                        ElseIf iBSVariante = iBS.iBSForm.iBSEnumVariante.Ändern Then
                            ugActRow = ugAnzeige.ActiveRow.Index
                        End If
                    Else
                        MessageBox.Show("Der Satz wurde nicht gespeichert. Bitte wiederholen Sie den Vorgang", Me.Text, MessageBoxButtons.OK)
                    End If
                Else
                    MessageBox.Show("Ungültige Funktion", Me.Text, MessageBoxButtons.OK)
                End If

                ' Counting down keeps the remaining indexes valid, because each row unselected
                ' here drops out of ugAnzeige.Selected.Rows.
                For Zaehler As Integer = ugAnzeige.Selected.Rows.Count - 1 To 0 Step -1
                    ugAnzeige.Selected.Rows(Zaehler).Selected = False
                Next
                If ugAnzeige.Rows.Count > 0 Then ugAnzeige.Rows(ugActRow).Activated = True
                If iBSVariante = iBS.iBSForm.iBSEnumVariante.Ändern OrElse _
                    iBSVariante = iBS.iBSForm.iBSEnumVariante.Neu Then
                    LeseADUSER(uteBENUTZER.Text)
                End If
                iBSEbene = 1
                Ebene()
                MacheStatistik()
                uteBENUTZER.Select()
            ElseIf iBSEbene = 99 Then
                LadeHIUSER()
                EndeSuchen(False)
            End If
        Catch ex As System.Exception
            Dim myST As New StackTrace()
            Dim myEX As Exception = ex
            Dim myError As New Fehlermeldung(myST, myEX, False)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The CHECK button tests the entered RunAs name against the index server with the configured
    ''' account; other button keys are ignored, and ToUpper makes the key match case-insensitive.
    ''' </summary>
    Private Sub uteELO_RunAs_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles uteELO_RunAs.EditorButtonClick
        Try
            Select Case e.Button.Key.ToUpper
                Case "CHECK"
                    DMSELO.EloCheckIndexServer(ELO_IndexserverURL, ELO_Benutzer, ELO_Passwort, uteELO_RunAs.Text)
            End Select
        Catch ex As System.Exception
            Dim myST As New StackTrace()
            Dim myEX As Exception = ex
            Dim myError As New Fehlermeldung(myST, myEX, False)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only for a new user with a non-blank name. It counts ADUSER rows with that name and
    ''' cancels validation when one exists, which keeps the focus in the field. A failing query is
    ''' reported but does not cancel, so validation then passes. The command is disposed in Finally
    ''' on every path, including the Exit Sub.
    ''' </summary>
    Private Sub uteBENUTZER_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles uteBENUTZER.Validating
        Dim odbcCommandVorhanden1 As OdbcCommand = Nothing
        Try
            If iBSVariante = iBS.iBSForm.iBSEnumVariante.Neu AndAlso (Not uteBENUTZER.Text.Trim = "") Then
                odbcCommandVorhanden1 = New OdbcCommand
                odbcCommandVorhanden1.Connection = cnnPGMDBIBS
                odbcCommandVorhanden1.CommandText = "SELECT COUNT(*) FROM ADUSER WHERE BENUTZER = ?"
                odbcCommandVorhanden1.CommandType = CommandType.Text
                ' ODBC binds parameters by position to the ? markers, so the name here is only a
                ' label. Trailing blanks are trimmed before the value is sent as CHAR.
                odbcCommandVorhanden1.Parameters.Add("BENUTZER", OdbcType.Char).Value = uteBENUTZER.Text.TrimEnd
                If iBSInt(odbcCommandVorhanden1.ExecuteScalar()) > 0 Then
                    MessageBox.Show("Der Benutzer ist bereits vorhanden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        Catch ex As System.Exception
            Dim myST As New StackTrace()
            Dim myEX As Exception = ex
            Dim myError As New Fehlermeldung(myST, myEX, False)
        Finally
            If odbcCommandVorhanden1 IsNot Nothing Then odbcCommandVorhanden1.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' One change handler shared by the editable fields. It does nothing while KeineEvents is set
    ''' or dtADUSER has no rows. Below level 2, a change with a user in uteBENUTZER switches to edit
    ''' level 2. With no user, the change is undone by clearing the sending control. At level 2 and
    ''' in search mode (99), the test iBSEbene &lt; 2 fails, so input is left alone.
    ''' </summary>
    Private Sub RestlicheFelder_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles uteNAME.ValueChanged, utePASSWORT.ValueChanged, uteBENUTZER.ValueChanged, _
         uteBearbeiterEmail.ValueChanged, uteBearbeiter.ValueChanged, uteBearbeiterFax.ValueChanged, uteBearbeiterTelefon.ValueChanged, _
         udteGUELTIG_BIS.ValueChanged, udteGUELTIG_VON.ValueChanged, uteSystemBenutzer.ValueChanged, _
         uteSMTP_Benutzer.ValueChanged, uteSMTP_Passwort.ValueChanged, _
         uteELO_RunAs.ValueChanged
        Try
            If KeineEvents OrElse dtADUSER.Rows.Count = 0 Then Exit Sub
            If iBSEbene < 2 Then
                If uteBENUTZER.Text.TrimEnd <> "" Then
                    iBSEbene = 2
                    Ebene()
                Else
                    ' The sender is cleared according to its editor type; a control of any type
                    ' not listed here keeps its value.
                    If TypeOf sender Is iBS.iBSuNumericEditor Then
                        Dim NumEdit As iBS.iBSuNumericEditor
                        NumEdit = CType(sender, iBS.iBSuNumericEditor)
                        NumEdit.Value = Nothing
                    ElseIf TypeOf sender Is iBS.iBSuTextEditor Then
                        Dim Edit As iBS.iBSuTextEditor
                        Edit = CType(sender, iBS.iBSuTextEditor)
                        Edit.Text = ""
                    ElseIf TypeOf sender Is iBS.iBSuDateTimeEditor Then
                        Dim DateEdit As iBS.iBSuDateTimeEditor
                        DateEdit = CType(sender, iBS.iBSuDateTimeEditor)
                        DateEdit.Value = Nothing
                    ElseIf TypeOf sender Is iBS.iBSuCombo Then
                        Dim Combo As iBS.iBSuCombo
                        Combo = CType(sender, iBS.iBSuCombo)
                        Combo.Value = Nothing
                    ElseIf TypeOf sender Is iBS.iBSuOptionSet Then
                        Dim OptionSet As iBS.iBSuOptionSet
                        OptionSet = CType(sender, iBS.iBSuOptionSet)
                        OptionSet.Value = Nothing
                    End If
                End If
            End If
        Catch ex As System.Exception
            Dim myST As New StackTrace()
            Dim myEX As Exception = ex
            Dim myError As New Fehlermeldung(myST, myEX, False)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same rule to the check boxes. Below level 2, a toggle with a user present
    ''' switches to edit level 2, and without a user the box is reset to unchecked. At level 2 and
    ''' above, toggles pass through unchanged.
    ''' </summary>
    Private Sub uchkFelder_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles uchkKZ_ADMIN.CheckedChanged, uchkIst_Pruefer.CheckedChanged, _
        uchkELO_KeineMeldung.CheckedChanged, uchkKeineAdressenVerwalten.CheckedChanged
        Try
            Dim ToggleSender As iBS.iBSuCheckEditor = CType(sender, iBS.iBSuCheckEditor)
            If KeineEvents OrElse dtADUSER.Rows.Count = 0 Then Exit Sub
            If iBSEbene < 2 Then
                If uteBENUTZER.Text.TrimEnd <> "" Then
                    iBSEbene = 2
                    Ebene()
                Else
                    ToggleSender.Checked = False
                End If
            End If
        Catch ex As System.Exception
            Dim myST As New StackTrace()
            Dim myEX As Exception = ex
            Dim myError As New Fehlermeldung(myST, myEX, False)
        End Try
    End Sub

#End Region

End Class
