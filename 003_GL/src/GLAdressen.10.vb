' Runs the address maintenance window. On load it opens the database connection and decides which
' actions are offered. That depends on the modal and return flags, the user's rights row, the
' customer abbreviation and licence checks. It then starts in search level 99 and may start a read
' through btnSpeichern. The integer iBSEbene holds the mode: 99 search, 1 showing the selected
' address, 2 entering a new record. btnEnde steps back through these levels, and toolbar and menu
' entries forward to the buttons with PerformClick. Mache_LLdsDRUCK builds an empty, related
' three-table DataSet for the address list printout.
#Region " Imports"
Imports System.Environment

Imports System.Data.Odbc
Imports sev.mmp.s2
Imports sev.mmp

#End Region

#Region " Imports für XI "
Imports iBSWindowsControls2
#End Region

Partial Public Class GLADRESSEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Deklarationen"

#Region "Properties wegen Rückgabeparameter"

#End Region

#Region "Deklarationen für Datenaustausch mit Arriba"

#End Region

    ''' <summary>
    ''' Menu item that Load makes visible only for one particular customer abbreviation; for every
    ''' other customer Load leaves it as designed.
    ''' </summary>
    Friend WithEvents tsmiFuSPrivitoSL As System.Windows.Forms.ToolStripMenuItem
#End Region

#Region "Formular - Fehlermeldungen"

    ' Mache_LLdsDRUCK erstellt den DataSet für den Druck der Adressenliste
    Private Sub Mache_LLdsDRUCK()
        Try
            ' The DataSet name and the extended properties travel together with the tables, so
            ' whatever consumes LLdsDRUCK gets its template name and layout hints along with the
            ' data.
            LLdsDRUCK = New DataSet("GLADRESSENLISTE.Druck")

            LLdsDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", "GLADRESSENLISTE")

            LLdsDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List")
            LLdsDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables")
            ' LLDataMember points at the KOPF table built next, which is the parent of the whole
            ' relation chain.
            LLdsDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF")

            Dim dtLL As DataTable
            ' KOPF holds one header row per printout; its Verbindung column is the parent key that
            ' relation V0 uses to attach Adresse rows.
            dtLL = New DataTable("KOPF")
            dtLL.Columns.Add("Bezeichnung", GetType(String))
            dtLL.Columns.Add("DatumZeit", GetType(DateTime))

            dtLL.Columns.Add("Verbindung", GetType(Integer))
            dtLL.Columns.Add("Firma", GetType(Decimal))
            dtLL.Columns.Add("Firma_Bezeichnung", GetType(String))
            dtLL.Columns.Add("Datum", GetType(String))
            dtLL.Columns.Add("Uhrzeit", GetType(String))
            dtLL.Columns.Add("Benutzer_kurz", GetType(String))
            dtLL.Columns.Add("Benutzer", GetType(String))
            dtLL.Columns.Add("Anwendungs_Name", GetType(String))
            dtLL.Columns.Add("Anwendungs_Release", GetType(String))
            dtLL.Columns.Add("Anwendungs_Copyright", GetType(String))
            dtLL.Columns.Add("Programm_Name", GetType(String))
            dtLL.Columns.Add("Formular", GetType(String))

            LLdsDRUCK.Tables.Add(dtLL)

            Dim DatenTable As DataTable
            ' Adresse sits in the middle of the chain: child of KOPF through Verbindung and parent
            ' of Ansprechpartner through AdressNummer. AdressNummer is Long here and in
            ' Ansprechpartner, because a DataRelation requires both columns to have the same data
            ' type.
            DatenTable = New DataTable("Adresse")
            DatenTable.Columns.Add("Verbindung", GetType(Integer))

            DatenTable.Columns.Add("AdressNummer", GetType(Long))
            DatenTable.Columns.Add("Status_kurz", GetType(String))
            DatenTable.Columns.Add("Status_lang", GetType(String))

            DatenTable.Columns.Add("Anrede", GetType(String))
            DatenTable.Columns.Add("Name1", GetType(String))
            DatenTable.Columns.Add("Name2", GetType(String))
            DatenTable.Columns.Add("Name3", GetType(String))
            DatenTable.Columns.Add("Name4", GetType(String))
            DatenTable.Columns.Add("Vorname", GetType(String))
            DatenTable.Columns.Add("Strasse", GetType(String))
            DatenTable.Columns.Add("Länderkennzeichen", GetType(String))
            DatenTable.Columns.Add("PLZ_Strasse", GetType(String))
            DatenTable.Columns.Add("Ort", GetType(String))


            DatenTable.Columns.Add("Telefon", GetType(String))
            DatenTable.Columns.Add("Telefax", GetType(String))
            DatenTable.Columns.Add("Email1", GetType(String))
            DatenTable.Columns.Add("Email2", GetType(String))

            LLdsDRUCK.Tables.Add(DatenTable)

            Dim DatenTableAP As DataTable
            DatenTableAP = New DataTable("Ansprechpartner")
            DatenTableAP.Columns.Add("AdressNummer", GetType(Long))

            DatenTableAP.Columns.Add("Nummer", GetType(Integer))
            DatenTableAP.Columns.Add("Anrede", GetType(String))
            DatenTableAP.Columns.Add("Name", GetType(String))
            DatenTableAP.Columns.Add("Vorname", GetType(String))
            DatenTableAP.Columns.Add("Strasse", GetType(String))
            DatenTableAP.Columns.Add("Länderkennzeichen", GetType(String))
            DatenTableAP.Columns.Add("PLZ_Strasse", GetType(String))
            DatenTableAP.Columns.Add("Ort", GetType(String))


            DatenTableAP.Columns.Add("Telefon", GetType(String))
            DatenTableAP.Columns.Add("Telefax", GetType(String))
            DatenTableAP.Columns.Add("Email1", GetType(String))

            LLdsDRUCK.Tables.Add(DatenTableAP)

            Dim DataRelationTest As DataRelation
            ' Adding a relation created this way also adds constraints. Verbindung values in KOPF
            ' must be unique, and an Adresse row may only carry a Verbindung that exists in KOPF
            ' or is null.
            DataRelationTest = New DataRelation("V0", dtLL.Columns("Verbindung"), DatenTable.Columns("Verbindung"))
            LLdsDRUCK.Relations.Add(DataRelationTest)

            ' The same rule applies one level down: AdressNummer must be unique in Adresse, and
            ' every contact row must point at an existing address number.
            DataRelationTest = New DataRelation("AP", DatenTable.Columns("AdressNummer"), DatenTableAP.Columns("AdressNummer"))
            LLdsDRUCK.Relations.Add(DataRelationTest)


        Catch myException As Exception
            ' Fehler mit Trace festhalten
            Dim myStackTrace As New StackTrace()
            ' If a step above throws, the error is only reported. LLdsDRUCK then keeps whatever
            ' tables and relations were already added before the failure.
            Dim myFehlermeldung As New Fehlermeldung(myStackTrace, myException)
        End Try
    End Sub

#End Region

#Region "Events des Formulars"
    Private Sub GLAdressen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim dtARRIBA As DataTable = Nothing

        Try
            ' A modal dialog shows the return button only when the caller asked for a return
            ' value, and then labels it for multiple return when that is requested. A modeless
            ' window started from the menu program is positioned at StartPosX/StartPosY instead.
            If Me.Modal Then
                If EinMitRueckgabe Then
                    Me.btnAdresseZuruek.Visible = True
                    If EinMehrfachRueckgabe = True Then
                        Me.btnAdresseZuruek.Text = "alle markierten Adressen zurückgeben"
                    End If
                    Me.tipFTaste.SetToolTip(Me.btnAdresseZuruek, "F6/F12")
                End If
            Else
                If iBSVariable.GLDLLVar.MitMenueProgramm = True Then
                    Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
                End If
            End If

            Me.Text = Me.Text

            Me.tipFTaste.SetToolTip(Me.btnEnde, "F7")
            Me.tipFTaste.SetToolTip(Me.btnSpeichern, "F8")

            ' Verbindungen herstellen
            ' connections built opened in load

            Me.cnnPGMDBIBS.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS

            '' Connection öffnen
            Me.cnnPGMDBIBS.Open()
            ' The connection must be open before UpdateTabellen and every later database read in
            ' this method.
            UpdateTabellen()

            ' Multiple return is only meaningful together with return. Forcing it off keeps the
            ' two flags consistent for the code that reads them later.
            If Me.EinMitRueckgabe = False Then
                Me.EinMehrfachRueckgabe = False
            End If

            ' Two routes lead to a display-only form: the AV procedure with that function, or an
            ' ADUSER row whose KEINEADRESSENVERWALTEN is "J". The Contains check lets the rights
            ' test pass silently on a table without that column, and a missing user row also
            ' leaves full rights.
            If (iBSVariable.GLDLLVar.VERFAHREN = "AV") AndAlso (iBSVariable.GLDLLVar.AVFunktion = "ARRIBA") Then
                Me.NurAnzeigen = True
                Me.tsmiProgramme.Visible = False
                Me.btnNeu.Visible = False
                Me.btnSUBVERW.Visible = False
                Me.btnPOSTInit.Visible = False
            Else
                Dim rowADUser As DataRow
                rowADUser = DBZugriff.GetADUSER_1ROW(iBSVariable.GLDLLVar.Benutzer)
                If rowADUser IsNot Nothing Then
                    If rowADUser.Table.Columns.Contains("KEINEADRESSENVERWALTEN") Then
                        If GLModule.iBSStr(rowADUser.Item("KEINEADRESSENVERWALTEN")) = "J" Then
                            Me.NurAnzeigen = True
                            Me.tsmiProgramme.Visible = False
                            Me.btnNeu.Visible = False
                            Me.btnSUBVERW.Visible = False
                            Me.btnPOSTInit.Visible = False
                        End If
                    End If
                End If
            End If
            ' The comparisons are exact string matches against the whole abbreviation; any other
            ' value leaves these extra menu entries hidden.
            If iBSVariable.GLDLLVar.KundenKuerzel = "TELVOMEX+DALMEVIA" Then
                Me.tssFuS.Visible = True
                Me.tsmiFuSSL.Visible = True
            ElseIf iBSVariable.GLDLLVar.KundenKuerzel = "EDV-PRIVITO" Then
                Me.tssFuS.Visible = True
                Me.tsmiFuSPrivitoSL.Visible = True
                Me.tsmiGLAdressenMail.Visible = True
                Me.tsmiGLAdressenNetPhone.Visible = True

                'gibt Funktionsleiste und diverses Menu
            End If

            ' XI
            If GLModule.LizenzOK("PRIVITO", "XI", True) Then
                ' The XI tab and MitXI are always set together from the same licence result, so
                ' the flag matches what the user can see.
                Me.utcPGM.Tabs.Item("XI").Visible = True
                Me.MitXI = True
            Else
                Me.utcPGM.Tabs.Item("XI").Visible = False
                Me.MitXI = False
            End If
            ' The ELNEVIK licence removes creating and deleting from button, toolbar and menu.
            ' This runs after the display-only checks and applies on top of them.
            If GLModule.LizenzOK("GLADRESSEN", "ELNEVIK", True) Then
                Me.btnNeu.Visible = False
                Me.tsbNeu.Visible = False
                Me.tsmiMaskeNeuerSatz.Visible = False
                Me.tsbLoeschen.Visible = False
                Me.tsmiMaskeLoeschen.Visible = False
            End If
            ' When InitPGM fails the form closes. Only a modeless form is disposed here, while a
            ' modal one is left to the code that showed it. Finally still runs after Exit Sub, but
            ' it clears KeineEvents only after Close. If the flag was still True, FormClosing has
            ' already returned without notifying or closing the connection.
            If Me.InitPGM = False Then
                Me.Close()
                If Not Me.Modal Then Me.Dispose()
                Exit Sub
            End If

            ' Starts in search level: 99 is set first, InitSuchen prepares the search fields, and
            ' Ebene then applies the control states for the current level.
            Me.iBSEbene = 99
            Me.InitSuchen("SUCHEN")
            Me.Ebene()

            If Me.AufrufAusARRIBA Then
                Me.dsArribaOUT = New DataSet("Adressen")
                Try
                    ' A missing or unreadable output file is ignored on purpose, leaving an empty
                    ' DataSet that is then given the expected structure.
                    Me.dsArribaOUT.ReadXml(Me.ARRIBA_PfadOut)
                Catch tmpError As Exception

                End Try

                Me.dsArribaOUT.DataSetName = "Adressen"
                If (Me.dsArribaOUT.Tables.Contains("Adresse") = False) Then
                    dtARRIBA = New DataTable("Adresse")
                    Me.dsArribaOUT.Tables.Add(dtARRIBA)
                Else
                    dtARRIBA = Me.dsArribaOUT.Tables.Item("Adresse")
                End If
                ' Old rows are cleared and any of the ten string columns still missing are added.
                ' The output table therefore always has this layout and contains only results from
                ' the current session.
                dtARRIBA.Rows.Clear()
                Dim strColumns() As String = {"ADRESSE", _
                                              "NAMEFIRMA", "STRASSE", "LKZ", "PLZ", "ORT", _
                                              "TELEFONMOBIL", "EMAIL", "TELEFON", "TELEFAX"}
                For i As Integer = 0 To strColumns.Length - 1
                    If dtARRIBA.Columns.Contains(strColumns(i)) = False Then
                        dtARRIBA.Columns.Add(strColumns(i), GetType(String))
                    End If
                Next

                Dim dsArribaIN As New DataSet
                Try
                    ' Read errors on the input file are shown but do not stop loading; dsArribaIN
                    ' stays empty, so no filter is applied.
                    dsArribaIN.ReadXml(Me.ARRIBA_PfadIn)
                Catch tmpArribaError As Exception
                    MessageBox.Show("Fehler beim Lesen der IN-Datei [" & tmpArribaError.Message & "]", _
                                    Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
                ' hier erstmal filtern, weil Adressen alle gelesen werden
                Dim StartSuchenNach As Boolean = False
                ' Only the first FILTERDATA row is read. For example, " Meier* " is trimmed and
                ' loses the asterisk, so "Meier" goes into the name field. If the table exists but
                ' has no rows, Rows(0) throws and the outer Catch ends Load.
                If dsArribaIN.Tables.Contains("FILTERDATA") Then
                    If dsArribaIN.Tables("FILTERDATA").Columns.Contains("NAMEFIRMA") Then
                        If GLModule.iBSStr(dsArribaIN.Tables("FILTERDATA").Rows(0).Item("NAMEFIRMA")).Trim <> "" Then
                            Me.uteNAME1.Text = GLModule.iBSStr(dsArribaIN.Tables("FILTERDATA").Rows(0).Item("NAMEFIRMA")).Trim.Replace("*", "")
                            StartSuchenNach = True
                        End If

                    End If
                End If

                ' A search starts only when a non-blank name filter arrived. Otherwise the form
                ' waits in search level with empty criteria.
                If (StartSuchenNach = True) Then
                    'Adressen lesen
                    Me.btnSpeichern.PerformClick()
                End If
            Else
                ' Outside the exchange mode, a positive EinRueckIDENT fills the IDENT field and
                ' runs the search, so that single address is read right away.
                If (Me.EinRueckIDENT > 0) Then
                    Me.uneIDENT.Value = EinRueckIDENT
                    Me.btnSpeichern.PerformClick()
                End If

            End If

            If AufrufAusPlaner Then
                ' Printing is switched off when the form is opened from the planner and switched
                ' on in every other case.
                Me.tsbDrucken.Enabled = False
            Else
                Me.tsbDrucken.Enabled = True
            End If
            Me.uteNAME1.Select()
            iBSTranslate.iBSTranslateControl(Me)
        Catch myException As Exception
            ' Fehler mit Trace festhalten
            Dim myStackTrace As New StackTrace()
            Dim myFehlermeldung As New Fehlermeldung(myStackTrace, myException)
        Finally
            ' Reached on every path out of Load, including the failed InitPGM path and exceptions,
            ' so events are handled from here on.
            Me.KeineEvents = False

        End Try
    End Sub

    Private Sub GLAdressen_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Skips both the host notification and closing the connection while events are
            ' suppressed.
            If Me.KeineEvents = True Then Exit Sub

            If Me.Modal = False Then
                ' Only modeless windows report their name to the host callback; a modal dialog
                ' returns to its caller through DialogResult instead.
                If GLModule.myPGMEnde IsNot Nothing Then
                    ' Rückgabe des Prozedurnamens
                    GLModule.myPGMEnde.Invoke(Me.Name)
                End If
            End If

            '' Connection schließen

            Me.cnnPGMDBIBS.Close()
        Catch myException As Exception
            ' Fehler mit Trace festhalten
            Dim myStackTrace As New StackTrace()
            Dim myFehlermeldung As New Fehlermeldung(myStackTrace, myException)
        End Try
    End Sub

    Private Sub GLAdressen_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' A modeless window that has a host callback hides itself when minimized rather than
        ' staying in the minimized state.
        If Me.Modal = False Then
            If GLModule.myPGMEnde IsNot Nothing Then
                If Me.WindowState = FormWindowState.Minimized Then
                    Me.Hide()
                End If
            End If
        End If


    End Sub

#End Region

#Region "Enter- und Click-Events des Formulars"

    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        ' Assigning Nothing to a Long yields 0, the same value used below when no grid row is
        ' active.
        Dim IDENTFromSelectedRow As Long = Nothing

        ' Stufe 1 --> Programm beenden
        If Me.iBSEbene = 1 Then
            ' Level 1 ends the form. A modal dialog closes through DialogResult Cancel, so the
            ' caller sees that nothing was chosen.
            If Me.Modal Then
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Else
                Me.Close()
            End If
        ElseIf Me.iBSEbene = 2 Then
            ' Stufe 2 --> EINGABE (Neue Adresse/Maske putzen)
            Me.iBSEbene = 1
            ' Leaving level 2 drops the unsaved new entry. Rereading the active grid row restores
            ' the form to the stored address, or to IDENT 0 when no row is active, and the
            ' statistics are then recalculated.
            Me.Ebene()

            ' Daten lesen und Statistik
            If Me.ugAnzeige.ActiveRow IsNot Nothing Then
                IDENTFromSelectedRow = Me.ugAnzeige.ActiveRow.Cells("IDENT").Value
            Else
                IDENTFromSelectedRow = 0
            End If
            Me.LeseGLADRES(IDENTFromSelectedRow)
            Me.MacheStatistik()
            Me.ucboANREDE.Focus()
        ElseIf Me.iBSEbene = 99 Then
            '' Stufe 99 -> SUCHSTUFE
            Me.InitSuchen("ABBRUCH")
            Me.iBSEbene = 1
            Me.Ebene()

            ' Daten lesen und Statistik
            If Me.ugAnzeige.ActiveRow IsNot Nothing Then
                IDENTFromSelectedRow = Me.ugAnzeige.ActiveRow.Cells("IDENT").Value
            Else
                IDENTFromSelectedRow = 0
            End If
            Me.LeseGLADRES(IDENTFromSelectedRow)
            Me.MacheStatistik()
            Me.ucboANREDE.Focus()

        End If

    End Sub
#End Region

#Region "Menüpunkte (click) und Toolstrip (click)"

    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        Call GLModule.HardCopy(Me)
    End Sub
    ''' <summary>
    ''' Toolbar and menu entries call PerformClick on the matching button, so each action has one
    ''' implementation. PerformClick on a hidden or disabled button raises no Click.
    ''' </summary>
    Private Sub tsbEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEnde.Click
        Me.btnEnde.PerformClick()
    End Sub

    Private Sub tsmiDateiBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeBeenden.Click
        Me.btnEnde.PerformClick()
    End Sub


    ''' <summary>
    ''' When Load hides btnNeu through the licence or display-only checks, this toolbar click
    ''' therefore does nothing.
    ''' </summary>
    Private Sub tsbNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNeu.Click
        Me.btnNeu.PerformClick()
    End Sub

    Private Sub tsbEnde_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbEnde.MouseEnter
        ' The tooltip is copied from the button text at hover time, so it always shows the
        ' button's current label.
        Me.tsbEnde.ToolTipText = Me.btnEnde.Text
    End Sub


    Private Sub tsbSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSpeichern.Click
        Me.btnSpeichern.PerformClick()
    End Sub

    Private Sub tsbSpeichern_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbSpeichern.MouseEnter
        Me.tsbSpeichern.ToolTipText = Me.btnSpeichern.Text
    End Sub



    Private Sub btnNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeu.Click
        ' Neuer Satz

        Try
            ' Alte Suchdaten löschen, harter folgt in Neu-Event
            If Me.iBSEbene = 99 Then
                Me.InitSuchen("ABBRUCH")
            End If
            ' These flags are set before the fields are cleared, so later code treats this as a
            ' new entry rather than an edit.
            Me.iBSVariante = 2
            Me.GLBANKVERBaendern = False

            ' Maske erstmal putzen
            Me.uneIDENT.Value = Nothing

            Me.ucboANREDE.Value = Nothing
            Me.uteNAME1.Text = ""
            Me.uteNAME2.Text = ""

            Me.uteNAME3.Text = ""
            Me.uteNAME4.Text = ""
            Me.uteVNAME.Text = ""
            Me.uteSTR.Text = ""
            Me.ucboLKZ.Value = Nothing
            Me.utePLZ_STR.Text = ""
            Me.uteORT.Text = ""
            Me.utePF.Text = ""
            Me.utePLZ_PF.Text = ""
            Me.uteORT_PF.Text = ""

            Me.ucboSTATUS.Value = Nothing
            ' With SDSJedeAdresse on, every new address is forced into SDS and the checkbox is
            ' locked. Otherwise it starts unchecked and can be changed.
            If iBSVariable.GLDLLVar.SDSJedeAdresse Then
                Me.uchkSDS_ADRESSE.Checked = True
                Me.uchkSDS_ADRESSE.Enabled = False
            Else
                Me.uchkSDS_ADRESSE.Checked = False
                Me.uchkSDS_ADRESSE.Enabled = True
            End If

            Me.uteFREMDKennung.Text = ""


            Me.uteTEL.Text = ""
            Me.uteFAX.Text = ""
            Me.uteTEL_PRIV.Text = ""
            Me.uteTEL2.Text = ""
            Me.uteHANDY1.Text = ""
            Me.uteHANDY2.Text = ""
            Me.uteE_MAIL1.Text = ""
            Me.uteE_MAIL2.Text = ""
            Me.uteINTERN_EMAIL.Text = ""
            Me.uteINTERNET.Text = ""
            Me.uteUSER_ANL.Text = ""
            Me.udteDAT_ANL.Value = Nothing
            Me.uteUSER_AEND.Text = ""
            Me.udteDAT_AEND.Value = Nothing

            Me.uteUST_ID.Text = ""
            Me.uosKZ_LAND.Value = Nothing

            Me.ucboFW_CODE.Value = Nothing
            Me.ucboSPR.Value = Nothing

            Me.uteBRIEFANREDE.Text = ""
            Me.uteMC.Text = ""
            Me.uteNAME_KURZ.Text = ""


            Me.udteGEB_DAT.Value = Nothing

            ' The POST tab loses its bold marker along with the cleared postal text, so the tab no
            ' longer signals content.
            Me.utcPGM.Tabs.Item("POST").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
            Me.utePostAnschrift.Text = ""

            Dim rowTMP As DataRow

            ' Group, sector and activity rows are reset rather than removed, so the full lists
            ' stay available for the new record.
            For Each rowTMP In Me.dtGruppenInhalt.Rows
                rowTMP.Item("IN_KLZW") = False
                rowTMP.Item("ANZAHL") = DBNull.Value
                rowTMP.Item("DATAROW") = DBNull.Value
            Next

            Dim rowBranche As DataRow
            For Each rowBranche In Me.dtBranche.Rows
                rowBranche.Item("XAW") = False

            Next
            ' AcceptChanges makes the reset values the new baseline for sectors and activities.
            ' dtGruppenInhalt is not accepted, so its reset values stay pending changes.
            Me.dtBranche.AcceptChanges()

            Dim rowTaetig As DataRow
            For Each rowTaetig In Me.dtTaetig.Rows
                rowTaetig.Item("XAW") = False

            Next
            Me.dtTaetig.AcceptChanges()

            Me.uteBEMERKUNG.Text = ""

            ' Bank rows are only cleared when bank details are in use; otherwise both tables are
            ' left untouched.
            If Me.MitGLBANKVERB Then
                Me.dtGLBANKVERB.Rows.Clear()
                Me.dtHIBANKVERB.Rows.Clear()
            End If
            Dim rowHIXIWERTE As DataRow
            ' XI value rows keep their definitions and lose only the value and row link. They are
            ' accepted like sectors and activities.
            For Each rowHIXIWERTE In Me.dtHIXIWerte.Rows
                rowHIXIWERTE.Item("WERT") = DBNull.Value
                rowHIXIWERTE.Item("DATAROW") = DBNull.Value
            Next
            Me.dtHIXIWerte.AcceptChanges()
            Me.uteXIBemerkung.Text = ""

            ' The level switches to input only after every field is cleared, so Ebene enables a
            ' form that is already empty.
            Me.iBSEbene = 2

            Me.Ebene()
            ' Set after the level change, so the new record is marked for SDS transfer regardless
            ' of how the checkbox was set above.
            Me.Adresse2SDS = True
            Me.ucboANREDE.Focus()
        Catch myException As Exception
            ' Fehler mit Trace festhalten
            Dim myStackTrace As New StackTrace()
            Dim myFehlermeldung As New Fehlermeldung(myStackTrace, myException)
        End Try

    End Sub

    Private Sub tsbSuchen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSuchen.Click
        Try
            ' Suchstufe
            ' Wird direkt aufgerufen bei Initialisierung
            Me.iBSEbene = 99
            '' Konkrete Selektion löschen
            Me.uneIDENT.Value = Nothing

            ' Same order as at the end of Load: the level is set first, then InitSuchen prepares
            ' the criteria, then Ebene applies the search-level control states.
            Me.InitSuchen("SUCHEN")
            Me.Ebene()
        Catch myException As Exception
            ' Fehler mit Trace festhalten
            Dim myStackTrace As New StackTrace()
            Dim myFehlermeldung As New Fehlermeldung(myStackTrace, myException)
        End Try
    End Sub

#End Region

End Class
