' Reads the stage row for an ordinal number from KABPOS, lists the KAL350 print templates from the
' template directory in a dropdown and shows each template's comment, drives a progress bar, and
' looks up a position type in KABPOA. The database lookups share the connection cnnPGMKAIBS and
' form-level adapters and tables, so each call replaces the table that an earlier call filled.
' Results go back through ByRef parameters and through shared fields such as DollarStatus, NLStufe
' and the G_ split parts, which the caller reads after the call. L_HOLE_DV sets the dropdown's
' data source, and the value-change handler does nothing while StartMerker is set.
Imports System.IO
Imports GL

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Looks up the row flagged as a stage for ordinal _oz in the current company and project. If
    ''' no row is found or an exception occurs, it sets DollarStatus to -1 and _kt to "????".
    ''' Otherwise _kt gets the trimmed TEXT.
    ''' </summary>
    Sub L_OZEIN(ByRef _oz As String, ByRef _kt As String, ByRef _lt As String, ByRef _doz As String)

        ' Only NLStufe is reset here. NLStuf2 to NLStuf4 keep their earlier values unless this row
        ' writes one of them.
        NLStufe = 0.0
        DollarStatus = 0

        Dim lokKABPOS As New Odbc.OdbcCommand


        Try
            lokKABPOS.Parameters.Clear()

            lokKABPOS.Connection = cnnPGMKAIBS

            lokKABPOS.CommandText = "SELECT * FROM KABPOS " & _
                        "WHERE FIRMA = ? AND " & _
                        "PROJEKT = ? AND " & _
                        "OZ = ? AND " & _
                        "KZ_STUFE = ?"

            lokKABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            lokKABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            lokKABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
            ' The boolean flag is bound through MacheCmdParameterBool, so only rows with the stage
            ' flag set can match.
            MacheCmdParameterBool(lokKABPOS, "KZ_STUFE", True)

            lokKABPOS.CommandType = CommandType.Text

            daKABPOS_1.SelectCommand = lokKABPOS

            ' A fresh table on each call keeps rows from a previous ordinal out of dtKABPOS_1.
            dtKABPOS_1 = New DataTable

            '#######################
            daKABPOS_1.Fill(dtKABPOS_1)
            '#######################

            If dtKABPOS_1.Rows.Count = 0 Then
                DollarStatus = -1
                _kt = "????" : Return
            End If

            _kt = iBSStr(dtKABPOS_1.Rows(0)("TEXT")).Trim

            ' The checks below read G_POS and G_ST1 to G_ST4 after this call, so their result
            ' depends on how KAS113_LSHIFT fills those fields from the stored OZ.
            KAS113.KAS113_LSHIFT(CStr(dtKABPOS_1.Rows(0)("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, _doz)

            ' With no position part, the first non-empty stage part decides which field receives
            ' PROZENT. For example, G_ST1 empty and G_ST2 filled puts PROZENT into NLStuf2. If
            ' only G_ST5 is filled, none of them is written.
            If G_POS = "" Then
                If G_ST1 <> "" Then
                    NLStufe = iBSDec(dtKABPOS_1.Rows(0)("PROZENT"))
                ElseIf G_ST2 <> "" Then
                    NLStuf2 = iBSDec(dtKABPOS_1.Rows(0)("PROZENT"))
                ElseIf G_ST3 <> "" Then
                    NLStuf3 = iBSDec(dtKABPOS_1.Rows(0)("PROZENT"))
                ElseIf G_ST4 <> "" Then
                    NLStuf4 = iBSDec(dtKABPOS_1.Rows(0)("PROZENT"))
                End If
            End If

            ' DRUCK_OZ replaces _doz only when it is not blank. Otherwise _doz keeps the value
            ' from the split above.
            If iBSStr(dtKABPOS_1.Rows(0)("DRUCK_OZ")).Trim() <> "" Then
                _doz = iBSStr(dtKABPOS_1.Rows(0)("DRUCK_OZ")).Trim()
            End If

        Catch ex As Exception
            ' An exception gives the caller the same result as a missing row.
            DollarStatus = -1
            _kt = "????"
            Dim _Fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        Finally

            ' Because this runs in Finally, the command is also released after the early Return
            ' for an empty result.
            lokKABPOS.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Opens KABNR310 modeless as a form owned by this one and hides it from the taskbar. As an
    ''' owned form, it is minimised and closed together with this form.
    ''' </summary>
    Sub L_NR()

        Dim My_KABNR310 As New KABNR310

        Me.AddOwnedForm(My_KABNR310)
        My_KABNR310.ShowInTaskbar = False

        Try
            My_KABNR310.Show()
            My_KABNR310.Activate()

        Catch ex As Exception
            Dim _Fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Builds dtAnzeige from the files matching KAL350*.LST in the top level of DRUCKVORLAGEN,
    ''' binds it to DD_DV and loads the selected template's comment into DRUVOR_KOM. If no file
    ''' matches, it shows a one-button message through ASK instead.
    ''' </summary>
    Sub L_HOLE_DV()

        Dim welcherVorgabewert As String = ""

        dtAnzeige = New DataTable
        dtAnzeige.Columns.Add("KEY_", GetType(String))
        dtAnzeige.Columns.Add("TEXT", GetType(String))
        dtAnzeige.Columns.Add("PFAD", GetType(String))
        dtAnzeige.Columns.Add("VERZ", GetType(String))
        dtAnzeige.Columns.Add("KOMM", GetType(String))

        Dim _datei As String = ""
        Dim _speicherKommentar As String = ""
        Dim _kommentar As String = ""
        Dim _anzahlVorlagen As Integer = 0

        Dim _auslesemodul As New LLKommentar

        If My.Computer.FileSystem.DirectoryExists(DRUCKVORLAGEN) Then
            For Each _datei In My.Computer.FileSystem.GetFiles( _
                                   DRUCKVORLAGEN, _
                                   FileIO.SearchOption.SearchTopLevelOnly, _
                                   "KAL350*.LST")         'nur die KAL350 Listen

                drAnzeige = dtAnzeige.NewRow
                drAnzeige("KEY_") = iBSStr(Path.GetFileNameWithoutExtension(_datei)).Trim
                drAnzeige("TEXT") = "Drucken von LV Positionen"
                drAnzeige("PFAD") = iBSStr(_datei).Trim
                drAnzeige("VERZ") = IO.Path.GetDirectoryName(_datei)
                ' With an empty comment, KOMM is the bare file name. Otherwise it is
                ' "name-->comment", which is why the readers below split on "-->" and take the
                ' first part as the file name.
                If iBSStr(_kommentar).Trim = "" Then
                    drAnzeige("KOMM") = iBSStr(Path.GetFileNameWithoutExtension(_datei)).Trim
                Else
                    drAnzeige("KOMM") = iBSStr(Path.GetFileNameWithoutExtension(_datei)).Trim + "-->" + iBSStr(_kommentar).Trim
                End If
                dtAnzeige.Rows.Add(drAnzeige)
                _anzahlVorlagen += 1   'Zähler für Anzahl Vorlagen um zu sehen ob überhaupt Druckvorlagen vorhanden sind

                ' The first listed file becomes the default, which is used when the dropdown has
                ' no value yet.
                If welcherVorgabewert = "" Then
                    welcherVorgabewert = drAnzeige("KOMM")
                End If

            Next
        End If

        'Wenn keine Druckvorlage vorhanden ist 
        If _anzahlVorlagen = 0 Then
            ' ASKText is rebuilt from scratch. T0 carries the message, B0 the single OK button,
            ' and every other text and button slot is set empty.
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

        Else   'Vorlagen sind vorhanden

            DD_DV.Appearance.ForeColor = FARBE_ANZ_V
            DD_DV.Appearance.BackColor = FARBE_ANZ_H
            '==========================
            DD_DV.DataSource = dtAnzeige
            DD_DV.ValueMember = "KEY_"
            DD_DV.DisplayMember = "KOMM"
            ' The default applies only when nothing is selected, so a value kept from an earlier
            ' call stays.
            If DD_DV.Value = "" Then
                DD_DV.Value = welcherVorgabewert
            End If

            Try
                ' The template path is DRUCKVORLAGEN\name.LST, where name is the part before
                ' "-->". Any failure while reading is swallowed, and DRUVOR_KOM stays as it was.
                Dim _DV() As String = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
                _auslesemodul.LeseKommentar(DRUCKVORLAGEN & "\" & _DV(0) & ".LST", GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
            Catch ex As Exception

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Reloads the comment for the newly chosen template, then toggles the dropdown list. The
    ''' handler is skipped while StartMerker is set.
    ''' </summary>
    Private Sub DD_DV_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_DV.ValueChanged
        Dim _auslesemodul As New LLKommentar

        If StartMerker Then Exit Sub
        ' The field is cleared first. If the read below throws, the previous template's comment
        ' does not remain.
        DRUVOR_KOM.Text = ""    'Kommentar löschen

        Try
            Dim _DV() As String = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
            _auslesemodul.LeseKommentar(DRUCKVORLAGEN & "\" & _DV(0) & ".LST", GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
        Catch ex As Exception

        End Try

        DD_DV.ToggleDropdown()
    End Sub

    ''' <summary>
    ''' Sets up the dropdown's single band with hot-track colours and no column headers. KOMM is
    ''' shown 500 wide in the display colours, and every other column (KEY_, TEXT, PFAD, VERZ) is
    ''' hidden.
    ''' </summary>
    Private Sub DRUVOR_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_DV.InitializeLayout
        Try
            Dim Band = e.Layout.Bands(0)

            '#####farbe####
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            Band.ColHeadersVisible = False

            Dim Spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn
            For Each Spalte In Band.Columns

                Spalte.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                Spalte.Header.Appearance.BackColor = HeaderFarbe
                Spalte.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle


                Select Case Spalte.Key.ToLower
                    Case "komm"                   'was anzeigen
                        Spalte.Header.Caption = "Kommentar"
                        Spalte.Width = 500
                        Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                        Spalte.CellAppearance.ForeColor = FARBE_ANZ_V
                        Spalte.CellAppearance.BackColor = FARBE_ANZ_H
                    Case Else               'alles was wir nicht wollen Hidden
                        Spalte.Hidden = True
                End Select
            Next

            ' iX starts at -1 and is raised once, so KOMM gets VisiblePosition 0, the first place.
            Dim iX As Integer = -1

            iX += 1
            e.Layout.Bands(0).Columns("KOMM").Header.VisiblePosition = iX

        Catch ex As Exception
            Dim _Fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' An ART of "AUS" hides the progress bar and shows F3 and F5 again. Any other value resets
    ''' UPB, gives it the dropdown's width, shows it in place of F3 and F5, and scales V_MAX down to
    ''' a smaller maximum.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)

        If ART = "AUS" Then                 'ausblenden
            UPB.Hide()
            F3.Show()
            F5.Show()

        Else                                'einblenden
            UPB.Value = 0
            UPB.Width = DD_DV.Width     '460
            F3.Hide()                   'warum versteckt?
            F5.Hide()
            UPB.Show()

            'Werte in vernünftige Parts runter rechnen
            If V_MAX < 50 Then

            ElseIf V_MAX < 100 Then
                ' Each band divides by its own step, subtracts one and rounds halves away from
                ' zero. Values under 50 pass through unchanged. For example, 750 falls in the band
                ' under 1000: 750/100 - 1 = 6.5, which rounds to 7. A value of 12000 falls in the
                ' last band and gives 12000/1000 - 1 = 11.
                V_MAX = System.Math.Round((V_MAX / 10) - 1, 0, System.MidpointRounding.AwayFromZero)

            ElseIf V_MAX < 500 Then
                V_MAX = System.Math.Round((V_MAX / 50) - 1, 0, System.MidpointRounding.AwayFromZero)

            ElseIf V_MAX < 1000 Then
                V_MAX = System.Math.Round((V_MAX / 100) - 1, 0, System.MidpointRounding.AwayFromZero)

            ElseIf V_MAX < 2000 Then
                V_MAX = System.Math.Round((V_MAX / 200) - 1, 0, System.MidpointRounding.AwayFromZero)

            ElseIf V_MAX < 3000 Then
                V_MAX = System.Math.Round((V_MAX / 300) - 1, 0, System.MidpointRounding.AwayFromZero)

            ElseIf V_MAX < 4000 Then
                V_MAX = System.Math.Round((V_MAX / 400) - 1, 0, System.MidpointRounding.AwayFromZero)

            ElseIf V_MAX < 5000 Then
                V_MAX = System.Math.Round((V_MAX / 500) - 1, 0, System.MidpointRounding.AwayFromZero)

            Else

                V_MAX = System.Math.Round((V_MAX / 1000) - 1, 0, System.MidpointRounding.AwayFromZero)

            End If

            UPB.Maximum = V_MAX

            ' When UPB_WiN is set, the theme's fill is kept. Otherwise the themed fill is made
            ' transparent and the bar is drawn in UPB_FARBE_V and UPB_FARBE_H.
            If UPB_WiN Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If

            UPB.Step = 1

        End If

    End Sub

    ''' <summary>
    ''' Looks up the position type _part in KABPOA by number or short code for the current company
    ''' and project. _posart gets the trimmed BEZEICHNUNG only when a row exists and DRUCKBEZ is
    ''' true. NEP_Position reflects the first row's NEP flag even when no description is returned.
    ''' </summary>
    Private Sub L_LESE_PA(ByVal _part As String, ByRef _posart As String)

        _posart = ""
        NEP_Position = False

        Try

            Dim lokKABPOA As New Odbc.OdbcCommand

            Try
                lokKABPOA.Connection = cnnPGMKAIBS

                lokKABPOA.CommandText = "SELECT * FROM KABPOA " & _
                            "WHERE FIRMA = ? AND " & _
                            "PROJEKT = ? AND (NUMMER = ? OR KURZ = ?)"

                lokKABPOA.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                lokKABPOA.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                ' _part is bound twice, as an integer for NUMMER and as text for KURZ. For
                ' example, "12" can match number 12 or short code "12".
                lokKABPOA.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = iBSInt(_part)
                lokKABPOA.Parameters.Add("KURZ", Odbc.OdbcType.Char).Value = _part

                lokKABPOA.CommandType = CommandType.Text

                daKABPOA.SelectCommand = lokKABPOA

                dtKABPOA = New DataTable

                '#######################
                daKABPOA.Fill(dtKABPOA)
                '#######################

                If dtKABPOA.Rows.Count = 0 Then 'kein Satz mit der Schlüsselnummer _part
                    ' Exit Sub inside Try still runs the Finally, so the command is disposed on
                    ' this path too.
                    Exit Sub
                End If

                'Sonderbehandlung NEP-Position
                If iBSBool(dtKABPOA.Rows(0)("NEP")) = True Then
                    NEP_Position = True
                End If

                'NEP-Positionen dürfen andruckt werden
                If iBSBool(dtKABPOA.Rows(0)("DRUCKBEZ")) = True Then
                    'don't go home
                Else
                    Exit Sub
                End If


            Catch ex As Exception
                Dim _Fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Finally
                lokKABPOA.Dispose()
            End Try

            ' This line runs after the inner Try. If the inner Catch has handled a query error,
            ' reading Rows(0) here can throw, and the outer Catch then leaves _posart empty.
            _posart = iBSStr(dtKABPOA.Rows(0)("BEZEICHNUNG")).Trim

        Catch ex As Exception
            _posart = ""
        End Try

    End Sub

End Class
