' Prepares and prints a cost-calculation sheet for the current project. L_DRUCKEN builds a DataSet
' with a wide one-row table KOPF of preformatted values and a one-row table DATEN linked to it. It
' fills them from the project row in dtKABPRO, the client record in GLADRES, the cost types in
' KABKOA and the hour-based positions in KABPOS, then hands the DataSet to the report engine
' through GL.LLAufruf. The cost figures come from several passes over the same KABKOA rows, and
' later passes read earlier results back out of the KOPF row, so the blocks must keep their order.
' Form controls choose PDF, modal preview or direct print, and whether the file goes to a
' temporary folder or to a timestamped name in the project folder BAUAKTE_PROJEKT.
Imports GL
Imports System.IO
Imports combit.Reporting

Partial Public Class KAL601
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs top to bottom in fixed stages: build the schema, fill header and client data, then the
    ''' B1 cost block with its totals, B2 hours, B3 ARGE, B4 hourly positions, B5 gross price, B6
    ''' BGK split, B7 surcharges, then add the rows and print. It requires dtKABPRO to already hold
    ''' the project at row 0, because that row is read outside any Try. A failed client lookup, a
    ''' failed row add, a declined or still-locked display file, or a designer call ends the method
    ''' early.
    ''' </summary>
    Private Sub L_DRUCKEN()
        '------------------------------------------------------------------------------------------------------------------------
        'Sub zum Drucken
        '------------------------------------------------------------------------------------------------------------------------

        Dim rowKOPF As DataRow
        ' Command for the client address lookup in GLADRES. It is disposed in that block's
        ' Finally.
        Dim myCommand As Odbc.OdbcCommand
        ' Command for the KABKOA cost-type reads. It is assigned once here and disposed in the
        ' Finally of the first read, and the second read further down works with this same
        ' variable again.
        Dim myCommand_1 As Odbc.OdbcCommand

        Dim KALK_ST_1 As Decimal      'Summe EKT der Einzelposten
        Dim KALK_GK_1 As Decimal      'Summe BGK der Einzelposten
        Dim KALK_BGK_1 As Decimal     'Summe BGK zur BGK-Berechnung der Einzelposten
        Dim KALK_GKS_1 As Decimal     'Summe Gemeinkosten der Einzelposten
        Dim KALK_EB_1 As Decimal      'Summe EKT + BGK der Einzelposten
        Dim KALK_UG_1 As Decimal      'Summe unbewertete Gemeinkosten der Einzelposten
        Dim KALK_GES_1 As Decimal     'Gesamtsumme der Einzelposten
        Dim KALK_ST_UGK As Decimal    'Summe EKT der Sonderposten
        Dim KALK_GK_UGK As Decimal    'Summe BGK der Sonderposten
        Dim KALK_BGK_UGK As Decimal   'Summe BGK zur BGK-Berechnung der Sonderposten
        Dim KALK_GKS_UGK As Decimal   'Summe Gemeinkosten der Sonderposten
        Dim KALK_EB_UGK As Decimal    'Summe EKT + BGK der Sonderposten
        Dim KALK_UG_UGK As Decimal    'Summe unbewertete Gemeinkosten der Sonderposten
        Dim KALK_GES_UGK As Decimal   'Gesamtsumme der Sonderposten

        ' Scratch values whose meaning changes from pass to pass. In B1, KOS_EKT first holds KOS_U
        ' and later the BGK part of KOS_U. In B6, SUM_EKT holds a cost type's BGK sum and SUM_BGK
        ' its one-off share. In B7, SUM_BGK holds the surcharge amount.
        Dim KOS_EKT As Decimal
        Dim GK_EKT As Decimal
        Dim SUM_EKT As Decimal
        Dim SUM_BGK As Decimal
        Dim EKT_BGK As Decimal

        Dim UGK_SUMME As Decimal      'Summe unbewerteter Gemeinkosten
        Dim SUMME As Decimal

        ' Per-row BGK value. It is added to the KALK_BGK accumulators and then reset to zero after
        ' each KABKOA row.
        Dim BGK_SUMME As Decimal

        Dim GK_SUMME As Decimal     'Summe Gemeinkosten #7      
        ' Product of the BGK, AGK and WUG factors of one cost type, rounded to six decimals. It is
        ' used as the divisor that turns KOS_I back into a base amount, so a zero product is
        ' replaced by 1.
        Dim ZUSCHLAGSSATZ As Decimal

        ' Holds the intermediate amounts derived from GK_EKT and the BGK factor. It is overwritten
        ' several times within one cost-type branch.
        Dim GK_ST As Decimal

        Dim myCommand_LH As Odbc.OdbcCommand

        ' DD_DV holds the template name. It names the DataSet and, with ".LST" appended, the
        ' template file passed to the report engine.
        Try
            DruckVorlage = DD_DV.Text
        Catch ex As Exception
            DruckVorlage = DD_DV.Text
        End Try

        Try

            'Initialsierung obere Listenbezeichner
            LLDRUCK = New DataSet(DruckVorlage & ".Druck")
            ' These properties carry the template name and the list settings for the report side:
            ' project type List, master mode AsVariables and data member KOPF. The Starten call
            ' further down passes "KOPF" and LlProject.List to match them.
            LLDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", DruckVorlage)
            LLDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List")
            LLDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables")
            LLDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF")

            'Erstellen der Tabelle KOPF und Anhängen an die Ds LLDRUCK
            Dim dt As New DataTable("KOPF")
            ' Almost every column is typed String because the amounts are stored already formatted
            ' with two decimals and group separators. Later stages that need a number parse these
            ' strings back through iBSDec.
            dt.Columns.Add("Bezeichnung", GetType(String))
            dt.Columns.Add("Verbindung", GetType(String))
            dt.Columns.Add("Firma", GetType(Decimal))
            dt.Columns.Add("Firma_Bezeichnung", GetType(String))
            dt.Columns.Add("Datum", GetType(String))
            dt.Columns.Add("Verteiler_Drucker", GetType(String))
            dt.Columns.Add("Pfadname_Formblatt", GetType(String))

            'Projektdaten
            dt.Columns.Add("Projektnummer", GetType(String))
            dt.Columns.Add("Projektkurzbezeichnis_1", GetType(String))
            ' Column names, including the spaces and "+" signs, are the field names the print
            ' template sees, so renaming a column means changing the template as well.
            dt.Columns.Add("Projektnummer - Kubez1", GetType(String))
            dt.Columns.Add("Projektkurzbezeichnis_2", GetType(String))
            dt.Columns.Add("Projektkurzbezeichnis_3", GetType(String))

            'AG
            dt.Columns.Add("AG Name 1", GetType(String))

            'Baubeschreibung / Kalkulationsansatz
            'Kostenart #1
            dt.Columns.Add("B1_K1_Bezeichnung", GetType(String))

            ' For each cost type K1 to K8, B1 stores the base amount (EKT), the BGK share, their
            ' sum, the AGK and W percentages, an alternative slot G, the remaining surcharge (UGK)
            ' and the total (GES).
            dt.Columns.Add("B1_K1_Summe_EKT", GetType(String))
            dt.Columns.Add("B1_K1_Summe_BGK", GetType(String))
            dt.Columns.Add("B1_K1_Summe_EKT+BGK", GetType(String))

            ' The percentages are written as (factor − 1) × 100, so a stored factor of 1.05 prints
            ' as 5.00.
            dt.Columns.Add("B1_K1_Zuschlagssatz_AGK", GetType(String))
            dt.Columns.Add("B1_K1_Zuschlagssatz_W", GetType(String))
            ' When CB_WUG is checked, the W percentage is moved into this G column and the W
            ' column is left empty.
            dt.Columns.Add("B1_K1_Zuschlagssatz_G", GetType(String))           'EINBEZIEHEN / NICHT EINBEZIEHEN

            dt.Columns.Add("B1_K1_Summe_UGK", GetType(String))
            dt.Columns.Add("B1_K1_Summe_GES", GetType(String))

            'Kostenart #2
            dt.Columns.Add("B1_K2_Bezeichnung", GetType(String))

            dt.Columns.Add("B1_K2_Summe_EKT", GetType(String))
            dt.Columns.Add("B1_K2_Summe_BGK", GetType(String))
            dt.Columns.Add("B1_K2_Summe_EKT+BGK", GetType(String))

            dt.Columns.Add("B1_K2_Zuschlagssatz_AGK", GetType(String))
            dt.Columns.Add("B1_K2_Zuschlagssatz_W", GetType(String))
            dt.Columns.Add("B1_K2_Zuschlagssatz_G", GetType(String))           'EINBEZIEHEN / NICHT EINBEZIEHEN

            dt.Columns.Add("B1_K2_Summe_UGK", GetType(String))
            dt.Columns.Add("B1_K2_Summe_GES", GetType(String))

            'Kostenart #3
            dt.Columns.Add("B1_K3_Bezeichnung", GetType(String))

            dt.Columns.Add("B1_K3_Summe_EKT", GetType(String))
            dt.Columns.Add("B1_K3_Summe_BGK", GetType(String))
            dt.Columns.Add("B1_K3_Summe_EKT+BGK", GetType(String))

            dt.Columns.Add("B1_K3_Zuschlagssatz_AGK", GetType(String))
            dt.Columns.Add("B1_K3_Zuschlagssatz_W", GetType(String))
            dt.Columns.Add("B1_K3_Zuschlagssatz_G", GetType(String))           'EINBEZIEHEN / NICHT EINBEZIEHEN

            dt.Columns.Add("B1_K3_Summe_UGK", GetType(String))
            dt.Columns.Add("B1_K3_Summe_GES", GetType(String))

            'Kostenart #4
            dt.Columns.Add("B1_K4_Bezeichnung", GetType(String))

            dt.Columns.Add("B1_K4_Summe_EKT", GetType(String))
            dt.Columns.Add("B1_K4_Summe_BGK", GetType(String))
            dt.Columns.Add("B1_K4_Summe_EKT+BGK", GetType(String))

            dt.Columns.Add("B1_K4_Zuschlagssatz_AGK", GetType(String))
            dt.Columns.Add("B1_K4_Zuschlagssatz_W", GetType(String))
            dt.Columns.Add("B1_K4_Zuschlagssatz_G", GetType(String))           'EINBEZIEHEN / NICHT EINBEZIEHEN

            dt.Columns.Add("B1_K4_Summe_UGK", GetType(String))
            dt.Columns.Add("B1_K4_Summe_GES", GetType(String))

            'Kostenart #5
            dt.Columns.Add("B1_K5_Bezeichnung", GetType(String))

            dt.Columns.Add("B1_K5_Summe_EKT", GetType(String))
            dt.Columns.Add("B1_K5_Summe_BGK", GetType(String))
            dt.Columns.Add("B1_K5_Summe_EKT+BGK", GetType(String))

            dt.Columns.Add("B1_K5_Zuschlagssatz_AGK", GetType(String))
            dt.Columns.Add("B1_K5_Zuschlagssatz_W", GetType(String))
            dt.Columns.Add("B1_K5_Zuschlagssatz_G", GetType(String))           'EINBEZIEHEN / NICHT EINBEZIEHEN

            dt.Columns.Add("B1_K5_Summe_UGK", GetType(String))
            dt.Columns.Add("B1_K5_Summe_GES", GetType(String))

            'Kostenart #6
            dt.Columns.Add("B1_K6_Bezeichnung", GetType(String))

            dt.Columns.Add("B1_K6_Summe_EKT", GetType(String))
            dt.Columns.Add("B1_K6_Summe_BGK", GetType(String))
            dt.Columns.Add("B1_K6_Summe_EKT+BGK", GetType(String))

            dt.Columns.Add("B1_K6_Zuschlagssatz_AGK", GetType(String))
            dt.Columns.Add("B1_K6_Zuschlagssatz_W", GetType(String))
            dt.Columns.Add("B1_K6_Zuschlagssatz_G", GetType(String))           'EINBEZIEHEN / NICHT EINBEZIEHEN

            dt.Columns.Add("B1_K6_Summe_UGK", GetType(String))
            dt.Columns.Add("B1_K6_Summe_GES", GetType(String))

            'Kostenart #7
            dt.Columns.Add("B1_K7_Bezeichnung", GetType(String))

            dt.Columns.Add("B1_K7_Summe_EKT", GetType(String))
            dt.Columns.Add("B1_K7_Summe_BGK", GetType(String))
            dt.Columns.Add("B1_K7_Summe_EKT+BGK", GetType(String))

            dt.Columns.Add("B1_K7_Zuschlagssatz_AGK", GetType(String))
            dt.Columns.Add("B1_K7_Zuschlagssatz_W", GetType(String))
            dt.Columns.Add("B1_K7_Zuschlagssatz_G", GetType(String))           'EINBEZIEHEN / NICHT EINBEZIEHEN

            dt.Columns.Add("B1_K7_Summe_UGK", GetType(String))
            dt.Columns.Add("B1_K7_Summe_GES", GetType(String))

            'Kostenart #8
            dt.Columns.Add("B1_K8_Bezeichnung", GetType(String))

            dt.Columns.Add("B1_K8_Summe_EKT", GetType(String))
            dt.Columns.Add("B1_K8_Summe_BGK", GetType(String))
            dt.Columns.Add("B1_K8_Summe_EKT+BGK", GetType(String))

            dt.Columns.Add("B1_K8_Zuschlagssatz_AGK", GetType(String))
            dt.Columns.Add("B1_K8_Zuschlagssatz_W", GetType(String))
            dt.Columns.Add("B1_K8_Zuschlagssatz_G", GetType(String))          'EINBEZIEHEN / NICHT EINBEZIEHEN

            dt.Columns.Add("B1_K8_Summe_UGK", GetType(String))
            dt.Columns.Add("B1_K8_Summe_GES", GetType(String))

            'Summe einfache Kosten 
            dt.Columns.Add("B1_SE_Summe_EKT", GetType(String))
            dt.Columns.Add("B1_SE_Summe_BGK", GetType(String))
            dt.Columns.Add("B1_SE_Summe_EKT+BGK", GetType(String))
            dt.Columns.Add("B1_SE_Summe_UGK", GetType(String))
            dt.Columns.Add("B1_SE_Summe_GES", GetType(String))
            'Summe Sonderposten Summe 
            dt.Columns.Add("B1_SS_Summe_EKT", GetType(String))
            dt.Columns.Add("B1_SS_Summe_BGK", GetType(String))
            dt.Columns.Add("B1_SS_Summe_EKT+BGK", GetType(String))
            dt.Columns.Add("B1_SS_Summe_UGK", GetType(String))
            dt.Columns.Add("B1_SS_Summe_GES", GetType(String))
            'Summe gesamt
            dt.Columns.Add("B1_SG_Summe_EKT", GetType(String))
            dt.Columns.Add("B1_SG_Summe_BGK", GetType(String))
            dt.Columns.Add("B1_SG_Summe_EKT+BGK", GetType(String))
            dt.Columns.Add("B1_SG_Summe_UGK", GetType(String))
            dt.Columns.Add("B1_SG_Summe_GES", GetType(String))

            'Berechnung des Stundensatz
            dt.Columns.Add("B2_Stunden", GetType(String))
            dt.Columns.Add("B2_KML", GetType(String))
            dt.Columns.Add("B2_Summe", GetType(String))

            'Ergänzungszuschlag Arge
            dt.Columns.Add("B3_Arge_Prozent", GetType(String))
            dt.Columns.Add("B3_Arge_Zuschlag", GetType(String))
            dt.Columns.Add("B3_Arge_Ja", GetType(String))
            dt.Columns.Add("B3_Arge_Nein", GetType(String))

            'Berechnung des vertraglichen Stundenlohnsatzes Kostenart # B
            dt.Columns.Add("B4_Summe_Stundenlohn", GetType(String))

            'Bruttopreisermittlung (Netto- + Mehrwertsteuersumme)
            dt.Columns.Add("B5_Nettosumme", GetType(String))
            dt.Columns.Add("B5_Mehrwertsteuersumme", GetType(String))
            dt.Columns.Add("B5_Bruttosumme", GetType(String))

            'Berechnung der BGK
            'Kostenart #1
            dt.Columns.Add("B6_K1_Bezeichnung", GetType(String))
            dt.Columns.Add("B6_K1_BGK_Summe", GetType(String))
            dt.Columns.Add("B6_K1_BGK_Einmalig", GetType(String))
            dt.Columns.Add("B6_K1_BGK_Mengen", GetType(String))
            dt.Columns.Add("B6_K1_BGK_Zeit", GetType(String))
            dt.Columns.Add("B6_K1_BGK_Umsatz", GetType(String))
            'Kostenart #2
            dt.Columns.Add("B6_K2_Bezeichnung", GetType(String))
            dt.Columns.Add("B6_K2_BGK_Summe", GetType(String))
            dt.Columns.Add("B6_K2_BGK_Einmalig", GetType(String))
            dt.Columns.Add("B6_K2_BGK_Mengen", GetType(String))
            dt.Columns.Add("B6_K2_BGK_Zeit", GetType(String))
            dt.Columns.Add("B6_K2_BGK_Umsatz", GetType(String))
            'Kostenart #3
            dt.Columns.Add("B6_K3_Bezeichnung", GetType(String))
            dt.Columns.Add("B6_K3_BGK_Summe", GetType(String))
            dt.Columns.Add("B6_K3_BGK_Einmalig", GetType(String))
            dt.Columns.Add("B6_K3_BGK_Mengen", GetType(String))
            dt.Columns.Add("B6_K3_BGK_Zeit", GetType(String))
            dt.Columns.Add("B6_K3_BGK_Umsatz", GetType(String))
            'Kostenart #4
            dt.Columns.Add("B6_K4_Bezeichnung", GetType(String))
            dt.Columns.Add("B6_K4_BGK_Summe", GetType(String))
            dt.Columns.Add("B6_K4_BGK_Einmalig", GetType(String))
            dt.Columns.Add("B6_K4_BGK_Mengen", GetType(String))
            dt.Columns.Add("B6_K4_BGK_Zeit", GetType(String))
            dt.Columns.Add("B6_K4_BGK_Umsatz", GetType(String))
            'Kostenart #5
            dt.Columns.Add("B6_K5_Bezeichnung", GetType(String))
            dt.Columns.Add("B6_K5_BGK_Summe", GetType(String))
            dt.Columns.Add("B6_K5_BGK_Einmalig", GetType(String))
            dt.Columns.Add("B6_K5_BGK_Mengen", GetType(String))
            dt.Columns.Add("B6_K5_BGK_Zeit", GetType(String))
            dt.Columns.Add("B6_K5_BGK_Umsatz", GetType(String))
            'Kostenart #6
            dt.Columns.Add("B6_K6_Bezeichnung", GetType(String))
            dt.Columns.Add("B6_K6_BGK_Summe", GetType(String))
            dt.Columns.Add("B6_K6_BGK_Einmalig", GetType(String))
            dt.Columns.Add("B6_K6_BGK_Mengen", GetType(String))
            dt.Columns.Add("B6_K6_BGK_Zeit", GetType(String))
            dt.Columns.Add("B6_K6_BGK_Umsatz", GetType(String))
            'Kostenart #7
            dt.Columns.Add("B6_K7_Bezeichnung", GetType(String))
            dt.Columns.Add("B6_K7_BGK_Summe", GetType(String))
            dt.Columns.Add("B6_K7_BGK_Einmalig", GetType(String))
            dt.Columns.Add("B6_K7_BGK_Mengen", GetType(String))
            dt.Columns.Add("B6_K7_BGK_Zeit", GetType(String))
            dt.Columns.Add("B6_K7_BGK_Umsatz", GetType(String))
            'Kostenart #8
            dt.Columns.Add("B6_K8_Bezeichnung", GetType(String))
            dt.Columns.Add("B6_K8_BGK_Summe", GetType(String))
            dt.Columns.Add("B6_K8_BGK_Einmalig", GetType(String))
            dt.Columns.Add("B6_K8_BGK_Mengen", GetType(String))
            dt.Columns.Add("B6_K8_BGK_Zeit", GetType(String))
            dt.Columns.Add("B6_K8_BGK_Umsatz", GetType(String))
            'Summe BGK Summen
            dt.Columns.Add("B6_SU_BGK_Summe", GetType(String))
            dt.Columns.Add("B6_SU_BGK_Einmalig", GetType(String))
            dt.Columns.Add("B6_SU_BGK_Mengen", GetType(String))
            dt.Columns.Add("B6_SU_BGK_Zeit", GetType(String))
            dt.Columns.Add("B6_SU_BGK_Umsatz", GetType(String))

            'Berechnung der GK
            'Kostenart #1
            dt.Columns.Add("B7_K1_Bezeichnung", GetType(String))
            dt.Columns.Add("B7_K1_Zuschlagssatz", GetType(String))
            dt.Columns.Add("B7_K1_Summe", GetType(String))
            'Kostenart #2
            dt.Columns.Add("B7_K2_Bezeichnung", GetType(String))
            dt.Columns.Add("B7_K2_Zuschlagssatz", GetType(String))
            dt.Columns.Add("B7_K2_Summe", GetType(String))
            'Kostenart #3
            dt.Columns.Add("B7_K3_Bezeichnung", GetType(String))
            dt.Columns.Add("B7_K3_Zuschlagssatz", GetType(String))
            dt.Columns.Add("B7_K3_Summe", GetType(String))
            'Kostenart #4
            dt.Columns.Add("B7_K4_Bezeichnung", GetType(String))
            dt.Columns.Add("B7_K4_Zuschlagssatz", GetType(String))
            dt.Columns.Add("B7_K4_Summe", GetType(String))
            'Kostenart #5
            dt.Columns.Add("B7_K5_Bezeichnung", GetType(String))
            dt.Columns.Add("B7_K5_Zuschlagssatz", GetType(String))
            dt.Columns.Add("B7_K5_Summe", GetType(String))
            'Kostenart #6
            dt.Columns.Add("B7_K6_Bezeichnung", GetType(String))
            dt.Columns.Add("B7_K6_Zuschlagssatz", GetType(String))
            dt.Columns.Add("B7_K6_Summe", GetType(String))
            'Kostenart #7
            dt.Columns.Add("B7_K7_Bezeichnung", GetType(String))
            dt.Columns.Add("B7_K7_Zuschlagssatz", GetType(String))
            dt.Columns.Add("B7_K7_Summe", GetType(String))
            'Kostenart #8
            dt.Columns.Add("B7_K8_Bezeichnung", GetType(String))
            dt.Columns.Add("B7_K8_Zuschlagssatz", GetType(String))
            dt.Columns.Add("B7_K8_Summe", GetType(String))
            'Summe Gemeinkosten Summen
            dt.Columns.Add("B7_SU_Summe", GetType(String))

            ' KOPF must be in the DataSet before the relation is created, since the relation
            ' refers to its Verbindung column.
            LLDRUCK.Tables.Add(dt)

            'Erstellen der Tabelle DATEN und Anhängen an die Ds LLDRUCK
            Dim dt_1 As New DataTable("DATEN")
            ' DATEN is the detail table of the list. It gets a single row whose Verbindung matches
            ' the KOPF row.
            dt_1.Columns.Add("Verbindung", GetType(String))
            dt_1.Columns.Add("Gruppe", GetType(String))
            dt_1.Columns.Add("B1_A3_ANZ", GetType(String))
            ' The relation V0 added next joins KOPF.Verbindung to DATEN.Verbindung. By default it
            ' also creates a unique constraint on KOPF and a foreign key on DATEN, so the KOPF row
            ' has to be added before any DATEN row.
            LLDRUCK.Tables.Add(dt_1)

            'Relationen erstellen
            LLDRUCK.Relations.Add(New DataRelation("V0", dt.Columns("Verbindung"), dt_1.Columns("Verbindung")))

        Catch ex As Exception
            ' Schema errors are only reported through Fehlermeldung, and the method carries on
            ' with whatever part of LLDRUCK was built.
            Dim myST As New StackTrace
            Dim myFehler As New Fehlermeldung(myST, ex, False, "")
        End Try

        ' The header row is created here but is only added to KOPF near the end, after all stages
        ' have written into it. Until then the later stages use it as their working storage.
        rowKOPF = LLDRUCK.Tables("KOPF").NewRow
        ' The key "Daten" must be the same text as the Verbindung of the DATEN row, or the
        ' relation finds no child row.
        rowKOPF("Verbindung") = "Daten"
        rowKOPF("Firma_Bezeichnung") = iBSVariable.GLDLLVar.Firmenname
        ' Only the print date is taken from the clock. The format gives two-digit day and month
        ' with a four-digit year.
        rowKOPF("Datum") = Date.Today.ToString("dd.MM.yyyy")
        rowKOPF("Verteiler_Drucker") = DD_DRU.Text
        ' Full path of the background form PDF, built from the template folder
        ' BAR_Global.DRUCKVORLAGEN.
        rowKOPF("Pfadname_Formblatt") = BAR_Global.DRUCKVORLAGEN & "\KAL601.PDF"

        ' The project number is trimmed because it also serves as the PROJEKT parameter of the
        ' KABKOA and KABPOS queries.
        rowKOPF("Projektnummer") = iBSStr(BAR_Global.PROJEKT_NR).Trim
        ' Reads row 0 of dtKABPRO without a count check. With no project row loaded, this line
        ' throws outside any handler.
        rowKOPF("Projektkurzbezeichnis_1") = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
        rowKOPF("Projektnummer - Kubez1") = iBSStr(BAR_Global.PROJEKT_NR).Trim & " - " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
        rowKOPF("Projektkurzbezeichnis_2") = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
        rowKOPF("Projektkurzbezeichnis_3") = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim

        'Suchen der AG-Identnummer in der GLADRES
        'und holen des AG-Name1
        myCommand = New Odbc.OdbcCommand
        Try
            ' The "?" in the command text is a positional ODBC placeholder, so the parameter's
            ' name does not matter, only its order.
            myCommand.Parameters.Clear()
            myCommand.Connection = cnnPGMDBIBS

            myCommand.CommandText = "SELECT * FROM " &
                                    "GLADRES WHERE " &
                                    "IDENT = ?"
            ' The client is identified by the integer in the project's BAUHERR1 field.
            myCommand.Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1"))
            myCommand.CommandType = CommandType.Text
            daGLADRES.SelectCommand = myCommand
            BAR_Global.dtGLADRES = New DataTable()
            daGLADRES.Fill(dtGLADRES)
            ' When no address matches, the client name field shows the looked-up number with a
            ' "nicht vorhanden!" note instead of staying empty.
            If BAR_Global.dtGLADRES.Rows.Count = 0 Then
                rowKOPF("AG Name 1") = "Identnummer: " & iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1")) & " nicht vorhanden!"
            Else
                rowKOPF("AG Name 1") = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim
            End If
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myFehler As New Fehlermeldung(myST, ex, False, "")
            ' A database failure here ends the whole print. The Finally block still disposes
            ' myCommand before the method returns.
            Exit Sub
        Finally
            If Not myCommand Is Nothing Then
                myCommand.Dispose()
            End If
        End Try

        'Lesen der Kopf- und Kostenartendaten in der KABKOA für die Gruppe = A und der Nummer nach sortiert
        myCommand_1 = New Odbc.OdbcCommand
        Try
            myCommand_1.Parameters.Clear()
            myCommand_1.Connection = cnnPGMKAIBS

            ' Reads only group "A" cost types for the company PR_FIRMA and the trimmed project
            ' number, ordered by NUMMER.
            myCommand_1.CommandText = "SELECT * FROM " &
                                      "KABKOA WHERE " &
                                      "FIRMA = ? AND " &
                                      "PROJEKT = ? AND " &
                                      "GRUPPE = ? " &
                                      "ORDER BY NUMMER"
            myCommand_1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            myCommand_1.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = iBSStr(BAR_Global.PROJEKT_NR).Trim
            myCommand_1.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
            myCommand_1.CommandType = CommandType.Text
            daKABKOA.SelectCommand = myCommand_1
            BAR_Global.dtKABKOA = New DataTable()
            ' dtKABKOA is replaced by a new table just before Fill, so rows from an earlier call
            ' are not mixed in.
            daKABKOA.Fill(dtKABKOA)

        Catch ex As Exception
            Dim myST As New StackTrace
            ' A failed read is reported and processing continues. The loop below then works on
            ' whatever dtKABKOA holds.
            Dim myFehler As New Fehlermeldung(myST, ex, False, "")
        Finally
            If Not myCommand_1 Is Nothing Then
                myCommand_1.Dispose()
            End If
        End Try

        ' The KALK_*_1 accumulators collect the totals for rows whose KAART is not "B", and the
        ' KALK_*_UGK accumulators those with KAART "B".
        KALK_ST_1 = 0
        KALK_GK_1 = 0
        KALK_BGK_1 = 0
        KALK_GKS_1 = 0
        KALK_EB_1 = 0
        KALK_UG_1 = 0
        KALK_GES_1 = 0
        KALK_ST_UGK = 0
        KALK_GK_UGK = 0
        KALK_BGK_UGK = 0
        KALK_GKS_UGK = 0
        KALK_EB_UGK = 0
        KALK_UG_UGK = 0
        KALK_GES_UGK = 0

        ' The per-row values must start at zero. The totals step after the branches runs for every
        ' row, so a row that matches no branch adds zero.
        SUM_EKT = 0
        SUM_BGK = 0
        BGK_SUMME = 0
        GK_SUMME = 0
        EKT_BGK = 0
        UGK_SUMME = 0
        SUMME = 0

        'Initialisierung Belegung Kopfdatenblock
        For ll = 0 To dtKABKOA.Rows.Count - 1
            'Befüllen der Spalten B1_KX_... ; X = 1-8
            If iBSStr(dtKABKOA.Rows(ll).Item("KA_SUM")).Trim = "" Then
                ' NUMMER is compared as trimmed text, so only "1" to "8" fill a column set. A
                ' value such as "01" or "9" fills nothing but still runs through the totals.
                If iBSStr(dtKABKOA.Rows(ll).Item("NUMMER")).Trim = "1" Then        'KOSTENART #1   

                    ' Worked example used below: KOS_U 1000, KOS_I 230, BGK 1.10, AGK 1.05, WUG
                    ' 1.00.
                    rowKOPF("B1_K1_Bezeichnung") = iBSStr(dtKABKOA.Rows(ll).Item("KBEZ")).Trim
                    KOS_EKT = iBSDec(dtKABKOA.Rows(ll).Item("KOS_U"))
                    ' Example: 1.10 × 1.05 × 1.00 gives 1.155000.
                    ZUSCHLAGSSATZ = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("BGK")) * iBSDec(dtKABKOA.Rows(ll).Item("AGK")) * iBSDec(dtKABKOA.Rows(ll).Item("WUG"))), 6, MidpointRounding.AwayFromZero)
                    ' A zero product happens when any of the three factors is zero. Replacing it
                    ' with 1 prevents a division by zero and leaves GK_EKT equal to KOS_I.
                    If ZUSCHLAGSSATZ = 0 Then ZUSCHLAGSSATZ = 1
                    ' Removes all three surcharges from KOS_I. Example: 230 / 1.155 = 199.134…
                    ' which rounds to 199.13.
                    GK_EKT = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("KOS_I")) / ZUSCHLAGSSATZ), 2, MidpointRounding.AwayFromZero)
                    ' Adds the BGK share back onto the base. Example: 199.13 + 199.13 × 0.10 =
                    ' 219.043 which rounds to 219.04.
                    GK_ST = Math.Round((GK_EKT + GK_EKT * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1)), 2, MidpointRounding.AwayFromZero)

                    ' The printed EKT is KOS_U alone (1000.00 in the example), while SUM_EKT on
                    ' the next line also includes the 219.04 from KOS_I. The block totals
                    ' therefore add up SUM_EKT, not the printed values.
                    rowKOPF("B1_K1_Summe_EKT") = KOS_EKT.ToString("###,###,##0.00")
                    ' Example: 1000 + 219.04 = 1219.04. This value goes into the KALK_ST totals.
                    SUM_EKT = KOS_EKT + GK_ST
                    EKT_BGK = KOS_EKT + GK_ST
                    ' KOS_EKT is reused here as the BGK part of KOS_U. Example: 1000 × 0.10 =
                    ' 100.00.
                    KOS_EKT = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("KOS_U")) * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1)), 2, MidpointRounding.AwayFromZero)
                    'Gemeinkosten um BGK erhöhen 
                    GK_ST = Math.Round((GK_EKT * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1)), 2, MidpointRounding.AwayFromZero)
                    ' Example: 100.00 + 19.91 = 119.91. This is the figure the B6 pass later reads
                    ' back from the B1_K1_Summe_BGK column.
                    SUM_BGK = KOS_EKT + GK_ST

                    rowKOPF("B1_K1_Summe_BGK") = SUM_BGK.ToString("###,###,##0.00")
                    'NEU 28.06.2024
                    'Berechnung der Summe Baustellengemeinkosten zur BGK-Berechnung
                    BGK_SUMME = SUM_BGK
                    ' GK_SUMME is zero for every cost type, so the KALK_GKS accumulators stay at
                    ' zero.
                    GK_SUMME = 0
                    GK_ST = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("KOS_U")) + (iBSDec(dtKABKOA.Rows(ll).Item("KOS_U")) * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1))), 2, MidpointRounding.AwayFromZero)
                    ' Example: 1219.04 + 119.91 = 1338.95.
                    EKT_BGK = SUM_EKT + SUM_BGK
                    rowKOPF("B1_K1_Summe_EKT+BGK") = EKT_BGK.ToString("###,###,##0.00")
                    ' Example: AGK 1.05 prints as 5.00. WUG 1.00 on the next line prints as 0.00.
                    rowKOPF("B1_K1_Zuschlagssatz_AGK") = Math.Round(((iBSDec(dtKABKOA.Rows(ll).Item("AGK")) - 1) * 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    rowKOPF("B1_K1_Zuschlagssatz_W") = Math.Round(((iBSDec(dtKABKOA.Rows(ll).Item("WUG")) - 1) * 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    rowKOPF("B1_K1_Zuschlagssatz_G") = ""
                    ' When the box is checked, the W value moves into column G, so the template
                    ' shows it in the other slot.
                    If CB_WUG.Checked = True Then
                        rowKOPF("B1_K1_Zuschlagssatz_G") = rowKOPF("B1_K1_Zuschlagssatz_W")
                        rowKOPF("B1_K1_Zuschlagssatz_W") = ""
                    End If

                    ' The AGK and WUG surcharges are applied on EKT + BGK. Example: 1338.95 ×
                    ' (1.05 × 1.00 − 1) = 66.9475 which rounds to 66.95.
                    UGK_SUMME = Math.Round((EKT_BGK * ((iBSDec(dtKABKOA.Rows(ll).Item("AGK")) * iBSDec(dtKABKOA.Rows(ll).Item("WUG"))) - 1)), 2, MidpointRounding.AwayFromZero)
                    ' Example: 1338.95 + 66.95 = 1405.90.
                    SUMME = EKT_BGK + UGK_SUMME

                    rowKOPF("B1_K1_Summe_UGK") = UGK_SUMME.ToString("###,###,##0.00")
                    rowKOPF("B1_K1_Summe_GES") = SUMME.ToString("###,###,##0.00")

                    ' Only cost type 1 sets B2_KML. Without a NUMMER "1" row the column stays
                    ' unset, and the hours step below relies on iBSDec of that empty value.
                    rowKOPF("B2_KML") = iBSDec(dtKABKOA.Rows(ll).Item("ML")).ToString("###,###,##0.00")

                ElseIf iBSStr(dtKABKOA.Rows(ll).Item("NUMMER")).Trim = "2" Then ' KOSTENART #2    
                    ' Cost type 2 repeats the cost type 1 computation on its own row and writes to
                    ' the B1_K2 columns. It does not touch B2_KML.
                    rowKOPF("B1_K2_Bezeichnung") = iBSStr(dtKABKOA.Rows(ll).Item("KBEZ")).Trim
                    KOS_EKT = iBSDec(dtKABKOA.Rows(ll).Item("KOS_U"))
                    ZUSCHLAGSSATZ = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("BGK")) * iBSDec(dtKABKOA.Rows(ll).Item("AGK")) * iBSDec(dtKABKOA.Rows(ll).Item("WUG"))), 6, MidpointRounding.AwayFromZero)
                    If ZUSCHLAGSSATZ = 0 Then ZUSCHLAGSSATZ = 1
                    GK_EKT = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("KOS_I")) / ZUSCHLAGSSATZ), 2, MidpointRounding.AwayFromZero)
                    GK_ST = Math.Round((GK_EKT + GK_EKT * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1)), 2, MidpointRounding.AwayFromZero)

                    rowKOPF("B1_K2_Summe_EKT") = KOS_EKT.ToString("###,###,##0.00")
                    SUM_EKT = KOS_EKT + GK_ST
                    EKT_BGK = KOS_EKT + GK_ST
                    ' Same pattern as for cost type 1: the BGK part of KOS_U plus the BGK part of
                    ' the back-computed KOS_I base gives SUM_BGK.
                    KOS_EKT = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("KOS_U")) * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1)), 2, MidpointRounding.AwayFromZero)
                    GK_ST = Math.Round((GK_EKT * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1)), 2, MidpointRounding.AwayFromZero)
                    SUM_BGK = KOS_EKT + GK_ST

                    rowKOPF("B1_K2_Summe_BGK") = SUM_BGK.ToString("###,###,##0.00")
                    'NEU 28.06.2024
                    'Berechnung der Summe Baustellengemeinkosten zur BGK-Berechnung
                    BGK_SUMME = SUM_BGK
                    GK_SUMME = 0
                    GK_ST = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("KOS_U")) + (iBSDec(dtKABKOA.Rows(ll).Item("KOS_U")) * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1))), 2, MidpointRounding.AwayFromZero)
                    EKT_BGK = SUM_EKT + SUM_BGK
                    rowKOPF("B1_K2_Summe_EKT+BGK") = EKT_BGK.ToString("###,###,##0.00")
                    rowKOPF("B1_K2_Zuschlagssatz_AGK") = Math.Round(((iBSDec(dtKABKOA.Rows(ll).Item("AGK")) - 1) * 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    rowKOPF("B1_K2_Zuschlagssatz_W") = Math.Round(((iBSDec(dtKABKOA.Rows(ll).Item("WUG")) - 1) * 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    rowKOPF("B1_K2_Zuschlagssatz_G") = ""
                    If CB_WUG.Checked = True Then
                        rowKOPF("B1_K2_Zuschlagssatz_G") = rowKOPF("B1_K2_Zuschlagssatz_W")
                        rowKOPF("B1_K2_Zuschlagssatz_W") = ""
                    End If

                    UGK_SUMME = Math.Round((EKT_BGK * ((iBSDec(dtKABKOA.Rows(ll).Item("AGK")) * iBSDec(dtKABKOA.Rows(ll).Item("WUG"))) - 1)), 2, MidpointRounding.AwayFromZero)
                    SUMME = EKT_BGK + UGK_SUMME

                    rowKOPF("B1_K2_Summe_UGK") = UGK_SUMME.ToString("###,###,##0.00")
                    rowKOPF("B1_K2_Summe_GES") = SUMME.ToString("###,###,##0.00")

                ElseIf iBSStr(dtKABKOA.Rows(ll).Item("NUMMER")).Trim = "3" Then ' KOSTENART #3    
                    ' Cost type 3 uses the same steps as cost type 1, written to the B1_K3
                    ' columns.
                    rowKOPF("B1_K3_Bezeichnung") = iBSStr(dtKABKOA.Rows(ll).Item("KBEZ")).Trim
                    KOS_EKT = iBSDec(dtKABKOA.Rows(ll).Item("KOS_U"))
                    ZUSCHLAGSSATZ = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("BGK")) * iBSDec(dtKABKOA.Rows(ll).Item("AGK")) * iBSDec(dtKABKOA.Rows(ll).Item("WUG"))), 6, MidpointRounding.AwayFromZero)
                    If ZUSCHLAGSSATZ = 0 Then ZUSCHLAGSSATZ = 1
                    GK_EKT = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("KOS_I")) / ZUSCHLAGSSATZ), 2, MidpointRounding.AwayFromZero)
                    GK_ST = Math.Round((GK_EKT + GK_EKT * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1)), 2, MidpointRounding.AwayFromZero)

                    rowKOPF("B1_K3_Summe_EKT") = KOS_EKT.ToString("###,###,##0.00")
                    SUM_EKT = KOS_EKT + GK_ST
                    EKT_BGK = KOS_EKT + GK_ST
                    KOS_EKT = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("KOS_U")) * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1)), 2, MidpointRounding.AwayFromZero)
                    GK_ST = Math.Round((GK_EKT * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1)), 2, MidpointRounding.AwayFromZero)
                    SUM_BGK = KOS_EKT + GK_ST

                    rowKOPF("B1_K3_Summe_BGK") = SUM_BGK.ToString("###,###,##0.00")
                    'NEU 28.06.2024
                    'Berechnung der Summe Baustellengemeinkosten zur BGK-Berechnung
                    BGK_SUMME = SUM_BGK
                    GK_SUMME = 0
                    GK_ST = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("KOS_U")) + (iBSDec(dtKABKOA.Rows(ll).Item("KOS_U")) * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1))), 2, MidpointRounding.AwayFromZero)
                    EKT_BGK = SUM_EKT + SUM_BGK
                    rowKOPF("B1_K3_Summe_EKT+BGK") = EKT_BGK.ToString("###,###,##0.00")
                    rowKOPF("B1_K3_Zuschlagssatz_AGK") = Math.Round(((iBSDec(dtKABKOA.Rows(ll).Item("AGK")) - 1) * 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    rowKOPF("B1_K3_Zuschlagssatz_W") = Math.Round(((iBSDec(dtKABKOA.Rows(ll).Item("WUG")) - 1) * 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    rowKOPF("B1_K3_Zuschlagssatz_G") = ""
                    If CB_WUG.Checked = True Then
                        rowKOPF("B1_K3_Zuschlagssatz_G") = rowKOPF("B1_K3_Zuschlagssatz_W")
                        rowKOPF("B1_K3_Zuschlagssatz_W") = ""
                    End If

                    UGK_SUMME = Math.Round((EKT_BGK * ((iBSDec(dtKABKOA.Rows(ll).Item("AGK")) * iBSDec(dtKABKOA.Rows(ll).Item("WUG"))) - 1)), 2, MidpointRounding.AwayFromZero)
                    SUMME = EKT_BGK + UGK_SUMME

                    rowKOPF("B1_K3_Summe_UGK") = UGK_SUMME.ToString("###,###,##0.00")
                    rowKOPF("B1_K3_Summe_GES") = SUMME.ToString("###,###,##0.00")

                ElseIf iBSStr(dtKABKOA.Rows(ll).Item("NUMMER")).Trim = "4" Then ' KOSTENART #4    

                    ' Cost type 4 uses the same steps as cost type 1, written to the B1_K4
                    ' columns.
                    rowKOPF("B1_K4_Bezeichnung") = iBSStr(dtKABKOA.Rows(ll).Item("KBEZ")).Trim
                    KOS_EKT = iBSDec(dtKABKOA.Rows(ll).Item("KOS_U"))
                    ZUSCHLAGSSATZ = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("BGK")) * iBSDec(dtKABKOA.Rows(ll).Item("AGK")) * iBSDec(dtKABKOA.Rows(ll).Item("WUG"))), 6, MidpointRounding.AwayFromZero)
                    If ZUSCHLAGSSATZ = 0 Then ZUSCHLAGSSATZ = 1
                    GK_EKT = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("KOS_I")) / ZUSCHLAGSSATZ), 2, MidpointRounding.AwayFromZero)
                    GK_ST = Math.Round((GK_EKT + GK_EKT * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1)), 2, MidpointRounding.AwayFromZero)

                    rowKOPF("B1_K4_Summe_EKT") = KOS_EKT.ToString("###,###,##0.00")
                    SUM_EKT = KOS_EKT + GK_ST
                    EKT_BGK = KOS_EKT + GK_ST
                    KOS_EKT = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("KOS_U")) * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1)), 2, MidpointRounding.AwayFromZero)
                    GK_ST = Math.Round((GK_EKT * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1)), 2, MidpointRounding.AwayFromZero)
                    SUM_BGK = KOS_EKT + GK_ST

                    rowKOPF("B1_K4_Summe_BGK") = SUM_BGK.ToString("###,###,##0.00")
                    'NEU 28.06.2024
                    'Berechnung der Summe Baustellengemeinkosten zur BGK-Berechnung
                    BGK_SUMME = SUM_BGK
                    GK_SUMME = 0
                    GK_ST = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("KOS_U")) + (iBSDec(dtKABKOA.Rows(ll).Item("KOS_U")) * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1))), 2, MidpointRounding.AwayFromZero)
                    EKT_BGK = SUM_EKT + SUM_BGK
                    rowKOPF("B1_K4_Summe_EKT+BGK") = EKT_BGK.ToString("###,###,##0.00")
                    rowKOPF("B1_K4_Zuschlagssatz_AGK") = Math.Round(((iBSDec(dtKABKOA.Rows(ll).Item("AGK")) - 1) * 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    rowKOPF("B1_K4_Zuschlagssatz_W") = Math.Round(((iBSDec(dtKABKOA.Rows(ll).Item("WUG")) - 1) * 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    rowKOPF("B1_K4_Zuschlagssatz_G") = ""
                    If CB_WUG.Checked = True Then
                        rowKOPF("B1_K4_Zuschlagssatz_G") = rowKOPF("B1_K4_Zuschlagssatz_W")
                        rowKOPF("B1_K4_Zuschlagssatz_W") = ""
                    End If

                    UGK_SUMME = Math.Round((EKT_BGK * ((iBSDec(dtKABKOA.Rows(ll).Item("AGK")) * iBSDec(dtKABKOA.Rows(ll).Item("WUG"))) - 1)), 2, MidpointRounding.AwayFromZero)
                    SUMME = EKT_BGK + UGK_SUMME

                    rowKOPF("B1_K4_Summe_UGK") = UGK_SUMME.ToString("###,###,##0.00")
                    rowKOPF("B1_K4_Summe_GES") = SUMME.ToString("###,###,##0.00")

                ElseIf iBSStr(dtKABKOA.Rows(ll).Item("NUMMER")).Trim = "5" Then ' KOSTENART #5    

                    ' Cost type 5 uses the same steps as cost type 1, written to the B1_K5
                    ' columns.
                    rowKOPF("B1_K5_Bezeichnung") = iBSStr(dtKABKOA.Rows(ll).Item("KBEZ")).Trim
                    KOS_EKT = iBSDec(dtKABKOA.Rows(ll).Item("KOS_U"))
                    ZUSCHLAGSSATZ = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("BGK")) * iBSDec(dtKABKOA.Rows(ll).Item("AGK")) * iBSDec(dtKABKOA.Rows(ll).Item("WUG"))), 6, MidpointRounding.AwayFromZero)
                    If ZUSCHLAGSSATZ = 0 Then ZUSCHLAGSSATZ = 1
                    GK_EKT = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("KOS_I")) / ZUSCHLAGSSATZ), 2, MidpointRounding.AwayFromZero)
                    GK_ST = Math.Round((GK_EKT + GK_EKT * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1)), 2, MidpointRounding.AwayFromZero)

                    rowKOPF("B1_K5_Summe_EKT") = KOS_EKT.ToString("###,###,##0.00")
                    SUM_EKT = KOS_EKT + GK_ST
                    EKT_BGK = KOS_EKT + GK_ST
                    KOS_EKT = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("KOS_U")) * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1)), 2, MidpointRounding.AwayFromZero)
                    GK_ST = Math.Round((GK_EKT * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1)), 2, MidpointRounding.AwayFromZero)
                    SUM_BGK = KOS_EKT + GK_ST

                    rowKOPF("B1_K5_Summe_BGK") = SUM_BGK.ToString("###,###,##0.00")
                    'NEU 28.06.2024
                    'Berechnung der Summe Baustellengemeinkosten zur BGK-Berechnung
                    BGK_SUMME = SUM_BGK
                    GK_SUMME = 0
                    GK_ST = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("KOS_U")) + (iBSDec(dtKABKOA.Rows(ll).Item("KOS_U")) * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1))), 2, MidpointRounding.AwayFromZero)
                    EKT_BGK = SUM_EKT + SUM_BGK
                    rowKOPF("B1_K5_Summe_EKT+BGK") = EKT_BGK.ToString("###,###,##0.00")
                    rowKOPF("B1_K5_Zuschlagssatz_AGK") = Math.Round(((iBSDec(dtKABKOA.Rows(ll).Item("AGK")) - 1) * 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    rowKOPF("B1_K5_Zuschlagssatz_W") = Math.Round(((iBSDec(dtKABKOA.Rows(ll).Item("WUG")) - 1) * 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    rowKOPF("B1_K5_Zuschlagssatz_G") = ""
                    If CB_WUG.Checked = True Then
                        rowKOPF("B1_K5_Zuschlagssatz_G") = rowKOPF("B1_K5_Zuschlagssatz_W")
                        rowKOPF("B1_K5_Zuschlagssatz_W") = ""
                    End If

                    UGK_SUMME = Math.Round((EKT_BGK * ((iBSDec(dtKABKOA.Rows(ll).Item("AGK")) * iBSDec(dtKABKOA.Rows(ll).Item("WUG"))) - 1)), 2, MidpointRounding.AwayFromZero)
                    SUMME = EKT_BGK + UGK_SUMME

                    rowKOPF("B1_K5_Summe_UGK") = UGK_SUMME.ToString("###,###,##0.00")
                    rowKOPF("B1_K5_Summe_GES") = SUMME.ToString("###,###,##0.00")

                ElseIf iBSStr(dtKABKOA.Rows(ll).Item("NUMMER")).Trim = "6" Then ' KOSTENART #6    

                    ' Cost type 6 uses the same steps as cost type 1, written to the B1_K6
                    ' columns.
                    rowKOPF("B1_K6_Bezeichnung") = iBSStr(dtKABKOA.Rows(ll).Item("KBEZ")).Trim
                    KOS_EKT = iBSDec(dtKABKOA.Rows(ll).Item("KOS_U"))
                    ZUSCHLAGSSATZ = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("BGK")) * iBSDec(dtKABKOA.Rows(ll).Item("AGK")) * iBSDec(dtKABKOA.Rows(ll).Item("WUG"))), 6, MidpointRounding.AwayFromZero)
                    If ZUSCHLAGSSATZ = 0 Then ZUSCHLAGSSATZ = 1
                    GK_EKT = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("KOS_I")) / ZUSCHLAGSSATZ), 2, MidpointRounding.AwayFromZero)
                    GK_ST = Math.Round((GK_EKT + GK_EKT * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1)), 2, MidpointRounding.AwayFromZero)

                    rowKOPF("B1_K6_Summe_EKT") = KOS_EKT.ToString("###,###,##0.00")
                    SUM_EKT = KOS_EKT + GK_ST
                    EKT_BGK = KOS_EKT + GK_ST
                    KOS_EKT = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("KOS_U")) * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1)), 2, MidpointRounding.AwayFromZero)
                    GK_ST = Math.Round((GK_EKT * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1)), 2, MidpointRounding.AwayFromZero)
                    SUM_BGK = KOS_EKT + GK_ST

                    rowKOPF("B1_K6_Summe_BGK") = SUM_BGK.ToString("###,###,##0.00")
                    'NEU 28.06.2024
                    'Berechnung der Summe Baustellengemeinkosten zur BGK-Berechnung
                    BGK_SUMME = SUM_BGK
                    GK_SUMME = 0
                    GK_ST = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("KOS_U")) + (iBSDec(dtKABKOA.Rows(ll).Item("KOS_U")) * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1))), 2, MidpointRounding.AwayFromZero)
                    EKT_BGK = SUM_EKT + SUM_BGK
                    rowKOPF("B1_K6_Summe_EKT+BGK") = EKT_BGK.ToString("###,###,##0.00")
                    rowKOPF("B1_K6_Zuschlagssatz_AGK") = Math.Round(((iBSDec(dtKABKOA.Rows(ll).Item("AGK")) - 1) * 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    rowKOPF("B1_K6_Zuschlagssatz_W") = Math.Round(((iBSDec(dtKABKOA.Rows(ll).Item("WUG")) - 1) * 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    rowKOPF("B1_K6_Zuschlagssatz_G") = ""
                    If CB_WUG.Checked = True Then
                        rowKOPF("B1_K6_Zuschlagssatz_G") = rowKOPF("B1_K6_Zuschlagssatz_W")
                        rowKOPF("B1_K6_Zuschlagssatz_W") = ""
                    End If

                    UGK_SUMME = Math.Round((EKT_BGK * ((iBSDec(dtKABKOA.Rows(ll).Item("AGK")) * iBSDec(dtKABKOA.Rows(ll).Item("WUG"))) - 1)), 2, MidpointRounding.AwayFromZero)
                    SUMME = EKT_BGK + UGK_SUMME

                    rowKOPF("B1_K6_Summe_UGK") = UGK_SUMME.ToString("###,###,##0.00")
                    rowKOPF("B1_K6_Summe_GES") = SUMME.ToString("###,###,##0.00")

                ElseIf iBSStr(dtKABKOA.Rows(ll).Item("NUMMER")).Trim = "7" Then ' KOSTENART #7    

                    ' Cost type 7 uses the same steps as cost type 1, written to the B1_K7
                    ' columns.
                    rowKOPF("B1_K7_Bezeichnung") = iBSStr(dtKABKOA.Rows(ll).Item("KBEZ")).Trim
                    KOS_EKT = iBSDec(dtKABKOA.Rows(ll).Item("KOS_U"))
                    ZUSCHLAGSSATZ = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("BGK")) * iBSDec(dtKABKOA.Rows(ll).Item("AGK")) * iBSDec(dtKABKOA.Rows(ll).Item("WUG"))), 6, MidpointRounding.AwayFromZero)
                    If ZUSCHLAGSSATZ = 0 Then ZUSCHLAGSSATZ = 1
                    GK_EKT = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("KOS_I")) / ZUSCHLAGSSATZ), 2, MidpointRounding.AwayFromZero)
                    GK_ST = Math.Round((GK_EKT + GK_EKT * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1)), 2, MidpointRounding.AwayFromZero)

                    rowKOPF("B1_K7_Summe_EKT") = KOS_EKT.ToString("###,###,##0.00")
                    SUM_EKT = KOS_EKT + GK_ST
                    EKT_BGK = KOS_EKT + GK_ST
                    KOS_EKT = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("KOS_U")) * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1)), 2, MidpointRounding.AwayFromZero)
                    GK_ST = Math.Round((GK_EKT * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1)), 2, MidpointRounding.AwayFromZero)
                    SUM_BGK = KOS_EKT + GK_ST

                    rowKOPF("B1_K7_Summe_BGK") = SUM_BGK.ToString("###,###,##0.00")
                    'NEU 28.06.2024
                    'Berechnung der Summe Baustellengemeinkosten zur BGK-Berechnung
                    BGK_SUMME = SUM_BGK
                    GK_SUMME = 0
                    GK_ST = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("KOS_U")) + (iBSDec(dtKABKOA.Rows(ll).Item("KOS_U")) * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1))), 2, MidpointRounding.AwayFromZero)
                    EKT_BGK = SUM_EKT + SUM_BGK
                    rowKOPF("B1_K7_Summe_EKT+BGK") = EKT_BGK.ToString("###,###,##0.00")
                    rowKOPF("B1_K7_Zuschlagssatz_AGK") = Math.Round(((iBSDec(dtKABKOA.Rows(ll).Item("AGK")) - 1) * 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    rowKOPF("B1_K7_Zuschlagssatz_W") = Math.Round(((iBSDec(dtKABKOA.Rows(ll).Item("WUG")) - 1) * 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    rowKOPF("B1_K7_Zuschlagssatz_G") = ""

                    If CB_WUG.Checked = True Then
                        rowKOPF("B1_K7_Zuschlagssatz_G") = rowKOPF("B1_K7_Zuschlagssatz_W")
                        rowKOPF("B1_K7_Zuschlagssatz_W") = ""
                    End If

                    UGK_SUMME = Math.Round((EKT_BGK * ((iBSDec(dtKABKOA.Rows(ll).Item("AGK")) * iBSDec(dtKABKOA.Rows(ll).Item("WUG"))) - 1)), 2, MidpointRounding.AwayFromZero)
                    SUMME = EKT_BGK + UGK_SUMME

                    rowKOPF("B1_K7_Summe_UGK") = UGK_SUMME.ToString("###,###,##0.00")
                    rowKOPF("B1_K7_Summe_GES") = SUMME.ToString("###,###,##0.00")

                ElseIf iBSStr(dtKABKOA.Rows(ll).Item("NUMMER")).Trim = "8" Then ' KOSTENART #8    

                    ' Cost type 8 uses the same steps as cost type 1, written to the B1_K8
                    ' columns.
                    rowKOPF("B1_K8_Bezeichnung") = iBSStr(dtKABKOA.Rows(ll).Item("KBEZ")).Trim
                    KOS_EKT = iBSDec(dtKABKOA.Rows(ll).Item("KOS_U"))
                    ZUSCHLAGSSATZ = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("BGK")) * iBSDec(dtKABKOA.Rows(ll).Item("AGK")) * iBSDec(dtKABKOA.Rows(ll).Item("WUG"))), 6, MidpointRounding.AwayFromZero)
                    If ZUSCHLAGSSATZ = 0 Then ZUSCHLAGSSATZ = 1
                    GK_EKT = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("KOS_I")) / ZUSCHLAGSSATZ), 2, MidpointRounding.AwayFromZero)
                    GK_ST = Math.Round((GK_EKT + GK_EKT * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1)), 2, MidpointRounding.AwayFromZero)

                    rowKOPF("B1_K8_Summe_EKT") = KOS_EKT.ToString("###,###,##0.00")
                    SUM_EKT = KOS_EKT + GK_ST
                    EKT_BGK = KOS_EKT + GK_ST
                    KOS_EKT = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("KOS_U")) * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1)), 2, MidpointRounding.AwayFromZero)
                    GK_ST = Math.Round((GK_EKT * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1)), 2, MidpointRounding.AwayFromZero)
                    SUM_BGK = KOS_EKT + GK_ST

                    rowKOPF("B1_K8_Summe_BGK") = SUM_BGK.ToString("###,###,##0.00")
                    'NEU 28.06.2024
                    'Berechnung der Summe Baustellengemeinkosten zur BGK-Berechnung
                    BGK_SUMME = SUM_BGK
                    GK_SUMME = 0
                    GK_ST = Math.Round((iBSDec(dtKABKOA.Rows(ll).Item("KOS_U")) + (iBSDec(dtKABKOA.Rows(ll).Item("KOS_U")) * (iBSDec(dtKABKOA.Rows(ll).Item("BGK")) - 1))), 2, MidpointRounding.AwayFromZero)
                    EKT_BGK = SUM_EKT + SUM_BGK
                    rowKOPF("B1_K8_Summe_EKT+BGK") = EKT_BGK.ToString("###,###,##0.00")
                    rowKOPF("B1_K8_Zuschlagssatz_AGK") = Math.Round(((iBSDec(dtKABKOA.Rows(ll).Item("AGK")) - 1) * 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    rowKOPF("B1_K8_Zuschlagssatz_W") = Math.Round(((iBSDec(dtKABKOA.Rows(ll).Item("WUG")) - 1) * 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    rowKOPF("B1_K8_Zuschlagssatz_G") = ""

                    If CB_WUG.Checked = True Then
                        rowKOPF("B1_K8_Zuschlagssatz_G") = rowKOPF("B1_K8_Zuschlagssatz_W")
                        rowKOPF("B1_K8_Zuschlagssatz_W") = ""
                    End If

                    UGK_SUMME = Math.Round((EKT_BGK * ((iBSDec(dtKABKOA.Rows(ll).Item("AGK")) * iBSDec(dtKABKOA.Rows(ll).Item("WUG"))) - 1)), 2, MidpointRounding.AwayFromZero)
                    SUMME = EKT_BGK + UGK_SUMME

                    rowKOPF("B1_K8_Summe_UGK") = UGK_SUMME.ToString("###,###,##0.00")
                    rowKOPF("B1_K8_Summe_GES") = SUMME.ToString("###,###,##0.00")

                End If
            End If

            'Summenberechnung
            If iBSStr(dtKABKOA.Rows(ll).Item("KAART")).Trim = "B" Then
                ' Rows with KAART "B" go to the special-item totals. The scratch values come from
                ' the branch above, or are zero when no branch ran for this row.
                KALK_ST_UGK += SUM_EKT
                KALK_GK_UGK += SUM_BGK
                KALK_BGK_UGK += BGK_SUMME
                KALK_GKS_UGK += GK_SUMME
                KALK_EB_UGK += EKT_BGK
                KALK_UG_UGK += UGK_SUMME
                KALK_GES_UGK += SUMME
            Else
                ' Any other KAART value, including an empty one, goes to the single-item totals.
                KALK_ST_1 += SUM_EKT
                KALK_GK_1 += SUM_BGK
                KALK_BGK_1 += BGK_SUMME
                KALK_GKS_1 += GK_SUMME
                KALK_EB_1 += EKT_BGK
                KALK_UG_1 += UGK_SUMME
                KALK_GES_1 += SUMME
            End If

            ' Resetting here keeps one row's values from being counted again for the next row when
            ' that row fills no column set.
            SUM_EKT = 0
            SUM_BGK = 0
            BGK_SUMME = 0
            GK_SUMME = 0
            EKT_BGK = 0
            UGK_SUMME = 0
            SUMME = 0

        Next

        'summe Summe EKT + Summe BGK
        rowKOPF("B1_SE_Summe_EKT") = KALK_ST_1.ToString("###,###,##0.00")                    'Summe Einzelposten - Einheitspreise
        rowKOPF("B1_SE_Summe_BGK") = KALK_GK_1.ToString("###,###,##0.00")                    'Summe Einzelposten - Baustellengemeinkosten
        rowKOPF("B1_SE_Summe_EKT+BGK") = KALK_EB_1.ToString("###,###,##0.00")                'Summe Einzelposten - EKT + BGK
        rowKOPF("B1_SE_Summe_UGK") = KALK_UG_1.ToString("###,###,##0.00")                    'Summe Einzelposten - Ergänzungs-/Wagnis-/unbewertete Gemeinkosten
        rowKOPF("B1_SE_Summe_GES") = KALK_GES_1.ToString("###,###,##0.00")                   'Summe Einzelposten - Gesamtsumme

        rowKOPF("B1_SS_Summe_EKT") = KALK_ST_UGK.ToString("###,###,##0.00")                  'Summe Sonderposten - Einheitspreise
        rowKOPF("B1_SS_Summe_BGK") = KALK_GK_UGK.ToString("###,###,##0.00")                  'Summe Sonderposten - Baustellengemeinkosten
        rowKOPF("B1_SS_Summe_EKT+BGK") = KALK_EB_UGK.ToString("###,###,##0.00")              'Summe Sonderposten - EKT + BGK
        rowKOPF("B1_SS_Summe_UGK") = KALK_UG_UGK.ToString("###,###,##0.00")                  'Summe Sonderposten - Ergänzungs-/Wagnis-/unbewertete Gemeinkosten
        rowKOPF("B1_SS_Summe_GES") = KALK_GES_UGK.ToString("###,###,##0.00")                 'Summe Sonderposten - Gesamtsumme

        ' Each SG total is the matching SE and SS totals added before formatting. Example: 1405.90
        ' + 0.00 gives 1,405.90 when no KAART "B" rows exist.
        rowKOPF("B1_SG_Summe_EKT") = (KALK_ST_1 + KALK_ST_UGK).ToString("###,###,##0.00")   'Summe Gesamtsumme - Einheitspreise
        rowKOPF("B1_SG_Summe_BGK") = (KALK_GK_1 + KALK_GK_UGK).ToString("###,###,##0.00")   'Summe Gesamtsumme - Baustellengemeinkosten
        rowKOPF("B1_SG_Summe_EKT+BGK") = (KALK_EB_1 + KALK_EB_UGK).ToString("###,###,##0.00")   'Summe EKT + BGK
        rowKOPF("B1_SG_Summe_UGK") = (KALK_UG_1 + KALK_UG_UGK).ToString("###,###,##0.00")   'Summe Gesamtsumme - Ergänzungs-/Wagnis-/unbewertete Gemeinkosten
        rowKOPF("B1_SG_Summe_GES") = (KALK_GES_1 + KALK_GES_UGK).ToString("###,###,##0.00") 'Summe Gesamtsumme - Gesamtsumme

        'Berechnung Stundenlohnsatz
        If iBSDec(rowKOPF("B2_KML")) = 0 Then
        Else
            ' Hours are cost type 1's printed EKT divided by its rate, both parsed back from the
            ' formatted text. Example: 1000.00 / 50 = 20.00. A zero rate leaves the field unset,
            ' so there is no division by zero.
            rowKOPF("B2_Stunden") = Math.Round((iBSDec(rowKOPF("B1_K1_Summe_EKT")) / iBSDec(rowKOPF("B2_KML"))), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
        End If
        ' B2_Summe copies the already formatted EKT text of cost type 1 unchanged.
        rowKOPF("B2_Summe") = rowKOPF("B1_K1_Summe_EKT")

        'Ermittlung Ergänzungszuschlag Arge
        If iBSDec(ARGE.Value) = 0 Then
        Else
            ' A zero ARGE value leaves both ARGE fields empty. Otherwise the percentage prints
            ' with two decimals, for example 2.50.
            rowKOPF("B3_Arge_Prozent") = iBSDec(ARGE.Value).ToString("##0.00")
            ' Example: KALKULIERT 500000 × 2.5 / 100 = 12500.00.
            rowKOPF("B3_Arge_Zuschlag") = Math.Round(iBSDec(dtKABPRO.Rows(0).Item("KALKULIERT")) * iBSDec(ARGE.Value) / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
        End If
        ' Exactly one of the two ARGE fields gets an "X", depending on CB_EZS.
        If CB_EZS.Checked = True Then
            rowKOPF("B3_Arge_Ja") = "X"
            rowKOPF("B3_Arge_Nein") = ""
        Else
            rowKOPF("B3_Arge_Ja") = ""
            rowKOPF("B3_Arge_Nein") = "X"
        End If

        'Ermittlung Summe Summe Stundenlohnsatz
        myCommand_LH = New Odbc.OdbcCommand
        Try
            myCommand_LH.Parameters.Clear()
            myCommand_LH.Connection = cnnPGMKAIBS

            ' Selects the positions whose unit DIM is an hour unit in any of the three spellings.
            ' Three placeholders are used because each "?" needs its own parameter.
            myCommand_LH.CommandText = "SELECT * FROM " &
                                       "KABPOS WHERE " &
                                       "FIRMA = ? AND " &
                                       "PROJEKT = ? AND " &
                                       "(DIM = ? OR DIM = ? OR DIM = ?) " &
                                       "ORDER BY OZ"
            myCommand_LH.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            myCommand_LH.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = iBSStr(BAR_Global.PROJEKT_NR).Trim
            ' The three parameters share the name "DIM". ODBC binds them by position to the three
            ' placeholders.
            myCommand_LH.Parameters.Add("DIM", Odbc.OdbcType.Char).Value = "STD"
            myCommand_LH.Parameters.Add("DIM", Odbc.OdbcType.Char).Value = "Std"
            myCommand_LH.Parameters.Add("DIM", Odbc.OdbcType.Char).Value = "std"
            myCommand_LH.CommandType = CommandType.Text
            daKABPOS.SelectCommand = myCommand_LH
            dtKABPOS = New DataTable()
            daKABPOS.Fill(dtKABPOS)
            ' With no hour positions, B4_Summe_Stundenlohn stays empty. An exception in this block
            ' is reported and printing continues.
            If dtKABPOS.Rows.Count > 0 Then
                'Initialisierung Summenfeld
                KALK_ST_1 = 0
                ' KALK_ST_1 is reused as the accumulator here. Its B1 total was already written to
                ' B1_SE_Summe_EKT, and it is reset again before B6.
                For li = 0 To dtKABPOS.Rows.Count - 1
                    ' The target price EP_ZIEL wins when it is not zero; otherwise the calculated
                    ' price EP_KAL is used. Example: EP_KAL 45.50 × LV_MENGE 10 = 455.00, and each
                    ' product is rounded before it is added.
                    If iBSDec(dtKABPOS.Rows(li).Item("EP_ZIEL")) = 0 Then
                        KALK_ST_1 += Math.Round((iBSDec(dtKABPOS.Rows(li).Item("EP_KAL")) * iBSDec(dtKABPOS.Rows(li).Item("LV_MENGE"))), 2, MidpointRounding.AwayFromZero)
                    Else
                        KALK_ST_1 += Math.Round((iBSDec(dtKABPOS.Rows(li).Item("EP_ZIEL")) * iBSDec(dtKABPOS.Rows(li).Item("LV_MENGE"))), 2, MidpointRounding.AwayFromZero)
                    End If
                Next
                ' The field is written only when at least one hour position exists. Otherwise it
                ' stays empty.
                rowKOPF("B4_Summe_Stundenlohn") = KALK_ST_1.ToString("###,###,##0.00")
            End If
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myFehler As New Fehlermeldung(myST, ex, False, "")
        Finally
            If Not myCommand_LH Is Nothing Then
                myCommand_LH.Dispose()
            End If
        End Try

        'Ermittlung Bruttopreis (Netto- + Mehrwertsteuersumme)
        rowKOPF("B5_Nettosumme") = iBSDec(dtKABPRO.Rows(0).Item("KALKULIERT")).ToString("###,###,##0.00")
        ' Example: KALKULIERT 10000 with mwst_satz 19 gives 1900.00.
        rowKOPF("B5_Mehrwertsteuersumme") = Math.Round((iBSDec(dtKABPRO.Rows(0).Item("KALKULIERT")) * mwst_satz / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
        ' Gross is computed from the two formatted strings parsed back through iBSDec, so it
        ' matches the printed net and VAT values exactly.
        rowKOPF("B5_Bruttosumme") = (iBSDec(rowKOPF("B5_Nettosumme")) + iBSDec(rowKOPF("B5_Mehrwertsteuersumme"))).ToString("###,###,##0.00")

        'Tabellenblock Buchungsdaten.
        'Buchungsdatenschleife
        KALK_ST_1 = 0           'Summe BGK
        KALK_GK_1 = 0           'Einmalige Kosten des BGK    
        KALK_BGK_1 = 0          'Mengenabhängige Kosten des BGK   
        KALK_GKS_1 = 0          'Zeitabhängige Kosten des BGK   
        KALK_EB_1 = 0           'Umsatzabhängige Kosten des BGK 

        'Erneutes Lesen der Kostenartendaten in der KABKOA für die Gruppe = A
        Try
            ' Second read of the group "A" cost types. It filters by BAR_Global.PROJEKT_AKT rather
            ' than the trimmed PROJEKT_NR used in the first read.
            myCommand_1.Parameters.Clear()
            myCommand_1.Connection = cnnPGMKAIBS

            myCommand_1.CommandText = "SELECT * FROM " &
                                      "KABKOA WHERE " &
                                      "FIRMA = ? AND " &
                                      "PROJEKT = ? AND " &
                                      "GRUPPE = ? " &
                                      "ORDER BY NUMMER"
            myCommand_1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            myCommand_1.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_AKT
            myCommand_1.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
            myCommand_1.CommandType = CommandType.Text
            daKABKOA.SelectCommand = myCommand_1
            BAR_Global.dtKABKOA = New DataTable()
            ' The table is replaced again, so the B6 and B7 loops work on this read only.
            daKABKOA.Fill(dtKABKOA)

        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myFehler As New Fehlermeldung(myST, ex, False, "")
        Finally
            If Not myCommand_1 Is Nothing Then
                myCommand_1.Dispose()
            End If
        End Try

        ' B6 walks the cost types in NUMMER order and fills only the NUMMER "1" to "8" rows that
        ' have an empty KA_SUM, just like B1.
        For li = 0 To dtKABKOA.Rows.Count - 1
            If iBSStr(dtKABKOA.Rows(li).Item("KA_SUM")).Trim = "" Then
                If iBSStr(dtKABKOA.Rows(li).Item("NUMMER")).Trim = "1" Then        'KOSTENART #1   
                    rowKOPF("B6_K1_Bezeichnung") = iBSStr(dtKABKOA.Rows(li).Item("KBEZ")).Trim
                    ' The BGK sum is not recomputed; it is parsed from the B1 column written
                    ' earlier. This is why B1 must run first.
                    SUM_EKT = iBSDec(rowKOPF("B1_K1_Summe_BGK"))
                    rowKOPF("B6_K1_BGK_Summe") = SUM_EKT.ToString("###,###,##0.00")
                    ' Each part is the BGK sum times a control's percentage. Example: 119.91 × 20
                    ' / 100 = 23.982 which rounds to 23.98. CDec of the two-decimal text turns it
                    ' back into a Decimal with the same value.
                    SUM_BGK = CDec(Math.Round((SUM_EKT * iBSDec(BGK_EIN.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K1_BGK_Einmalig") = SUM_BGK.ToString("###,###,##0.00")
                    BGK_SUMME = CDec(Math.Round((SUM_EKT * iBSDec(BGK_MEN.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K1_BGK_Mengen") = BGK_SUMME.ToString("###,###,##0.00")
                    GK_SUMME = CDec(Math.Round((SUM_EKT * iBSDec(BGK_ZEIT.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K1_BGK_Zeit") = GK_SUMME.ToString("###,###,##0.00")
                    EKT_BGK = CDec(Math.Round((SUM_EKT * iBSDec(BGK_UM.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K1_BGK_Umsatz") = EKT_BGK.ToString("###,###,##0.00")

                    ' The five B6 totals are added per cost type and written to the B6_SU columns
                    ' after the loop.
                    KALK_ST_1 += SUM_EKT
                    KALK_GK_1 += SUM_BGK
                    KALK_BGK_1 += BGK_SUMME
                    KALK_GKS_1 += GK_SUMME
                    KALK_EB_1 += EKT_BGK

                ElseIf iBSStr(dtKABKOA.Rows(li).Item("NUMMER")).Trim = "2" Then ' KOSTENART #2    
                    ' Cost type 2 uses the same split as cost type 1, based on B1_K2_Summe_BGK.
                    rowKOPF("B6_K2_Bezeichnung") = iBSStr(dtKABKOA.Rows(li).Item("KBEZ")).Trim
                    SUM_EKT = iBSDec(rowKOPF("B1_K2_Summe_BGK"))
                    rowKOPF("B6_K2_BGK_Summe") = SUM_EKT.ToString("###,###,##0.00")
                    SUM_BGK = CDec(Math.Round((SUM_EKT * iBSDec(BGK_EIN.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K2_BGK_Einmalig") = SUM_BGK.ToString("###,###,##0.00")
                    BGK_SUMME = CDec(Math.Round((SUM_EKT * iBSDec(BGK_MEN.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K2_BGK_Mengen") = BGK_SUMME.ToString("###,###,##0.00")
                    GK_SUMME = CDec(Math.Round((SUM_EKT * iBSDec(BGK_ZEIT.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K2_BGK_Zeit") = GK_SUMME.ToString("###,###,##0.00")
                    EKT_BGK = CDec(Math.Round((SUM_EKT * iBSDec(BGK_UM.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K2_BGK_Umsatz") = EKT_BGK.ToString("###,###,##0.00")

                    KALK_ST_1 += SUM_EKT
                    KALK_GK_1 += SUM_BGK
                    KALK_BGK_1 += BGK_SUMME
                    KALK_GKS_1 += GK_SUMME
                    KALK_EB_1 += EKT_BGK

                ElseIf iBSStr(dtKABKOA.Rows(li).Item("NUMMER")).Trim = "3" Then ' KOSTENART #3    
                    ' Cost type 3 uses the same split, based on B1_K3_Summe_BGK.
                    rowKOPF("B6_K3_Bezeichnung") = iBSStr(dtKABKOA.Rows(li).Item("KBEZ")).Trim
                    SUM_EKT = iBSDec(rowKOPF("B1_K3_Summe_BGK"))
                    rowKOPF("B6_K3_BGK_Summe") = SUM_EKT.ToString("###,###,##0.00")
                    SUM_BGK = CDec(Math.Round((SUM_EKT * iBSDec(BGK_EIN.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K3_BGK_Einmalig") = SUM_BGK.ToString("###,###,##0.00")
                    BGK_SUMME = CDec(Math.Round((SUM_EKT * iBSDec(BGK_MEN.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K3_BGK_Mengen") = BGK_SUMME.ToString("###,###,##0.00")
                    GK_SUMME = CDec(Math.Round((SUM_EKT * iBSDec(BGK_ZEIT.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K3_BGK_Zeit") = GK_SUMME.ToString("###,###,##0.00")
                    EKT_BGK = CDec(Math.Round((SUM_EKT * iBSDec(BGK_UM.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K3_BGK_Umsatz") = EKT_BGK.ToString("###,###,##0.00")

                    KALK_ST_1 += SUM_EKT
                    KALK_GK_1 += SUM_BGK
                    KALK_BGK_1 += BGK_SUMME
                    KALK_GKS_1 += GK_SUMME
                    KALK_EB_1 += EKT_BGK

                ElseIf iBSStr(dtKABKOA.Rows(li).Item("NUMMER")).Trim = "4" Then ' KOSTENART #4    
                    ' Cost type 4 uses the same split, based on B1_K4_Summe_BGK.
                    rowKOPF("B6_K4_Bezeichnung") = iBSStr(dtKABKOA.Rows(li).Item("KBEZ")).Trim
                    SUM_EKT = iBSDec(rowKOPF("B1_K4_Summe_BGK"))
                    rowKOPF("B6_K4_BGK_Summe") = SUM_EKT.ToString("###,###,##0.00")
                    SUM_BGK = CDec(Math.Round((SUM_EKT * iBSDec(BGK_EIN.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K4_BGK_Einmalig") = SUM_BGK.ToString("###,###,##0.00")
                    BGK_SUMME = CDec(Math.Round((SUM_EKT * iBSDec(BGK_MEN.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K4_BGK_Mengen") = BGK_SUMME.ToString("###,###,##0.00")
                    GK_SUMME = CDec(Math.Round((SUM_EKT * iBSDec(BGK_ZEIT.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K4_BGK_Zeit") = GK_SUMME.ToString("###,###,##0.00")
                    EKT_BGK = CDec(Math.Round((SUM_EKT * iBSDec(BGK_UM.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K4_BGK_Umsatz") = EKT_BGK.ToString("###,###,##0.00")

                    KALK_ST_1 += SUM_EKT
                    KALK_GK_1 += SUM_BGK
                    KALK_BGK_1 += BGK_SUMME
                    KALK_GKS_1 += GK_SUMME
                    KALK_EB_1 += EKT_BGK

                ElseIf iBSStr(dtKABKOA.Rows(li).Item("NUMMER")).Trim = "5" Then ' KOSTENART #5    
                    ' Cost type 5 uses the same split, based on B1_K5_Summe_BGK.
                    rowKOPF("B6_K5_Bezeichnung") = iBSStr(dtKABKOA.Rows(li).Item("KBEZ")).Trim
                    SUM_EKT = iBSDec(rowKOPF("B1_K5_Summe_BGK"))
                    rowKOPF("B6_K5_BGK_Summe") = SUM_EKT.ToString("###,###,##0.00")
                    SUM_BGK = CDec(Math.Round((SUM_EKT * iBSDec(BGK_EIN.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K5_BGK_Einmalig") = SUM_BGK.ToString("###,###,##0.00")
                    BGK_SUMME = CDec(Math.Round((SUM_EKT * iBSDec(BGK_MEN.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K5_BGK_Mengen") = BGK_SUMME.ToString("###,###,##0.00")
                    GK_SUMME = CDec(Math.Round((SUM_EKT * iBSDec(BGK_ZEIT.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K5_BGK_Zeit") = GK_SUMME.ToString("###,###,##0.00")
                    EKT_BGK = CDec(Math.Round((SUM_EKT * iBSDec(BGK_UM.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K5_BGK_Umsatz") = EKT_BGK.ToString("###,###,##0.00")

                    KALK_ST_1 += SUM_EKT
                    KALK_GK_1 += SUM_BGK
                    KALK_BGK_1 += BGK_SUMME
                    KALK_GKS_1 += GK_SUMME
                    KALK_EB_1 += EKT_BGK

                ElseIf iBSStr(dtKABKOA.Rows(li).Item("NUMMER")).Trim = "6" Then ' KOSTENART #6    
                    ' Cost type 6 uses the same split, based on B1_K6_Summe_BGK.
                    rowKOPF("B6_K6_Bezeichnung") = iBSStr(dtKABKOA.Rows(li).Item("KBEZ")).Trim
                    SUM_EKT = iBSDec(rowKOPF("B1_K6_Summe_BGK"))
                    rowKOPF("B6_K6_BGK_Summe") = SUM_EKT.ToString("###,###,##0.00")
                    SUM_BGK = CDec(Math.Round((SUM_EKT * iBSDec(BGK_EIN.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K6_BGK_Einmalig") = SUM_BGK.ToString("###,###,##0.00")
                    BGK_SUMME = CDec(Math.Round((SUM_EKT * iBSDec(BGK_MEN.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K6_BGK_Mengen") = BGK_SUMME.ToString("###,###,##0.00")
                    GK_SUMME = CDec(Math.Round((SUM_EKT * iBSDec(BGK_ZEIT.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K6_BGK_Zeit") = GK_SUMME.ToString("###,###,##0.00")
                    EKT_BGK = CDec(Math.Round((SUM_EKT * iBSDec(BGK_UM.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K6_BGK_Umsatz") = EKT_BGK.ToString("###,###,##0.00")

                    KALK_ST_1 += SUM_EKT
                    KALK_GK_1 += SUM_BGK
                    KALK_BGK_1 += BGK_SUMME
                    KALK_GKS_1 += GK_SUMME
                    KALK_EB_1 += EKT_BGK

                ElseIf iBSStr(dtKABKOA.Rows(li).Item("NUMMER")).Trim = "7" Then ' KOSTENART #7    
                    ' Cost type 7 uses the same split, based on B1_K7_Summe_BGK.
                    rowKOPF("B6_K7_Bezeichnung") = iBSStr(dtKABKOA.Rows(li).Item("KBEZ")).Trim
                    SUM_EKT = iBSDec(rowKOPF("B1_K7_Summe_BGK"))
                    rowKOPF("B6_K7_BGK_Summe") = SUM_EKT.ToString("###,###,##0.00")
                    SUM_BGK = CDec(Math.Round((SUM_EKT * iBSDec(BGK_EIN.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K7_BGK_Einmalig") = SUM_BGK.ToString("###,###,##0.00")
                    BGK_SUMME = CDec(Math.Round((SUM_EKT * iBSDec(BGK_MEN.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K7_BGK_Mengen") = BGK_SUMME.ToString("###,###,##0.00")
                    GK_SUMME = CDec(Math.Round((SUM_EKT * iBSDec(BGK_ZEIT.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K7_BGK_Zeit") = GK_SUMME.ToString("###,###,##0.00")
                    EKT_BGK = CDec(Math.Round((SUM_EKT * iBSDec(BGK_UM.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K7_BGK_Umsatz") = EKT_BGK.ToString("###,###,##0.00")

                    KALK_ST_1 += SUM_EKT
                    KALK_GK_1 += SUM_BGK
                    KALK_BGK_1 += BGK_SUMME
                    KALK_GKS_1 += GK_SUMME
                    KALK_EB_1 += EKT_BGK

                ElseIf iBSStr(dtKABKOA.Rows(li).Item("NUMMER")).Trim = "8" Then ' KOSTENART #8    
                    ' Cost type 8 uses the same split, based on B1_K8_Summe_BGK.
                    rowKOPF("B6_K8_Bezeichnung") = iBSStr(dtKABKOA.Rows(li).Item("KBEZ")).Trim
                    SUM_EKT = iBSDec(rowKOPF("B1_K8_Summe_BGK"))
                    rowKOPF("B6_K8_BGK_Summe") = SUM_EKT.ToString("###,###,##0.00")
                    SUM_BGK = CDec(Math.Round((SUM_EKT * iBSDec(BGK_EIN.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K8_BGK_Einmalig") = SUM_BGK.ToString("###,###,##0.00")
                    BGK_SUMME = CDec(Math.Round((SUM_EKT * iBSDec(BGK_MEN.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K8_BGK_Mengen") = BGK_SUMME.ToString("###,###,##0.00")
                    GK_SUMME = CDec(Math.Round((SUM_EKT * iBSDec(BGK_ZEIT.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K8_BGK_Zeit") = GK_SUMME.ToString("###,###,##0.00")
                    EKT_BGK = CDec(Math.Round((SUM_EKT * iBSDec(BGK_UM.Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00"))
                    rowKOPF("B6_K8_BGK_Umsatz") = EKT_BGK.ToString("###,###,##0.00")

                    KALK_ST_1 += SUM_EKT
                    KALK_GK_1 += SUM_BGK
                    KALK_BGK_1 += BGK_SUMME
                    KALK_GKS_1 += GK_SUMME
                    KALK_EB_1 += EKT_BGK

                End If
            End If
        Next
        'Summenfeld schreiben:
        rowKOPF("B6_SU_BGK_Summe") = KALK_ST_1.ToString("###,###,##0.00")
        ' Whether the four parts add up to B6_SU_BGK_Summe depends on the four control
        ' percentages; the code does not check that they total 100.
        rowKOPF("B6_SU_BGK_Einmalig") = KALK_GK_1.ToString("###,###,##0.00")
        rowKOPF("B6_SU_BGK_Mengen") = KALK_BGK_1.ToString("###,###,##0.00")
        rowKOPF("B6_SU_BGK_Zeit") = KALK_GKS_1.ToString("###,###,##0.00")
        rowKOPF("B6_SU_BGK_Umsatz") = KALK_EB_1.ToString("###,###,##0.00")

        'Berechnung der Gemeinkosten mit Zuschlagssätzen GK = EKT Kostenarten
        KALK_GK_1 = 0
        ' B7 uses the same filter as B1 and B6. Its total uses KALK_GK_1, which is reset just
        ' before this loop.
        For li = 0 To dtKABKOA.Rows.Count - 1
            If iBSStr(dtKABKOA.Rows(li).Item("KA_SUM")).Trim = "" Then
                If iBSStr(dtKABKOA.Rows(li).Item("NUMMER")).Trim = "1" Then        'KOSTENART #1   

                    rowKOPF("B7_K1_Bezeichnung") = iBSStr(dtKABKOA.Rows(li).Item("KBEZ")).Trim
                    ' The combined rate is (BGK × AGK × WUG − 1) × 100. Example: 1.155 prints as
                    ' 15.50.
                    rowKOPF("B7_K1_Zuschlagssatz") = Math.Round((((iBSDec(dtKABKOA.Rows(li).Item("BGK")) * iBSDec(dtKABKOA.Rows(li).Item("AGK")) * iBSDec(dtKABKOA.Rows(li).Item("WUG"))) - 1) * 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    KOS_EKT = iBSDec(dtKABKOA.Rows(li).Item("KOS_U"))
                    ZUSCHLAGSSATZ = Math.Round((iBSDec(dtKABKOA.Rows(li).Item("BGK")) * iBSDec(dtKABKOA.Rows(li).Item("AGK")) * iBSDec(dtKABKOA.Rows(li).Item("WUG"))), 6, MidpointRounding.AwayFromZero)
                    If ZUSCHLAGSSATZ = 0 Then ZUSCHLAGSSATZ = 1
                    ' The same back-calculation as in B1. Example: 230 / 1.155 gives 199.13.
                    GK_EKT = Math.Round((iBSDec(dtKABKOA.Rows(li).Item("KOS_I")) / ZUSCHLAGSSATZ), 2, MidpointRounding.AwayFromZero)
                    ' Base for the surcharge. Example: 1000 + 199.13 = 1199.13.
                    SUM_EKT = KOS_EKT + GK_EKT
                    ' Example: 1199.13 × 0.155 = 185.86515 which rounds to 185.87.
                    SUM_BGK = Math.Round((SUM_EKT * (ZUSCHLAGSSATZ - 1)), 2, MidpointRounding.AwayFromZero)
                    rowKOPF("B7_K1_Summe") = SUM_BGK.ToString("###,###,##0.00")

                    KALK_GK_1 += SUM_BGK

                ElseIf iBSStr(dtKABKOA.Rows(li).Item("NUMMER")).Trim = "2" Then ' KOSTENART #2  

                    ' Cost type 2 uses the same surcharge computation as cost type 1.
                    rowKOPF("B7_K2_Bezeichnung") = iBSStr(dtKABKOA.Rows(li).Item("KBEZ")).Trim
                    rowKOPF("B7_K2_Zuschlagssatz") = Math.Round((((iBSDec(dtKABKOA.Rows(li).Item("BGK")) * iBSDec(dtKABKOA.Rows(li).Item("AGK")) * iBSDec(dtKABKOA.Rows(li).Item("WUG"))) - 1) * 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    KOS_EKT = iBSDec(dtKABKOA.Rows(li).Item("KOS_U"))
                    ZUSCHLAGSSATZ = Math.Round((iBSDec(dtKABKOA.Rows(li).Item("BGK")) * iBSDec(dtKABKOA.Rows(li).Item("AGK")) * iBSDec(dtKABKOA.Rows(li).Item("WUG"))), 6, MidpointRounding.AwayFromZero)
                    If ZUSCHLAGSSATZ = 0 Then ZUSCHLAGSSATZ = 1
                    GK_EKT = Math.Round((iBSDec(dtKABKOA.Rows(li).Item("KOS_I")) / ZUSCHLAGSSATZ), 2, MidpointRounding.AwayFromZero)
                    SUM_EKT = KOS_EKT + GK_EKT
                    SUM_BGK = Math.Round((SUM_EKT * (ZUSCHLAGSSATZ - 1)), 2, MidpointRounding.AwayFromZero)
                    rowKOPF("B7_K2_Summe") = SUM_BGK.ToString("###,###,##0.00")

                    KALK_GK_1 += SUM_BGK

                ElseIf iBSStr(dtKABKOA.Rows(li).Item("NUMMER")).Trim = "3" Then ' KOSTENART #3    

                    ' Cost type 3 uses the same surcharge computation as cost type 1.
                    rowKOPF("B7_K3_Bezeichnung") = iBSStr(dtKABKOA.Rows(li).Item("KBEZ")).Trim
                    rowKOPF("B7_K3_Zuschlagssatz") = Math.Round((((iBSDec(dtKABKOA.Rows(li).Item("BGK")) * iBSDec(dtKABKOA.Rows(li).Item("AGK")) * iBSDec(dtKABKOA.Rows(li).Item("WUG"))) - 1) * 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    KOS_EKT = iBSDec(dtKABKOA.Rows(li).Item("KOS_U"))
                    ZUSCHLAGSSATZ = Math.Round((iBSDec(dtKABKOA.Rows(li).Item("BGK")) * iBSDec(dtKABKOA.Rows(li).Item("AGK")) * iBSDec(dtKABKOA.Rows(li).Item("WUG"))), 6, MidpointRounding.AwayFromZero)
                    If ZUSCHLAGSSATZ = 0 Then ZUSCHLAGSSATZ = 1
                    GK_EKT = Math.Round((iBSDec(dtKABKOA.Rows(li).Item("KOS_I")) / ZUSCHLAGSSATZ), 2, MidpointRounding.AwayFromZero)
                    SUM_EKT = KOS_EKT + GK_EKT
                    SUM_BGK = Math.Round((SUM_EKT * (ZUSCHLAGSSATZ - 1)), 2, MidpointRounding.AwayFromZero)
                    rowKOPF("B7_K3_Summe") = SUM_BGK.ToString("###,###,##0.00")

                    KALK_GK_1 += SUM_BGK

                ElseIf iBSStr(dtKABKOA.Rows(li).Item("NUMMER")).Trim = "4" Then ' KOSTENART #4    

                    ' Cost type 4 uses the same surcharge computation as cost type 1.
                    rowKOPF("B7_K4_Bezeichnung") = iBSStr(dtKABKOA.Rows(li).Item("KBEZ")).Trim
                    rowKOPF("B7_K4_Zuschlagssatz") = Math.Round((((iBSDec(dtKABKOA.Rows(li).Item("BGK")) * iBSDec(dtKABKOA.Rows(li).Item("AGK")) * iBSDec(dtKABKOA.Rows(li).Item("WUG"))) - 1) * 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    KOS_EKT = iBSDec(dtKABKOA.Rows(li).Item("KOS_U"))
                    ZUSCHLAGSSATZ = Math.Round((iBSDec(dtKABKOA.Rows(li).Item("BGK")) * iBSDec(dtKABKOA.Rows(li).Item("AGK")) * iBSDec(dtKABKOA.Rows(li).Item("WUG"))), 6, MidpointRounding.AwayFromZero)
                    If ZUSCHLAGSSATZ = 0 Then ZUSCHLAGSSATZ = 1
                    GK_EKT = Math.Round((iBSDec(dtKABKOA.Rows(li).Item("KOS_I")) / ZUSCHLAGSSATZ), 2, MidpointRounding.AwayFromZero)
                    SUM_EKT = KOS_EKT + GK_EKT
                    SUM_BGK = Math.Round((SUM_EKT * (ZUSCHLAGSSATZ - 1)), 2, MidpointRounding.AwayFromZero)
                    rowKOPF("B7_K4_Summe") = SUM_BGK.ToString("###,###,##0.00")

                    KALK_GK_1 += SUM_BGK

                ElseIf iBSStr(dtKABKOA.Rows(li).Item("NUMMER")).Trim = "5" Then ' KOSTENART #5       

                    ' Cost type 5 uses the same surcharge computation as cost type 1.
                    rowKOPF("B7_K5_Bezeichnung") = iBSStr(dtKABKOA.Rows(li).Item("KBEZ")).Trim
                    rowKOPF("B7_K5_Zuschlagssatz") = Math.Round((((iBSDec(dtKABKOA.Rows(li).Item("BGK")) * iBSDec(dtKABKOA.Rows(li).Item("AGK")) * iBSDec(dtKABKOA.Rows(li).Item("WUG"))) - 1) * 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    KOS_EKT = iBSDec(dtKABKOA.Rows(li).Item("KOS_U"))
                    ZUSCHLAGSSATZ = Math.Round((iBSDec(dtKABKOA.Rows(li).Item("BGK")) * iBSDec(dtKABKOA.Rows(li).Item("AGK")) * iBSDec(dtKABKOA.Rows(li).Item("WUG"))), 6, MidpointRounding.AwayFromZero)
                    If ZUSCHLAGSSATZ = 0 Then ZUSCHLAGSSATZ = 1
                    GK_EKT = Math.Round((iBSDec(dtKABKOA.Rows(li).Item("KOS_I")) / ZUSCHLAGSSATZ), 2, MidpointRounding.AwayFromZero)
                    SUM_EKT = KOS_EKT + GK_EKT
                    SUM_BGK = Math.Round((SUM_EKT * (ZUSCHLAGSSATZ - 1)), 2, MidpointRounding.AwayFromZero)
                    rowKOPF("B7_K5_Summe") = SUM_BGK.ToString("###,###,##0.00")

                    KALK_GK_1 += SUM_BGK

                ElseIf iBSStr(dtKABKOA.Rows(li).Item("NUMMER")).Trim = "6" Then ' KOSTENART #6    

                    ' Cost type 6 uses the same surcharge computation as cost type 1.
                    rowKOPF("B7_K6_Bezeichnung") = iBSStr(dtKABKOA.Rows(li).Item("KBEZ")).Trim
                    rowKOPF("B7_K6_Zuschlagssatz") = Math.Round((((iBSDec(dtKABKOA.Rows(li).Item("BGK")) * iBSDec(dtKABKOA.Rows(li).Item("AGK")) * iBSDec(dtKABKOA.Rows(li).Item("WUG"))) - 1) * 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    KOS_EKT = iBSDec(dtKABKOA.Rows(li).Item("KOS_U"))
                    ZUSCHLAGSSATZ = Math.Round((iBSDec(dtKABKOA.Rows(li).Item("BGK")) * iBSDec(dtKABKOA.Rows(li).Item("AGK")) * iBSDec(dtKABKOA.Rows(li).Item("WUG"))), 6, MidpointRounding.AwayFromZero)
                    If ZUSCHLAGSSATZ = 0 Then ZUSCHLAGSSATZ = 1
                    GK_EKT = Math.Round((iBSDec(dtKABKOA.Rows(li).Item("KOS_I")) / ZUSCHLAGSSATZ), 2, MidpointRounding.AwayFromZero)
                    SUM_EKT = KOS_EKT + GK_EKT
                    SUM_BGK = Math.Round((SUM_EKT * (ZUSCHLAGSSATZ - 1)), 2, MidpointRounding.AwayFromZero)
                    rowKOPF("B7_K6_Summe") = SUM_BGK.ToString("###,###,##0.00")

                    KALK_GK_1 += SUM_BGK

                ElseIf iBSStr(dtKABKOA.Rows(li).Item("NUMMER")).Trim = "7" Then ' KOSTENART #7    

                    ' Cost type 7 uses the same surcharge computation as cost type 1.
                    rowKOPF("B7_K7_Bezeichnung") = iBSStr(dtKABKOA.Rows(li).Item("KBEZ")).Trim
                    rowKOPF("B7_K7_Zuschlagssatz") = Math.Round((((iBSDec(dtKABKOA.Rows(li).Item("BGK")) * iBSDec(dtKABKOA.Rows(li).Item("AGK")) * iBSDec(dtKABKOA.Rows(li).Item("WUG"))) - 1) * 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    KOS_EKT = iBSDec(dtKABKOA.Rows(li).Item("KOS_U"))
                    ZUSCHLAGSSATZ = Math.Round((iBSDec(dtKABKOA.Rows(li).Item("BGK")) * iBSDec(dtKABKOA.Rows(li).Item("AGK")) * iBSDec(dtKABKOA.Rows(li).Item("WUG"))), 6, MidpointRounding.AwayFromZero)
                    If ZUSCHLAGSSATZ = 0 Then ZUSCHLAGSSATZ = 1
                    GK_EKT = Math.Round((iBSDec(dtKABKOA.Rows(li).Item("KOS_I")) / ZUSCHLAGSSATZ), 2, MidpointRounding.AwayFromZero)
                    SUM_EKT = KOS_EKT + GK_EKT
                    SUM_BGK = Math.Round((SUM_EKT * (ZUSCHLAGSSATZ - 1)), 2, MidpointRounding.AwayFromZero)
                    rowKOPF("B7_K7_Summe") = SUM_BGK.ToString("###,###,##0.00")

                    KALK_GK_1 += SUM_BGK

                ElseIf iBSStr(dtKABKOA.Rows(li).Item("NUMMER")).Trim = "8" Then ' KOSTENART #8    

                    ' Cost type 8 uses the same surcharge computation as cost type 1.
                    rowKOPF("B7_K8_Bezeichnung") = iBSStr(dtKABKOA.Rows(li).Item("KBEZ")).Trim
                    rowKOPF("B7_K8_Zuschlagssatz") = Math.Round((((iBSDec(dtKABKOA.Rows(li).Item("BGK")) * iBSDec(dtKABKOA.Rows(li).Item("AGK")) * iBSDec(dtKABKOA.Rows(li).Item("WUG"))) - 1) * 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    KOS_EKT = iBSDec(dtKABKOA.Rows(li).Item("KOS_U"))
                    ZUSCHLAGSSATZ = Math.Round((iBSDec(dtKABKOA.Rows(li).Item("BGK")) * iBSDec(dtKABKOA.Rows(li).Item("AGK")) * iBSDec(dtKABKOA.Rows(li).Item("WUG"))), 6, MidpointRounding.AwayFromZero)
                    If ZUSCHLAGSSATZ = 0 Then ZUSCHLAGSSATZ = 1
                    GK_EKT = Math.Round((iBSDec(dtKABKOA.Rows(li).Item("KOS_I")) / ZUSCHLAGSSATZ), 2, MidpointRounding.AwayFromZero)
                    SUM_EKT = KOS_EKT + GK_EKT
                    SUM_BGK = Math.Round((SUM_EKT * (ZUSCHLAGSSATZ - 1)), 2, MidpointRounding.AwayFromZero)
                    rowKOPF("B7_K8_Summe") = SUM_BGK.ToString("###,###,##0.00")

                    KALK_GK_1 += SUM_BGK

                End If
            End If
        Next

        'Summenfeld schreiben:
        rowKOPF("B7_SU_Summe") = KALK_GK_1.ToString("###,###,##0.00")

        'add Kopfdaten-row
        Try
            ' Adding the header row here, before the DATEN row, satisfies the relation's
            ' constraint that a child row needs a matching parent.
            LLDRUCK.Tables("KOPF").Rows.Add(rowKOPF)
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myFehler As New Fehlermeldung(myST, ex, False, "")
            ' If the header row cannot be added, nothing is printed.
            Exit Sub
        End Try

        '
        'Verarbeitungsschleife Abbindung Daten - eine Zeile pro Tabelle - mit UniqueKey vom Kopfsatz der Liste!  21.03.2023
        '
        'add Daten-row       
        Dim rowDaten As DataRow
        ' One DATEN row is created per print. It is linked to the header through the same "Daten"
        ' key.
        rowDaten = LLDRUCK.Tables("DATEN").NewRow()
        rowDaten("Verbindung") = "Daten"
        ' The group value "B1" is the only content this row carries besides the key.
        rowDaten("Gruppe") = "B1"

        ' This add succeeds only because the KOPF row with Verbindung "Daten" already exists.
        LLDRUCK.Tables("DATEN").Rows.Add(rowDaten)

        Dim Dateiname As String = ""

        Try
            ' The initial PREVIEW is always replaced: CB_PDF takes precedence over CB_VOR, and
            ' with neither box checked the output goes straight to the printer.
            Dim ausgabeformat As GL.LLAufruf.CLSAusgabeFormat = GL.LLAufruf.CLSAusgabeFormat.PREVIEW
            '
            If CB_PDF.Checked = True Then
                'Durchführen des Druckes  als PDF
                ausgabeformat = GL.LLAufruf.CLSAusgabeFormat.PDF
            ElseIf CB_VOR.Checked = True Then
                'Vorschau auf dem Monitor
                ausgabeformat = GL.LLAufruf.CLSAusgabeFormat.PREVIEW_MODAL
            Else
                'Durchführen des Druckes mit dem Drucker
                ausgabeformat = GL.LLAufruf.CLSAusgabeFormat.DIRECT_PRINT
            End If

            'globale Module-Pfadvariable für LL Vorlagen -> nur LL-Vorlagen!
            iBSVariable.GLDLLVar.PfadLLVorlagen = BAR_Global.DRUCKVORLAGEN
            ' Template file path: the template folder, the name from DD_DV and the ".LST"
            ' extension.
            Dim dateivorlage As String = BAR_Global.DRUCKVORLAGEN & "\" & DruckVorlage & ".LST"

            ' The local temporary file is used when either no project folder is set or CB_BA is
            ' unchecked. Only when both hold does the file go into the project folder.
            If BAUAKTE_PROJEKT = "" Or CB_BA.Checked = False Then
                '
                'Dokumente nur in local - nicht in Bauakte speichern
                '
                Dateiname = BAR_Global.TMPDIR & "KAL601_" & AppVar.BENUTZER & ".PDF"
                ' The temporary PDF has a fixed name per user, so an earlier copy is deleted
                ' before it is written again.
                If System.IO.File.Exists(Dateiname) = True Then
                    Try
                        System.IO.File.Delete(Dateiname)
                    Catch ex As Exception
                        'Testen, ob Reader noch aktiv ist
                        For Each proc As Process In Process.GetProcesses()
                            ' A failed delete is taken to mean the file is still open. Only
                            ' processes with a visible main window whose name contains the checked
                            ' text are considered.
                            If proc.MainWindowHandle <> IntPtr.Zero Then
                                If proc.ProcessName.ToLower.IndexOf("acrord32") >= 0 Then
                                    ' Fills the text items T0 to T5 and the button items B0 to B5
                                    ' of ASKText before ASK shows it. DollarStatus is zeroed
                                    ' first, so no earlier result is read.
                                    ASKText = ""
                                    PutItemID(ASKText, "T0", "Eine Anzeige dieser Liste ist momentan noch aktiv, kann jetzt aber beendet werden!")
                                    PutItemID(ASKText, "T1", "")
                                    PutItemID(ASKText, "T2", "")
                                    PutItemID(ASKText, "T3", "")
                                    PutItemID(ASKText, "T4", "")
                                    PutItemID(ASKText, "T5", "")
                                    PutItemID(ASKText, "B0", "OK, Anzeige beenden")
                                    PutItemID(ASKText, "B1", "Abbruch")
                                    PutItemID(ASKText, "B2", "")
                                    PutItemID(ASKText, "B3", "")
                                    PutItemID(ASKText, "B4", "")
                                    PutItemID(ASKText, "B5", "")
                                    PutItemID(ASKText, "BI", "?")
                                    DollarStatus = 0
                                    ASK()
                                    If DollarStatus = 1 Then
                                        ' On DollarStatus 1 the process is killed, then the method
                                        ' waits 500 ms so the file handle can be released before
                                        ' the second delete.
                                        proc.Kill()
                                        Threading.Thread.Sleep(500)
                                        Exit For
                                    Else
                                        ' Any other answer cancels the whole print.
                                        Exit Sub
                                    End If
                                End If
                            End If
                        Next
                    End Try

                    Try
                        ' Second delete attempt. If the file is still locked, a message is shown
                        ' and the print is cancelled.
                        System.IO.File.Delete(Dateiname)
                    Catch ex As Exception
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Anzeige der Liste ist immer noch aktiv, Abbruch!")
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
                        Exit Sub
                    End Try
                End If

            Else
                '
                'Dokumente in Bauakte im PDF-Format speichern
                '
                Dim i_1 As Integer = 0
                ' Each date part is turned into text and padded to two digits. Example: month 3
                ' becomes "03" and minute 7 becomes "07".
                Dim monat As String = Date.Now.Month
                i_1 = monat.Length
                If i_1 = 1 Then
                    monat = 0 & monat
                End If
                Dim tag As String = Date.Now.Day
                i_1 = tag.Length
                If i_1 = 1 Then
                    tag = 0 & tag
                End If
                Dim stunde As String = Date.Now.Hour
                i_1 = stunde.Length
                If i_1 = 1 Then
                    stunde = 0 & stunde
                End If
                Dim minute As String = Date.Now.Minute
                i_1 = minute.Length
                If i_1 = 1 Then
                    minute = 0 & minute
                End If
                Dim sekunde As String = Date.Now.Second
                i_1 = sekunde.Length
                If i_1 = 1 Then
                    sekunde = 0 & sekunde
                End If

                ' The timestamp has the form year_MM_dd__HH_mm_ss. Each part comes from a separate
                ' read of Date.Now.
                Dim Original_File As String = Date.Now.Year & "_" & monat & "_" & tag & "__" & stunde & "_" & minute & "_" & sekunde
                ' The project-folder name is the timestamp, "_Zuschlagsfaktoren_" and the user in
                ' brackets. No extension is added here; the name is passed to Starten as it is.
                Dateiname = BAUAKTE_PROJEKT & "\" & Original_File & "_Zuschlagsfaktoren_[" & AppVar.BENUTZER & "]"
                ' Creates the project folder when it is missing, so writing the file does not fail
                ' on a missing directory.
                If Not System.IO.Directory.Exists(BAUAKTE_PROJEKT) Then
                    System.IO.Directory.CreateDirectory(BAUAKTE_PROJEKT)
                End If

            End If

            ' Wait cursor, status text and Refresh make sure the form is repainted before the
            ' potentially long handover to the report engine.
            Cursor.Current = Cursors.WaitCursor
            iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
            Me.Refresh()

            ' In designer mode the template is opened for editing and nothing is printed, even
            ' though the data was fully prepared.
            If LLDesignerAufrufen = True Then
                L_LLDESIGNER("", dateivorlage)
                Exit Sub
            End If
            iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
            Me.Refresh()

            ' Starten receives the licence info, the user, the template, the filled LLDRUCK with
            ' KOPF as master table, the list project type, the master mode, the output format and
            ' the target file name.
            Dim myLL As New GL.LLAufruf()
            ' A False result shows an error dialog that names the target file in T2.
            If myLL.Starten(iBSVariable.GLDLLVar.LL_LicensingInfo, iBSVariable.GLDLLVar.Benutzer, dateivorlage, LLDRUCK, "KOPF", LlProject.List, CType(1, LlAutoMasterMode), ausgabeformat, Dateiname) = False Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Erzeugen der Druckdatei (Vorhandensein des Verzeichnisses?/Dateizugriff?/Berechtigung?)")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", Dateiname)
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
            End If

        Catch ex As Exception
            ' Any other failure during output is reported through Fehlermeldung, and the method
            ' then ends normally.
            Dim myST As New StackTrace
            Dim myFehler As New Fehlermeldung(myST, ex, False, "")
        End Try

    End Sub

End Class
