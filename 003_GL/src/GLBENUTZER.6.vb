' Saves a user's master record and the user's procedure and company assignments, moves values
' between data rows and editor controls, and prints a list from the display grid. SchreibeADUSER
' fills a single ADUSER row from the form controls, writes a GLTABCHANGE entry and updates the
' database. SchreibeADFAUSER turns the checked state of the dtZuVERF and dtZuFIRMA lists into
' inserts, updates and deletes on dtADFAUSER. Both methods run their commands inside transPGM, so
' that transaction must be open before either is called. Drucken picks a report template, builds
' LLdsDRUCK, and then calls InitDrucken, DruckenAdressen and EndeDrucken in that order.
Imports combit.Reporting

Partial Public Class GLBENUTZER
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " MDI (State) "


#End Region


#Region " Daten speichern "

    ''' <summary>
    ''' BENUTZER in ADUSER anlegen oder verändern
    ''' </summary>
    Private Function SchreibeADUSER(ByVal ue_BENUTZER As String) As Boolean
        ' lvb_ret stays False unless both the adapter update and the SDS step finish, so every
        ' failure and the Case Else branch return False.
        Dim lvb_ret As Boolean
        Dim ldd_ADUSER As DataRow = Nothing
        Dim lvb_Variable As Boolean

        Try
            ' The form's variant decides which row is written. Neuanlage builds a fresh row keyed
            ' by ue_BENUTZER, and Aenderung edits the row already loaded. Any other variant jumps
            ' straight to EndeSub and returns False without touching the table.
            Select Case Me.iBSVariante
                Case CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.Neuanlage
                    ' Enlisting the insert command in transPGM keeps the new row in the same
                    ' transaction as the GLTABCHANGE entry written further down.
                    daADUSER.InsertCommand.Transaction = Me.transPGM
                    ' Clearing the table first leaves the new row as its only row, so the adapter
                    ' issues exactly one insert.
                    dtADUSER.Rows.Clear()
                    ldd_ADUSER = dtADUSER.NewRow
                    ldd_ADUSER("BENUTZER") = ue_BENUTZER
                    ldd_ADUSER("U_VERSION") = "!"
                    dtADUSER.Rows.Add(ldd_ADUSER)
                Case CYLARIA.ENTW.iBS.iBSForm.iBSEnumVariante.Aenderung
                    daADUSER.UpdateCommand.Transaction = Me.transPGM
                    ' Precondition: dtADUSER must already hold the user's row at index 0. An empty
                    ' table throws here, and the first Catch logs the error and returns False.
                    ldd_ADUSER = dtADUSER.Rows(0)
                Case Else
                    GoTo EndeSub
            End Select

            ldd_ADUSER("NAME") = Me.uteNAME.Text.TrimEnd
            ' The column receives the result of clsPasswort.PWD, not the text typed in the editor.
            ldd_ADUSER("PASSWORT") = clsPasswort.PWD(Me.utePASSWORT.Text)
            ldd_ADUSER("KZ_ADMIN") = GL.DBMacheTF(Me.uchkKZ_ADMIN.Checked)
            ' Flag columns here store "J" when set and DBNull when cleared; they never store a
            ' false value.
            If uchkIst_Pruefer.Checked = True Then
                ldd_ADUSER("IST_PRUEFER") = "J"
            Else
                ldd_ADUSER("IST_PRUEFER") = DBNull.Value
            End If

            ' An editor with no value writes DBNull, so clearing the date on the form removes it
            ' from the record.
            If Not Me.udteGUELTIG_VON.Value Is Nothing Then
                ldd_ADUSER("GUELTIG_VON") = Me.udteGUELTIG_VON.DateTime
            Else
                ldd_ADUSER("GUELTIG_VON") = System.DBNull.Value
            End If
            If Not Me.udteGUELTIG_BIS.Value Is Nothing Then
                ldd_ADUSER("GUELTIG_BIS") = Me.udteGUELTIG_BIS.DateTime
            Else
                ldd_ADUSER("GUELTIG_BIS") = System.DBNull.Value
            End If

            If Not Me.uneREF_ADR.Value Is Nothing Then
                ldd_ADUSER("REF_ADR") = CType(Me.uneREF_ADR.Value, Long)
            Else
                ldd_ADUSER("REF_ADR") = System.DBNull.Value
            End If

            ' The default menu is written only while MENUE is blank according to iBSStr, so on a
            ' change any existing menu is kept.
            If iBSStr(ldd_ADUSER("MENUE")).Trim = "" Then
                ldd_ADUSER("MENUE") = "GLM00003"
            End If

            ' Bearbeiterdaten speichern
            If MitBearbeiterDaten Then
                ldd_ADUSER("BEARBEITER") = Me.uteBearbeiter.Text.TrimEnd
                ldd_ADUSER("BEARBEITER_EMAIL") = Me.uteBearbeiterEmail.Text.TrimEnd
                ldd_ADUSER("BEARBEITER_TELEFON") = Me.uteBearbeiterTelefon.Text.TrimEnd
                ldd_ADUSER("BEARBEITER_FAX") = Me.uteBearbeiterFax.Text.TrimEnd
            End If

            ' Systembenutzer speichern
            If MitSystemBenutzer Then
                ldd_ADUSER("SYSTEM_BENUTZER") = Me.uteSystemBenutzer.Text
            End If

            ' ELO Einstellungen speichern
            If MitELO Then
                ldd_ADUSER("ELO_RUNAS") = Me.uteELO_RunAs.Text
                If Me.uchkELO_KeineMeldung.Checked Then
                    ldd_ADUSER("ELO_KEINEMELDUNG") = "J"
                Else
                    ldd_ADUSER("ELO_KEINEMELDUNG") = DBNull.Value
                End If
            End If

            If MitSMTP Then
                ldd_ADUSER("SMTP_BENUTZER") = Me.uteSMTP_Benutzer.Text
                ' Verschluesseln leaves its result in StringVerschluesselt, which the next line
                ' reads. The two calls must stay together and in this order.
                CLS_IBSCrypt.Verschluesseln(True, Me.uteSMTP_Passwort.Text, "SMTP")
                ldd_ADUSER("SMTP_PASSWORT") = CLS_IBSCrypt.StringVerschluesselt
            End If

            If Me.uchkKeineAdressenVerwalten.Checked Then
                ldd_ADUSER("KEINEADRESSENVERWALTEN") = "J"
            Else
                ldd_ADUSER("KEINEADRESSENVERWALTEN") = DBNull.Value
            End If

        Catch ex As Exception
            Dim neuFehler = New Fehlermeldung(New StackTrace, ex)
            Return False
        End Try

        lvb_Variable = True

        Try
            ' The change entry is written before the adapter update, and both use transPGM.
            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, Me.Name, _
                                            "ADUSER", ldd_ADUSER, Me.transPGM)
            daADUSER.Update(dtADUSER)

            ' The SDS password is pushed only from the build threshold onward. It is sent only
            ' when SDS address or archive is active and the password text differs from the value
            ' kept in telleRioMerkmal01, so an unchanged password is not resent.
            If iBSVariable.GLDLLVar.SDSBuild >= 20121024 Then
                ' For example, with SDSAdresse "JA" and a password equal to iBSMerkmal01, nothing
                ' is sent.
                If (iBSVariable.GLDLLVar.SDSAdresse = "JA" OrElse iBSVariable.GLDLLVar.SDSArchiv = "JA") AndAlso utePASSWORT.iBSMerkmal01 <> utePASSWORT.Text Then
                    SDSModule.TELLERIO_SDSSetNewPassword(iBSVariable.GLDLLVar.SDSHandle, uteBENUTZER.Text, utePASSWORT.Text)
                End If
            End If

            lvb_ret = True

        Catch oEx As System.Data.Odbc.OdbcException
            ' A native error of 1 is reported as a duplicate record. Exit Function then returns
            ' the function's default value, False.
            If oEx.Errors(0).NativeError = 1 Then
                MessageBox.Show("Fehler beim Speichern des Satzes [Satz ist bereits vorhanden]", Me.Text, MessageBoxButtons.OK)
                lvb_ret = False
                Exit Function
            End If
            MessageBox.Show("Fehler beim Speichern des Satzes [" & oEx.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
            lvb_ret = False
        Catch ex As Exception
            MessageBox.Show("Fehler beim Speichern des Satzes" & "[" & ex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
            lvb_ret = False
        End Try

EndeSub:
        ' This is the single exit point. Both the normal path and the Case Else jump end here.
        SchreibeADUSER = lvb_ret
    End Function

    ''' <summary>
    ''' Speichert Zuordnung Benutzer zu Verfahren und zu Firmen in ADFAUSER
    ''' </summary>
    ''' <param name="ue_BENUTZER">Name des Users</param>
    ''' <returns>True = gespeichert -- False = Fehler beim Speichern</returns>
    Private Function SchreibeADFAUSER(ByVal ue_BENUTZER As String) As Boolean
        ' lvb_ret stays False unless the adapter update completes.
        Dim lvb_ret As Boolean
        Dim ldd_ADFAUSER As DataRow = Nothing
        Dim lvb_Variable As Boolean

        Try
            ' All three commands are enlisted because the loop below may insert new rows, change
            ' existing ones and delete others in a single Update.
            daADFAUSER.DeleteCommand.Transaction = Me.transPGM
            daADFAUSER.InsertCommand.Transaction = Me.transPGM
            daADFAUSER.UpdateCommand.Transaction = Me.transPGM
            ' Gehe zuerst in die Verfahrensliste
            For Each ldd_VerfListe As DataRow In dtZuVERF.Rows
                ' Procedures AD and AV are assigned without a company, as one row with FIRMA 0.
                ' All other procedures are resolved per company from dtZuFIRMA.
                If iBSStr(ldd_VerfListe("VERFAHREN")) = "AD" _
                        OrElse iBSStr(ldd_VerfListe("VERFAHREN")) = "AV" Then
                    ' die Daten müssen nur einmal gespeichert werden
                    If iBSBool(ldd_VerfListe("XZU")) _
                            AndAlso ldd_VerfListe("DATAROW") Is DBNull.Value Then
                        ldd_ADFAUSER = dtADFAUSER.NewRow
                        ldd_ADFAUSER("VERFAHREN") = iBSStr(ldd_VerfListe("VERFAHREN"))
                        ldd_ADFAUSER("BENUTZER") = ue_BENUTZER
                        ldd_ADFAUSER("FIRMA") = 0
                        ldd_ADFAUSER("U_VERSION") = "!"
                        dtADFAUSER.Rows.Add(ldd_ADFAUSER)
                    ElseIf Not iBSBool(ldd_VerfListe("XZU")) _
                            AndAlso Not ldd_VerfListe("DATAROW") Is DBNull.Value Then
                        ' Delete only marks the row, so the adapter sends a DELETE when Update
                        ' runs.
                        ldd_ADFAUSER = ldd_VerfListe("DATAROW")
                        ldd_ADFAUSER.Delete()
                    End If
                Else                 ' bei allen anderen Verfahren Firmenzuordnung prüfen
                    ' Somit gehe in die Firmenliste des jeweiligen Verfahren
                    For Each ldd_VerfListeFirma As DataRow In dtZuFIRMA.Rows
                        ' dtZuFIRMA holds company rows for every procedure, so rows belonging to
                        ' other procedures are skipped. Example: for procedure FI, a company row
                        ' with procedure GL is passed over.
                        If iBSStr(ldd_VerfListeFirma("VERFAHREN")) <> iBSStr(ldd_VerfListe("VERFAHREN")) Then Continue For

                        ' Example: FI with company 5 checked and DATAROW DBNull adds a row with
                        ' VERFAHREN FI, FIRMA 5, and the chosen user level and menu names.
                        If iBSBool(ldd_VerfListeFirma("XZU")) _
                                AndAlso ldd_VerfListeFirma("DATAROW") Is DBNull.Value Then
                            ldd_ADFAUSER = dtADFAUSER.NewRow
                            ldd_ADFAUSER("VERFAHREN") = iBSStr(ldd_VerfListeFirma("VERFAHREN"))
                            ldd_ADFAUSER("BENUTZER") = ue_BENUTZER
                            ldd_ADFAUSER("FIRMA") = iBSInt(ldd_VerfListeFirma("FIRMA"))
                            ldd_ADFAUSER("U_VERSION") = "!"
                            ldd_ADFAUSER("USERLEVEL") = iBSStr(ldd_VerfListeFirma("USERLEVEL"))
                            ldd_ADFAUSER("MENNAME") = iBSStr(ldd_VerfListeFirma("MENNAME"))
                            ldd_ADFAUSER("MENNAME_DOTNET") = iBSStr(ldd_VerfListeFirma("MENNAME_DOTNET"))
                            dtADFAUSER.Rows.Add(ldd_ADFAUSER)
                        ElseIf iBSBool(ldd_VerfListeFirma("XZU")) _
                                    AndAlso Not ldd_VerfListeFirma("DATAROW") Is DBNull.Value Then
                            ldd_ADFAUSER = ldd_VerfListeFirma("DATAROW")
                            ldd_ADFAUSER("USERLEVEL") = iBSStr(ldd_VerfListeFirma("USERLEVEL"))
                            ldd_ADFAUSER("MENNAME") = iBSStr(ldd_VerfListeFirma("MENNAME"))
                            ldd_ADFAUSER("MENNAME_DOTNET") = iBSStr(ldd_VerfListeFirma("MENNAME_DOTNET"))
                        ElseIf Not iBSBool(ldd_VerfListeFirma("XZU")) _
                                    AndAlso Not ldd_VerfListeFirma("DATAROW") Is DBNull.Value Then
                            ldd_ADFAUSER = ldd_VerfListeFirma("DATAROW")
                            ldd_ADFAUSER.Delete()
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            Dim neuFehler = New Fehlermeldung(New StackTrace, ex)
            Return False
        End Try

        lvb_Variable = True

        Try
            ' With ContinueUpdateOnError cleared, a row the database rejects raises an
            ' exception, which the catch below reports, and this method returns False.
            daADFAUSER.ContinueUpdateOnError = False
            daADFAUSER.Update(dtADFAUSER)
            lvb_ret = True

        Catch ex As Exception
            MessageBox.Show("Fehler beim Speichern des Satzes" & "[" & ex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
            lvb_ret = False
        End Try

EndeSub:
        SchreibeADFAUSER = lvb_ret
    End Function

#End Region
#Region " TasteF1 "


#End Region
#Region " TasteF2 "

    ''' <summary>
    ''' Zugriff über Funktionstaste F2 -- Quick-Info
    ''' </summary>
    Private Sub TasteF2()
    End Sub

#End Region
#Region " Database to UltraControls Routinen "

    ''' <summary>
    ''' A DBNull column turns into "" through ToString, so a NULL in the database clears the combo
    ''' instead of failing the Integer conversion.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)
        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CType(ue_dr(ue_FeldName), Integer)
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' An empty or NULL column leaves the date editor empty. Any other value is converted to Date.
    ''' </summary>
    Private Sub DB2UDTPDate(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UDTP As CYLARIA.ENTW.iBS.iBSuDateTimeEditor)
        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UDTP.Value = CType(ue_dr(ue_FeldName), Date)
        Else
            ue_UDTP.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Zero is shown as an empty editor, so 0 and NULL look the same on the form. Example: 0.0
    ''' gives Nothing, and 12.5 gives 12.5.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" Then
            If CType(ue_dr(ue_FeldName), Double) <> 0 Then
                ue_UNE.Value = CType(ue_dr(ue_FeldName), Double)
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The same rule as the Double helper: both 0 and NULL leave the editor empty.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" Then
            If CType(ue_dr(ue_FeldName), Integer) <> 0 Then
                ue_UNE.Value = CType(ue_dr(ue_FeldName), Integer)
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The same rule for Long values. A stored 0 is displayed as empty.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" Then
            If CType(ue_dr(ue_FeldName), Long) <> 0 Then
                ue_UNE.Value = CType(ue_dr(ue_FeldName), Long)
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

#End Region
#Region " UltraControls to Database Routinen "

    ''' <summary>
    ''' When the combo has no value, ue_DBNull decides between writing DBNull and writing the
    ''' fallback ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, _
                             ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If Not ue_UCBO.Value Is Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    Private Sub UDTE2DBDate(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UDTE As CYLARIA.ENTW.iBS.iBSuDateTimeEditor, _
                            ByVal ue_DBNull As Boolean, ByVal ue_Wert As Date)
        ' A value whose text is empty counts as missing, just like Nothing, and falls through to
        ' the DBNull-or-fallback rule.
        If Not ue_UDTE.Value Is Nothing _
        AndAlso Not ue_UDTE.Value.ToString = "" _
        Then
            ue_dr(ue_FeldName) = ue_UDTE.DateTime
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, _
                               ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)

        ' Zero counts as missing, which mirrors DB2UNEDouble. Example: an editor value of 0 with
        ' ue_DBNull False and ue_Wert -1 stores -1.
        If Not ue_UNE.Value Is Nothing _
        AndAlso Not ue_UNE.Value.ToString = "" _
        AndAlso CType(ue_UNE.Value, Double) <> 0 _
        Then
            ue_dr(ue_FeldName) = CType(ue_UNE.Value, Double)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, _
                               ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        ' The non-zero test uses Double, but the stored value is converted to Integer. So 0.4
        ' passes the test and is stored as 0, and 2.5 is stored as 2 because of rounding to even.
        If Not ue_UNE.Value Is Nothing _
        AndAlso Not ue_UNE.Value.ToString = "" _
        AndAlso CType(ue_UNE.Value, Double) <> 0 _
        Then
            ue_dr(ue_FeldName) = CType(ue_UNE.Value, Integer)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, _
                               ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)

        ' Here both the test and the stored value use Long, so any value that converts to 0 is
        ' treated as missing.
        If Not ue_UNE.Value Is Nothing _
        AndAlso Not ue_UNE.Value.ToString = "" _
        AndAlso CType(ue_UNE.Value, Long) <> 0 _
        Then
            ue_dr(ue_FeldName) = CType(ue_UNE.Value, Long)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

#End Region
#Region " Drucken "


    ''' <summary>
    ''' Ausdruck der Grid-Daten erstellen
    ''' </summary><remarks>
    ''' Aufruf aus MDI-Toolbar 
    ''' </remarks>
    Public Sub Drucken()

        ' When LLDesignerAufrufen is True the selection dialog is skipped, and the template path
        ' and output format already set are used.
        If LLDesignerAufrufen = False Then
            Dim neueDruckform As New DRLLVorlage
            ' The template is chosen for the list project GLBENUTZERLISTE, with preview as the
            ' initial output format.
            neueDruckform.VorlagenAuswahl(iBSVariable.GLDLLVar.LL_LicensingInfo, iBSVariable.GLDLLVar.PfadLLVorlagen, iBSVariable.GLDLLVar.VERFAHREN, iBSVariable.GLDLLVar.Firma, 0, "GLBENUTZERLISTE", LlProject.List, DRLLVorlage.PGMAusgabeFormat.Vorschau)

            If neueDruckform.ShowDialog = Windows.Forms.DialogResult.OK Then
                PfadLLVorlage = neueDruckform.RueckLLPfad
                ' LL_LSTName holds only the file name of the chosen template. DruckenAdressen
                ' writes it into the header row.
                LL_LSTName = System.IO.Path.GetFileName(PfadLLVorlage)
                AusgabeFormat = neueDruckform.RueckAusgabeFormat
                neueDruckform.Dispose()
            Else
                neueDruckform.Dispose()
                ' Cancelling the dialog leaves before any print data is built.
                Exit Sub
            End If
        End If

        ' LLdsDRUCK has to be prepared before DruckenAdressen adds rows to its KOPF, Adresse and
        ' Ansprechpartner tables. InitDrucken then decides whether printing goes ahead.
        Mache_LLdsDRUCK()

        If InitDrucken() = True Then
            DruckenAdressen()
            EndeDrucken()

        End If


    End Sub

    ''' <summary>
    ''' Fills the print data set with one header row, then one Adresse row for each visible grid row
    ''' and the Ansprechpartner rows under it.
    ''' </summary>
    Private Sub DruckenAdressen()



        Try


            'Kopfdaten
            Dim datarowKOPF As DataRow
            datarowKOPF = LLdsDRUCK.Tables("KOPF").NewRow()
            ' Verbindung is 1 on both the header row and every address row, which ties them
            ' together in the report.
            datarowKOPF("Verbindung") = 1
            datarowKOPF("Bezeichnung") = "Adressen"
            datarowKOPF("DatumZeit") = AktDatumZeit
            datarowKOPF("Firma") = iBSVariable.GLDLLVar.Firma
            datarowKOPF("Firma_Bezeichnung") = iBSVariable.GLDLLVar.Firmenname
            ' Date and time are also stored as preformatted text, day.month.year and 24-hour
            ' hours:minutes, next to the full value in DatumZeit.
            datarowKOPF("Datum") = AktDatumZeit.ToString("dd.MM.yyyy")
            datarowKOPF("Uhrzeit") = AktDatumZeit.ToString("HH:mm")
            datarowKOPF("Benutzer_kurz") = iBSVariable.GLDLLVar.Benutzer
            datarowKOPF("Benutzer") = iBSVariable.GLDLLVar.Benutzername
            datarowKOPF("Anwendungs_Name") = My.Application.Info.ProductName
            datarowKOPF("Anwendungs_Release") = My.Application.Info.Version.ToString()
            datarowKOPF("Anwendungs_Copyright") = My.Application.Info.Copyright

            datarowKOPF("Programm_Name") = "GLBENUTZERLISTE"
            datarowKOPF("FORMULAR") = LL_LSTName

            LLdsDRUCK.Tables("KOPF").Rows.Add(datarowKOPF)


            ' Adressenliste
            For x As Integer = 0 To Me.ugAnzeige.Rows.Count - 1
                Dim xRow As Infragistics.Win.UltraWinGrid.UltraGridRow = ugAnzeige.Rows(x)
                If xRow.IsFilteredOut Then
                    Continue For
                End If


                ' Activating and selecting each printed row changes the grid's selection, so the
                ' last printed row stays active afterwards.
                xRow.Activated = True
                xRow.Selected = True

                Dim datarowAdresse As DataRow
                datarowAdresse = LLdsDRUCK.Tables("Adresse").NewRow()
                datarowAdresse("Verbindung") = 1
                ' Cells are read by column key. A DBNull in FIRMA makes the conversion throw,
                ' which ends the loop with the rows added so far.
                datarowAdresse("AdressNummer") = CType(xRow.Cells("FIRMA").Value, Integer)
                datarowAdresse("Status_kurz") = xRow.Cells("STATUS").Value.ToString.TrimEnd
                datarowAdresse("Name1") = xRow.Cells("NAME1").Value.ToString.TrimEnd
                datarowAdresse("Name2") = xRow.Cells("NAME2").Value.ToString.TrimEnd
                datarowAdresse("Vorname") = xRow.Cells("VNAME").Value.ToString.TrimEnd
                datarowAdresse("Strasse") = xRow.Cells("STR").Value.ToString.TrimEnd
                datarowAdresse("Länderkennzeichen") = xRow.Cells("LKZ").Value.ToString.TrimEnd
                datarowAdresse("PLZ_Strasse") = xRow.Cells("PLZ_STR").Value.ToString.TrimEnd
                datarowAdresse("Ort") = xRow.Cells("ORT").Value.ToString.TrimEnd
                datarowAdresse("Telefon") = xRow.Cells("TEL").Value.ToString.TrimEnd
                datarowAdresse("Telefax") = xRow.Cells("FAX").Value.ToString.TrimEnd
                datarowAdresse("Email1") = xRow.Cells("E_MAIL1").Value.ToString.TrimEnd

                LLdsDRUCK.Tables("Adresse").Rows.Add(datarowAdresse)

                ' Ansprechpartner
                If xRow.HasChild = True Then
                    For y As Integer = 0 To xRow.ChildBands(0).Rows.Count - 1
                        Dim xRowChildAP As Infragistics.Win.UltraWinGrid.UltraGridRow = xRow.ChildBands(0).Rows(y)
                        Dim datarowAnsprechpartner As DataRow
                        datarowAnsprechpartner = LLdsDRUCK.Tables("Ansprechpartner").NewRow()
                        ' The contact's address number is converted to Long here, while the
                        ' address row uses Integer.
                        datarowAnsprechpartner("AdressNummer") = CType(xRowChildAP.Cells("FIRMA").Value, Long)
                        datarowAnsprechpartner("Nummer") = CType(xRowChildAP.Cells("LFDNR").Value, Integer)
                        datarowAnsprechpartner("Name") = xRowChildAP.Cells("NAME").Value.ToString.TrimEnd
                        datarowAnsprechpartner("Vorname") = xRowChildAP.Cells("VORNAME").Value.ToString.TrimEnd
                        datarowAnsprechpartner("Strasse") = xRowChildAP.Cells("STRASSE").Value.ToString.TrimEnd
                        datarowAnsprechpartner("Länderkennzeichen") = xRowChildAP.Cells("LKZ").Value.ToString.TrimEnd
                        datarowAnsprechpartner("PLZ_Strasse") = xRowChildAP.Cells("PLZ").Value.ToString.TrimEnd
                        datarowAnsprechpartner("Ort") = xRowChildAP.Cells("ORT").Value.ToString.TrimEnd
                        datarowAnsprechpartner("Telefon") = xRowChildAP.Cells("TEL").Value.ToString.TrimEnd
                        datarowAnsprechpartner("Telefax") = xRowChildAP.Cells("FAX").Value.ToString.TrimEnd
                        datarowAnsprechpartner("Email1") = xRowChildAP.Cells("EMAIL1").Value.ToString.TrimEnd


                        LLdsDRUCK.Tables("Ansprechpartner").Rows.Add(datarowAnsprechpartner)


                    Next
                End If

            Next
        Catch ex As Exception
            ' Errors are only logged. Drucken still calls EndeDrucken afterwards with whatever
            ' rows were added before the failure.
            Dim neuerFehler As New Fehlermeldung(New StackTrace, ex)

        End Try


    End Sub

#End Region
End Class
