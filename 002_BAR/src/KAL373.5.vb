' Fills the report table LLDRUCK.Tables("DATEN") and runs the template picker and progress bar of
' the KAL373 form. L_GRGES writes two fixed rows, then one amount row and an optional hours row
' per row of dtSTUSU, then two total rows taken from Sol_B, Sol_H, Ist_B and Ist_H. L_OZEIN looks
' up one KABPOS position by OZ and reports the outcome through DollarStatus. L_HOLE_DV fills the
' DD_DV dropdown with KAL373*.LST templates and loads the selected template's comment into
' DRUVOR_KOM, which DD_DV_ValueChanged reloads on each change unless StartMerker is True.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports GL
Imports GL.iBSVariable

Partial Public Class KAL373
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Anfang KAL373"




    ''' <summary>
    ''' Every row written here has Verbindung = "Daten". GRUPPE sets the row kind, and the rows go
    ''' out in this order: 999, 300, then 310 and optional 310H per source row, then 320 and 320H.
    ''' </summary>
    Private Sub L_GRGES()
        Dim drNEU As DataRow
        drNEU = LLDRUCK.Tables("DATEN").NewRow
        drNEU.Item("Verbindung") = "Daten"
        drNEU.Item("GRUPPE") = "999"
        LLDRUCK.Tables("DATEN").Rows.Add(drNEU)

        drNEU = LLDRUCK.Tables("DATEN").NewRow
        drNEU.Item("Verbindung") = "Daten"
        drNEU.Item("GRUPPE") = "300"
        LLDRUCK.Tables("DATEN").Rows.Add(drNEU)


        Dim aSoll_B As Decimal = 0
        Dim aIst_B As Decimal = 0
        Dim aSoll_H As Decimal = 0
        Dim aIst_H As Decimal = 0

        Dim _row As DataRow

        For Each _row In dtSTUSU.Rows
            drNEU = LLDRUCK.Tables("DATEN").NewRow
            drNEU.Item("Verbindung") = "Daten"
            drNEU.Item("GRUPPE") = "310"
            drNEU.Item("OZ") = _row.Item("OZ__")
            drNEU.Item("KURZTEXT") = iBSStr(_row.Item("TEXT")).Trim
            ' A trimmed text of 45 characters keeps its first 30 characters in Kurztext_30, while
            ' KURZTEXT keeps the full trimmed text.
            If iBSStr(_row.Item("TEXT")).Trim.Length > 30 Then
                drNEU.Item("Kurztext_30") = iBSStr(_row.Item("TEXT")).Trim.Substring(0, 30)
            Else
                drNEU.Item("Kurztext_30") = iBSStr(_row.Item("TEXT")).Trim
            End If

            ' The format groups thousands with the current culture's separators, so 1234.5 becomes
            ' "1,234.50" under English settings.
            drNEU.Item("Sollbetrag") = iBSDec(_row.Item("SOLL")).ToString("###,###,##0.00")
            drNEU.Item("Istbetrag") = iBSDec(_row.Item("IST_")).ToString("###,###,##0.00")
            ' The difference is Ist minus Soll, so an overrun is positive: SOLL 200 and IST_ 250
            ' give 50.00.
            drNEU.Item("Soll-Ist_Betrag") = (iBSDec(_row.Item("IST_")) - iBSDec(_row.Item("SOLL"))).ToString("###,###,##0.00")

            ' With SOLL at zero, the percentage column stays unset. Otherwise, for SOLL 200 and
            ' IST_ 250, (250 - 200) * 100 / 200 = 25.00, rounded to two places with midpoints away
            ' from zero.
            If iBSDec(_row.Item("SOLL")) <> 0 Then
                drNEU.Item("Soll-Ist_Betrag_Pro") = Math.Round((((iBSDec(_row.Item("IST_")) - iBSDec(_row.Item("SOLL"))) * 100) / iBSDec(_row.Item("SOLL"))), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
            End If

            LLDRUCK.Tables("DATEN").Rows.Add(drNEU)

            ' An hours row is added only when planned or actual hours are non-zero. SOLH 0 with
            ' ISTH 5 gives a 310H row with difference 5.00 and no percentage.
            If iBSDec(_row.Item("SOLH")) <> 0 Or iBSDec(_row.Item("ISTH")) <> 0 Then
                drNEU = LLDRUCK.Tables("DATEN").NewRow
                drNEU.Item("Verbindung") = "Daten"
                drNEU.Item("GRUPPE") = "310H"

                drNEU.Item("Sollstunden") = iBSDec(_row.Item("SOLH")).ToString("###,###,##0.00")
                drNEU.Item("Iststunden") = iBSDec(_row.Item("ISTH")).ToString("###,###,##0.00")
                drNEU.Item("Soll-Ist_Stunden") = (iBSDec(_row.Item("ISTH")) - iBSDec(_row.Item("SOLH"))).ToString("###,###,##0.00")

                If iBSDec(_row.Item("SOLH")) <> 0 Then
                    drNEU.Item("Soll-Ist_Stunden_Pro") = Math.Round(((iBSDec(_row.Item("ISTH")) - iBSDec(_row.Item("SOLH"))) * 100) / iBSDec(_row.Item("SOLH")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                End If

                LLDRUCK.Tables("DATEN").Rows.Add(drNEU)
            End If
        Next

        ' The totals are copied from the form fields rather than summed in the loop, so those
        ' fields must already hold the totals before this runs.
        aSoll_B = Sol_B
        aSoll_H = Sol_H
        aIst_B = Ist_B
        aIst_H = Ist_H

        drNEU = LLDRUCK.Tables("DATEN").NewRow
        drNEU.Item("Verbindung") = "Daten"
        drNEU.Item("GRUPPE") = "320"

        drNEU.Item("Sollbetrag") = aSoll_B.ToString("###,###,##0.00")
        drNEU.Item("Istbetrag") = aIst_B.ToString("###,###,##0.00")
        drNEU.Item("Soll-Ist_Betrag") = (aIst_B - aSoll_B).ToString("###,###,##0.00")

        If aSoll_B <> 0 Then
            drNEU.Item("Soll-Ist_Betrag_Pro") = Math.Round(((aIst_B - aSoll_B) * 100) / aSoll_B, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
        End If

        LLDRUCK.Tables("DATEN").Rows.Add(drNEU)

        ' Unlike the per-position 310H rows, the 320H total row is always added, even when both
        ' hour totals are zero.
        drNEU = LLDRUCK.Tables("DATEN").NewRow
        drNEU.Item("Verbindung") = "Daten"
        drNEU.Item("GRUPPE") = "320H"

        drNEU.Item("Sollstunden") = aSoll_H.ToString("###,###,##0.00")
        drNEU.Item("Iststunden") = aIst_H.ToString("###,###,##0.00")
        drNEU.Item("Soll-Ist_Stunden") = (aIst_H - aSoll_H).ToString("###,###,##0.00")

        If aSoll_H <> 0 Then
            drNEU.Item("Soll-Ist_Stunden_Pro") = Math.Round(((aIst_H - aSoll_H) * 100) / aSoll_H, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
        End If

        LLDRUCK.Tables("DATEN").Rows.Add(drNEU)

    End Sub

    ''' <summary>
    ''' DollarStatus is -1 when no position matches and 0 otherwise. An exception is swallowed and
    ''' also leaves -1. Only
    ''' _kt and _doz are assigned here.
    ''' </summary>
    Private Sub L_OZEIN(ByRef _oz As String, ByRef _kt As String, ByRef _lt As String, ByRef _doz As String)
        'OZ-gerechte Eingabe
        Dim cmdKABPOS As OdbcCommand
        ' The status is reset before the lookup, so a value from an earlier call never carries
        ' over into this one.
        DollarStatus = 0
        cmdKABPOS = New OdbcCommand()
        Try
            With cmdKABPOS
                ' ODBC binds "?" placeholders by position, so the parameters must be added in the
                ' order FIRMA, PROJEKT, OZ.
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", OdbcType.Char).Value = _oz
                .CommandType = CommandType.Text
            End With
            daKABPO1.SelectCommand = cmdKABPOS
            ' dtKABPO1 is replaced on each call, so it holds only this lookup's result afterwards.
            ' Only its first row is read.
            dtKABPO1 = New DataTable
            daKABPO1.Fill(dtKABPO1)
            If dtKABPO1.Rows.Count = 0 Then
                DollarStatus = -1
                Exit Sub
            End If
            _kt = iBSStr(dtKABPO1.Rows(0).Item("TEXT")).Trim 'TEXT

            ' _doz is first filled by KAS113.KAS113_LSHIFT from the stored OZ and the G_ fields.
            KAS113.KAS113_LSHIFT(CStr(dtKABPO1.Rows(0).Item("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, _doz)

            ' A non-blank DRUCK_OZ in the table overrides the value just produced by
            ' KAS113_LSHIFT.
            If iBSStr(dtKABPO1.Rows(0).Item("DRUCK_OZ")).Trim <> "" Then 'VORGELADEN_AUS_DER_TABELLE
                _doz = iBSStr(dtKABPO1.Rows(0).Item("DRUCK_OZ")).Trim
            End If
        Catch ex As Exception
            DollarStatus = -1
        Finally
            ' The Finally block also runs on the early Exit Sub when no row is found, so the
            ' command is disposed on every path.
            If cmdKABPOS IsNot Nothing Then cmdKABPOS.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds dtAnzeige from the print templates and binds it to DD_DV. With no templates, it shows
    ''' a message through ASK instead of binding.
    ''' </summary>
    Private Sub L_HOLE_DV()
        Dim DV_FILE As String = ""
        dtAnzeige = New DataTable
        dtAnzeige.Columns.Add("KEY_", GetType(String))
        dtAnzeige.Columns.Add("TEXT", GetType(String))
        dtAnzeige.Columns.Add("PFAD", GetType(String))
        dtAnzeige.Columns.Add("VERZ", GetType(String))
        dtAnzeige.Columns.Add("KOMM", GetType(String))

        Dim File_Name As String = ""
        Dim FILE_KOMM As String = ""
        Dim Verzeichnisname As String = ""
        Dim zeile As Integer = 0
        Dim locLLKommentar As New LLKommentar

        'Druckvorlagen aus dem Drucken Verzeichnis holen
        If My.Computer.FileSystem.DirectoryExists(DRUCKVORLAGEN) = True Then
            ' Only the top level of DRUCKVORLAGEN is searched, and only names matching KAL373*.LST
            ' are listed.
            For Each File_Name In My.Computer.FileSystem.GetFiles(DRUCKVORLAGEN, FileIO.SearchOption.SearchTopLevelOnly, "KAL373*.LST")
                drAnzeige = dtAnzeige.NewRow
                ' KEY_ is the file name without extension, for example KAL373A for KAL373A.LST.
                drAnzeige.Item("KEY_") = iBSStr(System.IO.Path.GetFileNameWithoutExtension(File_Name)).Trim
                drAnzeige.Item("TEXT") = "Drucken von LV Positionen"
                drAnzeige.Item("PFAD") = iBSStr(File_Name).Trim
                drAnzeige.Item("VERZ") = System.IO.Path.GetDirectoryName(File_Name)

                'Kommentar ermitteln
                If iBSStr(FILE_KOMM).Trim = "" Then
                    drAnzeige.Item("KOMM") = iBSStr(System.IO.Path.GetFileNameWithoutExtension(File_Name)).Trim
                Else
                    drAnzeige.Item("KOMM") = iBSStr(System.IO.Path.GetFileNameWithoutExtension(File_Name)).Trim & "-->" & iBSStr(FILE_KOMM).Trim
                End If

                dtAnzeige.Rows.Add(drAnzeige)
                zeile = zeile + 1

                ' DV_FILE keeps the KOMM text of the first template found and becomes the initial
                ' dropdown value.
                If DV_FILE = "" Then
                    DV_FILE = CStr(drAnzeige.Item("KOMM"))
                End If
            Next
        End If

        'Keine Auswahl möglich
        If zeile = 0 Then
            ' The dialog text is built from item IDs: T0 holds the message, T1 to T5 and B1 to B5
            ' are blanked, B0 is the single OK button, and BI is set to "W".
            ASKText = ""
            PutItemID(ASKText, "T0", "Für das Programm existiert keine Druckvorlage!")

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

            PutItemID(ASKText, "BI", "W")

            DollarStatus = 0
            ASK()
        Else
            DD_DV.Appearance.ForeColor = FARBE_ANZ_V
            DD_DV.Appearance.BackColor = FARBE_ANZ_H

            DD_DV.DataSource = dtAnzeige
            DD_DV.ValueMember = "KEY_"
            DD_DV.DisplayMember = "KOMM"    'Kommentar wird zum Anzeigefeld

            DD_DV.Value = DV_FILE

            Try
                Dim Vorsp() As String
                ' Splitting "KAL373A-->text" on "-->" yields "KAL373A" in Vorsp(0), from which the
                ' template path DRUCKVORLAGEN\KAL373A.LST is rebuilt.
                Vorsp = CStr(DD_DV.Value).Split(New String() {"-->"}, StringSplitOptions.None)
                ' Any error while reading the comment is ignored, and DRUVOR_KOM keeps whatever it
                ' held.
                locLLKommentar.LeseKommentar(DRUCKVORLAGEN & "\" & Vorsp(0) & ".LST", GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text)
            Catch ex As Exception

            End Try
        End If

    End Sub


    Private Sub DD_DV_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DD_DV.ValueChanged
        ' Nothing happens while StartMerker is True, neither the comment reload nor the dropdown
        ' toggle.
        If StartMerker = True Then Exit Sub

        ' The comment box is cleared first, so a failed read leaves it empty instead of showing
        ' the previous template's comment.
        DRUVOR_KOM.Text = ""

        Dim locLLKommentar As New LLKommentar
        Try
            Dim Vorsp() As String
            Vorsp = CStr(DD_DV.Value).Split(New String() {"-->"}, StringSplitOptions.None)
            locLLKommentar.LeseKommentar(DRUCKVORLAGEN & "\" & Vorsp(0) & ".LST", GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text)
        Catch ex As Exception

        End Try

        'Direkt hinterherklappen!
        DD_DV.ToggleDropdown()
    End Sub


    ''' <summary>
    ''' Column headers are hidden, and every column except KOMM is hidden, so the list shows only
    ''' the comment text, 500 wide.
    ''' </summary>
    Private Sub DD_DRV_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_DV.InitializeLayout
        Try
            Dim luBand As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

            luBand.ColHeadersVisible = False

            Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
            For Each col In luBand.Columns
                col.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                col.Header.Appearance.BackColor = HeaderFarbe
                col.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                Select Case col.Key.ToLower
                    Case "komm"
                        col.Header.Caption = "Kommentar"
                        col.Width = 500

                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = FARBE_ANZ_V
                        col.CellAppearance.BackColor = FARBE_ANZ_H
                    Case Else
                        col.Hidden = True
                End Select
            Next

            Dim ColCount As Integer = -1
            ColCount += 1

            ' This moves KOMM to visible position 0. Errors anywhere in the layout are passed to
            ' Fehlermeldung together with the current stack trace.
            e.Layout.Bands(0).Columns("KOMM").Header.VisiblePosition = ColCount
        Catch ex As Exception
            Dim mst As New System.Diagnostics.StackTrace(0, True)
            Dim mErr As New Fehlermeldung(mst, ex)
        End Try
    End Sub


    ''' <summary>
    ''' ART "AUS" hides the bar and shows F5 again. Any other value resets the bar to 0, gives it
    ''' F5's width and V_MAX as its maximum, and puts it in F5's place.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String,
                         ByVal V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
            F5.Show()
        Else
            UPB.Value = 0
            UPB.Width = F5.Width
            F5.Hide()
            UPB.Show()
            UPB.Maximum = V_MAX
            ' UPB_WiN chooses between the themed fill and a transparent theme with the UPB_FARBE_V
            ' and UPB_FARBE_H colours.
            If UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If
            UPB.Step = 1
        End If
    End Sub

#End Region
End Class
