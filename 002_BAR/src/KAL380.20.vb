' Builds tax-key choices and electronic invoice data for the form. L_HOLE_MW reads the company's
' PARA/FIGLOBAL settings from FISTAMM to decide whether tax rates come from the company itself or
' from a shared group. It then loads GLSL_UST and binds a list with an empty first entry to the
' DD_UST dropdown, whose InitializeLayout handler shows only the TEX column. L_ZUGFeRD_Anfang
' opens an invoice in the shared alo object, using seller, buyer and reference data from the first
' dtKABRKO row. L_ZUGFeRD_OZ then appends one line per call, numbered by the shared ZUGFeRD_LfdNr
' counter. Both invoice methods act only when verteiler_nr is 1, and Anfang must run before any
' line call.
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports System.Data.SqlClient.SqlConnection
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Aloaha_ZUGFeRD.iXML
Imports System.Globalization
Imports System.Threading
Imports GL

Partial Public Class KAL380
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''''''''''''''''''' hole alle Umsatzsteuer-Einträge ''''''''''''''''''''''''''''
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub L_HOLE_MW()
        ' KO_UST_USED and KO_UST_USED_NR together decide whether the tax rates come from a group
        ' instead of the company; both start as "not used".
        Dim KO_UST_USED As Boolean
        Dim KO_UST_USED_NR As String
        Dim US_FIRMA As Integer
        Dim US_FIRMA_SATZ As String
        KO_UST_USED = False
        KO_UST_USED_NR = ""
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ''''''''''''''' hole beim Kunden die Firmen-Nummer ''''''''''''''''''
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        US_FIRMA = BAR_Global.US_FIRMA
        ' Defaults for the rate query: the company number from BAR_Global and the group "GLOBAL".
        ' They change only when the FIGLOBAL settings select a group.
        US_FIRMA_SATZ = "GLOBAL"
        Using parCMD As New OdbcCommand
            With parCMD
                Try
                    .Parameters.Clear()
                    .Connection = cnnPGMDBIBS
                    ' The settings row is keyed by company, IDENT "PARA", SO_NR "FIGLOBAL" and the
                    ' user "*". When no row matches, the defaults above stay in force.
                    .CommandText = "SELECT * FROM FISTAMM WHERE FIRMA = ? AND IDENT = ? AND SO_NR = ? AND BENUTZER = ?"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = US_FIRMA
                    .Parameters.Add("IDENT", OdbcType.Char).Value = "PARA"
                    .Parameters.Add("SO_NR", OdbcType.Char).Value = "FIGLOBAL"
                    .Parameters.Add("BENUTZER", OdbcType.Char).Value = "*"
                    .CommandType = CommandType.Text
                    daFISTAMM.SelectCommand = parCMD
                    dtFISTAMM = New DataTable
                    daFISTAMM.Fill(dtFISTAMM)
                    If dtFISTAMM.Rows.Count > 0 Then
                        Dim DATEN As String
                        ' DATEN holds many keyed values; GetItemID pulls single entries out of it
                        ' by name.
                        DATEN = dtFISTAMM.Rows(0).Item("DATEN")
                        If iBSStr(GetItemID(DATEN, "GLOBAL")).Trim = "T" Then
                            KO_UST_USED = True
                        Else
                            KO_UST_USED = False
                        End If
                        KO_UST_USED_NR = iBSStr(GetItemID(DATEN, "SL_UST")).Trim
                        ' Both conditions must hold. With GLOBAL = "T" and SL_UST = "G", the query
                        ' later asks for FIRMA 0 and the group named in SL_UST_GRP. With GLOBAL =
                        ' "T" but SL_UST = "X", the company number and "GLOBAL" are kept.
                        If KO_UST_USED And KO_UST_USED_NR = "G" Then
                            US_FIRMA_SATZ = iBSStr(GetItemID(DATEN, "SL_UST_GRP")).Trim
                            US_FIRMA = 0
                        End If
                    End If
                Catch ex As Exception
                    ' Any read error is handed to Fehlermeldung and the sub ends, so neither the
                    ' rate query nor the dropdown binding runs.
                    Dim st As StackTrace = New StackTrace
                    Dim fm As New Fehlermeldung(st, ex, False)
                    Exit Sub
                End Try
            End With
        End Using
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ''''''''''''''' hole die Umsatzsteuersätze '''''''''''''
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Using parCMD As New OdbcCommand
            With parCMD
                Try
                    .Parameters.Clear()
                    .Connection = cnnPGMDBIBS
                    ' Rows come sorted by SL_UST, so the dropdown lists the keys in that order
                    ' after its blank first entry.
                    .CommandText = "SELECT * FROM GLSL_UST WHERE FIRMA = ? AND GRP = ? ORDER BY SL_UST"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = US_FIRMA
                    .Parameters.Add("GRP", OdbcType.Char).Value = US_FIRMA_SATZ
                    .CommandType = CommandType.Text
                    daGLSL_UST.SelectCommand = parCMD
                    dtGLSL_UST = New DataTable
                    daGLSL_UST.Fill(dtGLSL_UST)
                    ' An empty result shows a one-button message through BAR_Subs.ASK. The message
                    ' names the company number used in the query, which is 0 when a group was
                    ' selected.
                    If dtGLSL_UST.Rows.Count = 0 Then
                        BAR_Global.ASKText = ""
                        ' ASKText is cleared first so that no text or button left from an earlier
                        ' message survives. Only T0 and B0 are filled; every other slot is set
                        ' empty.
                        PutItemID(BAR_Global.ASKText, "T0", "Keine Umsatzsteuerdaten in der [US]-Firma: '" & CStr(US_FIRMA) & "'gefunden!")
                        PutItemID(BAR_Global.ASKText, "T1", "")
                        PutItemID(BAR_Global.ASKText, "T2", "")
                        PutItemID(BAR_Global.ASKText, "T3", "")
                        PutItemID(BAR_Global.ASKText, "T4", "")
                        PutItemID(BAR_Global.ASKText, "T5", "")
                        PutItemID(BAR_Global.ASKText, "B0", "OK")
                        PutItemID(BAR_Global.ASKText, "B1", "")
                        PutItemID(BAR_Global.ASKText, "B2", "")
                        PutItemID(BAR_Global.ASKText, "B3", "")
                        PutItemID(BAR_Global.ASKText, "B4", "")
                        PutItemID(BAR_Global.ASKText, "B5", "")
                        PutItemID(BAR_Global.ASKText, "BI", "F")
                        BAR_Global.DollarStatus = 0
                        BAR_Subs.ASK()
                        ' With no rates found, the dropdown is hidden and keeps its previous
                        ' DataSource, because the method leaves before the binding below.
                        DD_UST.Hide()
                        Exit Sub
                    End If
                Catch ex As Exception
                    Dim st As StackTrace = New StackTrace
                    Dim fm As New Fehlermeldung(st, ex, False)
                    Exit Sub
                End Try
            End With
        End Using
        '''''''''''''''''''''''''''''''''''''''''''''''''''''
        ''''''''' erstelle die Combo '''''''''''''''''''''''
        '''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim ComboTable As DataTable
        ComboTable = New DataTable
        ComboTable.Clear()
        ComboTable.Columns.Clear()
        ComboTable.Columns.Add("KEY", GetType(String))
        ComboTable.Columns.Add("TEX", GetType(String))
        ' The blank first row lets the user pick no tax key, with an empty value.
        ComboTable.Rows.Add("", "")
        For i As Integer = 0 To dtGLSL_UST.Rows.Count - 1
            ' KEY is the trimmed SL_UST; TEX joins key, description and rate. For example, SL_UST
            ' "1", BEZ "Normal" and SATZ 19 give "1 · Normal · (19 %)".
            ComboTable.Rows.Add(iBSStr(dtGLSL_UST.Rows(i).Item("SL_UST")).Trim, iBSStr(dtGLSL_UST.Rows(i).Item("SL_UST")).Trim & " · " & iBSStr(dtGLSL_UST.Rows(i).Item("BEZ")).Trim & " · (" & CStr(iBSInt(dtGLSL_UST.Rows(i).Item("SATZ"))) & " %)")
        Next
        ' ValueMember KEY is the value stored when a row is chosen, while DisplayMember TEX is
        ' what the user sees.
        DD_UST.DataSource = ComboTable
        DD_UST.DisplayMember = "TEX"
        DD_UST.ValueMember = "KEY"
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''''''''''''''''''''''' InitializeLayout '''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub DD_UST_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) Handles DD_UST.InitializeLayout
        Try
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ''' a. Spalten-Kopfzeile im Layout ausblenden
            '''    Es muss eine Spalten-Zeile sichtbar bleiben
            '''    Hier die Gruppen-Testzeile löschen!!!
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            With e.Layout.Bands(0)
                ' All columns are placed into the single group T1 in one level. Group and column
                ' headers are both hidden, so the list shows only the cell rows.
                .LevelCount = 1
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                .ColHeadersVisible = False
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                ''' d. Hintergrundfarben für HotTrack
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                ''' e. Spaltenbreite und Größe der Elemente automatisch anpassen
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                ''' f. leere Datenzeilen anzeigen
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            End With
            ' Hovered cells turn dark blue on light blue, on top of the fixed colours set for TEX
            ' below.
            DD_UST.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_UST.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '''''  L C C olumns definieren und Ausblendungen, Captions und Breiten zuweisen  '''''
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Dim ColCount As Integer
            With e.Layout.Bands(0)
                '''''''''''''''''''''''
                '''''  L C Columns  '''''
                '''''''''''''''''''''''
                For Each C As UltraGridColumn In .Columns
                    '''''''''''''''''''''''''''''''
                    '''  STANDARD-EINSTELLUNGEN '''
                    '''''''''''''''''''''''''''''''
                    C.CellActivation = Activation.AllowEdit
                    ' Every column must join group T1 because the band is laid out by groups;
                    ' columns without a group would not be placed.
                    C.Group = .Groups("T1")
                    ' Keys are compared in lower case, so "TEX" from the combo table matches
                    ' "tex". KEY and any other column fall to the Else branch and are hidden.
                    Select Case C.Key.ToLower
                        Case "tex"
                            C.Header.Caption = "Wählen Sie den Umsatzsteuerschlüssel."
                            C.Header.ToolTipText = ""
                            ' A width of 250 is only a starting point; ExtendLastColumn stretches
                            ' the last visible column, here TEX, to fill the dropdown.
                            C.Width = 250
                            C.Header.Appearance.TextHAlign = HAlign.Left
                            C.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            C.CellAppearance.TextHAlign = HAlign.Left
                            C.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            C.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            C.AllowRowFiltering = DefaultableBoolean.True
                            C.Level = 0
                        Case Else
                            C.Hidden = True
                    End Select
                Next
                ColCount = 0
                ' TEX is moved to visible position 0; ColCount is advanced so that further columns
                ' could follow in order.
                e.Layout.Bands(0).Columns("TEX").Header.VisiblePosition = ColCount : ColCount += 1
            End With
            Dim YellowBack As Boolean
            YellowBack = False
            Dim PosDatFarbe As Color = Color.Red
            For Each R As UltraGridRow In DD_UST.Rows
                If YellowBack Then
                    R.Cells("TYP").Appearance.ForeColor = PosDatFarbe
                End If
            Next
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False)
        End Try
    End Sub
    Private Sub L_ZUGFeRD_Anfang(ByVal _renr As String, ByVal _art As String)
        ' Only distribution number 1 produces an e-invoice; for any other value, alo is left as it
        ' was.
        If verteiler_nr <> 1 Then Exit Sub
        Try
            ' Every reference and contact field comes from the DATEN of the first row of dtKABRKO.
            ' If that table has no row, the outer handler reports the error and no invoice is
            ' built.
            Dim _daten As String = iBSStr(dtKABRKO.Rows(0).Item("DATEN"))
            ' Each reference field is trimmed; missing entries yield empty strings rather than
            ' stopping the build.
            XR_Leitweg_ID = iBSStr(GetItemID(_daten, "Leitlinien_ID")).Trim
            XR_Bestellnummer = iBSStr(GetItemID(_daten, "Bestellnummer")).Trim
            XR_Vertragsnummer = iBSStr(GetItemID(_daten, "Vertragsnummer")).Trim
            XR_Ansprechpartner = iBSStr(GetItemID(_daten, "Ansprechpartner")).Trim
            XR_Telefon = iBSStr(GetItemID(_daten, "Telefon")).Trim
            XR_eMail = iBSStr(GetItemID(_daten, "eMail")).Trim
            XR_Ansprechpartner_AG = iBSStr(GetItemID(_daten, "Ansprechpartner_AG")).Trim
            XR_Telefon_AG = iBSStr(GetItemID(_daten, "Telefon_AG")).Trim
            XR_eMail_AG = iBSStr(GetItemID(_daten, "eMail_AG")).Trim
            Dim _vertragvom As String = iBSStr(GetItemID(_daten, "Vertragvom")).Trim
            Try
                ' Converts a date stored as DD.MM.YYYY into YYYYMMDD by taking characters 6–9, 3–4
                ' and 0–1. A shorter or empty value makes Substring throw, and the inner handler
                ' then leaves XR_Vertragvom empty.
                XR_Vertragvom = _vertragvom.Substring(6, 4) & _vertragvom.Substring(3, 2) & _vertragvom.Substring(0, 2)
            Catch ex As Exception
                XR_Vertragvom = ""
            End Try

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False)
            Exit Sub
        End Try
        ''' Rechnungsaussteller
        L_LESE_FI()
        Try
            ' ZUGFeRD wins when both boxes are checked. The constructor is given XRechnung1p2, and
            ' the property set right after decides the standard that applies. If neither box is
            ' checked, no new instance is created here.
            If CB_ZUG.Checked Then
                alo = New Aloaha_ZUGFeRD.XML(Profile:=Aloaha_ZUGFeRD.iXML.ZUGFeRDProfile.BasicWithoutLines,
                                          LIZENZ:=True,
                                          APIKey:="YOUR_API_KEY",
                                          ZUGFeRD_Standard:=Aloaha_ZUGFeRD.iXML.ZUGFeRDVersion.XRechnung1p2)
                alo.ZUGfeRDStandard = Aloaha_ZUGFeRD.iXML.ZUGFeRDVersion.ZUGFeRD_2p2
            ElseIf CB_XRECHNUNG.Checked Then
                alo = New Aloaha_ZUGFeRD.XML(Profile:=Aloaha_ZUGFeRD.iXML.ZUGFeRDProfile.BasicWithoutLines,
                                          LIZENZ:=True,
                                          APIKey:="YOUR_API_KEY",
                                          ZUGFeRD_Standard:=Aloaha_ZUGFeRD.iXML.ZUGFeRDVersion.XRechnung1p2)
                alo.ZUGfeRDStandard = Aloaha_ZUGFeRD.iXML.ZUGFeRDVersion.XRechnung1p2
                ' isKOSIT is switched on only for the XRechnung variant.
                alo.isKOSIT = True
            End If
            ' The invoice number and type come from the caller, and the document date is today's
            ' date as supplied by the library. Currency is EUR in the call and again in
            ' InvoiceCurrencyCode.
            ZUG = alo.CreateInvoice(_renr, _art, alo.TodayDate.Document_Date, alo.TodayDate.Document_DateFormat, "", "", "EUR")
            alo.Document_Name = "Rechnung"
            ' Type code 380 is the standard code for a commercial invoice.
            alo.Document_Type = 380
            alo.InvoiceCurrencyCode = "EUR"
            alo.AddDocumentNote("Rechnungsstellung mit der Muster Software.")
            '''''''''''''''''''''''''''''''''''''
            '''''' Rechnungsaussteller FI ''''''
            '''''''''''''''''''''''''''''''''''''
            L_LESE_FI()
            ab_tel__ = XR_Telefon
            ab_mail_ = XR_eMail
            ' The test looks for "de" anywhere in the ID, ignoring case, not only at the start.
            ' "123456789" becomes "DE123456789", while an ID already starting with "DE" is kept as
            ' it is.
            If iBSStr(ab_ust_id).Trim.ToLower.IndexOf("de") < 0 Then ab_ust_id = "DE" & iBSStr(ab_ust_id).Trim
            alo.WriteSeller(ab_name1, ab_plz, ab_ort, ab_str, , "DE", ab_ust_id, "")
            alo.WriteSellerContactPerson(XR_Ansprechpartner,, XR_eMail, XR_Telefon)
            '''''''''''''''''''''''''
            '''''' Empfänger ''''''''
            '''''''''''''''''''''''''
            L_LESE_AD(iBSInt(dtKABRKO.Rows(0).Item("AG")))
            alo.WriteBuyer(ag_name1, ag_plz, ag_ort, ag_str, , "DE")
            alo.WriteBuyerContactPerson(XR_Ansprechpartner_AG,, XR_eMail_AG, XR_Telefon_AG)
            '''''''''''''''''''''''''''''''''''
            '''''' Käufer-Referenznummer ''''''
            '''''' L E I T W E G e I D ''''''''
            ''''''''''''''''''''''''''''''''''
            alo.BuyerReference = XR_Leitweg_ID
            alo.AddBuyerAssignedID(XR_Bestellnummer)
            alo.AddDocumentNote("Vertragsnummer: " & XR_Vertragsnummer)
            alo.AddDocumentNote("Bestellnummer : " & XR_Bestellnummer)
        Catch ex As Exception
            ' Errors here are only shown in a message box, and the method goes on to set the
            ' culture below.
            MessageBox.Show("Fehler: [" & ex.Message & "]", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Dim cult As CultureInfo = CultureInfo.GetCultureInfo("de-DE")
        Dim oldCI As System.Globalization.CultureInfo
        oldCI = Thread.CurrentThread.CurrentCulture
        ' The thread culture is switched to de-DE and stays that way after return. That is why
        ' L_ZUGFeRD_OZ replaces decimal commas with points when it formats numbers.
        Thread.CurrentThread.CurrentCulture = cult
    End Sub
    Private Sub L_ZUGFeRD_OZ(ByVal _me As String,
                             ByVal _fa_menge As Decimal,
                             ByVal _kurztext As String,
                             ByVal _ep As Decimal,
                             ByVal _gp As Decimal)
        ' Lines are added only for distribution number 1, matching the guard in L_ZUGFeRD_Anfang,
        ' which must already have created alo.
        If verteiler_nr <> 1 Then Exit Sub
        Try
            '''''''''''''''''''''''''''''''
            '''' limitiere Mengeneinheit '
            '''''''''''''''''''''''''''''''
            ZUGFeRD_LfdNr = ZUGFeRD_LfdNr + 1
            ' Units are cut to three characters and then reduced to two codes. "Monat" becomes
            ' "Mon" and then "MON"; "Stk" or "kg" become "H87".
            If _me.Length > 3 Then _me = _me.Substring(0, 3)
            If _me.ToLower = "mon" Then
                _me = "MON"
            Else
                _me = "H87"
            End If
            Dim LfdNr As String = ZUGFeRD_LfdNr.ToString("####0")
            ' The format has no grouping separator, so under de-DE a value of 1234.5 gives
            ' "1234,5000", and Replace turns this into "1234.5000".
            Dim _menge As String = _fa_menge.ToString("#######0.0000").Replace(",", ".")
            Dim _ep_txt As String = _ep.ToString("#######0.0000").Replace(",", ".")
            Dim _gp_txt As String = _gp.ToString("#######0.0000").Replace(",", ".")
            ' The line's rate comes from the shared mwst_satz_rko. For example, 19 gives "19.00"
            ' and 7 gives "7.00".
            Dim mwst_satz_txt As String = mwst_satz_rko.ToString("##0.00").Replace(",", ".")
            Dim _mwst_typeCode As String = "S"
            ' Category "S" is used for a standard rate and "Z" for a zero rate, decided only by
            ' whether mwst_satz_rko equals 0.
            If mwst_satz_rko = 0 Then _mwst_typeCode = "Z"
            ' G_DROZ is given the number of the line being added, so it holds the latest line
            ' number.
            BAR_Global.G_DROZ = ZUGFeRD_LfdNr
            ' The line is written with the Comfort call, and the unit price text, quantity and
            ' unit are each passed in two places in the argument list. Tax scheme "VAT", the
            ' category and the rate text follow, then the line total in EUR.
            alo.AddProduct_Comfort(LfdNr,
                                   "",
                                   "",
                                   _menge,
                                   _me,
                                   "",
                                   _kurztext,
                                   _ep_txt,
                                   "EUR",
                                   "",
                                   _me,
                                   False,
                                   "",
                                   "EUR",
                                   "",
                                   _ep_txt,
                                   "EUR",
                                   _menge,
                                   _me,
                                   "VAT",
                                   _mwst_typeCode,
                                   mwst_satz_txt,
                                   "",
                                   _gp_txt,
                                   "EUR",
                                   "",
                                   "")
        Catch ex As Exception
            ' A failed line is handed to Fehlermeldung and skipped; later calls still add their
            ' lines, with numbers that continue from the counter.
            Dim st As StackTrace = New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False)
            Exit Sub
        End Try
    End Sub
End Class
