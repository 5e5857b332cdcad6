' Builds report data for form KAL268. It reads rows over ODBC, fills a template dropdown from the
' print template folder, defines a two-table DataSet for the combit ListLabel reporting component
' and opens its designer. It also drives a progress bar and works out the project file folder.
' L_HOLE_DV must fill DD_DV first, because L_DEF_TAB takes the template name from DD_DV.Value.
' L_DEF_TAB must then create LLDRUCK before L_DEF_KOP adds the header row and L_LLDESIGNER binds
' to it. The methods share form fields such as the data adapters, the tables dtKABPOS, dtKABPRO,
' dtGLADRES and dtKABPRZ, and the connection objects.
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Partial Public Class KAL268
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Looks up one KABPOS row by firm, project and OZ and returns the results through the ByRef
    ''' arguments: the trimmed text, the unit, the LV quantity with three decimals, and a kind label
    ''' read from PART. If no row matches, _bez gets a notice and _dim is cleared, while _men and
    ''' _poa keep the values the caller passed in.
    ''' </summary>
    Private Sub L_LESE_OZ(ByRef _oz As String, ByRef _bez As String, _
                          ByRef _men As String, ByRef _dim As String, ByRef _poa As String)
        Dim cmdKABPOS As New Odbc.OdbcCommand

        cmdKABPOS.Parameters.Clear()

        Try
            With cmdKABPOS
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPOS " & _
                               "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                ' ODBC binds the ? markers by position, so the order of these Add calls must stay
                ' FIRMA, PROJEKT, OZ, as in the SQL text.
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
                .CommandType = CommandType.Text
            End With
            daKABPOS.SelectCommand = cmdKABPOS
            ' A new DataTable on each call means rows from an earlier lookup cannot remain.
            ' dtKABPOS is a shared field, and it is read again after the Try block.
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
            If dtKABPOS.Rows.Count = 0 Then
                _bez = "Die Position ist nicht mehr vorhanden!"
                _dim = ""
                ' This Return still runs the Finally block, so the command is disposed even when
                ' no row is found.
                Return
            End If
            _dim = iBSStr(dtKABPOS.Rows(0).Item("DIM")).Trim

            _bez = iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim
            ' The quantity is formatted with culture-dependent separators. In an en-US culture,
            ' 1234.5 gives "1,234.500" and 0 gives "0.000".
            _men = iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE")).ToString("###,###,##0.000")

        Catch ex As Exception
            Dim st As New StackTrace
            Dim _Err As New Fehlermeldung(st, ex, False, "")
            ' On an exception the error goes to Fehlermeldung and the method returns early, so the
            ' ByRef outputs may be only partly set.
            Return
        Finally
            If Not cmdKABPOS Is Nothing Then
                cmdKABPOS.Dispose()
            End If
        End Try
        ' Setting PART.Value to the POSART code selects the matching row, and the flag checks
        ' below read PART.ActiveRow. They therefore depend on this assignment coming first.
        PART.Value = iBSStr(dtKABPOS.Rows(0).Item("POSART")).Trim

        ' The flags are checked in order, and the first true one wins. A row with both NEP and
        ' FIKTIV set gives "***NEP", and a row with none of the three gives an empty string.
        If iBSBool(PART.ActiveRow.Cells("NEP").Value) Then
            _poa = "***NEP"
        ElseIf iBSBool(PART.ActiveRow.Cells("NURTEXT").Value) Then
            _poa = "Text"
        ElseIf iBSBool(PART.ActiveRow.Cells("FIKTIV").Value) Then
            _poa = "Fiktiv"
        Else
            _poa = ""
        End If

    End Sub
    ''' <summary>
    ''' Creates the report DataSet LLDRUCK. Its extended properties carry the template name, the
    ''' list project type, the master mode and the data member for the report engine. The name is
    ''' the part of DD_DV.Value before "--&gt;": "KAL268A--&gt;Note" gives the template "KAL268A"
    ''' and the DataSet "KAL268A.Druck". A value without "--&gt;" is used whole.
    ''' </summary>
    Private Sub L_DEF_TAB()

        dtKOPF = New DataTable("KOPF")
        dtPOSITION = New DataTable("Position")

        Dim _V() As String
        _V = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
        Try
            LLDRUCK = New DataSet(_V(0) & ".Druck")
            LLDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", _V(0))
            LLDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List")
            LLDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables")
            LLDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF")

            ' L_DEF_KOP writes these header columns by name. DataRow name lookup falls back to a
            ' case-insensitive match, so its "FORMULAR" reaches the "Formular" column. Renaming a
            ' column here means changing L_DEF_KOP as well.
            dtKOPF.Columns.Add("Verbindung", GetType(String))
            dtKOPF.Columns.Add("Bezeichnung", GetType(String))
            dtKOPF.Columns.Add("Datumzeit", GetType(Date))
            dtKOPF.Columns.Add("Firma", GetType(Decimal))
            dtKOPF.Columns.Add("Firma_Bezeichnung", GetType(String))
            dtKOPF.Columns.Add("Datum", GetType(String))
            dtKOPF.Columns.Add("Uhrzeit", GetType(String))
            dtKOPF.Columns.Add("Benutzer_kurz", GetType(String))
            dtKOPF.Columns.Add("Benutzer", GetType(String))
            dtKOPF.Columns.Add("Anwendungs_Name", GetType(String))
            dtKOPF.Columns.Add("Anwendungs_Release", GetType(String))
            dtKOPF.Columns.Add("Anwendungs_Copyright", GetType(String))
            dtKOPF.Columns.Add("Programm_Name", GetType(String))
            dtKOPF.Columns.Add("Formular", GetType(String))
            dtKOPF.Columns.Add("Verteiler_Drucker", GetType(String))
            dtKOPF.Columns.Add("Projektnummer", GetType(String))
            dtKOPF.Columns.Add("Projektkurzbezeichnis_1", GetType(String))
            dtKOPF.Columns.Add("Projektkurzbezeichnis_2", GetType(String))
            dtKOPF.Columns.Add("Projektkurzbezeichnis_3", GetType(String))
            dtKOPF.Columns.Add("AG Name 1", GetType(String))
            LLDRUCK.Tables.Add(dtKOPF)

            dtPOSITION.Columns.Add("Verbindung", GetType(String))
            dtPOSITION.Columns.Add("GRUPPE", GetType(String))
            dtPOSITION.Columns.Add("OZ", GetType(String))
            dtPOSITION.Columns.Add("Kurztext", GetType(String))
            dtPOSITION.Columns.Add("LV_Menge", GetType(Decimal))

            dtPOSITION.Columns.Add("ME", GetType(String))
            dtPOSITION.Columns.Add("Sub_Name", GetType(String))
            dtPOSITION.Columns.Add("Sub_GP", GetType(String))
            LLDRUCK.Tables.Add(dtPOSITION)

            ' Relation V0 joins Position rows to their KOPF row through equal Verbindung values.
            ' Adding it also creates a unique constraint on KOPF.Verbindung and a foreign key on
            ' Position. Two header rows with the same Verbindung, or a position whose non-null
            ' Verbindung has no header, would therefore throw.
            LLDRUCK.Relations.Add(New DataRelation("V0", _
                                       dtKOPF.Columns("Verbindung"), _
                                       dtPOSITION.Columns("Verbindung")))


        Catch ex As Exception
            Dim st As New StackTrace
            Dim _Err As New Fehlermeldung(st, ex, False, "")
        End Try

    End Sub
    ''' <summary>
    ''' Adds the single KOPF row. LLDRUCK must already exist from L_DEF_TAB, and dtKABPRO must hold
    ''' at least one row, because its Rows(0) is read before the Try block.
    ''' </summary>
    Private Sub L_DEF_KOP()

        Dim newRow As DataRow = LLDRUCK.Tables("KOPF").NewRow()

        newRow.Item("Verbindung") = Verbindung
        newRow.Item("Bezeichnung") = "Kommentar"

        newRow.Item("Datumzeit") = Date.Now
        newRow.Item("Firma") = GL.iBSVariable.GLDLLVar.Firma
        newRow.Item("Firma_Bezeichnung") = Firmenname

        ' Datum is the form's H_DATUM in the culture's short date format, while Datumzeit and
        ' Uhrzeit record the moment the row is built.
        newRow.Item("Datum") = iBSDate(H_DATUM.Value).ToString("d")
        newRow.Item("Uhrzeit") = TimeOfDay.ToString("HH:mm")
        newRow.Item("Benutzer_kurz") = GL.iBSVariable.GLDLLVar.Benutzer
        newRow.Item("Benutzer") = GL.iBSVariable.GLDLLVar.Benutzername
        newRow.Item("Anwendungs_Name") = My.Application.Info.ProductName
        newRow.Item("Anwendungs_Release") = My.Application.Info.Version.ToString
        newRow.Item("Anwendungs_Copyright") = My.Application.Info.Copyright
        newRow.Item("Programm_Name") = "KAL268"
        newRow.Item("FORMULAR") = DD_DV.Value
        newRow.Item("Verteiler_Drucker") = DD_DRU.Text

        newRow.Item("Projektnummer") = iBSStr(PROJEKT_NR).Trim
        newRow.Item("Projektkurzbezeichnis_1") = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
        newRow.Item("Projektkurzbezeichnis_2") = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
        newRow.Item("Projektkurzbezeichnis_3") = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim

        ' The client name comes from GLADRES on the second connection cnnPGMDBIBS, matched by the
        ' project's BAUHERR1 number.
        Dim cmdGLADRES As New Odbc.OdbcCommand

        Try
            cmdGLADRES.Parameters.Clear()

            With cmdGLADRES
                .Connection = cnnPGMDBIBS
                .CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"

                .Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = _
                    iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1"))

                .CommandType = CommandType.Text
            End With

            daGLADRES.SelectCommand = cmdGLADRES
            dtGLADRES = New DataTable
            daGLADRES.Fill(dtGLADRES)

            ' A missing address still yields a header value. For example, BAUHERR1 = 42 with no
            ' matching row gives "Identnummer: 42 nicht vorhanden!".
            If dtGLADRES.Rows.Count = 0 Then
                newRow.Item("AG Name 1") = "Identnummer: " & _
                    iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1")) & " nicht vorhanden!"
            Else
                newRow.Item("AG Name 1") = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim
            End If


        Catch ex As Exception
            Dim st As New StackTrace
            Dim _Err As New Fehlermeldung(st, ex, False, "")
            ' Returning here skips the Rows.Add below, so a failed lookup leaves KOPF without a
            ' header row.
            Return
        Finally

            If Not cmdGLADRES Is Nothing Then
                cmdGLADRES.Dispose()
            End If
        End Try
        LLDRUCK.Tables("KOPF").Rows.Add(newRow)
    End Sub
    ''' <summary>
    ''' Opens the ListLabel designer on template file _vorlage, bound to LLDRUCK with KOPF as data
    ''' member. These settings match the extended properties set in L_DEF_TAB. The inner Try reports
    ''' a failure to create or license the component through Fehlermeldung. The outer Try shows any
    ''' designer error in an ASK dialog. Both paths reach the outer Finally, which disposes the
    ''' component.
    ''' </summary>
    Private Sub L_LLDESIGNER(ue_WOHER As String, _vorlage As String)
        Dim list As combit.Reporting.ListLabel = Nothing

        Try
            Try
                list = New combit.Reporting.ListLabel
                list.LicensingInfo = GL.iBSVariable.GLDLLVar.LL_LicensingInfo

            Catch ex As Exception
                Dim st As New StackTrace
                Dim _Err As New Fehlermeldung(st, ex, False, "")
                Return
            End Try

            list.CompressStorage = True
            list.DataSource = LLDRUCK
            list.DataMember = "KOPF"

            list.AutoMasterMode = combit.Reporting.LlAutoMasterMode.AsVariables
            list.AutoDialogTitle = "Vorlagen-Name: KAL268..."

            list.AutoProjectType = combit.Reporting.LlProject.List
            list.AutoProjectFile = _vorlage
            list.AutoShowSelectFile = False

            list.Design()
        Catch ex As Exception
            ' ASKText is built as keyed items. Only T0 carries text, with the exception message,
            ' and B0 gives the single OK button. The other text and button slots are set empty.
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
            If Not list Is Nothing Then
                list.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Fills DD_DV with one row per KAL268*.LST file at the top level of DRUCKVORLAGEN. KEY_ is the
    ''' file name without extension. KOMM equals KEY_ when the comment is blank, or else takes the
    ''' form KEY_--&gt;comment, which later code splits on "--&gt;". The first row's KOMM becomes
    ''' the initial selection.
    ''' </summary>
    Private Sub L_HOLE_DV()

        Dim V_ERSTER As String = ""

        dtAnzeige = New DataTable
        dtAnzeige.Columns.Add("KEY_", GetType(System.String))
        dtAnzeige.Columns.Add("TEXT", GetType(System.String))
        dtAnzeige.Columns.Add("PFAD", GetType(System.String))
        dtAnzeige.Columns.Add("VERZ", GetType(System.String))
        dtAnzeige.Columns.Add("KOMM", GetType(System.String))

        Dim v_Def_File As String = "", v_Def_Komment As String = ""
        Dim nDef_File As String = ""

        Dim zv As Integer = 0

        Dim sKomm As New GL.LLKommentar

        ' A missing template folder is handled like an empty one: zv stays 0 and the message below
        ' appears.
        If My.Computer.FileSystem.DirectoryExists(DRUCKVORLAGEN) Then
            For Each v_Def_File In My.Computer.FileSystem.GetFiles(DRUCKVORLAGEN, _
                                  Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "KAL268*.LST")
                drAnzeige = dtAnzeige.NewRow
                drAnzeige.Item("KEY_") = iBSStr(System.IO.Path.GetFileNameWithoutExtension(v_Def_File)).Trim
                drAnzeige.Item("TEXT") = "Druck EFB 1a"
                drAnzeige.Item("PFAD") = iBSStr(v_Def_File).Trim
                drAnzeige.Item("VERZ") = System.IO.Path.GetDirectoryName(v_Def_File)
                If iBSStr(v_Def_Komment).Trim = "" Then
                    drAnzeige.Item("KOMM") = iBSStr(System.IO.Path.GetFileNameWithoutExtension(v_Def_File)).Trim
                Else
                    drAnzeige.Item("KOMM") = iBSStr(System.IO.Path.GetFileNameWithoutExtension(v_Def_File)).Trim & _
                                            "-->" & _
                                            iBSStr(v_Def_Komment).Trim
                End If

                dtAnzeige.Rows.Add(drAnzeige)
                zv = zv + 1
                If V_ERSTER = "" Then V_ERSTER = drAnzeige.Item("KOMM")
            Next
        End If

        ' Without any template the form cannot print, so the user is told and the form closes.
        If zv = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Für das Programm existiert 'noch' keine Druckvorlage!")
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
            Me.Close()
            Return
        Else
            DD_DV.Appearance.ForeColor = FARBE_ANZ_V
            DD_DV.Appearance.BackColor = FARBE_ANZ_H
            DD_DV.DataSource = dtAnzeige
            DD_DV.ValueMember = "KEY_"
            DD_DV.DisplayMember = "KOMM"
            ' DD_DV_ValueChanged returns at once while StartMerker is true, which is why the
            ' template comment is read directly below.
            DD_DV.Value = V_ERSTER


            Try
                Dim V() As String = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)

                ' The template path is the folder plus the key plus ".LST". Any failure while
                ' reading the comment is swallowed, so the form still opens without one.
                sKomm.LeseKommentar(DRUCKVORLAGEN & "\" & V(0) & ".LST", GL.iBSVariable.GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' When the user picks another template, the comment box is cleared and refilled from that
    ''' template's file, and the dropdown is then toggled. Read errors are ignored, which leaves the
    ''' box empty.
    ''' </summary>
    Private Sub DD_DV_ValueChanged(sender As Object, e As EventArgs) Handles DD_DV.ValueChanged
        If StartMerker Then Return

        DRUVOR_KOM.Text = ""
        Dim sKomm As New GL.LLKommentar

        Try
            Dim V() As String = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)

            sKomm.LeseKommentar(DRUCKVORLAGEN & "\" & V(0) & ".LST", GL.iBSVariable.GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
        Catch ex As Exception
        End Try
        DD_DV.ToggleDropdown()
    End Sub

    ''' <summary>
    ''' Styles the template dropdown. Only the KOMM column stays visible, 500 wide, at visible
    ''' position 0 and without column headers. Every other column, including KEY_, PFAD and VERZ, is
    ''' hidden.
    ''' </summary>
    Private Sub DRUVOR_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles DD_DV.InitializeLayout
        Try
            Dim K1 As UltraGridBand = e.Layout.Bands(0)
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Drawing.Color.DarkBlue
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Drawing.Color.LightBlue

            K1.ColHeadersVisible = False

            Dim col As UltraGridColumn
            For Each col In K1.Columns
                col.Header.Appearance.TextVAlign = VAlign.Middle
                col.Header.Appearance.BackColor = HeaderFarbe
                col.CellAppearance.TextVAlign = VAlign.Middle

                Select Case col.Key.ToLower
                    Case "komm"
                        col.Header.Caption = "Kommentar"
                        col.Width = 500
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellAppearance.ForeColor = FARBE_ANZ_V
                        col.CellAppearance.BackColor = FARBE_ANZ_H
                    Case Else
                        col.Hidden = True
                End Select
            Next

            Dim I As Integer
            I = -1

            I = I + 1
            e.Layout.Bands(0).Columns("KOMM").Header.VisiblePosition = I

        Catch ex As Exception
            Dim st As New StackTrace
            Dim _Err As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' ART "AUS" hides the progress bar and shows F5 again. Any other value shows UPB in F5's place
    ''' at F5's width, set to 0 with range 0 to V_MAX and step 1. UPB_WiN chooses between the
    ''' theme's fill and the UPB_FARBE colours.
    ''' </summary>
    Private Sub L_PB_ANZ(ART As String, V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
            F5.Show()
        Else
            UPB.Value = 0
            UPB.Width = F5.Width
            F5.Hide()
            UPB.Show()

            UPB.Maximum = V_MAX

            If UPB_WiN Then
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If

            UPB.Step = 1
        End If
    End Sub
    ''' <summary>
    ''' Sets BAUAKTE_PROJEKT to the project's file folder. It takes the BAUAKTE item from the DATEN
    ''' field of the project's KABPRZ row and appends it to BAUAKTE, followed by BAUAKTE_PR when
    ''' that is not blank. For example, BAUAKTE "D:\BA", item "Proj01" and a blank BAUAKTE_PR give
    ''' "D:\BA\Proj01".
    ''' </summary>
    Private Sub L_HOLE_BA()

        ' This return comes before the reset, so an empty BAUAKTE leaves BAUAKTE_PROJEKT with
        ' whatever value it already had.
        If BAUAKTE = "" Then Return

        BAUAKTE_PROJEKT = ""
        Dim _pfad As String = ""

        Dim cmdKABPRZ As New Odbc.OdbcCommand

        cmdKABPRZ.Parameters.Clear()

        Try

            With cmdKABPRZ
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPRZ " & _
                               "WHERE FIRMA = ? AND PROJEKT = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .CommandType = CommandType.Text
            End With

            daKABPRZ.SelectCommand = cmdKABPRZ
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

            ' With no KABPRZ row the method returns, and BAUAKTE_PROJEKT stays empty from the
            ' reset above.
            If dtKABPRZ.Rows.Count = 0 Then
                Return
            End If

            _pfad = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "BAUAKTE"))
            ' An item shorter than four characters, such as "AB" or an empty one, counts as not
            ' set, and BAUAKTE_PROJEKT stays empty.
            If _pfad.Length < 4 Then Return

            If iBSStr(BAUAKTE_PR).Trim = "" Then
                BAUAKTE_PROJEKT = BAUAKTE & "\" & _pfad
            Else
                BAUAKTE_PROJEKT = BAUAKTE & "\" & _pfad & "\" & BAUAKTE_PR
            End If

        Catch ex As Exception
            Dim st As New StackTrace
            Dim _Err As New Fehlermeldung(st, ex, False, "")
            Return
        Finally

            If Not cmdKABPRZ Is Nothing Then
                cmdKABPRZ.Dispose()
            End If
        End Try

    End Sub

End Class
