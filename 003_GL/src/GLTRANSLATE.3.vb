' Sets up the grid of GLTRANSLATE rows, loads those rows over ODBC with optional search criteria,
' adds derived columns to each row and shows record counts in the status bar. Lade_HIGLTRANSLATE
' fills the table HIGLTRANSLATE in dsPGM, builds the DataView dvHIGLTRANSLATE and binds it to
' udgAnzeige; binding raises InitializeLayout, which expects the lookup tables ART, SPRACHE and
' EBENE to be in dsPGM already. Init_Suchen and Farbe_fuer_Suchen clear the input controls and
' colour the search fields, using the shared KeineEvents flag to suppress change handling.
' mache_Statistik works on dvHIGLTRANSLATE, so it must run after a load.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinTabControl
Imports System.Security.Cryptography
Imports System.Security.Principal
Imports System.Data.Odbc
Imports System.Data.Sql
Imports CYLARIA.ENTW.iBS

Partial Public Class GLTRANSLATE
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "  =====   private Variablen  ==============================================================================================  "

#End Region

    '------   Include in ALLEN Programmen einsetzen (Ausser bei reinen Import)   ------------------------------------------------------------------------- 
    Private Sub udgAnzeige_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles udgAnzeige.InitializeLayout
        ' Any exception is handed to Fehlermeldung and the rest of the layout is skipped, so a
        ' missing column or lookup table leaves the grid only partly configured.
        Try
            With e.Layout.Bands(0)

                Dim x As Integer
                ' Every column is first made disabled and unfilterable; only the keys listed below
                ' then get a caption, width, alignment and filtering back. Keys are compared in
                ' lower case, so a data column named "ART" matches "art".
                For Each col As UltraGridColumn In .Columns
                    col.AllowRowFiltering = DefaultableBoolean.False
                    col.CellActivation = Activation.Disabled

                    Select Case col.Key.ToLower
                        Case "art"
                            col.Header.Caption = "Art"
                            col.Width = 60
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.AllowRowFiltering = DefaultableBoolean.True
                        Case "programm"
                            col.Header.Caption = "Programm"
                            col.Width = 75
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.AllowRowFiltering = DefaultableBoolean.True
                        Case "anzprogbez"
                            col.Header.Caption = "Bezeichnung"
                            col.Width = 150
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.AllowRowFiltering = DefaultableBoolean.True
                        Case "id"
                            col.Header.Caption = "ID"
                            col.Width = 150
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.AllowRowFiltering = DefaultableBoolean.True
                        Case "sprache"
                            col.Header.Caption = "Sprache"
                            col.Width = 100
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.AllowRowFiltering = DefaultableBoolean.True
                        Case "ebene"
                            col.Header.Caption = "Ebene"
                            col.Width = 70
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.AllowRowFiltering = DefaultableBoolean.True
                        Case "wert"
                            col.Header.Caption = "Wert"
                            col.Width = 300
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.AllowRowFiltering = DefaultableBoolean.True
                        Case "dat_anl"
                            col.Header.Caption = "angelegt am"
                            col.Width = 80
                            ' The format shows the date only; Lade_HIGLTRANSLATE has already cut
                            ' the time part off these values.
                            col.Format = "dd.MM.yyyy"
                            col.CellAppearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.AllowRowFiltering = DefaultableBoolean.True
                        Case "user_anl"
                            col.Header.Caption = "angelegt von"
                            col.Width = 80
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.AllowRowFiltering = DefaultableBoolean.True
                        Case "dat_aend"
                            col.Header.Caption = "geändert am"
                            col.Width = 80
                            col.Format = "dd.MM.yyyy"
                            col.CellAppearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.AllowRowFiltering = DefaultableBoolean.True
                        Case "user_aend"
                            col.Header.Caption = "geändert von"
                            col.Width = 80
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.AllowRowFiltering = DefaultableBoolean.True
                        Case Else
                            ' Any column not listed is hidden, for example the derived XALLES
                            ' column added in Lade_HIGLTRANSLATE.
                            col.Hidden = True
                    End Select
                Next

                ' x starts at -1 and is increased before each assignment, so ART gets position 0,
                ' PROGRAMM 1 and so on up to USER_AEND at 10. A new column is placed by inserting
                ' another increment-and-assign pair at the wanted spot. If one of these columns is
                ' absent, the lookup throws and the value lists and saved layout below are never
                ' applied.
                x = -1
                x += 1
                .Columns("ART").Header.VisiblePosition = x
                x += 1
                .Columns("PROGRAMM").Header.VisiblePosition = x
                x += 1
                .Columns("ANZPROGBEZ").Header.VisiblePosition = x
                x += 1
                .Columns("ID").Header.VisiblePosition = x
                x += 1
                .Columns("SPRACHE").Header.VisiblePosition = x
                x += 1
                .Columns("EBENE").Header.VisiblePosition = x
                x += 1
                .Columns("WERT").Header.VisiblePosition = x
                x += 1
                .Columns("DAT_ANL").Header.VisiblePosition = x
                x += 1
                .Columns("USER_ANL").Header.VisiblePosition = x
                x += 1
                .Columns("DAT_AEND").Header.VisiblePosition = x
                x += 1
                .Columns("USER_AEND").Header.VisiblePosition = x


                '   Layout
                e.Layout.AutoFitStyle = AutoFitStyle.None
                ' Clicking headers sorts the grid, with sorting on more than one column allowed.
                e.Layout.Override.HeaderClickAction = HeaderClickAction.SortMulti
                e.Layout.Override.RowSelectors = DefaultableBoolean.True
                ' Row selectors get a header with a fixed-size column chooser button, whose image
                ' is set on the next line.
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize

                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.Resources.filter_aus_16

                '   ====================================================================================================================================
                '   ValueListe füllen
                '   ====================================================================================================================================
                Dim vlStatus As New ValueList()

                ' Each item maps the stored code in ART to its text in BEZ, so the grid shows the
                ' BEZ text while the cell still holds the code. The table ART in dsPGM must be
                ' loaded and have both columns.
                For Each drRow As DataRow In dsPGM.Tables("ART").Rows
                    vlStatus.ValueListItems.Add(drRow("ART").ToString, drRow("BEZ").ToString)
                Next

                e.Layout.Bands(0).Columns("ART").ValueList = vlStatus
                ' The drop-down style makes the column display through the value list; the cells
                ' stay disabled from the loop above.
                e.Layout.Bands(0).Columns("ART").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList

                '   ====================================================================================================================================
                '   ValueListe füllen
                '   ====================================================================================================================================
                Dim vlStatus1 As New ValueList()

                ' Same code-to-text mapping for SPRACHE, taken from the dsPGM table SPRACHE.
                For Each drRow As DataRow In dsPGM.Tables("SPRACHE").Rows
                    vlStatus1.ValueListItems.Add(drRow("SPRACHE").ToString, drRow("BEZ").ToString)
                Next

                e.Layout.Bands(0).Columns("SPRACHE").ValueList = vlStatus1
                e.Layout.Bands(0).Columns("SPRACHE").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList

                '   ====================================================================================================================================
                '   ValueListe füllen
                '   ====================================================================================================================================
                Dim vlStatus2 As New ValueList()

                ' Same code-to-text mapping for EBENE, taken from the dsPGM table EBENE.
                For Each drRow As DataRow In dsPGM.Tables("EBENE").Rows
                    vlStatus2.ValueListItems.Add(drRow("EBENE").ToString, drRow("BEZ").ToString)
                Next

                e.Layout.Bands(0).Columns("EBENE").ValueList = vlStatus2
                e.Layout.Bands(0).Columns("EBENE").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList

            End With

            ' The saved grid layout is loaded last, so it overrides the defaults set above; this
            ' happens only when layout management is switched on for the grid.
            If udgAnzeige.iBSLayoutVerwalten Then udgAnzeige.iBSLayoutLaden()

        Catch ex As Exception
            ' The exception goes to Fehlermeldung together with the current stack trace and is not
            ' rethrown, so the form keeps running.
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try


    End Sub

#Region "    --   Private   ---------------------------------------------------------------------------------------------------------------------"

    ''' <summary>
    ''' "SUCHEN" turns search fields yellow; any other value resets them to the window colour. In
    ''' both cases Farbe_fuer_Suchen also empties every input on panHauptBereich. The whole call
    ''' does nothing while KeineEvents is True.
    ''' </summary>
    Private Sub Init_Suchen(ByVal ue_Funktion As String)
        ' ----------------------------------------------
        ' Initialisieren  oder Eingabe freischalten
        ' Suchfelder auf Gelb stellen
        ' ----------------------------------------------

        Try

            If KeineEvents = True Then Exit Sub

            Dim f As Color
            If ue_Funktion = "SUCHEN" Then
                f = Color.FromName("Yellow")
            Else
                f = Color.FromKnownColor(KnownColor.Window)
            End If

            Farbe_fuer_Suchen(panHauptBereich, f)

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Walks a container and all its children recursively. KeineEvents is saved and set to True for
    ''' the duration, so clearing the controls does not run their change logic, and it is restored
    ''' to the saved value afterwards.
    ''' </summary>
    Overloads Sub Farbe_fuer_Suchen(ByVal ue_Container As Control, ByVal ue_farbe As System.Drawing.Color)
        Try

            Dim aev_StartWert As Boolean = KeineEvents
            KeineEvents = True

            For Each x_ctl As Control In ue_Container.Controls
                ' Cases are tested in order and the first match wins, so a control matching an
                ' earlier case never reaches a later one; iBSTextBox is therefore checked before
                ' plain TextBox.
                Select Case True

                    ' Labels are neither cleared nor coloured.
                    Case TypeOf x_ctl Is Label

                    Case TypeOf x_ctl Is iBSTextBox
                        Dim lo_c2 As iBSTextBox = DirectCast(x_ctl, iBSTextBox)
                        ' The text is cleared whatever the search flag says; only fields marked
                        ' iBSSuchFeld are also enabled and coloured.
                        lo_c2.Text = ""
                        If lo_c2.iBSSuchFeld = True Then
                            lo_c2.Enabled = True
                            lo_c2.BackColor = ue_farbe
                        End If

                    Case TypeOf x_ctl Is TextBox
                        Dim lo_c2 As TextBox = DirectCast(x_ctl, TextBox)
                        ' A plain TextBox is only cleared, never coloured or enabled.
                        lo_c2.Text = ""

                    Case TypeOf x_ctl Is iBSComboBox
                        Dim lo_c3 As iBSComboBox = DirectCast(x_ctl, iBSComboBox)
                        lo_c3.Text = ""
                        ' SelectedIndex -1 removes the selection as well as the text.
                        lo_c3.SelectedIndex = -1
                        If lo_c3.iBSSuchFeld = True Then
                            lo_c3.Enabled = True
                            lo_c3.BackColor = ue_farbe
                        End If


                    Case TypeOf x_ctl Is iBSuMaskedEdit
                        Dim lo_c4 As iBSuMaskedEdit = DirectCast(x_ctl, iBSuMaskedEdit)
                        lo_c4.Text = ""
                        If lo_c4.iBSSuchFeld = True Then
                            lo_c4.Enabled = True
                            lo_c4.Appearance.BackColor = ue_farbe
                        End If

                    Case TypeOf x_ctl Is iBSuNumericEditor
                        Dim lo_c5 As iBSuNumericEditor = DirectCast(x_ctl, iBSuNumericEditor)
                        ' Setting Value to Nothing leaves the numeric editor empty instead of
                        ' showing zero.
                        lo_c5.Value = Nothing
                        If lo_c5.iBSSuchFeld = True Then
                            lo_c5.Enabled = True
                            lo_c5.Appearance.BackColor = ue_farbe
                        End If

                    Case TypeOf x_ctl Is iBSuTextEditor
                        Dim lo_c6 As iBSuTextEditor = DirectCast(x_ctl, iBSuTextEditor)
                        lo_c6.Text = ""
                        If lo_c6.iBSSuchFeld = True Then
                            lo_c6.Enabled = True
                            lo_c6.Appearance.BackColor = ue_farbe
                        End If

                    Case TypeOf x_ctl Is iBSuCheckEditor
                        Dim lo_c7 As iBSuCheckEditor = DirectCast(x_ctl, iBSuCheckEditor)
                        ' Check editors are reset to unchecked.
                        lo_c7.Checked = False
                        If lo_c7.iBSSuchFeld = True Then
                            lo_c7.Enabled = True
                            lo_c7.Appearance.BackColor = ue_farbe
                        End If

                    Case TypeOf x_ctl Is iBSuCombo
                        Dim lo_c8 As iBSuCombo = DirectCast(x_ctl, iBSuCombo)
                        ' The combo is reset by setting its value to an empty string.
                        lo_c8.Value = ""
                        If lo_c8.iBSSuchFeld = True Then
                            lo_c8.Enabled = True
                            lo_c8.Appearance.BackColor = ue_farbe
                        End If

                    Case Else
                        ' Any other control, such as a panel or tab page, is treated as a
                        ' container and searched further; a control without children just loops
                        ' zero times. The nested call saves and restores KeineEvents as True, so
                        ' only the outermost call puts back the starting value.
                        Farbe_fuer_Suchen(x_ctl, ue_farbe)
                End Select

            Next

            KeineEvents = aev_StartWert
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Builds the query from the base text dvHIGLTRANSLATE_Select, adds search conditions only at
    ''' iBSEbene 99, fills HIGLTRANSLATE, derives extra columns and binds the result to the grid.
    ''' </summary>
    Private Sub Lade_HIGLTRANSLATE()
        Try

            Dim cmd As OdbcCommand = New OdbcCommand()
            Dim strSQLText As String = dvHIGLTRANSLATE_Select
            Dim strWhere As String = ""

            cmd.Connection = cnnPGMDBIBS

            ' ODBC uses positional ? placeholders and ignores the parameter names, so the order of
            ' the Add calls must match the order in which conditions are appended to strWhere.
            cmd.Parameters.Clear()
            ' Only at iBSEbene 99 are the search controls read; at any other value strWhere stays
            ' empty and all rows of the base query are loaded.
            If iBSEbene = 99 Then
                'Parameter...
                strWhere = ""

                If ucboArt.Value Is Nothing = False Then
                    strWhere &= " and ART like ?"
                    ' The value is trimmed and wrapped in % on both sides, so it matches anywhere
                    ' in the column; "FI" matches "XFIB".
                    cmd.Parameters.Add(":ART", OdbcType.VarChar).Value = "%" & ucboArt.Value.ToString.Trim & "%"
                End If

                If ucboProgramm.Value Is Nothing = False Then
                    strWhere &= " and PROGRAMM like ?"
                    cmd.Parameters.Add(":PROGRAMM", OdbcType.VarChar).Value = "%" & ucboProgramm.Value.ToString.Trim & "%"
                End If

                If ucboSprache.Value Is Nothing = False Then
                    ' SPRACHE and EBENE are compared exactly and untrimmed, since they come from
                    ' fixed lists.
                    strWhere &= " and SPRACHE = ? "
                    cmd.Parameters.Add(":SPRACHE", OdbcType.VarChar).Value = ucboSprache.Value.ToString
                End If

                If ucboEbene.Value Is Nothing = False Then
                    strWhere &= " and EBENE = ? "
                    cmd.Parameters.Add(":EBENE", OdbcType.VarChar).Value = ucboEbene.Value.ToString
                End If

                If uteWert.Value Is Nothing = False Then
                    strWhere &= " and WERT like ?"
                    ' WERT is matched as a trimmed substring, like ART and PROGRAMM.
                    cmd.Parameters.Add(":WERT", OdbcType.VarChar).Value = "%" & uteWert.Value.ToString.Trim & "%"
                End If

            End If


            If strWhere.Trim <> "" Then
                ' Each condition begins with " and ", and Mid from position 5 drops the leading "
                ' and", so " and ART like ? and WERT like ?" becomes " ART like ? and WERT like
                ' ?". The base text must not already contain a WHERE clause.
                strSQLText &= " where " & Mid(strWhere, 5)
            End If

            cmd.CommandText = strSQLText
            cmd.CommandType = CommandType.Text

            daGLTRANSLATE.SelectCommand = cmd

            ' The old table is removed so Fill builds it anew; otherwise the Columns.Add calls
            ' below would throw on a second load because ANZPROGBEZ and XALLES would already
            ' exist.
            If dsPGM.Tables.Contains("HIGLTRANSLATE") Then dsPGM.Tables.Remove("HIGLTRANSLATE")
            daGLTRANSLATE.Fill(dsPGM, "HIGLTRANSLATE")

            ' ANZPROGBEZ and XALLES exist only in the DataSet; the grid shows ANZPROGBEZ as
            ' "Bezeichnung" and hides XALLES.
            dsPGM.Tables("HIGLTRANSLATE").Columns.Add("ANZPROGBEZ", GetType(String))
            dsPGM.Tables("HIGLTRANSLATE").Columns.Add("XALLES", GetType(String))

            '   ====================================================================================================================================
            '   Daten/Uhrzeit setzen und Programmbezeichnung
            '   ====================================================================================================================================
            For Each dr As DataRow In dsPGM.Tables("HIGLTRANSLATE").Rows
                ' The description comes from the dsPGM table PROGRAMM and is empty when the
                ' program has no single match there.
                dr("ANZPROGBEZ") = Hole_ProgBez(dr("PROGRAMM").ToString)
                ' The four values are joined without separators; ART "A", PROGRAMM "P1", ID "7"
                ' and WERT "Hallo" give "AP17Hallo".
                dr("XALLES") = dr("ART").ToString & dr("PROGRAMM").ToString & dr("ID").ToString & dr("WERT").ToString

                ' Non-empty dates are cut to midnight, so a value with a time keeps only its day;
                ' empty values stay as they are.
                If iBSStr(dr("DAT_ANL")) <> "" Then
                    dr("DAT_ANL") = iBSDate(dr("DAT_ANL")).Date
                End If
                If iBSStr(dr("DAT_AEND")) <> "" Then
                    dr("DAT_AEND") = iBSDate(dr("DAT_AEND")).Date
                End If
            Next

            '   ====================================================================================================================================
            '   DataView setzen und Sortieren
            '   ====================================================================================================================================
            dvHIGLTRANSLATE = New DataView(dsPGM.Tables("HIGLTRANSLATE"))
            ' A new DataView is made on every load and sorted by dvHIGLTRANSLATE_Sort; setting it
            ' as the grid's DataSource raises InitializeLayout again.
            dvHIGLTRANSLATE.Sort = dvHIGLTRANSLATE_Sort
            udgAnzeige.DataSource = dvHIGLTRANSLATE

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try

    End Sub

#Region "   --   Hole Programmbezeichnung  ---------------------------------------------------------------------------------------------------------------------------------------------------------------------------"
    ''' <summary>
    ''' Returns BEZ from the dsPGM table PROGRAMM for the given program, or an empty string when
    ''' there is no match, more than one match, or an error.
    ''' </summary>
    Private Function Hole_ProgBez(ByVal Programm As String) As String
        Try

            Dim v1 As New DataView(dsPGM.Tables("PROGRAMM"))
            ' Single quotes are doubled for the filter expression, so the program O'X gives the
            ' filter PROGRAMM = 'O''X'.
            v1.RowFilter = "PROGRAMM = '" & Replace(Programm, "'", "''") & "'"

            ' Datensatz sollte nur einmal existieren
            If v1.Count = 1 Then
                Return v1(0)("BEZ").ToString
            Else
                Return ""
            End If

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Return ""
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Resets the sort and removes any row filter on dvHIGLTRANSLATE, enables delete only when rows
    ''' are loaded and writes the shown-versus-total counts to the status bar.
    ''' </summary>
    Private Sub mache_Statistik()
        Try
            dvHIGLTRANSLATE.Sort = dvHIGLTRANSLATE_Sort
            ' With the filter cleared, the count used below covers every loaded row.
            dvHIGLTRANSLATE.RowFilter = ""

            If dvHIGLTRANSLATE.Count = 0 Then
                tsbLoeschen.Enabled = False
            Else
                tsbLoeschen.Enabled = True
            End If

            Dim cmd As OdbcCommand = New OdbcCommand()
            Dim strSQLText As String
            Dim strSaetze As String
            Dim strAngezeigt As String

            cmd.Connection = cnnPGMDBIBS

            strSQLText = "SELECT COUNT(*) FROM GLTRANSLATE "

            cmd.CommandText = strSQLText
            cmd.CommandType = CommandType.Text

            Try
                ' A failed count query sets the total to 0 instead of stopping the status update.
                _anzDBSaetze = cmd.ExecuteScalar
            Catch ex As Exception
                _anzDBSaetze = 0
            End Try

            ' The wording switches between singular and plural, for example "1 Satz von 1 Satz
            ' angezeigt" or "5 Sätze von 120 Sätzen angezeigt".
            If _anzDBSaetze = 1 Then
                strSaetze = "Satz"
            Else
                strSaetze = "Sätzen"
            End If

            If dvHIGLTRANSLATE.Count = 1 Then
                strAngezeigt = "Satz"
            Else
                strAngezeigt = "Sätze"
            End If

            ' The first number is the rows loaded by the last search; the second is the unfiltered
            ' row count of GLTRANSLATE in the database.
            iBS_SetStatusText(dvHIGLTRANSLATE.Count.ToString & " " & strAngezeigt & " von " & _anzDBSaetze & " " & strSaetze & " angezeigt ")

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try
    End Sub

#End Region

End Class
