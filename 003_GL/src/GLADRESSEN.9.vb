' Handles addresses on the form. It flags a GLADRES record for the SDS reconciliation or removes
' an address there. On F2 it fills postcode and place from a search dialog, and it sets a blank
' STATUS to 'A' and writes a logbook entry. Paired helpers move values between DataRow fields and
' editor controls, turning empty or zero into Nothing, DBNull or a default. Printing goes Drucken,
' then InitDrucken, then DruckenAdressen, then EndeDrucken, sharing LLdsDRUCK, PfadLLVorlage,
' AusgabeFormat, MitDruVerw, SPNR and AktDatumZeit. Exceptions are passed to Fehlermeldung and not
' rethrown.
Imports System.Data.Odbc
Imports Infragistics.Win

Partial Public Class GLADRESSEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Variable"

    'Drucken-------------------------------------

    '--------------------------------------------

#End Region

    ''' <summary>
    ''' Passes the current uneIDENT value, converted with CLng, to SDSModule.SDS_LoescheAdresse and
    ''' returns that call's result. Any exception, including a failed conversion, is reported and
    ''' turns into False.
    ''' </summary>
    Private Function SchreibeSDS_Loesen() As Boolean
        Dim MySDSModule As New SDSModule
        Try
            SchreibeSDS_Loesen = MySDSModule.SDS_LoescheAdresse(CLng(uneIDENT.Value))
        Catch ex As Exception
            Dim myStackTrace = New StackTrace
            Dim myFehlermeldung = New Fehlermeldung(myStackTrace, ex, False, "")
            SchreibeSDS_Loesen = False
        End Try
    End Function

    '************************************************************************
    '*
    '* Legt die angegebenen Records 'GLADRES' für den SDS-Abgleich fest.
    '*
    '* API_AEND löschen -> Löschen in SDS.DTA!
    '*
    '************************************************************************
    Public Function SetzeSDSAbgleich(ByVal ue_IDENT As Int64) As Boolean
        ' Loads the single GLADRES row for ue_IDENT, changes it only if it is not already in the
        ' wanted state, and writes it back. It returns True whenever no exception occurs,
        ' including when no row was found.
        Dim myCMD As OdbcCommand = Nothing
        Dim myDT As New DataTable
        Try
            myCMD = New OdbcCommand
            With myCMD
                .Connection = cnnPGMDBIBS
                .CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
                .CommandType = CommandType.Text
                .Parameters.Add("IDENT", OdbcType.Numeric).Value = ue_IDENT
            End With

            ' daGLADRES is a shared adapter, and its SelectCommand stays set to this IDENT query
            ' after the method returns. Any later Fill on the adapter runs this query unless the
            ' command is replaced first.
            daGLADRES.SelectCommand = myCMD

            daGLADRES.Fill(myDT)

            ' With zero rows (unknown IDENT) or more than one row, nothing is written, but the
            ' function still reports success.
            If myDT.Rows.Count = 1 Then
                ' A write happens only if LOCK_ID differs from 836883 or API_AEND is "J". Example:
                ' LOCK_ID 836883 with API_AEND Null skips the Update. LOCK_ID 5 with API_AEND Null
                ' sets LOCK_ID and writes the row.
                If iBSLng(myDT.Rows(0)("LOCK_ID")) <> 836883 _
              OrElse iBSStr(myDT.Rows(0)("API_AEND")) = "J" Then
                    myDT.Rows(0)("LOCK_ID") = 836883
                    myDT.Rows(0)("API_AEND") = System.DBNull.Value
                    daGLADRES.Update(myDT)
                End If
            End If

            SetzeSDSAbgleich = True
        Catch ex As Exception
            Dim myStackTrace = New StackTrace
            Dim myFehlermeldung = New Fehlermeldung(myStackTrace, ex, False, "")
            SetzeSDSAbgleich = False
        Finally
            ' Runs on both the success and the error path. The command is checked for Nothing
            ' because an exception can occur before it is assigned.
            myDT.Dispose()
            If Not myCMD Is Nothing Then
                myCMD.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Hands the ugAnzeige grid and the right-click flag to clsDruckAdrFibuKonten. A right mouse
    ''' click sets DesignerAufrufen, so that print object gets the designer request instead of a
    ''' plain print.
    ''' </summary>
    Private Sub StarteDruckAbrechnung(ByVal ue_MausRechtsGedrueckt As Boolean)
        Try
            Dim MyDruck As New clsDruckAdrFibuKonten
            Dim eingabe As New clsDruckAdrFibuKonten.structEinDaten
            With eingabe
                .ugAdressen = ugAnzeige
                .DesignerAufrufen = ue_MausRechtsGedrueckt
            End With
            MyDruck.Starten(eingabe)
        Catch ex As Exception
            Dim myStackTrace = New StackTrace
            Dim myFehlermeldung = New Fehlermeldung(myStackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when the parent of the active control is named utePLZ_STR or uteORT, compared
    ''' case-insensitively. In any other field, F2 does nothing here.
    ''' </summary>
    Private Sub TasteF2()
        Dim GLPLZSuchen As GLPLZSuchen = Nothing

        If ActiveControl.Parent.Name.ToLower = "uteplz_str" _
        OrElse ActiveControl.Parent.Name.ToLower = "uteort" Then
            Try
                ' At iBSEbene 99 the jump stays inside the Try, so the Finally block still runs.
                ' It finds GLPLZSuchen still Nothing there.
                If iBSEbene = 99 Then GoTo ENDE
                GLPLZSuchen = New GL.GLPLZSuchen
                GLPLZSuchen.EinSuchArt = "F2"
                GLPLZSuchen.EinLKZ = CStr(ucboLKZ.Value)
                ' The text of the focused field, with trailing blanks removed, is the search
                ' input. Example: focus in uteORT holding "Bonn  " sends "Bonn" as EinPLZ, and
                ' ucboLKZ supplies the country.
                If ActiveControl.Parent.Name.ToLower = "uteplz_str" Then
                    GLPLZSuchen.EinPLZ = utePLZ_STR.Text.TrimEnd
                ElseIf ActiveControl.Parent.Name.ToLower = "uteort" Then
                    GLPLZSuchen.EinPLZ = uteORT.Text.TrimEnd
                End If

                If GLPLZSuchen.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' An OK result without a returned row leaves both fields unchanged. With a
                    ' row, both PLZ and place are overwritten together, whichever field started
                    ' the search.
                    If Not GLPLZSuchen.RueckdrGLPLZ Is Nothing Then
                        Dim myDataRow As DataRow = GLPLZSuchen.RueckdrGLPLZ
                        utePLZ_STR.Text = myDataRow("PLZ").ToString
                        uteORT.Text = myDataRow("NAME").ToString
                    End If
                End If
ENDE:
            Catch ex As Exception
                Dim myStackTrace = New StackTrace
                Dim myFehlermeldung = New Fehlermeldung(myStackTrace, ex, False, "")
            Finally
                ' The dialog is closed and disposed on every path, including after an exception,
                ' once it was created.
                If Not GLPLZSuchen Is Nothing Then
                    GLPLZSuchen.Close()
                    GLPLZSuchen.Dispose()
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Sets STATUS to 'A' on every GLADRES row whose STATUS is NULL or a single blank.
    ''' ExecuteNonQuery returns the number of changed rows. Only a non-zero count is logged; for
    ''' example, 12 rows gives the text "12 Adressen -&gt; A".
    ''' </summary>
    Private Sub UpdateGLADRES_STATUS()
        Dim myCMDStatus As OdbcCommand = Nothing
        Dim iCount As Int32

        Try
            myCMDStatus = New OdbcCommand
            With myCMDStatus
                .Connection = cnnPGMDBIBS
                .CommandText = "UPDATE GLADRES SET STATUS = 'A' " &
                "WHERE STATUS IS NULL OR STATUS = ' '"
                .CommandType = CommandType.Text
            End With
            iCount = myCMDStatus.ExecuteNonQuery
            If iCount > 0 Then
                SchreibeADLOGBUCH("GLAdressen", "UPDATE-STATUS", iCount.ToString & " " & "Adressen" & " -> A", "")
            End If
        Catch ex As Exception
            Dim myStackTrace = New StackTrace
            Dim myFehlermeldung = New Fehlermeldung(myStackTrace, ex, True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Reads a field into a combo box. DBNull converts to "" with ToString, so a null field clears
    ''' the combo to Nothing instead of failing the Integer conversion.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow,
                               ByVal ue_FeldName As String,
                               ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)
        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CType(ue_dr(ue_FeldName), Integer)
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the combo helper, but for a date editor: a null field clears the editor, and
    ''' any other value is converted to Date.
    ''' </summary>
    Private Sub DB2UDTPDate(ByVal ue_dr As DataRow,
                            ByVal ue_FeldName As String,
                            ByRef ue_UDTP As CYLARIA.ENTW.iBS.iBSuDateTimeEditor)
        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UDTP.Value = CType(ue_dr(ue_FeldName), Date)
        Else
            ue_UDTP.Value = Nothing
        End If
    End Sub


    ''' <summary>
    ''' Zero counts as empty here as well, so the editor shows blank for both null and 0.0. Example:
    ''' 0 gives Nothing, and 12.5 gives 12.5.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow,
                             ByVal ue_FeldName As String,
                             ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CType(ue_dr(ue_FeldName), Double) <> 0.0 Then
            ue_UNE.Value = CType(ue_dr(ue_FeldName), Double)
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Integer variant of the rule: null or 0 clears the editor, and any other value is shown as
    ''' Integer.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow,
                              ByVal ue_FeldName As String,
                              ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CType(ue_dr(ue_FeldName), Integer) <> 0 Then
            ue_UNE.Value = CType(ue_dr(ue_FeldName), Integer)
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Long variant: null or 0 clears the editor. The zero test uses the Long conversion itself.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow,
                           ByVal ue_FeldName As String,
                           ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CType(ue_dr(ue_FeldName), Long) <> 0 Then
            ue_UNE.Value = CType(ue_dr(ue_FeldName), Long)
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Reverse direction from combo to row. A set combo value is stored as Integer. For an empty
    ''' combo, ue_DBNull decides between DBNull and the fallback ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow,
                               ByVal ue_FeldName As String,
                               ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo,
                               ByVal ue_DBNull As Boolean,
                               ByVal ue_Wert As Integer)
        If Not ue_UCBO.Value Is Nothing Then
            ue_dr(ue_FeldName) = CType(ue_UCBO.Value, Integer)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub


    ''' <summary>
    ''' Counts the editor as filled only if Value is not Nothing and its text is not empty. The
    ''' stored value comes from the editor's DateTime property, not from Value.
    ''' </summary>
    Private Sub UDTE2DBDate(ByVal ue_dr As DataRow,
                            ByVal ue_FeldName As String,
                            ByRef ue_UDTE As CYLARIA.ENTW.iBS.iBSuDateTimeEditor,
                            ByVal ue_DBNull As Boolean,
                            ByVal ue_Wert As Date)
        If Not ue_UDTE.Value Is Nothing AndAlso ue_UDTE.Value.ToString <> "" Then
            ue_dr(ue_FeldName) = ue_UDTE.DateTime
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub


    ''' <summary>
    ''' A zero entry is handled like an empty one. Example: with ue_DBNull False and ue_Wert -1, an
    ''' entered 0 stores -1, while with ue_DBNull True it stores DBNull.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow,
                             ByVal ue_FeldName As String,
                             ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor,
                             ByVal ue_DBNull As Boolean,
                             ByVal ue_Wert As Double)
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CType(ue_UNE.Value, Double) <> 0.0 Then
            ue_dr(ue_FeldName) = CType(ue_UNE.Value, Double)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow,
                              ByVal ue_FeldName As String,
                              ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor,
                              ByVal ue_DBNull As Boolean,
                              ByVal ue_Wert As Integer)
        ' The zero test uses Double, and the stored value uses an Integer conversion, which in VB
        ' rounds half to even. Example: 2.5 passes the test and is stored as 2.
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CType(ue_UNE.Value, Double) <> 0.0 Then
            ue_dr(ue_FeldName) = CType(ue_UNE.Value, Integer)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow,
                           ByVal ue_FeldName As String,
                           ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor,
                           ByVal ue_DBNull As Boolean,
                           ByVal ue_Wert As Long)
        ' The zero test and the stored value both use the Long conversion. Null, empty and 0 all
        ' fall back to DBNull or ue_Wert.
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" _
        AndAlso CType(ue_UNE.Value, Long) <> 0 Then
            ue_dr(ue_FeldName) = CType(ue_UNE.Value, Long)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

#Region "Drucken"
    ''' <summary>
    ''' Without the designer request, a template dialog picks the template, the output format and
    ''' whether print management is used; PDF is preselected when VoreinPDF is set. Cancel aborts
    ''' printing. With the designer requested, the dialog is skipped, and PfadLLVorlage,
    ''' AusgabeFormat and MitDruVerw keep their earlier values.
    ''' </summary>
    Public Sub Drucken()
        Dim DLG_DRLLVorlage As DRLLVorlage = Nothing

        If LLDesignerAufrufen = False Then

            DLG_DRLLVorlage = New DRLLVorlage

            If GLDLLVar.VoreinPDF Then
                AusgabeFormat = DRLLVorlage.PGMAusgabeFormat.PDF
            End If

            DLG_DRLLVorlage.MitAuswahlDruVerw(False)
            DLG_DRLLVorlage.VorlagenAuswahl(GLDLLVar.LL_LicensingInfo,
                                            GLDLLVar.PfadLLVorlagen,
                                            GLDLLVar.VERFAHREN,
                                            GLDLLVar.Firma,
                                            DRLLVorlage.RPMASTERCANRUN.Alle,
                                            "GLADRESSENLISTE",
                                            combit.Reporting.LlProject.List, AusgabeFormat)

            If DLG_DRLLVorlage.ShowDialog = Windows.Forms.DialogResult.OK Then
                PfadLLVorlage = DLG_DRLLVorlage.RueckLLPfad
                LL_LSTName = System.IO.Path.GetFileName(PfadLLVorlage)
                AusgabeFormat = DLG_DRLLVorlage.RueckAusgabeFormat

                MitDruVerw = DLG_DRLLVorlage.RueckMitDruVerw
                DLG_DRLLVorlage.Dispose()
            Else
                DLG_DRLLVorlage.Dispose()
                Exit Sub
            End If

        End If

        ' A new telleRioDruck is built on every print run from the shared connection, path,
        ' company, procedure and user settings.
        iBSDruck = New telleRioDruck(GLDLLVar.cnnStrgDBIBS,
                                GLDLLVar.PfadDruckDir,
                                GLDLLVar.Firma,
                                GLDLLVar.VERFAHREN,
                                GLDLLVar.Benutzer)

        ' With print management on, a new print file must be registered under SPNR first. If that
        ' fails, the user is told and nothing is printed.
        If MitDruVerw Then
            If Not iBSDruck.DruckDateiNeu(SPNR, telleRioDruck.enumDruckTyp.List, Me.Name, "", "") Then
                MessageBox.Show("Druckdatei kann nicht abgestellt werden.",
                     Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        ' Mache_LLdsDRUCK runs before InitDrucken clears the tables. Filling and output happen
        ' only if InitDrucken succeeded.
        Mache_LLdsDRUCK()

        If InitDrucken() Then
            DruckenAdressen()
            EndeDrucken()
        End If
    End Sub

    ''' <summary>
    ''' Fills the print dataset from the grid. It writes one KOPF row, one Adresse row per visible
    ''' grid row, and one Ansprechpartner row per child row of that row. All KOPF and Adresse rows
    ''' carry Verbindung 1, which links them together.
    ''' </summary>
    Private Sub DruckenAdressen()
        Dim myDR As DataRow

        Dim ugrGLADRES, ugrGLANSPR As UltraWinGrid.UltraGridRow
        Dim iZeile, ZEILEANSPR As Integer

        Try

            myDR = LLdsDRUCK.Tables("KOPF").NewRow
            myDR("Verbindung") = 1
            myDR("Bezeichnung") = "Adressen"
            myDR("DatumZeit") = AktDatumZeit
            myDR("Firma") = GLDLLVar.Firma
            myDR("Firma_Bezeichnung") = GLDLLVar.Firmenname
            ' Datum and Uhrzeit are text copies of the same AktDatumZeit stamp stored in
            ' DatumZeit, so all three show one moment.
            myDR("Datum") = AktDatumZeit.ToString("dd.MM.yyyy")
            myDR("Uhrzeit") = AktDatumZeit.ToString("HH:mm")
            myDR("Benutzer_kurz") = GLDLLVar.Benutzer
            myDR("Benutzer") = GLDLLVar.Benutzername

            myDR("Anwendungs_Name") = My.Application.Info.ProductName
            myDR("Anwendungs_Release") = My.Application.Info.Version.ToString
            myDR("Anwendungs_Copyright") = My.Application.Info.Copyright

            myDR("Programm_Name") = "GLADRESSENLISTE"
            myDR("FORMULAR") = LL_LSTName

            LLdsDRUCK.Tables("KOPF").Rows.Add(myDR)

            For iZeile = 0 To ugAnzeige.Rows.Count - 1
                ugrGLADRES = ugAnzeige.Rows(iZeile)

                ' Rows hidden by a grid filter are skipped, so the printout matches what the user
                ' currently sees.
                If ugrGLADRES.IsFilteredOut Then Continue For

                ' Activating and selecting each printed row moves the grid's selection, so after
                ' printing the last printed row is the active one.
                ugrGLADRES.Activated = True
                ugrGLADRES.Selected = True

                myDR = LLdsDRUCK.Tables("Adresse").NewRow
                myDR("Verbindung") = 1
                ' Text cells that are DBNull become "" through ToString. A DBNull IDENT would make
                ' the Long conversion throw; the Catch then ends the loop, and rows added so far
                ' stay in the dataset for EndeDrucken.
                myDR("AdressNummer") = CType(ugrGLADRES.Cells("IDENT").Value, Long)
                myDR("Status_kurz") = ugrGLADRES.Cells("STATUS").Value.ToString.TrimEnd
                myDR("Anrede") = ugrGLADRES.Cells("ANREDE").Value.ToString.TrimEnd
                myDR("Name1") = ugrGLADRES.Cells("NAME1").Value.ToString.TrimEnd
                myDR("Name2") = ugrGLADRES.Cells("NAME2").Value.ToString.TrimEnd
                myDR("Name3") = ugrGLADRES.Cells("NAME3").Value.ToString.TrimEnd
                myDR("Name4") = ugrGLADRES.Cells("NAME4").Value.ToString.TrimEnd
                myDR("Vorname") = ugrGLADRES.Cells("VNAME").Value.ToString.TrimEnd
                myDR("Strasse") = ugrGLADRES.Cells("STR").Value.ToString.TrimEnd
                myDR("Länderkennzeichen") = ugrGLADRES.Cells("LKZ").Value.ToString.TrimEnd
                myDR("PLZ_Strasse") = ugrGLADRES.Cells("PLZ_STR").Value.ToString.TrimEnd
                myDR("Ort") = ugrGLADRES.Cells("ORT").Value.ToString.TrimEnd
                myDR("Telefon") = ugrGLADRES.Cells("TEL").Value.ToString.TrimEnd
                myDR("Telefax") = ugrGLADRES.Cells("FAX").Value.ToString.TrimEnd
                myDR("Email1") = ugrGLADRES.Cells("E_MAIL1").Value.ToString.TrimEnd
                myDR("Email2") = ugrGLADRES.Cells("E_MAIL2").Value.ToString.TrimEnd
                LLdsDRUCK.Tables("Adresse").Rows.Add(myDR)

                If ugrGLADRES.HasChild Then
                    ' Only the first child band is read. Each contact row keeps its own IDENT as
                    ' AdressNummer, which is how it ties back to its address.
                    For ZEILEANSPR = 0 To ugrGLADRES.ChildBands(0).Rows.Count - 1

                        ugrGLANSPR = ugrGLADRES.ChildBands(0).Rows(ZEILEANSPR)

                        myDR = LLdsDRUCK.Tables("Ansprechpartner").NewRow
                        myDR("AdressNummer") = CType(ugrGLANSPR.Cells("IDENT").Value, Long)

                        myDR("Nummer") = CType(ugrGLANSPR.Cells("LFDNR").Value, Integer)
                        myDR("Anrede") = ugrGLANSPR.Cells("ANREDE").Value.ToString.TrimEnd
                        myDR("Name") = ugrGLANSPR.Cells("NAME").Value.ToString.TrimEnd
                        myDR("Vorname") = ugrGLANSPR.Cells("VORNAME").Value.ToString.TrimEnd
                        myDR("Strasse") = ugrGLANSPR.Cells("STRASSE").Value.ToString.TrimEnd
                        myDR("Länderkennzeichen") = ugrGLANSPR.Cells("LKZ").Value.ToString.TrimEnd
                        myDR("PLZ_Strasse") = ugrGLANSPR.Cells("PLZ").Value.ToString.TrimEnd
                        myDR("Ort") = ugrGLANSPR.Cells("ORT").Value.ToString.TrimEnd
                        myDR("Telefon") = ugrGLANSPR.Cells("TEL").Value.ToString.TrimEnd
                        myDR("Telefax") = ugrGLANSPR.Cells("FAX").Value.ToString.TrimEnd
                        myDR("Email1") = ugrGLANSPR.Cells("EMAIL1").Value.ToString.TrimEnd

                        LLdsDRUCK.Tables("Ansprechpartner").Rows.Add(myDR)
                    Next
                End If
            Next
        Catch ex As Exception
            Dim myStackTrace = New StackTrace
            Dim myFehlermeldung = New Fehlermeldung(myStackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Finishes the print run. It first files the print data when print management is on, then
    ''' opens either the report designer or the output run.
    ''' </summary>
    Private Sub EndeDrucken()
        Dim Meldung As String = ""
        Dim DLG_DRLLVorlage As DRLLVorlage
        Dim LLAufruf As LLAufruf
        Dim AusgabeArt As LLAufruf.CLSAusgabeFormat

        Try
            ' Filing needs both MitDruVerw and an SPNR greater than 0. If filing fails, only a
            ' message is shown, and preview or PDF output still goes ahead.
            If MitDruVerw AndAlso SPNR > 0 Then
                If Not iBSDruck.DruckDateiOK(SPNR, LLdsDRUCK, Meldung, "", PfadLLVorlage) Then
                    MessageBox.Show("Druckdatei kann nicht abgestellt werden.",
                         Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If

            If LLDesignerAufrufen Then
                DLG_DRLLVorlage = New DRLLVorlage
                ' The designer gets the filled dataset with KOPF as the root table, so the
                ' template can be edited against real data.
                DLG_DRLLVorlage.DesignerAufrufen(GLDLLVar.LL_LicensingInfo,
                                                 GLDLLVar.PfadLLVorlagen,
                                                 GLDLLVar.VERFAHREN,
                                                 GLDLLVar.Firma,
                                                 DRLLVorlage.RPMASTERCANRUN.Alle,
                                                 "GLADRESSENLISTE",
                                                 LLdsDRUCK, "KOPF",
                                                 combit.Reporting.LlProject.List,
                                                 combit.Reporting.LlAutoMasterMode.AsFields)

                DLG_DRLLVorlage.ShowDialog()
                DLG_DRLLVorlage.Dispose()
            Else
                LLAufruf = New LLAufruf

                ' The PDF format chosen in Drucken maps to PDF output. Every other format maps to
                ' a preview.
                If AusgabeFormat = DRLLVorlage.PGMAusgabeFormat.PDF Then
                    AusgabeArt = LLAufruf.CLSAusgabeFormat.PDF
                Else
                    AusgabeArt = LLAufruf.CLSAusgabeFormat.Vorschau
                End If

                LLAufruf.Starten(GLDLLVar.LL_LicensingInfo,
                                 GLDLLVar.Benutzer,
                                 PfadLLVorlage,
                                 LLdsDRUCK,
                                 "KOPF",
                                 combit.Reporting.LlProject.List,
                                 combit.Reporting.LlAutoMasterMode.AsFields,
                                 AusgabeArt, "")
            End If
        Catch ex As Exception
            Dim myStackTrace = New StackTrace
            Dim myFehlermeldung = New Fehlermeldung(myStackTrace, ex, False, "")
        End Try
    End Sub


    ''' <summary>
    ''' Clears the Adresse and KOPF rows and takes one timestamp in AktDatumZeit for the whole run.
    ''' It returns False only if clearing throws, and Drucken then skips filling and output.
    ''' </summary>
    Private Function InitDrucken() As Boolean
        Try
            LLdsDRUCK.Tables("Adresse").Rows.Clear()
            LLdsDRUCK.Tables("KOPF").Rows.Clear()

            AktDatumZeit = Now

            InitDrucken = True
        Catch ex As Exception
            Dim myStackTrace = New StackTrace
            Dim myFehlermeldung = New Fehlermeldung(myStackTrace, ex, False, "")
            InitDrucken = False
        End Try
    End Function

#End Region

End Class
