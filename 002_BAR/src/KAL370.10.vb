' Serves the KAL370 form: it reads a position and its unit's decimal setting, lists the print
' templates, builds address texts, fills the cost-carrier dropdown and switches the progress bar.
' Queries run through shared ODBC connections and form-level adapters and tables, filtered by the
' project globals PR_FIRMA and PROJEKT_NR. Results go back through ByRef arguments, form controls
' and form-level fields. Database errors are passed to Fehlermeldung and not rethrown, so callers
' continue with whatever state was already set. L_LESE_OZ triggers L_LESE_ME itself, and
' template-selection events are ignored while StartMerker is True.
Imports VB = Microsoft.VisualBasic
Imports System.Data
Imports System.Data.Odbc
Imports GL
Imports GL.iBSVariable.GLDLLVar
Partial Public Class KAL370
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Reads the KABPOS row for company, project and OZ and returns its display OZ, unit, text and
    ''' formatted price factor through the ByRef arguments. If no row is found, _tex gets a
    ''' "position no longer exists" message and _dim is emptied, while _doz, _epf and EPOptional
    ''' keep their previous values. On an exception the outputs may be only partly set.
    ''' </summary>
    Private Sub L_LESE_OZ(ByRef _oz_ As String, ByRef _doz As String, ByRef _dim As String, ByRef _tex As String, ByRef _epf As String)

        Dim cmdDB As New OdbcCommand
        cmdDB.Parameters.Clear()

        Try
            cmdDB.Connection = cnnPGMKAIBS

            cmdDB.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdDB.Parameters.Add("OZ", OdbcType.Char).Value = _oz_

            cmdDB.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmdDB

            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

            If dtKABPOS.Rows.Count = 0 Then
                _tex = "Die Position ist nicht mehr vorhanden!"
                _dim = ""
                Exit Sub
            End If

            ' _doz is set only through this call, which receives the stored OZ together with the
            ' G_OZ* and G_* globals.
            Call KAS113.KAS113_LSHIFT(dtKABPOS.Rows(0)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, _doz)

            _dim = iBSStr(dtKABPOS.Rows(0)("DIM")).Trim
            _tex = iBSStr(dtKABPOS.Rows(0)("TEXT")).Trim
            ' Formatting follows the current culture: 1234.5 gives "1.234,50" under German
            ' settings, and 0 gives "0,00".
            _epf = iBSDec(dtKABPOS.Rows(0)("EP_FAK")).ToString("###,###,##0.00")

            ' May update NaKo23 from the position's unit; it does nothing unless NaKoOZ is set.
            Call L_LESE_ME(iBSStr(dtKABPOS.Rows(0)("DIM")).Trim)

            ' EPOptional carries the price factor only while CB_EP is checked and is reset to 0
            ' otherwise.
            If CB_EP.Checked Then
                EPOptional = iBSDec(dtKABPOS.Rows(0)("EP_FAK"))
            Else
                EPOptional = 0
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
        Finally
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Looks up the unit in GLME and copies its KALK_NK value into NaKo23. It returns at once if
    ''' NaKoOZ is False or the unit is empty. If no row is found, or KALK_NK is negative, NaKo23 is
    ''' left unchanged. A blank KALK_NK yields 3.
    ''' </summary>
    Public Sub L_LESE_ME(ByVal _me As String)

        If Not NaKoOZ Then Exit Sub
        If _me = "" Then Exit Sub

        Dim cmdDB As New OdbcCommand
        cmdDB.Parameters.Clear()

        Try
            cmdDB.Connection = cnnPGMDBIBS

            cmdDB.CommandText = "SELECT * FROM GLME WHERE FIRMA = ? AND ME = ?"
            ' The unit table is always queried with company 0, bound here as a character
            ' parameter.
            cmdDB.Parameters.Add("FIRMA", OdbcType.Char).Value = 0
            ' The unit is lowercased before matching, so "M2" is looked up as "m2".
            cmdDB.Parameters.Add("ME", OdbcType.Char).Value = _me.ToLower

            cmdDB.CommandType = CommandType.Text

            daGLME.SelectCommand = cmdDB

            ' dtGLME is cleared and refilled rather than replaced, so rows from the previous
            ' lookup cannot leak into this result.
            dtGLME.Clear()
            daGLME.Fill(dtGLME)

            If dtGLME.Rows.Count = 0 Then Exit Sub

            If iBSStr(dtGLME.Rows(0)("KALK_NK")).Trim = "" Then
                NaKo23 = 3
            Else
                If iBSInt(dtGLME.Rows(0)("KALK_NK")) >= 0 Then
                    NaKo23 = iBSInt(dtGLME.Rows(0)("KALK_NK"))
                End If
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Appends one row to LLDRUCK's POSITION table with group "999" and the current Verbindung and
    ''' verteiler_nr; every other column keeps its default.
    ''' </summary>
    Private Sub L_GR999()

        Dim newRow As DataRow

        newRow = LLDRUCK.Tables("POSITION").NewRow
        newRow("Verbindung") = Verbindung
        newRow("Verteiler") = verteiler_nr
        newRow("GRUPPE") = "999"
        LLDRUCK.Tables("POSITION").Rows.Add(newRow)

    End Sub

    ''' <summary>
    ''' Opens KABNR310 modelessly as a window owned by this form, so it stays above the form and is
    ''' minimized and closed along with it. It is kept out of the taskbar.
    ''' </summary>
    Private Sub L_NR()

        Dim Nummer = New KABNR310

        Call Me.AddOwnedForm(Nummer)
        Nummer.ShowInTaskbar = False

        Try
            Nummer.Show()
            Nummer.Activate()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
        Finally
        End Try

    End Sub
    ''' <summary>
    ''' Scans the top level of DRUCKVORLAGEN for files named KAL370*.LST and builds one dropdown row
    ''' per file. KEY_ holds the file name without extension, and KOMM holds the same name plus
    ''' "--&gt;printer" when DRUCKER is set. With DRUCKER empty, KAL370A.LST gives both KEY_ and
    ''' KOMM as "KAL370A".
    ''' </summary>
    Private Sub L_HOLE_DV()

        Dim STX1 As String = ""

        Dim EINZELDATEI As String = ""
        Dim DRUCKER As String = ""
        Dim KOMMENTAR As String = ""
        Dim vo As New LLKommentar

        Dim DVZ As Integer = 0

        dtAnzeige = New DataTable
        dtAnzeige.Columns.Add("KEY_", GetType(String))
        dtAnzeige.Columns.Add("TEXT", GetType(String))
        dtAnzeige.Columns.Add("PFAD", GetType(String))
        dtAnzeige.Columns.Add("VERZ", GetType(String))
        dtAnzeige.Columns.Add("KOMM", GetType(String))

        If My.Computer.FileSystem.DirectoryExists(DRUCKVORLAGEN) = True Then
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(DRUCKVORLAGEN, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "KAL370*.LST")
                EINZELDATEI = foundFile

                drAnzeige = dtAnzeige.NewRow
                drAnzeige("KEY_") = iBSStr(System.IO.Path.GetFileNameWithoutExtension(EINZELDATEI)).Trim
                drAnzeige("TEXT") = "Druck Mengenermittlung"
                drAnzeige("PFAD") = iBSStr(EINZELDATEI).Trim
                drAnzeige("VERZ") = System.IO.Path.GetDirectoryName(EINZELDATEI)

                If iBSStr(DRUCKER).Trim = "" Then
                    drAnzeige("KOMM") = iBSStr(System.IO.Path.GetFileNameWithoutExtension(EINZELDATEI)).Trim
                Else
                    drAnzeige("KOMM") = iBSStr(System.IO.Path.GetFileNameWithoutExtension(EINZELDATEI)).Trim & "-->" & iBSStr(DRUCKER).Trim
                End If

                dtAnzeige.Rows.Add(drAnzeige)

                DVZ += 1

                ' Remembers the first file found as the default selection.
                If STX1 = "" Then
                    STX1 = drAnzeige("KOMM")
                End If

                ' The status text and Refresh keep the form painted while each file is read.
                Call iBS_SetStatusText("Lesen der Druckvorlagen...(" & iBSStr(EINZELDATEI).Trim & ")")
                Me.Refresh()


            Next
        End If

        ' With no templates the dropdown stays unbound, and a message box with only an OK button
        ' is shown through ASK.
        If DVZ = 0 Then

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

        Else
            DD_DV.Appearance.ForeColor = FARBE_ANZ_V
            DD_DV.Appearance.BackColor = FARBE_ANZ_H

            DD_DV.DataSource = dtAnzeige
            DD_DV.ValueMember = "KEY_"
            DD_DV.DisplayMember = "KOMM"
            ' The first template is used only when nothing is selected yet, so a choice that
            ' survives the rebinding is kept.
            If DD_DV.Value = "" Then
                DD_DV.Value = STX1
            End If

            Try
                ' Cuts off any "-->printer" suffix, for example "KAL370A-->P1" becomes "KAL370A",
                ' then rebuilds the .LST path and reads the template's comment with
                ' DRUVOR_KOM.Text as the target. Any error is ignored.
                Dim StrArr As String() = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
                Call vo.LeseKommentar(DRUCKVORLAGEN & "\" & StrArr(0) & ".LST", GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
            Catch ex As Exception
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Ignored while StartMerker is True. Otherwise it clears the comment box, reads the comment of
    ''' the newly chosen template the same way L_HOLE_DV does, and then flips the dropdown's open
    ''' state.
    ''' </summary>
    Private Sub DD_DV_ValueChanged(sender As Object, e As EventArgs) Handles DD_DV.ValueChanged

        If StartMerker = True Then Exit Sub

        DRUVOR_KOM.Text = ""

        Dim vo As New LLKommentar

        Try
            Dim StrArr As String() = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
            Call vo.LeseKommentar(DRUCKVORLAGEN & "\" & StrArr(0) & ".LST", GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
        Catch ex As Exception
        End Try

        DD_DV.ToggleDropdown()

    End Sub
    ''' <summary>
    ''' Shows only the KOMM column, 500 wide, with headers hidden, and hides every other column,
    ''' including the value column KEY_.
    ''' </summary>
    Private Sub DD_DV_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_DV.InitializeLayout

        Try
            Dim eBand As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            eBand.ColHeadersVisible = False

            Dim oColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn
            For Each oColumn In eBand.Columns

                oColumn.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                oColumn.Header.Appearance.BackColor = HeaderFarbe
                oColumn.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                Select Case oColumn.Key.ToLower

                    Case "komm"
                        oColumn.Header.Caption = "Kommentar"
                        oColumn.Width = 500
                        oColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        oColumn.CellAppearance.ForeColor = FARBE_ANZ_V
                        oColumn.CellAppearance.BackColor = FARBE_ANZ_H

                    Case Else
                        oColumn.Hidden = True
                End Select
            Next

            ' Counting up from -1 places KOMM at visible position 0, the first column.
            Dim nextVisiblePosition As Integer = -1

            nextVisiblePosition += 1
            e.Layout.Bands(0).Columns("KOMM").Header.VisiblePosition = nextVisiblePosition

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
        End Try

    End Sub
    ''' <summary>
    ''' With ART "AUS" it hides the progress bar and shows F5 again. Any other value resets the bar
    ''' to 0, gives it F5's width and shows it in F5's place with maximum V_MAX and step 1. Its
    ''' colours are themed when UPB_WiN is True and set explicitly otherwise.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)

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
    ''' Loads the GLADRES row for _ident and formats it according to _typ. DollarStatus ends as -1
    ''' only when no row exists. It stays 0 otherwise, including when the query throws and the
    ''' method exits early.
    ''' </summary>
    Private Sub L_LESE_AD(ByVal _ident As Integer, ByVal _typ As String)

        DollarStatus = 0

        '***************************************************************************************
        '*** Bestimmung Adresse
        '***************************************************************************************

        Dim cmdDB As New OdbcCommand

        Dim ANREDE As String
        Dim VNAME As String
        Dim NAME1 As String
        Dim NAME2 As String
        Dim STR As String
        Dim LKZ As String
        Dim PLZ_STR As String
        Dim ORT As String
        Dim PLZ_PF As String
        Dim ORT_PF As String
        Dim PF As String
        Dim NAME3 As String
        Dim NAME4 As String

        Dim AD As String

        Try
            cmdDB.Parameters.Clear()
            cmdDB.Connection = cnnPGMDBIBS

            cmdDB.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"

            cmdDB.Parameters.Add("IDENT", OdbcType.Int).Value = _ident

            cmdDB.CommandType = CommandType.Text

            daGLADRES.SelectCommand = cmdDB

            dtGLADRES = New DataTable
            daGLADRES.Fill(dtGLADRES)

            If dtGLADRES.Rows.Count = 0 Then
                DollarStatus = -1
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If
        End Try

        ANREDE = iBSStr(dtGLADRES.Rows(0)("ANREDE")).Trim
        VNAME = iBSStr(dtGLADRES.Rows(0)("VNAME")).Trim
        NAME1 = iBSStr(dtGLADRES.Rows(0)("NAME1")).Trim
        NAME2 = iBSStr(dtGLADRES.Rows(0)("NAME2")).Trim
        STR = iBSStr(dtGLADRES.Rows(0)("STR")).Trim
        LKZ = iBSStr(dtGLADRES.Rows(0)("LKZ")).Trim
        PLZ_STR = iBSStr(dtGLADRES.Rows(0)("PLZ_STR")).Trim
        ORT = iBSStr(dtGLADRES.Rows(0)("ORT")).Trim
        PLZ_PF = iBSStr(dtGLADRES.Rows(0)("PLZ_PF")).Trim
        ORT_PF = iBSStr(dtGLADRES.Rows(0)("ORT_PF")).Trim
        PF = iBSStr(dtGLADRES.Rows(0)("PF")).Trim
        NAME3 = iBSStr(dtGLADRES.Rows(0)("NAME3")).Trim
        NAME4 = iBSStr(dtGLADRES.Rows(0)("NAME4")).Trim

        AD = ""

        ' Builds a multi-line address: salutation, first name plus NAME1, any non-empty NAME2 to
        ' NAME4, then either street and town or the PO box. The country code is prefixed directly
        ' to the postal code, so "D" and "12345" give "D12345".
        If ANREDE <> "" Then AD = AD & ANREDE & vbNewLine
        If VNAME = "" Then
            AD = AD & NAME1 & vbNewLine
        Else
            AD = AD & VNAME & " " & NAME1 & vbNewLine
        End If
        If NAME2 <> "" Then AD = AD & NAME2 & vbNewLine
        If NAME3 <> "" Then AD = AD & NAME3 & vbNewLine
        If NAME4 <> "" Then AD = AD & NAME4 & vbNewLine
        If PF = "" Then
            AD = AD & STR & vbNewLine & LKZ & PLZ_STR & " " & ORT & vbNewLine
        Else
            AD = AD & "Postfach " & PF & vbNewLine & LKZ & PLZ_PF & " " & ORT_PF & vbNewLine
        End If

        ' "BH" fills the BAUHERR box, the bh_ names and mail_an, and "AB" fills the ab_ fields and
        ' fa_name1. "PL" and any other type only perform the lookup.
        If _typ = "BH" Then
            BAUHERR.Text = AD

            bh_name1 = NAME1
            mail_an = iBSStr(dtGLADRES.Rows(0)("E_MAIL1")).Trim

            bh_name2 = NAME2
            bh_name3 = NAME3
            bh_name4 = NAME4

        ElseIf _typ = "PL" Then
        ElseIf _typ = "AB" Then

            fa_name1 = NAME1

            ab_name1 = NAME1
            ab_name2 = NAME2

            ab_str__ = STR
            ab_lkz__ = LKZ
            ab_plz__ = PLZ_STR
            ab_ort__ = ORT

            ' Phone, fax and mail for "AB" are reset to empty rather than read from the address.
            ab_tel__ = ""
            ab_fax__ = ""
            ab_mail_ = ""

            If ab_name2 = "" Then
                ' ab_adres is a single line joined with " · " and includes NAME2 when present,
                ' while ab_adreo always omits NAME2, for example "Name · Street 1 · D12345 Town".
                ab_adres = ab_name1 & " · " & ab_str__ & " · " & ab_lkz__ & ab_plz__ & " " & ab_ort__
            Else
                ab_adres = ab_name1 & " · " & ab_name2 & " · " & ab_str__ & " · " & ab_lkz__ & ab_plz__ & " " & ab_ort__
            End If

            ab_adreo = ab_name1 & " · " & ab_str__ & " · " & ab_lkz__ & ab_plz__ & " " & ab_ort__

        End If

    End Sub

    ''' <summary>
    ''' Fills DD_KTR with the project's cost carriers sorted by NUMMER. Unbinding first means a
    ''' failed or empty query leaves no stale list. If the project has none, the dropdown is
    ''' disabled. On an exception its enabled state is left as it was.
    ''' </summary>
    Private Sub L_HOLE_KT()

        Dim cmdDB As New OdbcCommand

        Dim a_KEY As String
        Dim a_TEX As String

        DD_KTR.DataSource = Nothing

        Try
            cmdDB.Connection = cnnPGMKAIBS

            cmdDB.CommandText = "SELECT * FROM KABKTR WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER ASC"
            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR

            cmdDB.CommandType = CommandType.Text

            daKABKTR.SelectCommand = cmdDB

            dtKABKTR = New DataTable
            daKABKTR.Fill(dtKABKTR)

            If dtKABKTR.Rows.Count = 0 Then
                DD_KTR.Enabled = False
                Exit Sub
            End If
            DD_KTR.Enabled = True

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If
        End Try

        Dim dtTemp As DataTable

        dtTemp = New DataTable
        dtTemp.Clear()
        dtTemp.Columns.Clear()

        dtTemp.Columns.Add("KEY", GetType(String))
        dtTemp.Columns.Add("TEX", GetType(String))
        ' The leading empty row lets the user choose no cost carrier.
        dtTemp.Rows.Add("", "")

        For ix = 0 To dtKABKTR.Rows.Count - 1

            a_KEY = iBSStr(dtKABKTR.Rows(ix)("NUMMER")).Trim
            ' The display text joins number and description, so NUMMER 10 with BEZ "Rohbau" shows
            ' "10 · Rohbau", while the value stays "10".
            a_TEX = iBSStr(dtKABKTR.Rows(ix)("NUMMER")).Trim & " · " & iBSStr(dtKABKTR.Rows(ix)("BEZ")).Trim

            dtTemp.Rows.Add(a_KEY, a_TEX)

        Next

        DD_KTR.DataSource = dtTemp
        DD_KTR.DisplayMember = "TEX"
        DD_KTR.ValueMember = "KEY"

    End Sub

End Class
