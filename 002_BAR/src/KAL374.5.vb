' Builds the data rows of a List & Label list report in the DATEN table of LLDRUCK, and also opens
' the report designer over that data. L_GR100 writes one cost line per position. Its rate comes
' from L_LESE_TL. When the cost type changes it first writes a group 200 header. L_GR300 closes a
' cost type with its total and then a refund block: groups 310–315 for type "S", group 320
' otherwise. L_GR330 writes the grand total. The form-level values DRKA, DSUM_KA, DSUM_GES, KAArt,
' KANummer and KABez carry state between these calls. L_IST sums measured results for one position
' into a ByRef total.
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.Odbc
Imports System.Diagnostics
Imports combit.Reporting
Imports GL
Imports GL.GLModule
Imports GL.UFModule
Imports GL.DBZugriff
Imports BAR.BAR_Subs
Imports BAR.BAR_Global

Partial Public Class KAL374
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Variablendeklaration"
    'Kalk-Arbeitspositionen lesen
    'Textlistentabelle lesen
    'Einflechtungstabelle eigene Leistungen lesen
#End Region

    ''' <summary>
    ''' Adds one group 100 row for a position and adds its cost to the running cost-type total
    ''' DSUM_KA. The caller must set KAArt, KANummer and KABez for _ka before the first call with a
    ''' new _ka, because L_GR200 reads them.
    ''' </summary>
    Private Sub L_GR100(ByVal _oz As String, ByVal _doz As String, ByVal _dim As String, ByVal _text As String, ByRef _mist As Decimal, ByRef _msol As Decimal, ByVal _ka As String, ByVal _mif As String, ByVal _mil As String)

        Dim _stz As Decimal = 0
        ' The rate is recomputed from the database for every position. _ka, _mif and _mil are
        ' passed through unchanged.
        Call L_LESE_TL(_oz, _ka, _mif, _mil, _stz)
        'TL-Stundensatz => 0
        If _stz = 0 Then
            ' A position whose computed rate is zero produces no row and adds nothing to DSUM_KA.
            ' If it is the first position of a new cost type, it does not trigger the header
            ' either.
            Exit Sub
        End If
        'erste OZ-Gr mit diesem KA
        If DRKA <> _ka Then
            ' DRKA remembers the last cost type that got a header, so consecutive positions with
            ' the same _ka share one group 200 row. Neither this method nor L_GR200 resets
            ' DSUM_KA.
            DRKA = _ka
            Call L_GR200()
        End If
        Dim DrDRUCK As DataRow
        DrDRUCK = LLDRUCK.Tables("DATEN").NewRow
        DrDRUCK.Item("Verbindung") = "Daten"
        DrDRUCK.Item("GRUPPE") = "100"
        DrDRUCK.Item("Gruppe_100_OZ") = _doz
        DrDRUCK.Item("Gruppe_100_Kurztext") = _text
        ' The 30-character variant gives the layout a fixed-width text. Shorter texts are copied
        ' whole.
        If _text.Length > 30 Then
            DrDRUCK.Item("Gruppe_100_Kurztext_30") = _text.Substring(0, 30)
        Else
            DrDRUCK.Item("Gruppe_100_Kurztext_30") = _text
        End If
        DrDRUCK.Item("Gruppe_100_ME") = _dim
        DrDRUCK.Item("Gruppe_100_Sollmenge") = _msol.ToString("###,###,##0.000")
        DrDRUCK.Item("Gruppe_100_Istmenge") = _mist.ToString("###,###,##0.000")
        ' Within the target quantity the difference is the plain remainder, e.g. target 10, actual
        ' 7 gives 3.000.
        If _msol >= _mist Then
            DrDRUCK.Item("Gruppe_100_Differenzmenge") = (_msol - _mist).ToString("###,###,##0.000")
        Else
            ' Above the target, 10% is added to the target before subtracting. For example, target
            ' 10 and actual 12 gives 11 − 12 = −1.000, while actual 10.5 still gives +0.500.
            DrDRUCK.Item("Gruppe_100_Differenzmenge") = (Math.Round(1.1 * Convert.ToDouble(_msol) - Convert.ToDouble(_mist), 3, MidpointRounding.AwayFromZero)).ToString("###,###,##0.000")
        End If
        DrDRUCK.Item("Gruppe_100_Position_Kostenansatz") = _stz.ToString("###,###,##0.00")
        ' The cost is computed from the formatted difference string converted back by iBSDec. It
        ' is the rate times the difference, rounded to cents, e.g. 45.00 × −1.000 = −45.00.
        DrDRUCK.Item("Gruppe_100_Position_Summe_Kostenansatz") =
            Math.Round(_stz * iBSDec(DrDRUCK.Item("Gruppe_100_Differenzmenge")), 2, MidpointRounding.AwayFromZero)
        ' The total is read back from the stored row value, so DSUM_KA matches what is printed.
        DSUM_KA = DSUM_KA + iBSDec(DrDRUCK.Item("Gruppe_100_Position_Summe_Kostenansatz"))
        LLDRUCK.Tables("DATEN").Rows.Add(DrDRUCK)
    End Sub 'L_GR100

    ''' <summary>
    ''' Writes the header row for the cost type held in KAArt, KANummer and KABez. Type "S" is
    ''' labelled in hours and every other type in EUR.
    ''' </summary>
    Private Sub L_GR200()

        Dim DrDRUCK As DataRow
        DrDRUCK = LLDRUCK.Tables("DATEN").NewRow
        DrDRUCK.Item("Verbindung") = "Daten"
        DrDRUCK.Item("GRUPPE") = "200"
        If KAArt = "S" Then
            DrDRUCK.Item("Gruppe_200_ME") = "Std"
        Else
            DrDRUCK.Item("Gruppe_200_ME") = "EUR"
        End If
        DrDRUCK.Item("Gruppe_200_KA_Nummer") = KANummer
        DrDRUCK.Item("Gruppe_200_KA_Bezeichnung") = KABez
        LLDRUCK.Tables("DATEN").Rows.Add(DrDRUCK)

    End Sub 'L_GR200

    Private Sub L_GR300()
        ' A cost type whose positions summed to exactly zero gets no total row and no refund
        ' block. This includes the case where all the costs cancel out.
        If DSUM_KA = 0 Then
            Exit Sub
        End If
        Dim DrDRUCK As DataRow
        DrDRUCK = LLDRUCK.Tables("DATEN").NewRow
        DrDRUCK.Item("Verbindung") = "Daten"
        DrDRUCK.Item("GRUPPE") = "300"
        DrDRUCK.Item("Gruppe_300_KA_Bezeichnung") = KABez
        DrDRUCK.Item("Gruppe_300_KA_Summe") = DSUM_KA.ToString("###,###,##0.00")
        LLDRUCK.Tables("DATEN").Rows.Add(DrDRUCK)
        ' The refund calculation depends on the cost type: hour-based types use the wage
        ' breakdown, and others use the surcharge from KABKOA.
        If KAArt = "S" Then
            Call L_GR310()
        Else
            Call L_GR320()
        End If
    End Sub 'L_GR300

    ''' <summary>
    ''' Writes the wage breakdown rows 310–314 and the refund row 315, and adds the refund to
    ''' DSUM_GES.
    ''' </summary>
    Private Sub L_GR310()
        Dim EUR_NML As Decimal, EUR_LON As Decimal, PRO_GEK As Decimal
        ' NML is multiplied by −1, so a positive NML gives negative amounts. With NML 25, SOZ 80
        ' and LON 10, EUR_NML is −20.00 and EUR_LON is −2.50.
        EUR_NML = Math.Round(H_NML.Value * H_SOZ.Value * (-1) / 100, 2, MidpointRounding.AwayFromZero)
        EUR_LON = Math.Round(H_NML.Value * H_LON.Value * (-1) / 100, 2, MidpointRounding.AwayFromZero)
        ' Continuing the example with KML 40, PRO_GEK = 40 − 25 − 20 − 2.5 = −7.50, which is then
        ' used as a per-unit factor on DSUM_KA.
        PRO_GEK = Math.Round(H_KML.Value - H_NML.Value + EUR_NML + EUR_LON, 2, MidpointRounding.AwayFromZero)

        Dim DrDRUCK As DataRow
        DrDRUCK = LLDRUCK.Tables("DATEN").NewRow
        DrDRUCK.Item("Verbindung") = "Daten"
        DrDRUCK.Item("GRUPPE") = "310"
        DrDRUCK.Item("Gruppe_310_Kalkulatorischer_Mittellohn") =
            iBSDec(H_KML.Value).ToString("##0.00")
        LLDRUCK.Tables("DATEN").Rows.Add(DrDRUCK)
        DrDRUCK = LLDRUCK.Tables("DATEN").NewRow
        DrDRUCK.Item("Verbindung") = "Daten"
        DrDRUCK.Item("GRUPPE") = "311"
        ' The row shows NML with its sign flipped, matching the sign used in the sums above.
        DrDRUCK.Item("Gruppe_311_Netto_Mittellohn") =
            (iBSDec(H_NML.Value) * (-1)).ToString("##0.00")
        LLDRUCK.Tables("DATEN").Rows.Add(DrDRUCK)

        DrDRUCK = LLDRUCK.Tables("DATEN").NewRow
        DrDRUCK.Item("Verbindung") = "Daten"
        DrDRUCK.Item("GRUPPE") = "312"
        DrDRUCK.Item("Gruppe_312_Soziallasten_EUR") = EUR_NML.ToString("##0.00")
        DrDRUCK.Item("Gruppe_312_Soziallasten_PRO") = iBSDec(H_SOZ.Value).ToString("##0.00")
        LLDRUCK.Tables("DATEN").Rows.Add(DrDRUCK)


        DrDRUCK = LLDRUCK.Tables("DATEN").NewRow
        DrDRUCK.Item("Verbindung") = "Daten"
        DrDRUCK.Item("GRUPPE") = "313"
        DrDRUCK.Item("Gruppe_313_Lohnnebenkosten_EUR") = EUR_LON.ToString("##0.00")
        DrDRUCK.Item("Gruppe_313_Lohnnebenkosten_PRO") = iBSDec(H_LON.Value).ToString("##0.00")
        LLDRUCK.Tables("DATEN").Rows.Add(DrDRUCK)

        DrDRUCK = LLDRUCK.Tables("DATEN").NewRow
        DrDRUCK.Item("Verbindung") = "Daten"
        DrDRUCK.Item("GRUPPE") = "314"
        DrDRUCK.Item("Gruppe_314_Gemeinkostenanteil") = PRO_GEK.ToString("##0.00")
        LLDRUCK.Tables("DATEN").Rows.Add(DrDRUCK)

        DrDRUCK = LLDRUCK.Tables("DATEN").NewRow
        DrDRUCK.Item("Verbindung") = "Daten"
        DrDRUCK.Item("GRUPPE") = "315"
        DrDRUCK.Item("Gruppe_315_Erstattungsbetrag_Basis") =
            DSUM_KA.ToString("###,###,##0.00")
        ' The refund is DSUM_KA times PRO_GEK, rounded to cents, e.g. 120.00 × −7.50 = −900.00.
        DrDRUCK.Item("Gruppe_315_Erstattungsbetrag_Summe") =
            Math.Round(DSUM_KA * PRO_GEK, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
        DrDRUCK.Item("Gruppe_315_Erstattungsbetrag_ML") =
            PRO_GEK.ToString("###,###,##0.00")
        LLDRUCK.Tables("DATEN").Rows.Add(DrDRUCK)
        ' The formatted refund is parsed back so that the grand total uses exactly the printed
        ' amount.
        DSUM_GES = DSUM_GES + iBSDec(DrDRUCK.Item("Gruppe_315_Erstattungsbetrag_Summe"))
    End Sub 'L_GR310

    ''' <summary>
    ''' Writes the group 320 refund row for non-hour cost types, based on the AGK factor stored for
    ''' this cost type.
    ''' </summary>
    Private Sub L_GR320()

        Dim ERB_SUM As Decimal = 0
        Dim RSQLZ As OdbcCommand
        RSQLZ = New OdbcCommand
        Try
            RSQLZ.Parameters.Clear()
            RSQLZ.Connection = cnnPGMKAIBS
            RSQLZ.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? AND NUMMER = ?"
            RSQLZ.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            ' This lookup filters on PROJEKT_AKT, whereas the other queries here filter on
            ' PROJEKT_NR.
            RSQLZ.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_AKT
            RSQLZ.Parameters.Add("GRUPPE", OdbcType.Char).Value = "A"
            RSQLZ.Parameters.Add("NUMMER", OdbcType.Char).Value = KANummer
            RSQLZ.CommandType = CommandType.Text

            daKABKA1.SelectCommand = RSQLZ
            dtKABKA1.Clear()
            dtKABKA1 = New DataTable
            daKABKA1.Fill(dtKABKA1)
        Catch ex As Exception
            ' Errors are reported and processing continues, so the row is still written from
            ' whatever dtKABKA1 holds.
            Dim FFF As New Fehlermeldung(New StackTrace, ex, False, "")

        Finally
            If RSQLZ IsNot Nothing Then
                RSQLZ.Dispose()
            End If
        End Try


        Dim ERB_PRO As Decimal
        Dim DrDRUCK As DataRow
        DrDRUCK = LLDRUCK.Tables("DATEN").NewRow
        DrDRUCK.Item("Verbindung") = "Daten"
        DrDRUCK.Item("GRUPPE") = "320"
        If dtKABKA1.Rows.Count > 0 Then
            ' A factor of 1.15 becomes 15.00 percent. Without a matching row ERB_PRO keeps its
            ' default of 0.
            ERB_PRO = (100 * (iBSDec(dtKABKA1.Rows(0).Item("AGK")) - 1))
        End If
        ' When KAEFB is not true, the percentage column stays empty and the refund is 0.00, but
        ' the basis is still printed.
        If KAEFB = True Then
            DrDRUCK.Item("Gruppe_320_Erstattungsbetrag_PROZ") = (ERB_PRO.ToString("##0.00"))
            ' For example, basis 2,000.00 at 15.00 percent gives 300.00.
            ERB_SUM = Math.Round(DSUM_KA * ERB_PRO / 100, 2, MidpointRounding.AwayFromZero)
        End If
        DrDRUCK.Item("Gruppe_320_Erstattungsbetrag_Basis") = DSUM_KA.ToString("###,###,##0.00")
        DrDRUCK.Item("Gruppe_320_Erstattungsbetrag_Summe") =
            ERB_SUM.ToString("###,###,##0.00")
        LLDRUCK.Tables("DATEN").Rows.Add(DrDRUCK)
        DSUM_GES = DSUM_GES + ERB_SUM
    End Sub 'L_GR320

    ''' <summary>
    ''' Writes the closing row with DSUM_GES, the sum of every refund written by L_GR310 and
    ''' L_GR320. It should follow the last cost type.
    ''' </summary>
    Private Sub L_GR330()
        Dim ERB_SUM As Decimal = 0
        Dim DrDRUCK As DataRow
        DrDRUCK = LLDRUCK.Tables("DATEN").NewRow
        DrDRUCK.Item("Verbindung") = "Daten"
        DrDRUCK.Item("GRUPPE") = "330"
        DrDRUCK.Item("Gruppe_330_Erstattungsbetrag_Gesamt") =
            DSUM_GES.ToString("###,###,##0.00")
        LLDRUCK.Tables("DATEN").Rows.Add(DrDRUCK)
    End Sub 'L_GR330

    ''' <summary>
    ''' Computes a rate for position _oz and cost type _ka into _sum. It does this by summing, over
    ''' the KABEKT rows in NR order, either hours or amounts scaled by a factor built from the row
    ''' and its linked KABTL entry.
    ''' </summary>
    Public Sub L_LESE_TL(ByVal _oz As String, ByVal _ka As String,
                             ByVal _mif As String, ByVal _mil As String,
                             ByRef _sum As Decimal)
        Dim _blm As Decimal
        Dim _fak As Decimal
        Dim _lei As Decimal
        Dim _std As Decimal
        Dim _sz1 As Decimal
        Dim _sz2 As Decimal
        Dim _prz As Decimal

        ' _sum starts at 0, so it stays 0 if there are no rows or the first query fails, and
        ' L_GR100 then skips the position.
        _sum = 0
        Dim _sqlt As OdbcCommand
        Dim _sqle As OdbcCommand
        _sqle = New OdbcCommand
        Try
            _sqle.Parameters.Clear()
            _sqle.Connection = cnnPGMKAIBS
            _sqle.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND KA = ? ORDER BY NR ASC"
            _sqle.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            _sqle.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            _sqle.Parameters.Add("OZ", OdbcType.Char).Value = _oz
            _sqle.Parameters.Add("KA", OdbcType.Char).Value = _ka
            _sqle.CommandType = CommandType.Text

            daKABEKT.SelectCommand = _sqle
            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)
            If dtKABEKT.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            Dim FFF As New Fehlermeldung(New StackTrace, ex, False)

            Exit Sub
        Finally
            If _sqle IsNot Nothing Then
                _sqle.Dispose()
            End If
        End Try

        _sqlt = New OdbcCommand
        Dim _sqln As Integer
        For _sqln = 0 To dtKABEKT.Rows.Count - 1

            Try
                _sqlt.Parameters.Clear()
                _sqlt.Connection = cnnPGMKAIBS
                _sqlt.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR = ?"
                _sqlt.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                _sqlt.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                _sqlt.Parameters.Add("OZ", OdbcType.Char).Value = _oz
                ' Each KABEKT row points through its TL column to one KABTL entry of the same
                ' position.
                _sqlt.Parameters.Add("NR", OdbcType.Int).Value = iBSInt(dtKABEKT.Rows(_sqln).Item("TL"))
                _sqlt.CommandType = CommandType.Text

                daKABTL.SelectCommand = _sqlt
                dtKABTL = New DataTable
                daKABTL.Fill(dtKABTL)
                ' A missing KABTL entry counts as neutral factors 1 and 1. A zero LEI is also set
                ' to 1 to avoid dividing by zero, but a zero FAK is kept and makes the row
                ' contribute nothing.
                If dtKABTL.Rows.Count = 0 Then
                    _fak = 1
                    _lei = 1
                Else
                    _fak = iBSDec(dtKABTL.Rows(0).Item("FAK"))
                    _lei = iBSDec(dtKABTL.Rows(0).Item("LEI"))
                    If _lei = 0 Then
                        _lei = 1
                    End If
                End If
            Catch ex As Exception
                Dim FFF As New Fehlermeldung(New StackTrace, ex, False)

                ' On a lookup error the loop stops, and _sum keeps the amounts of the rows already
                ' processed.
                Exit For

            Finally
                If _sqlt IsNot Nothing Then
                    _sqlt.Dispose()
                End If
            End Try

            ' A zero LEI and a zero KOF are replaced by 1 so they act as neutral factors, but a
            ' zero FAK on the KABEKT row still zeroes the result.
            _sz1 = iBSDec(dtKABEKT.Rows(_sqln).Item("FAK"))
            _sz2 = iBSDec(dtKABEKT.Rows(_sqln).Item("LEI"))
            If _sz2 = 0 Then
                _sz2 = 1
            End If
            _prz = iBSDec(dtKABEKT.Rows(_sqln).Item("KOF"))
            If _prz = 0 Then
                _prz = 1
            End If

            ' An "F" flag switches off the KABTL factor (_mif) or divisor (_mil), leaving only the
            ' KABEKT values.
            If _mif = "F" Then
                _fak = 1
            End If
            If _mil = "F" Then
                _lei = 1
            End If

            ' For example, fak 1.2, sz1 1, prz 1.1, lei 0.8 and sz2 1 give 1.32 / 0.8 = 1.650000.
            _blm = Math.Round(_fak * _sz1 * _prz / (_lei * _sz2), 6, MidpointRounding.AwayFromZero)


            ' A nonzero KOS is scaled instead of STD. For example, STD 2.5 × 1.65 = 4.125 rounds
            ' away from zero to 4.13, and each row is rounded to cents before it is added.
            If iBSDec(dtKABEKT.Rows(_sqln).Item("KOS")) = 0 Then
                'Aufschlag auf die Zeit
                _sum = _sum + Math.Round(iBSDec(dtKABEKT.Rows(_sqln).Item("STD")) * _blm, 2, MidpointRounding.AwayFromZero)
            Else
                'Aufschlag auf den Betrag
                _sum = _sum + Math.Round(iBSDec(dtKABEKT.Rows(_sqln).Item("KOS")) * _blm, 2, MidpointRounding.AwayFromZero)
            End If
        Next _sqln
    End Sub 'L_LESE_TL

    ''' <summary>
    ''' Opens the List &amp; Label designer for the template _vorlage over LLDRUCK, with KOPF as the
    ''' main table.
    ''' </summary>
    Private Sub L_LLDESIGNER(ByVal ue_WOHER As String, ByVal _vorlage As String)
        Dim LL As combit.Reporting.ListLabel = Nothing
        Try
            LL = New combit.Reporting.ListLabel
            ' If the component cannot be created or licensed, the error is reported and no
            ' designer opens.
            LL.LicensingInfo = GL.iBSVariable.GLDLLVar.LL_LicensingInfo
        Catch ex As Exception
            Dim FFF As New Fehlermeldung(New StackTrace, ex, False)

            Exit Sub
        End Try


        LL.CompressStorage = True
        LL.DataSource = LLDRUCK
        LL.DataMember = "KOPF"
        LL.AutoMasterMode = LlAutoMasterMode.AsFields
        LL.AutoDialogTitle = "Vorlagen-Name: KAL374..."
        LL.AutoProjectType = LlProject.List
        LL.AutoProjectFile = _vorlage
        ' With the selection dialog off, the designer opens the given template file directly.
        LL.AutoShowSelectFile = False
        Try
            LL.Design()
        Catch ex As Exception
            ASKText = ""
            ' A designer error is shown through ASK as one message line with a single OK button.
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

        End Try

        LL.Dispose()

    End Sub 'L_LLDESIGNER

    ''' <summary>
    ''' Sums the ERG values of the measurement rows for position _oz into _mist. The rows come from
    ''' active sheets with MKZ 3, in sheet and address order.
    ''' </summary>
    Public Sub L_IST(ByVal _oz As String, ByRef _mist As Decimal)
        _mist = 0
        Dim SQL As String = ""
        SQL =
        "SELECT DISTINCT KABMED.*, KABMEK.TEXT_01 FROM KABMED, KABMEK " &
                "WHERE KABMEK.FIRMA = ? AND " &
                      "KABMEK.PROJEKT = ? AND " &
                      "KABMED.PROJEKT = ? AND " &
                      "KABMEK.BLATT = KABMED.BLATT AND " &
                      "KABMED.OZ = ? AND " &
                      "KABMEK.AKTIV_KZ = ? AND " &
                      "KABMED.MKZ = ? " &
                      "ORDER BY KABMED.BLATT ASC, KABMED.ADRESSE ASC"

        Dim _kz As String = ""
        Dim _mam As String = ""
        Dim _vor As String = ""
        Dim _nae As String = ""
        Dim RSQLKM As OdbcCommand
        RSQLKM = New OdbcCommand
        RSQLKM.Parameters.Clear()
        Try
            RSQLKM.Connection = cnnPGMKAIBS
            RSQLKM.CommandText = SQL
            RSQLKM.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            RSQLKM.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            ' ODBC binds parameters by position, so the project number is added once for each of
            ' its two placeholders. The order of Add calls must follow the question marks.
            RSQLKM.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            RSQLKM.Parameters.Add("OZ", OdbcType.Char).Value = _oz
            MacheCmdParameterBool(RSQLKM, "AKTIV_KZ", True)
            RSQLKM.Parameters.Add("MKZ", OdbcType.Int).Value = 3

            RSQLKM.CommandType = CommandType.Text

            daKABMED.SelectCommand = RSQLKM
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)
            If dtKABMED.Rows.Count > 0 Then
                Dim ipos As Integer
                For ipos = 0 To dtKABMED.Rows.Count - 1
                    _vor = iBSStr(dtKABMED.Rows(ipos).Item("ADRVOR")).Trim
                    _nae = iBSStr(dtKABMED.Rows(ipos).Item("ADRNAE")).Trim
                    ' _kz only changes on rows with an empty ADRNAE, so later rows inherit the
                    ' marker of the last such row.
                    If _nae = "" Then
                        _kz = iBSStr(dtKABMED.Rows(ipos).Item("KZ")).Trim
                    End If
                    ' Rows are skipped while the inherited marker is "H", and every row whose own
                    ' KZ is "*" is skipped as well.
                    If _kz = "H" Or iBSStr(dtKABMED.Rows(ipos).Item("KZ")).Trim = "*" Then
                        'Überschrift der ausgew. MK-Gruppen auslassen,  Auswertung per MK-Gruppe
                        Continue For
                    End If

                    _mist = _mist + iBSDec(dtKABMED.Rows(ipos).Item("ERG"))
                Next
            End If
        Catch ex As Exception
            ' After an error _mist keeps the amounts summed so far.
            Dim FFF As New Fehlermeldung(New StackTrace, ex, False)

        Finally
            If RSQLKM IsNot Nothing Then
                RSQLKM.Dispose()
            End If

        End Try

    End Sub 'L_IST

End Class
