' Builds the print data set for the positions report and opens the report designer on it.
' L_DEF_KOP creates LLDRUCK with a single-row KOPF header table, an empty KABPOS position table
' and relation V0 linking them through Verbindung. It then fills the header from the first project
' row in dtKABPRO, the client address and the form controls. L_DEF_VB runs only when CB_VB is
' checked; it reads matching KABPOS rows over ODBC and appends them tagged "VB" under the same
' Verbindung, so it needs the data set L_DEF_KOP built. L_LLDESIGNER hands LLDRUCK to a ListLabel
' instance set up like the data set's extended properties and opens the designer.
Imports Microsoft.VisualBasic.ControlChars
#Region " Imports "
Imports System.Data.Odbc
Imports GL
Imports iBS_Win
Imports combit.Reporting
Imports Infragistics.Win
#End Region

Partial Public Class KAL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Vars "
    '--- allgemeine Dbs
#End Region
#Region " Dts "
#End Region
#Region " DSs "

#End Region

#Region " Verteiler "
#Region " LV Verteiler "
    ''' <summary>
    ''' Appends the project's KABPOS rows to LLDRUCK.Tables("KABPOS"), so that table must already
    ''' exist when this runs. Every appended row carries the current Verbindung and becomes a child
    ''' of the header row through relation V0.
    ''' </summary>
    Private Sub L_DEF_VB()
        If Not CB_VB.Checked Then Exit Sub

        ' The two OZ bounds are compared as strings by the query, so every OZ from the
        ' blank-padded lowest key up to one ending in "zzz" is selected.
        Dim ozvg As String = "   :   :   :   :   :        :   "
        Dim ozbis As String = "   :   :   :   :   :        :zzz"

        '--- Lesen KABPOS
        Dim MyCommand As New System.Data.Odbc.OdbcCommand

        Try
            MyCommand.Parameters.Clear()
            MyCommand.Connection = cnnPGMKAIBS
            MyCommand.CommandText =
"SELECT * FROM KABPOS " &
"WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ? AND KZ_STUFE = ? " &
"ORDER BY OZ"
            ' ODBC parameters bind by position to the ? placeholders, so these Add calls must stay
            ' in the order FIRMA, PROJEKT, OZ lower bound, OZ upper bound, KZ_STUFE, even though
            ' both OZ parameters share a name.
            MyCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            MyCommand.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            MyCommand.Parameters.Add("OZ", OdbcType.Char).Value = ozvg
            MyCommand.Parameters.Add("OZ", OdbcType.Char).Value = ozbis
            ' KZ_STUFE is bound through the GL helper with the value True, filling the fifth
            ' placeholder.
            GL.DBZugriff.MacheCmdParameterBool(MyCommand, "KZ_STUFE", True)
            MyCommand.CommandType = CommandType.Text
            daKABPOS.SelectCommand = MyCommand
            ' A fresh table replaces any earlier result, so rows from a previous call are not
            ' carried over. When no rows match, nothing is appended and the method returns.
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
            If dtKABPOS.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            ' On a query failure the user gets a one-line message with a single OK entry.
            ' Execution then continues to the loop below with whatever dtKABPOS currently holds.
            ASKText = ""
            PutItemID(ASKText, "T0", "Execption im SQL Script!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
        Finally
            ' The command is disposed on every path, including the early exit for an empty result.
            If Not MyCommand Is Nothing Then
                MyCommand.Dispose()
            End If
        End Try

        '--- LLDRUCK erweitern KABPOS
        Try
            ' Any exception inside the loop stops it and is passed to GL.Fehlermeldung. Rows
            ' already added to LLDRUCK stay in place.
            For g_KABPOS As Integer = 0 To dtKABPOS.Rows.Count - 1
                '--- Layoutzuordnung
                KAS113.KAS113_LSHIFT(dtKABPOS.Rows(g_KABPOS)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                Dim row As DataRow = LLDRUCK.Tables("KABPOS").NewRow

                ' Using the same Verbindung as the header row keeps the position row attached to
                ' it through relation V0.
                row("Verbindung") = Verbindung
                row("A_KZ") = "VB"
                KAS113.KAS113_LSHIFT(dtKABPOS.Rows(g_KABPOS)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                ' A_OZ takes G_DROZ as it stands after the KAS113_LSHIFT call made on this row's
                ' OZ.
                row("A_OZ") = G_DROZ
                row("A_KURZTEXT") = iBSStr(dtKABPOS.Rows(g_KABPOS)("TEXT")).Trim
                '--- RTF Felder auslesen, falls nicht vorhanden, alten Weg beschreiten
                If RTF_AKTIV Then
                    row("A_LANGTEXT") = iBSStr(dtKABPOS.Rows(g_KABPOS)("RTF_LANG")).Trim
                    If row("A_LANGTEXT") = Nothing Then
                        RTB.Text = iBSStr(dtKABPOS.Rows(g_KABPOS)("LANG")).Trim
                        row("A_LANGTEXT") = RTB.Rtf
                    End If
                Else
                    RTB.Text = iBSStr(dtKABPOS.Rows(g_KABPOS)("LANG")).Trim
                    row("A_LANGTEXT") = RTB.Rtf
                End If
                ' The checkboxes are applied after the texts are built. An unchecked box blanks
                ' the field but still adds the row.
                If Not CB_LT.Checked Then
                    row("A_LANGTEXT") = ""
                End If
                If Not CB_KT.Checked Then
                    row("A_KURZTEXT") = ""
                End If

                LLDRUCK.Tables("KABPOS").Rows.Add(row)
            Next
        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim MyFehlermeldung As New GL.Fehlermeldung(MyStackTrace, ex, False, "")
        End Try
    End Sub
#End Region
#End Region

#Region " Druck "
    ''' <summary>
    ''' Builds the LLDRUCK schema and its single KOPF row. DD_DV.Value is split on "--&gt;" and only
    ''' the first part names the template, e.g. "VORLAGE1--&gt;Text" yields "VORLAGE1" and a data
    ''' set named "VORLAGE1.Druck". A value without "--&gt;" is used whole.
    ''' </summary>
    Private Sub L_DEF_KOP()
        Dim _vorlage() As String
        _vorlage = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)

        '--- Schablone LLDRUCK anlegen
        Try
            LLDRUCK = New Data.DataSet(_vorlage(0) & ".Druck")
            ' These extended properties record the same project type, master mode and data member
            ' that L_LLDESIGNER sets on the ListLabel instance.
            LLDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", _vorlage(0))
            LLDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List")
            LLDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables")
            LLDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF")

            '--- KOPF
            Dim DTKOPF As New DataTable("KOPF")
            DTKOPF.Columns.Add("Bezeichnung", System.Type.GetType("System.String"))
            DTKOPF.Columns.Add("Datumzeit", System.Type.GetType("System.DateTime"))

            DTKOPF.Columns.Add("Verbindung", System.Type.GetType("System.Int32"))
            DTKOPF.Columns.Add("Firma", System.Type.GetType("System.Decimal"))
            DTKOPF.Columns.Add("Firma_Bezeichnung", System.Type.GetType("System.String"))
            DTKOPF.Columns.Add("Datum", System.Type.GetType("System.String"))
            DTKOPF.Columns.Add("Uhrzeit", System.Type.GetType("System.String"))
            DTKOPF.Columns.Add("Benutzer_kurz", System.Type.GetType("System.String"))
            DTKOPF.Columns.Add("Benutzer", System.Type.GetType("System.String"))
            DTKOPF.Columns.Add("Anwendungs_Name", System.Type.GetType("System.String"))
            DTKOPF.Columns.Add("Anwendungs_Release", System.Type.GetType("System.String"))
            DTKOPF.Columns.Add("Anwendungs_Copyright", System.Type.GetType("System.String"))
            DTKOPF.Columns.Add("Programm_Name", System.Type.GetType("System.String"))
            DTKOPF.Columns.Add("Formular", System.Type.GetType("System.String"))
            DTKOPF.Columns.Add("Verteiler_Drucker", System.Type.GetType("System.String"))
            DTKOPF.Columns.Add("Projektnummer", System.Type.GetType("System.String"))
            DTKOPF.Columns.Add("Projektkurzbezeichnis_1", System.Type.GetType("System.String"))
            DTKOPF.Columns.Add("Projektnummer - Kubez1", System.Type.GetType("System.String"))
            DTKOPF.Columns.Add("Projektkurzbezeichnis_2", System.Type.GetType("System.String"))
            DTKOPF.Columns.Add("Projektkurzbezeichnis_3", System.Type.GetType("System.String"))
            DTKOPF.Columns.Add("AG Name 1", System.Type.GetType("System.String"))
            DTKOPF.Columns.Add("Herkunft_EP", System.Type.GetType("System.String"))
            DTKOPF.Columns.Add("Bauherr_Adresse", System.Type.GetType("System.String"))
            DTKOPF.Columns.Add("Submission", System.Type.GetType("System.String"))
            DTKOPF.Columns.Add("Kalkulator", System.Type.GetType("System.String"))
            DTKOPF.Columns.Add("Summe_Anzahl_Positionen", System.Type.GetType("System.String"))

            ' The sum columns are created here, but this method fills only
            ' Summe_Anzahl_Positionen, so the others stay DBNull.
            DTKOPF.Columns.Add("Summe_Netto", System.Type.GetType("System.String"))
            DTKOPF.Columns.Add("Summe_Brutto", System.Type.GetType("System.String"))
            DTKOPF.Columns.Add("Summe_MWST", System.Type.GetType("System.String"))
            DTKOPF.Columns.Add("Summe_MWST_Prozent", System.Type.GetType("System.String"))

            LLDRUCK.Tables.Add(DTKOPF)

            '--- Alternative Positionen
            Dim dtKABPOS As New DataTable("KABPOS")
            With dtKABPOS.Columns
                '--- interne Verbindung für spätere Zuweisung im Report
                .Add("Verbindung", System.Type.GetType("System.Int32"))
                .Add("A_KZ", System.Type.GetType("System.String"))
                .Add("A_OZ", System.Type.GetType("System.String"))
                .Add("A_KURZTEXT", System.Type.GetType("System.String"))
                .Add("A_LANGTEXT", System.Type.GetType("System.String"))
                .Add("A_NOTIZ", System.Type.GetType("System.String"))
                .Add("A_LV_MENGE", System.Type.GetType("System.String"))
                .Add("A_ME", System.Type.GetType("System.String"))
                .Add("A_EP", System.Type.GetType("System.String"))
                .Add("A_GP", System.Type.GetType("System.String"))
                .Add("A_EH", System.Type.GetType("System.String"))
                .Add("A_GH", System.Type.GetType("System.String"))
                .Add("AnzahlPositionen", System.Type.GetType("System.String"))
                .Add("A_POART", System.Type.GetType("System.String"))
                .Add("Prozent_Umsatz", System.Type.GetType("System.String"))
                .Add("Prozent_Kumuliert", System.Type.GetType("System.String"))
                .Add("Grafik", System.Type.GetType("System.String"))

                .Add("N_EP_KAL", System.Type.GetType("System.Decimal"))
                .Add("N_EP_FAK", System.Type.GetType("System.Decimal"))
                .Add("N_EP_ZIEL", System.Type.GetType("System.Decimal"))
                .Add("N_LV_MENGE", System.Type.GetType("System.Decimal"))
                .Add("N_VA_MENGE", System.Type.GetType("System.Decimal"))
                .Add("N_SF_MENGE", System.Type.GetType("System.Decimal"))
                .Add("N_STD_VOR", System.Type.GetType("System.Decimal"))
            End With
            ' Relation V0 makes every KABPOS row whose Verbindung matches the header's a child of
            ' that header row. ListLabel can then present the header as variables and the
            ' positions as the list.
            LLDRUCK.Tables.Add(dtKABPOS)

            '--- Relation anlegen
            LLDRUCK.Relations.Add(New DataRelation("V0", DTKOPF.Columns("Verbindung"), dtKABPOS.Columns("Verbindung")))
        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim MyFehlermeldung As New GL.Fehlermeldung(MyStackTrace, ex, False, "")
        End Try

        '--- Daten
        Try
            '--- Kopf
            Dim row As DataRow = LLDRUCK.Tables("KOPF").NewRow

            ' Only one header row is created per call. L_DEF_VB reuses this Verbindung for its
            ' child rows.
            row("Verbindung") = Verbindung

            row("Bezeichnung") = "Positionen"
            row("Datumzeit") = Date.Now()
            row("Firma") = GLDLLVar.Firma
            row("Firma_Bezeichnung") = tstb_FIRMA.Text
            row("Datum") = System.DateTime.Today.ToString("dd.MM.yyyy")
            ' Uhrzeit is first set to the current time, then replaced further down by the
            ' project's UHRZEIT.
            row("Uhrzeit") = Microsoft.VisualBasic.TimeOfDay.ToString("HH:mm")
            row("Benutzer_kurz") = GLDLLVar.Benutzer
            row("Benutzer") = GLDLLVar.Benutzername
            row("Anwendungs_Name") = My.Application.Info.ProductName
            row("Anwendungs_Release") = My.Application.Info.Version.ToString
            row("Anwendungs_Copyright") = My.Application.Info.Copyright
            row("Programm_Name") = "KAL113"
            row("FORMULAR") = DD_DV.Value
            row("Verteiler_Drucker") = DD_DRU.Text
            row("Projektnummer") = iBSStr(PROJEKT_NR).Trim
            ' Project values come from dtKABPRO.Rows(0), so dtKABPRO must hold at least one row.
            ' Otherwise the outer Catch reports the error and no header row is added.
            row("Projektkurzbezeichnis_1") = iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
            row("Projektnummer - Kubez1") = iBSStr(PROJEKT_NR).Trim & " - " & iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
            row("Projektkurzbezeichnis_2") = iBSStr(dtKABPRO.Rows(0)("KUBEZ2")).Trim
            row("Projektkurzbezeichnis_3") = iBSStr(dtKABPRO.Rows(0)("KUBEZ3")).Trim
            row("Submission") = CType(iBSDate(dtKABPRO.Rows(0)("SUBMISSION")).ToString("d"), String)
            ' A date that formats as 01.01.0001, the DateTime minimum, is shown as empty rather
            ' than as that date.
            If row("Submission") = "01.01.0001" Then
                row("Submission") = ""
            End If
            row("Uhrzeit") = CType(iBSDate(dtKABPRO.Rows(0)("UHRZEIT")).ToString("t"), String)
            ' Likewise, a project time of midnight ("00:00") is treated as not set and cleared.
            If row("Uhrzeit") = "00:00" Then
                row("Uhrzeit") = ""
            End If
            row("Kalkulator") = iBSStr(dtKABPRO.Rows(0)("KALKULATOR")).Trim
            ' The "#####0" format prints plain integers with at least one digit, e.g. 0 gives "0"
            ' and 1234 gives "1234".
            row("Summe_Anzahl_Positionen") = anzpo.ToString("#####0")

            '--- Bauherr 1
            Dim MyCommand As New System.Data.Odbc.OdbcCommand

            Try
                MyCommand.Parameters.Clear()
                MyCommand.Connection = cnnPGMDBIBS
                MyCommand.CommandText = _
"SELECT * " & _
"FROM GLADRES " & _
"WHERE IDENT = ?"
                ' The first client is looked up by its IDENT from the project's BAUHERR1 in the
                ' GLADRES table on the cnnPGMDBIBS connection.
                MyCommand.Parameters.Add("IDENT", OdbcType.Int).Value = iBSInt(dtKABPRO.Rows(0)("BAUHERR1"))
                MyCommand.CommandType = CommandType.Text
                daGLADRES.SelectCommand = MyCommand
                dtGLADRES = New DataTable
                daGLADRES.Fill(dtGLADRES)
                ' If no address is found, the name field shows the missing ident number and
                ' Bauherr_Adresse remains unset.
                If dtGLADRES.Rows.Count = 0 Then
                    row("AG Name 1") = "Identnummer: " & iBSInt(dtKABPRO.Rows(0)("BAUHERR1")) & " nicht vorhanden!"
                Else
                    row("AG Name 1") = iBSStr(dtGLADRES.Rows(0)("NAME1")).Trim
                    ' Builds a multi-line address in which every line, including the last, ends
                    ' with CrLf. For example, ANREDE "A", no VNAME, NAME1 "N", no PF and no LKZ
                    ' produce "A", "N", STR, then "PLZ_STR ORT".
                    Dim tmpstr As String = ""
                    If iBSStr(dtGLADRES.Rows(0)("ANREDE")).Trim <> "" Then
                        tmpstr = tmpstr & iBSStr(dtGLADRES.Rows(0)("ANREDE")).Trim & CrLf
                    End If
                    ' Without a first name, NAME1 alone forms the name line; otherwise first name
                    ' and NAME1 are joined by a space.
                    If iBSStr(dtGLADRES.Rows(0)("VNAME")).Trim = "" Then
                        tmpstr = tmpstr & iBSStr(dtGLADRES.Rows(0)("NAME1")).Trim & CrLf
                    Else
                        tmpstr = tmpstr & iBSStr(dtGLADRES.Rows(0)("VNAME")).Trim & " " & iBSStr(dtGLADRES.Rows(0)("NAME1")).Trim & CrLf
                    End If
                    If iBSStr(dtGLADRES.Rows(0)("NAME2")).Trim <> "" Then
                        tmpstr = tmpstr & iBSStr(dtGLADRES.Rows(0)("NAME2")).Trim & CrLf
                    End If
                    If iBSStr(dtGLADRES.Rows(0)("NAME3")).Trim <> "" Then
                        tmpstr = tmpstr & iBSStr(dtGLADRES.Rows(0)("NAME3")).Trim & CrLf
                    End If
                    If iBSStr(dtGLADRES.Rows(0)("NAME4")).Trim <> "" Then
                        tmpstr = tmpstr & iBSStr(dtGLADRES.Rows(0)("NAME4")).Trim & CrLf
                    End If
                    ' A non-empty PF switches to the postbox lines with PLZ_PF and ORT_PF instead
                    ' of street, PLZ_STR and ORT. A country code, if present, prefixes the
                    ' postcode line.
                    If iBSStr(dtGLADRES.Rows(0)("PF")).Trim = "" Then
                        If iBSStr(dtGLADRES.Rows(0)("LKZ")).Trim = "" Then
                            tmpstr = tmpstr & iBSStr(dtGLADRES.Rows(0)("STR")).Trim & CrLf & _
                                iBSStr(dtGLADRES.Rows(0)("PLZ_STR")).Trim & " " & iBSStr(dtGLADRES.Rows(0)("ORT")).Trim & CrLf
                        Else
                            tmpstr = tmpstr & iBSStr(dtGLADRES.Rows(0)("STR")).Trim & CrLf & iBSStr(dtGLADRES.Rows(0)("LKZ")).Trim & " " & _
                                iBSStr(dtGLADRES.Rows(0)("PLZ_STR")).Trim & " " & iBSStr(dtGLADRES.Rows(0)("ORT")).Trim & CrLf
                        End If
                    Else
                        If iBSStr(dtGLADRES.Rows(0)("LKZ")).Trim = "" Then
                            tmpstr = tmpstr & "Postfach " & iBSStr(dtGLADRES.Rows(0)("PF")).Trim & CrLf & _
                                iBSStr(dtGLADRES.Rows(0)("PLZ_PF")).Trim & " " & iBSStr(dtGLADRES.Rows(0)("ORT_PF")).Trim & CrLf
                        Else
                            tmpstr = tmpstr & "Postfach " & iBSStr(dtGLADRES.Rows(0)("PF")).Trim & CrLf & iBSStr(dtGLADRES.Rows(0)("LKZ")).Trim & " " & _
                                iBSStr(dtGLADRES.Rows(0)("PLZ_PF")).Trim & " " & iBSStr(dtGLADRES.Rows(0)("ORT_PF")).Trim & CrLf
                        End If
                    End If
                    row("Bauherr_Adresse") = tmpstr
                End If
            Catch vbExcep As System.Exception
                Dim MyStackTrace2 As New StackTrace
                Dim MyFehlermeldung2 As New GL.Fehlermeldung(MyStackTrace2, vbExcep, False, "")
                ' An address lookup failure leaves the method before the header row is added, so
                ' LLDRUCK has no KOPF row.
                Exit Sub
            Finally
                If Not MyCommand Is Nothing Then
                    MyCommand.Dispose()
                End If
            End Try

            ' CB_KAL takes precedence over CB_FAK. If neither is checked, Herkunft_EP stays
            ' DBNull.
            If CB_KAL.Checked Then
                row("Herkunft_EP") = "EP wie Angebot"
            Else
                If CB_FAK.Checked Then
                    row("Herkunft_EP") = "EP wie Rechnung"
                Else
                End If
            End If

            ' The row is added only after all fields are set, so a failure earlier in the block
            ' leaves KOPF empty.
            LLDRUCK.Tables("KOPF").Rows.Add(row)
        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim MyFehlermeldung As New GL.Fehlermeldung(MyStackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the ListLabel designer on the template path _vorlage, using LLDRUCK as data, so
    ''' LLDRUCK must already be built. Any designer error is shown to the user with its message.
    ''' </summary>
    Private Sub L_LLDESIGNER(ByVal ue_WOHER As String, ByVal _vorlage As String)
        Dim OPL As combit.Reporting.ListLabel = Nothing

        Try
            ' If creating the instance or assigning the licensing info fails, the error is
            ' reported and the method returns. The outer Finally still disposes OPL if it was
            ' created.
            Try
                OPL = New combit.Reporting.ListLabel
                OPL.LicensingInfo = GLDLLVar.LL_LicensingInfo
            Catch ex As Exception
                Dim MyStackTrace As New StackTrace
                Dim MyFehlermeldung As New GL.Fehlermeldung(MyStackTrace, ex, False, "")
                Exit Sub
            End Try

            OPL.CompressStorage = True
            ' KOPF is the data member and AsVariables exposes its columns as variables, matching
            ' the extended properties set in L_DEF_KOP.
            OPL.DataSource = LLDRUCK
            OPL.DataMember = "KOPF"
            OPL.AutoMasterMode = LlAutoMasterMode.AsVariables
            OPL.AutoDialogTitle = "Vorlagen-Name: KAL113..."
            OPL.AutoProjectType = LlProject.List
            OPL.AutoProjectFile = _vorlage
            ' With the file dialog turned off, the designer opens the given template directly.
            OPL.AutoShowSelectFile = False
            OPL.Design()
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Designer. [" & ex.Message & "]")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
        Finally
            ' OPL is disposed on every path, including failures in Design and the early return
            ' above.
            If OPL IsNot Nothing Then
                OPL.Dispose()
            End If
        End Try
    End Sub
#End Region

End Class
