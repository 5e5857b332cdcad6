' Provides the value-transfer helpers between data rows and editors, the company-list print and
' the GLFIRMA form's load, close and navigation handlers. Drucken drives printing: an optional
' template dialog, then Mache_LLdsDRUCK builds a fresh three-table DataSet, InitDrucken clears it
' and stamps the time, DruckenAdressen copies the unfiltered grid rows and their first child band
' into it, and EndeDrucken passes it to the designer or to LLAufruf. The navigation handlers share
' the iBSEbene level (1, 2 or 99) and the KeineEvents flag, changing the level and then calling
' Ebene to show the form for that level. Toolbar and menu items forward to the buttons, so every
' entry point takes the same path.
Imports combit.Reporting
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinGrid


Partial Public Class GLFIRMA
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Loads a numeric field into an editor, treating DBNull (whose ToString is empty) and zero
    ''' alike: both leave the editor empty, so a stored 0 shows as a blank field while 12.5 shows as
    ''' 12.5.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If Not ue_dr(ue_FeldName).ToString() = "" AndAlso Not CDbl(ue_dr(ue_FeldName)) = 0 Then
            ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Same as DB2UNEDouble but converts with CInt; a stored 0 or DBNull leaves the editor empty.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If Not ue_dr(ue_FeldName).ToString() = "" AndAlso Not CInt(ue_dr(ue_FeldName)) = 0 Then
            ue_UNE.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Same as DB2UNEDouble but converts with CLng; a stored 0 or DBNull leaves the editor empty.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If Not ue_dr(ue_FeldName).ToString() = "" AndAlso Not CLng(ue_dr(ue_FeldName)) = 0 Then
            ue_UNE.Value = CLng(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Writes a combo's value to the row; unlike the numeric helpers, a selected 0 is stored as 0,
    ''' and only an empty combo falls back to DBNull or to ue_Wert, depending on ue_DBNull.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If Not ue_UCBO.Value Is Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    ''' <summary>
    ''' A date is taken from the editor's DateTime property only when Value is set and not empty;
    ''' otherwise the field gets DBNull if ue_DBNull is True, else ue_Wert.
    ''' </summary>
    Private Sub UDTE2DBDate(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UDTE As CYLARIA.ENTW.iBS.iBSuDateTimeEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Date)
        If Not ue_UDTE.Value Is Nothing AndAlso Not ue_UDTE.Value.ToString() = "" Then
            ue_dr(ue_FeldName) = ue_UDTE.DateTime
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    ''' <summary>
    ''' The reverse of DB2UNEDouble: an empty editor and an editor holding 0 are both written as "no
    ''' value", i.e. DBNull when ue_DBNull is True or ue_Wert otherwise, so a field read back as
    ''' blank round-trips consistently.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        If Not ue_UNE.Value Is Nothing AndAlso Not ue_UNE.Value.ToString() = "" AndAlso Not CDbl(ue_UNE.Value) = 0 Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    ''' <summary>
    ''' The zero test uses CDbl, while the stored value is converted with CInt; empty or zero input
    ''' falls back to DBNull or ue_Wert.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If Not ue_UNE.Value Is Nothing AndAlso Not ue_UNE.Value.ToString() = "" AndAlso Not CDbl(ue_UNE.Value) = 0 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    ''' <summary>
    ''' Long variant of UNE2DBDouble with the same empty-or-zero fallback to DBNull or ue_Wert.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        If Not ue_UNE.Value Is Nothing AndAlso Not ue_UNE.Value.ToString() = "" AndAlso Not CLng(ue_UNE.Value) = 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    ''' <summary>
    ''' Entry point for printing the company list; the DataSet must be built before InitDrucken
    ''' clears its tables, and EndeDrucken runs only after the rows are filled.
    ''' </summary>
    Public Sub Drucken()

        ' When the designer is to be opened, the template dialog is skipped, so PfadLLVorlage,
        ' LL_LSTName and AusgabeFormat keep whatever values they already hold.
        If Not LLDesignerAufrufen Then

            Dim formulare As DRLLVorlage = New DRLLVorlage()
            formulare.VorlagenAuswahl(iBSVariable.GLDLLVar.LL_LicensingInfo, iBSVariable.GLDLLVar.PfadLLVorlagen, iBSVariable.GLDLLVar.VERFAHREN, iBSVariable.GLDLLVar.Firma, 0, "GLFIRMALISTE", LlProject.List, DRLLVorlage.PGMAusgabeFormat.Vorschau)
            If formulare.ShowDialog() = DialogResult.OK Then
                ' The chosen template path is kept for EndeDrucken, and its file name alone goes
                ' into the KOPF column FORMULAR.
                PfadLLVorlage = formulare.RueckLLPfad
                LL_LSTName = System.IO.Path.GetFileName(PfadLLVorlage)
                AusgabeFormat = formulare.RueckAusgabeFormat
                formulare.Dispose()
            Else
                formulare.Dispose()
                ' Cancelling the template dialog ends the print before any DataSet is built.
                Exit Sub
            End If
        End If

        Mache_LLdsDRUCK() 'listdataset

        ' InitDrucken returns False only when it raised an exception, in which case nothing is
        ' filled or printed.
        If InitDrucken() Then 'listdatenÜbergeben

            DruckenAdressen()

            EndeDrucken()
        End If

    End Sub

    ''' <summary>
    ''' Fills the print DataSet: one KOPF row, then one Adresse row per unfiltered top-level grid
    ''' row, each followed by the rows of its first child band as Ansprechpartner rows. Any
    ''' exception ends the filling at that point and is passed to Fehlermeldung, so the DataSet may
    ''' be only partly filled.
    ''' </summary>
    Private Sub DruckenAdressen()

        Dim dr As DataRow
        Dim drAdresse As DataRow
        Dim drAnspar As DataRow

        Try

            dr = LLdsDRUCK.Tables("KOPF").NewRow
            ' Verbindung is 1 here and in every Adresse row, which is how relation V0 ties all
            ' addresses to this single header row.
            dr("Verbindung") = 1
            dr("Bezeichnung") = "Firmen"
            dr("DatumZeit") = AktDatumZeit

            dr("Firma") = iBSVariable.GLDLLVar.Firma
            dr("Firma_Bezeichnung") = iBSVariable.GLDLLVar.Firmenname

            ' Datum gets day.month.year with two-digit day and month, and Uhrzeit a 24-hour
            ' hours:minutes string, both from the time that InitDrucken stamped.
            dr("Datum") = AktDatumZeit.ToString("dd.MM.yyyy")
            dr("Uhrzeit") = AktDatumZeit.ToString("HH:mm")

            dr("Benutzer_kurz") = iBSVariable.GLDLLVar.Benutzer
            dr("Benutzer") = iBSVariable.GLDLLVar.Benutzername

            dr("Anwendungs_Name") = My.Application.Info.ProductName
            dr("Anwendungs_Release") = My.Application.Info.Version.ToString()
            dr("Anwendungs_Copyright") = My.Application.Info.Copyright

            dr("Programm_Name") = "GLFIRMALISTE"
            ' The table defines the column as "Formular"; DataTable column lookup by name ignores
            ' case here, so this assignment reaches it.
            dr("FORMULAR") = LL_LSTName

            LLdsDRUCK.Tables("KOPF").Rows.Add(dr)

            ' Only the top-level rows of ugAnzeige are walked; nested bands are read through each
            ' row's ChildBands below.
            For I As Integer = 0 To Me.ugAnzeige.Rows.Count - 1 Step 1
                Dim ugr As Infragistics.Win.UltraWinGrid.UltraGridRow = Me.ugAnzeige.Rows(I)

                ' Rows hidden by a grid filter are left out, so the print matches what the user
                ' currently sees.
                If ugr.IsFilteredOut Then Continue For
                ' Each printed row is activated and selected in turn, so after the loop the last
                ' printed row is the active one in the grid.
                ugr.Activated = True
                ugr.Selected = True

                drAdresse = LLdsDRUCK.Tables("Adresse").NewRow()
                drAdresse("Verbindung") = 1
                ' The grid value goes into an Int64 column; relation AP needs this value to be
                ' unique among Adresse rows, so a repeated FIRMA raises an exception and stops the
                ' filling.
                drAdresse("AdressNummer") = CInt(ugr.Cells("FIRMA").Value)
                drAdresse("Status_kurz") = ugr.Cells("STATUS").Value.ToString().TrimEnd()
                drAdresse("Name1") = ugr.Cells("NAME1").Value.ToString().TrimEnd()
                drAdresse("Name2") = ugr.Cells("NAME2").Value.ToString().TrimEnd()
                drAdresse("Vorname") = ugr.Cells("VNAME").Value.ToString().TrimEnd()
                drAdresse("Strasse") = ugr.Cells("STR").Value.ToString().TrimEnd()
                drAdresse("Länderkennzeichen") = ugr.Cells("LKZ").Value.ToString().TrimEnd()
                drAdresse("PLZ_Strasse") = ugr.Cells("PLZ_STR").Value.ToString().TrimEnd()
                drAdresse("Ort") = ugr.Cells("ORT").Value.ToString().TrimEnd()
                drAdresse("Telefon") = ugr.Cells("TEL").Value.ToString().TrimEnd()
                drAdresse("Telefax") = ugr.Cells("FAX").Value.ToString().TrimEnd()
                drAdresse("Email1") = ugr.Cells("E_MAIL1").Value.ToString().TrimEnd()

                LLdsDRUCK.Tables("Adresse").Rows.Add(drAdresse)

                ' Only the first child band is read; each of its rows becomes a contact row keyed
                ' by the same FIRMA number, which relation AP links back to the address row added
                ' just above.
                If ugr.HasChild() Then

                    For II As Integer = 0 To ugr.ChildBands(0).Rows.Count - 1 Step 1

                        Dim ugrAnspar As Infragistics.Win.UltraWinGrid.UltraGridRow = ugr.ChildBands(0).Rows(II)

                        drAnspar = LLdsDRUCK.Tables("Ansprechpartner").NewRow()
                        ' The contact's FIRMA must match an existing Adresse row, otherwise the
                        ' foreign key created by relation AP rejects the row.
                        drAnspar("AdressNummer") = CLng(ugrAnspar.Cells("FIRMA").Value)
                        drAnspar("Nummer") = CInt(ugrAnspar.Cells("LFDNR").Value)
                        drAnspar("Name") = ugrAnspar.Cells("NAME").Value.ToString().TrimEnd
                        drAnspar("Vorname") = ugrAnspar.Cells("VORNAME").Value.ToString().TrimEnd
                        drAnspar("Strasse") = ugrAnspar.Cells("STRASSE").Value.ToString().TrimEnd
                        drAnspar("Länderkennzeichen") = ugrAnspar.Cells("LKZ").Value.ToString().TrimEnd
                        drAnspar("PLZ_Strasse") = ugrAnspar.Cells("PLZ").Value.ToString().TrimEnd
                        drAnspar("Ort") = ugrAnspar.Cells("ORT").Value.ToString().TrimEnd
                        drAnspar("Telefon") = ugrAnspar.Cells("TEL").Value.ToString().TrimEnd
                        drAnspar("Telefax") = ugrAnspar.Cells("FAX").Value.ToString().TrimEnd
                        drAnspar("Email1") = ugrAnspar.Cells("EMAIL1").Value.ToString().TrimEnd

                        LLdsDRUCK.Tables("Ansprechpartner").Rows.Add(drAnspar)

                    Next

                End If

            Next

        Catch ex As Exception
            Dim FM = New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Hands the filled DataSet to List &amp; Label with KOPF as the master table, loaded as
    ''' variables: either by opening the designer or by running the print through LLAufruf.
    ''' </summary>
    Private Sub EndeDrucken()

        Dim aufruf As LLAufruf
        Dim llAusgabeFormat As LLAufruf.CLSAusgabeFormat

        Try

            If LLDesignerAufrufen Then
                Dim designerformular As DRLLVorlage = New DRLLVorlage()
                ' The designer gets the DataSet itself, so the fields a template author can place
                ' are exactly the columns built in Mache_LLdsDRUCK.
                designerformular.DesignerAufrufen(iBSVariable.GLDLLVar.LL_LicensingInfo, iBSVariable.GLDLLVar.PfadLLVorlagen, iBSVariable.GLDLLVar.VERFAHREN, iBSVariable.GLDLLVar.Firma, 0, "GLFIRMALISTE", LLdsDRUCK, "KOPF", combit.Reporting.LlProject.List, combit.Reporting.LlAutoMasterMode.AsVariables)
                designerformular.ShowDialog()
                designerformular.Dispose()
            Else
                aufruf = New LLAufruf()
                ' Only PDF maps to PDF output; every other selected format falls back to the
                ' preview.
                If AusgabeFormat = DRLLVorlage.PGMAusgabeFormat.PDF Then
                    llAusgabeFormat = LLAufruf.CLSAusgabeFormat.PDF
                Else
                    llAusgabeFormat = LLAufruf.CLSAusgabeFormat.Vorschau
                End If

                aufruf.Starten(iBSVariable.GLDLLVar.LL_LicensingInfo, iBSVariable.GLDLLVar.Benutzer, PfadLLVorlage, LLdsDRUCK, "KOPF", combit.Reporting.LlProject.List, combit.Reporting.LlAutoMasterMode.AsVariables, llAusgabeFormat, "")
            End If

        Catch ex As Exception
            Dim FM = New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Empties the header and address tables and fixes the print time shared by all header fields;
    ''' returns False only when one of these steps throws.
    ''' </summary>
    Private Function InitDrucken() As Boolean
        Try
            LLdsDRUCK.Tables("Adresse").Rows.Clear()
            LLdsDRUCK.Tables("KOPF").Rows.Clear()
            ' AktDatumZeit is read in DruckenAdressen for DatumZeit, Datum and Uhrzeit, so all
            ' three show the same instant.
            AktDatumZeit = Now
            Return True
        Catch ex As Exception
            Dim FM = New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Builds a new DataSet on every call, replacing the previous one, with the KOPF, Adresse and
    ''' Ansprechpartner tables and the relations between them. Any exception is passed to
    ''' Fehlermeldung and leaves LLdsDRUCK as far as it got.
    ''' </summary>
    Private Sub Mache_LLdsDRUCK()

        Dim dtb As DataTable
        Dim dtbAdresse As DataTable
        Dim dtbAnspar As DataTable
        Dim drel As DataRelation

        Try
            LLdsDRUCK = New DataSet("GLFIRMALISTE.Druck")

            ' These extended properties describe the project to List & Label: template selection
            ' name, list project type, master mode AsVariables and KOPF as the data member,
            ' matching the arguments EndeDrucken passes.
            LLdsDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", "GLFIRMALISTE")
            LLdsDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List")
            LLdsDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables")
            LLdsDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF")

            dtb = New DataTable("KOPF")
            dtb.Columns.Add("Bezeichnung", GetType(System.String))
            dtb.Columns.Add("DatumZeit", GetType(System.DateTime))

            dtb.Columns.Add("Verbindung", GetType(System.Int32))

            dtb.Columns.Add("Firma", GetType(System.Decimal))
            dtb.Columns.Add("Firma_Bezeichnung", GetType(System.String))

            dtb.Columns.Add("Datum", GetType(System.String))
            dtb.Columns.Add("Uhrzeit", GetType(System.String))

            dtb.Columns.Add("Benutzer_kurz", GetType(System.String))
            dtb.Columns.Add("Benutzer", GetType(System.String))

            dtb.Columns.Add("Anwendungs_Name", GetType(System.String))
            dtb.Columns.Add("Anwendungs_Release", GetType(System.String))
            dtb.Columns.Add("Anwendungs_Copyright", GetType(System.String))

            dtb.Columns.Add("Programm_Name", GetType(System.String))
            dtb.Columns.Add("Formular", GetType(System.String))

            LLdsDRUCK.Tables.Add(dtb)

            dtbAdresse = New DataTable("Adresse")
            dtbAdresse.Columns.Add("Verbindung", GetType(System.Int32))
            dtbAdresse.Columns.Add("AdressNummer", GetType(System.Int64))
            dtbAdresse.Columns.Add("Status_kurz", GetType(System.String))
            dtbAdresse.Columns.Add("Status_lang", GetType(System.String))
            dtbAdresse.Columns.Add("Name1", GetType(System.String))
            dtbAdresse.Columns.Add("Name2", GetType(System.String))
            dtbAdresse.Columns.Add("Vorname", GetType(System.String))
            dtbAdresse.Columns.Add("Strasse", GetType(System.String))
            dtbAdresse.Columns.Add("Länderkennzeichen", GetType(System.String))
            dtbAdresse.Columns.Add("PLZ_Strasse", GetType(System.String))
            dtbAdresse.Columns.Add("Ort", GetType(System.String))
            dtbAdresse.Columns.Add("Telefon", GetType(System.String))
            dtbAdresse.Columns.Add("Telefax", GetType(System.String))
            dtbAdresse.Columns.Add("Email1", GetType(System.String))

            LLdsDRUCK.Tables.Add(dtbAdresse)

            dtbAnspar = New DataTable("Ansprechpartner")
            dtbAnspar.Columns.Add("AdressNummer", GetType(System.Int64))
            dtbAnspar.Columns.Add("Nummer", GetType(System.Int32))
            dtbAnspar.Columns.Add("Name", GetType(System.String))
            dtbAnspar.Columns.Add("Vorname", GetType(System.String))
            dtbAnspar.Columns.Add("Strasse", GetType(System.String))
            dtbAnspar.Columns.Add("Länderkennzeichen", GetType(System.String))
            dtbAnspar.Columns.Add("PLZ_Strasse", GetType(System.String))
            dtbAnspar.Columns.Add("Ort", GetType(System.String))
            dtbAnspar.Columns.Add("Telefon", GetType(System.String))
            dtbAnspar.Columns.Add("Telefax", GetType(System.String))
            dtbAnspar.Columns.Add("Email1", GetType(System.String))

            LLdsDRUCK.Tables.Add(dtbAnspar)

            '---- Beziehungen zwischen den Tabellen ----
            drel = New DataRelation("V0", dtb.Columns("Verbindung"), dtbAdresse.Columns("Verbindung"))
            ' Adding a relation to a DataSet by default creates a unique constraint on the parent
            ' column and a foreign key on the child; KOPF holds one row, so Verbindung = 1 stays
            ' unique.
            LLdsDRUCK.Relations.Add(drel)

            drel = New DataRelation("AP", dtbAdresse.Columns("AdressNummer"), dtbAnspar.Columns("AdressNummer"))
            ' The same default constraints make AdressNummer unique in Adresse and require every
            ' contact to have a matching address.
            LLdsDRUCK.Relations.Add(drel)

        Catch ex As Exception
            Dim FM = New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Grid-Einstellungen beim Hinzufügen eines Grids
    ''' </summary>
    Private Sub GLFIRMA_ControlAdded(ByVal sender As Object, ByVal e As ControlEventArgs) Handles Me.ControlAdded
        ' Only grids added directly to this form are set up; each gets firm 0, the current user,
        ' program name "GLFIRMA" and the database connection string.
        If TypeOf e.Control Is CYLARIA.ENTW.iBS.iBSuGrid Then
            Dim grid As CYLARIA.ENTW.iBS.iBSuGrid = DirectCast(e.Control, CYLARIA.ENTW.iBS.iBSuGrid)
            If grid.iBSLayoutVerwalten Then grid.iBSLayoutVerwalten = True
            grid.iBSFirma = 0
            grid.iBSBenutzer = iBSVariable.GLDLLVar.Benutzer
            grid.iBSProgramm = "GLFIRMA"
            grid.iBSConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
        End If
    End Sub

    ''' <summary>
    ''' Verlassen des Programms
    ''' </summary>
    Private Sub GLFIRMA_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' While KeineEvents is set, closing skips both the end callback and closing the
            ' connection.
            If KeineEvents Then Return
            ' A non-modal form reports its end through the optional GLModule.myPGMEnde delegate,
            ' passing the form name.
            If Not Me.Modal Then
                If GLModule.myPGMEnde IsNot Nothing Then
                    GLModule.myPGMEnde(Me.Name)
                End If
            End If
            ' The connection opened in GLFIRMA_Load is closed on every close that gets past the
            ' KeineEvents check.
            cnnPGMDBIBS.Close()
        Catch ex As Exception
            Dim FM = New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Initialisierung Formular
    ''' </summary>
    Private Sub GLFIRMA_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The outer Try only guarantees that KeineEvents is reset in Finally, whether loading
        ' succeeds, fails or exits early.
        Try
            Try
                ' The stored start position is applied only when running under the menu program.
                If GL.iBSVariable.GLDLLVar.MitMenueProgramm = True Then
                    Me.SetDesktopLocation(StartPosX, StartPosY)
                End If

                Me.Text = Me.Text
                tipFTaste.SetToolTip(btnEnde, "F7")
                tipFTaste.SetToolTip(btnSpeichern, "F8")

                'DB öffnen
                cnnPGMDBIBS.ConnectionString = GL.iBSVariable.GLDLLVar.cnnStrgDBIBS
                cnnPGMDBIBS.Open()

                ' If InitPGM fails the form closes at once; a non-modal form is also disposed,
                ' because nothing else would release it.
                If Not InitPGM() Then
                    Me.Close()
                    If Not Me.Modal Then Me.Dispose()
                    Exit Sub
                End If

                ' The form starts at level 99, the search level, before the search is initialised
                ' and the level is shown.
                Me.iBSEbene = 99

                InitSuchen("SUCHEN")

                'Formular der Ebene anzeigen
                Ebene()

                uteKBEZ.Select()

                iBSTranslate.iBSTranslateControl(Me)

                ' Clicks btnSpeichern programmatically while the form is still at level 99, so its
                ' handler runs in the search level as part of loading.
                btnSpeichern.PerformClick()
            Catch ex As Exception
                Dim FM = New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            End Try
        Finally
            KeineEvents = False
        End Try
    End Sub

    ''' <summary>
    ''' Minimizing a non-modal form hides it, but only when the myPGMEnde delegate is set.
    ''' </summary>
    Private Sub GLFIRMA_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        If Me.Modal = False Then
            If Not (GLModule.myPGMEnde Is Nothing) Then
                If Me.WindowState = FormWindowState.Minimized Then
                    Me.Hide()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hardcopy
    ''' </summary>
    Private Sub tsbHardCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbHardCopy.Click
        Call GLModule.HardCopy(Me)
    End Sub

    ''' <summary>
    ''' Einsprung mit Taste "Ende"
    ''' </summary>
    Private Sub btnEnde_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEnde.Click
        ' Behaviour depends on the level: 1 closes the form, 2 returns to 1, 99 cancels the search
        ' and returns to 1; any other level does nothing.
        Dim pos As Integer = 0

        If Me.iBSEbene = 1 Then
            Me.Close()
        ElseIf Me.iBSEbene = 2 Then
            Me.iBSEbene = 1
            Ebene()

            If Not Me.ugAnzeige.ActiveRow Is Nothing Then
                ' The active row's FIRMA becomes the position passed to LeseGLFIRMA when
                ' reloading; with no active row 0 is passed.
                pos = CInt(Me.ugAnzeige.ActiveRow.Cells("FIRMA").Value)
            Else
                pos = 0
            End If
            LeseGLFIRMA(pos)
            MacheStatistik()
            uteKBEZ.Focus()
        ElseIf Me.iBSEbene = 99 Then
            ' The search is cancelled before the level changes, so Ebene shows level 1 without the
            ' search state.
            InitSuchen("ABBRUCH")
            Me.iBSEbene = 1
            Ebene()

            If Not Me.ugAnzeige.ActiveRow Is Nothing Then
                pos = CInt(Me.ugAnzeige.ActiveRow.Cells("FIRMA").Value)
            Else
                pos = 0
            End If
            LeseGLFIRMA(pos)
            MacheStatistik()
            uteKBEZ.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Einsprung mit Toolstrip-Taste "Ende"
    ''' </summary>
    Private Sub tsbEnde_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbEnde.Click
        ' Toolbar and menu exits route through btnEnde, so the level-dependent logic lives in one
        ' place.
        Me.btnEnde.PerformClick()
    End Sub

    ''' <summary>
    ''' Einsprung über Menü desktop
    ''' </summary>
    Private Sub tsmiDateiBeenden_Click(sender As Object, e As EventArgs) Handles tsmiMaskeBeenden.Click
        Me.btnEnde.PerformClick()

    End Sub

    ''' <summary>
    ''' Tastatursteuerung für Neueingabe
    ''' </summary>
    Private Sub tsbNeu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbNeu.Click
        btnNeu.PerformClick()
    End Sub

    Private Sub tsbEnde_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles tsbEnde.MouseEnter
        ' The tooltip is copied from the button text on each hover, so a translated or changed
        ' button label shows in the toolbar too.
        tsbEnde.ToolTipText = btnEnde.Text
    End Sub

    Private Sub tsbSpeichern_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbSpeichern.Click
        btnSpeichern.PerformClick()
    End Sub

    Private Sub tsbSpeichern_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles tsbSpeichern.MouseEnter
        tsbSpeichern.ToolTipText = btnSpeichern.Text
    End Sub

    ''' <summary>
    ''' Switches to insert mode and clears all input fields, then moves to level 2 with the focus on
    ''' the company number.
    ''' </summary>
    Private Sub btnNeu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNeu.Click
        Try
            ' KeineEvents stays True while the fields are cleared, so handlers that check it
            ' ignore these resets; Finally clears it even on error.
            KeineEvents = True

            Me.iBSVariante = iBSForm.iBSEnumVariante.Einfuegen
            uneFIRMA.Value = Nothing

            uteKBEZ.Text = ""
            uteBEZ1.Text = ""
            uteBEZ2.Text = ""
            uteSTRASSE.Text = ""

            ucboLKZ.Value = Nothing

            utePLZ.Text = ""
            uteORT.Text = ""
            uteKUERZEL.Text = ""
            uosRECHTSFORM.Value = Nothing
            uchkARGE.Checked = False

            uteUST_IDENT.Text = ""
            uteGLAEUBIGER_ID.Text = ""

            uosKZ_FIBU.Value = Nothing
            uosKZ_BEBU.Value = Nothing
            uneFA_BEBU.Value = Nothing

            btnFarbe.Appearance.BackColor = Nothing
            ' The colour button's Tag is reset together with its back colour.
            btnFarbe.Tag = ""

            'DMS
            uchkAUSSCHLUSS_ARCHIV.Checked = False
            uteDMS_BEZEICHNUNG.Text = ""
            uteARCHIV_NAME.Text = ""

            ' The form is only switched to level 2 after every field is empty.
            Me.iBSEbene = 2
            Ebene()
            uneFIRMA.Focus()

        Catch ex As Exception
            Dim FM = New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            KeineEvents = False
        End Try
    End Sub

    ''' <summary>
    ''' Returns to the search level: the company number is cleared before InitSuchen and Ebene run,
    ''' as during loading.
    ''' </summary>
    Private Sub tsbSuchen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbSuchen.Click
        Try
            Me.iBSEbene = 99

            uneFIRMA.Value = Nothing
            InitSuchen("SUCHEN")

            Ebene()
        Catch ex As Exception
            Dim FM = New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

End Class
