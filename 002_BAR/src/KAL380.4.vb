' Prepares the empty data structures that a template-driven print run is filled into. L_DEF_TAB
' replaces the class-level tables dtRKOPF, dtRPOSI and dtBESU and the DataSet LLDRUCK with new
' instances, so every call starts from a fresh, row-free schema. The header and position tables
' are defined and placed into LLDRUCK. LLDRUCK is named after and tagged with the template chosen
' in DD_DV. Other members of the partial class can then add rows to these tables and hand LLDRUCK
' on. BESU is built with its columns but is not put into LLDRUCK here.
#Region "Options and Imports"

Option Explicit On

Imports infra = Infragistics
Imports Aloaha_ZUGFeRD
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Documents.Excel
Imports Infragistics.Win
Imports System.Security.Cryptography
Imports VS
Imports Infragistics.Documents.Report.Document
Imports VS.DB
Imports VS.DB.SQL
Imports Infragistics.Win.CalcEngine
Imports Infragistics.Win.FormattedLinkLabel
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinToolbars
Imports CYLARIA.ENTW
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBS.form
Imports CYLARIA.ENTW.iBS.iBSIFormular
Imports VS.GL
Imports VS.GL.DATA
Imports VS.GL.Globals
Imports VS.GL.PRM
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports VS.Allgemeine_Prozeduren
#End Region ' Options and Imports


Partial Public Class KAL380
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Listlabel Datentable"
    ''' <summary>
    ''' Builds the schema only and adds no rows. Each call discards whatever the three tables and
    ''' the DataSet held before. Code that fills them must therefore run after this method, and must
    ''' not keep references to the old instances.
    ''' </summary>
    Private Sub L_DEF_TAB()
        ' The string passed to each DataTable constructor becomes its TableName. That name, not
        ' the variable name, is what LLDataMember below must match. The position table is named
        ' "POSITION", not "RPOSI".
        dtRKOPF = New DataTable("RKOPF")
        dtRPOSI = New DataTable("POSITION")
        dtBESU = New DataTable("BESU")

        ' BESU gets three string columns and nothing else in this method. Unlike the other two
        ' tables, it is not added to LLDRUCK.
        dtBESU.Columns.Add("BN", GetType(System.String))
        dtBESU.Columns.Add("BT", GetType(System.String))
        dtBESU.Columns.Add("BS", GetType(System.String))
        ' Splits the selected DD_DV value at the literal "-->". Only the part before it is used.
        ' For "Rechnung_A-->Standardrechnung", tmp(0) is "Rechnung_A". A value without "-->"
        ' yields a one-element array holding the whole string. This runs before the Try, so an
        ' exception here goes to the caller rather than to the handler below.
        Dim tmp() As String = Me.DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
        Try
            ' The DataSet name is the template name plus ".Druck". For the example above, that
            ' gives "Rechnung_A.Druck".
            LLDRUCK = New DataSet(tmp(0) & ".Druck")
            ' ExtendedProperties is a plain key/value table on the DataSet. These four entries are
            ' carried with LLDRUCK so that whatever consumes it can read the template and print
            ' settings. Adding a key that already exists would throw, but the DataSet is new, so
            ' each key is added once.
            LLDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", tmp(0))
            LLDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List")
            LLDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables")
            ' "RKOPF" equals the TableName given to dtRKOPF. Renaming that table without changing
            ' this value would leave the entry pointing at no table in LLDRUCK.
            LLDRUCK.ExtendedProperties.Add("LLDataMember", "RKOPF")


            ' The first three columns form the invoice key and repeat with the same names in the
            ' position table. No DataRelation is created between the two tables here. Any link
            ' between header and position rows rests on equal values in these columns.
            dtRKOPF.Columns.Add("Rechnungsnummer.Verteiler", GetType(System.String))
            dtRKOPF.Columns.Add("Rechnungsnummer", GetType(System.String))
            dtRKOPF.Columns.Add("Verteiler", GetType(System.Int32))
            dtRKOPF.Columns.Add("Druckvorlage", GetType(System.String))
            dtRKOPF.Columns.Add("Verteiler_Drucker", GetType(System.String))


            ' Sender, bank, customer, site and project fields are all typed as String, except
            ' Absender_Firmennummer. Callers must supply formatted text, not numbers, for them.
            dtRKOPF.Columns.Add("Absender_Komplett", GetType(System.String))
            dtRKOPF.Columns.Add("Absender_Kurzname", GetType(System.String))
            dtRKOPF.Columns.Add("Absender_Name_1", GetType(System.String))
            dtRKOPF.Columns.Add("Absender_Name_2", GetType(System.String))
            dtRKOPF.Columns.Add("Absender_Strasse", GetType(System.String))
            dtRKOPF.Columns.Add("Absender_LKZ", GetType(System.String))
            dtRKOPF.Columns.Add("Absender_PLZ", GetType(System.String))
            dtRKOPF.Columns.Add("Absender_ORT", GetType(System.String))
            dtRKOPF.Columns.Add("Absender_Firmennummer", GetType(System.Int32))
            dtRKOPF.Columns.Add("Absender_Glaeubiger_ID", GetType(System.String))
            dtRKOPF.Columns.Add("Absender_Steuernummer", GetType(System.String))
            dtRKOPF.Columns.Add("Empfängerbank_Bezeichnung", GetType(System.String))
            dtRKOPF.Columns.Add("Empfängerbank_Ort", GetType(System.String))
            dtRKOPF.Columns.Add("Empfängerbank_IBAN", GetType(System.String))
            dtRKOPF.Columns.Add("Empfängerbank_SWIFT", GetType(System.String))

            dtRKOPF.Columns.Add("Benutzer", GetType(System.String))
            dtRKOPF.Columns.Add("KZ", GetType(System.String))
            dtRKOPF.Columns.Add("Typ", GetType(System.String))
            dtRKOPF.Columns.Add("Rechnungsart", GetType(System.String))
            dtRKOPF.Columns.Add("Rechnungsart_Text", GetType(System.String))
            dtRKOPF.Columns.Add("Rechnungsart_Art", GetType(System.String))
            dtRKOPF.Columns.Add("Rechnungsart+Rechnungsnummer", GetType(System.String))
            dtRKOPF.Columns.Add("Rechnungsart_Drucktext", GetType(System.String))
            dtRKOPF.Columns.Add("AZ_Nummer", GetType(System.String))
            ' Only the two Druck_ dates are DateTime. Auftrag_Vom and the Bauzeit columns further
            ' down are String, so they hold whatever text the filler puts in.
            dtRKOPF.Columns.Add("Druck_Datum", GetType(System.DateTime))
            dtRKOPF.Columns.Add("Druck_Leistungsdatum", GetType(System.DateTime))
            dtRKOPF.Columns.Add("Unser_Zeichen", GetType(System.String))
            dtRKOPF.Columns.Add("Belegkreis_Name", GetType(System.String))
            dtRKOPF.Columns.Add("Belegkreis_Bkr", GetType(System.String))
            dtRKOPF.Columns.Add("Belegkreis_Jahr", GetType(System.String))

            dtRKOPF.Columns.Add("Pfadname_Briefbogen", GetType(System.String))
            dtRKOPF.Columns.Add("Briefbogen_Pfadname", GetType(System.String))

            dtRKOPF.Columns.Add("AG_Adresse", GetType(System.String))
            dtRKOPF.Columns.Add("AG_Anrede", GetType(System.String))
            dtRKOPF.Columns.Add("AG_Name1", GetType(System.String))
            dtRKOPF.Columns.Add("AG_Name2", GetType(System.String))
            dtRKOPF.Columns.Add("AG_Name3", GetType(System.String))
            dtRKOPF.Columns.Add("AG_Name4", GetType(System.String))
            dtRKOPF.Columns.Add("AG_STR", GetType(System.String))
            dtRKOPF.Columns.Add("AG_LKZ", GetType(System.String))
            dtRKOPF.Columns.Add("AG_PLZ", GetType(System.String))
            dtRKOPF.Columns.Add("AG_ORT", GetType(System.String))
            dtRKOPF.Columns.Add("AG_Mail", GetType(System.String))
            dtRKOPF.Columns.Add("AG_Telefon", GetType(System.String))
            dtRKOPF.Columns.Add("AG_Fax", GetType(System.String))
            dtRKOPF.Columns.Add("AG_Kundennummer", GetType(System.String))
            dtRKOPF.Columns.Add("AG_Mandatsreferenz", GetType(System.String))
            dtRKOPF.Columns.Add("PL_Adresse", GetType(System.String))
            dtRKOPF.Columns.Add("PL_Anrede", GetType(System.String))
            dtRKOPF.Columns.Add("PL_Name1", GetType(System.String))
            dtRKOPF.Columns.Add("PL_Name2", GetType(System.String))
            dtRKOPF.Columns.Add("PL_Name3", GetType(System.String))
            dtRKOPF.Columns.Add("PL_Name4", GetType(System.String))
            dtRKOPF.Columns.Add("PL_STR", GetType(System.String))
            dtRKOPF.Columns.Add("PL_LKZ", GetType(System.String))
            dtRKOPF.Columns.Add("PL_PLZ", GetType(System.String))
            dtRKOPF.Columns.Add("PL_ORT", GetType(System.String))
            dtRKOPF.Columns.Add("Projektnummer", GetType(System.String))
            dtRKOPF.Columns.Add("Projekt_Kubez1", GetType(System.String))
            dtRKOPF.Columns.Add("Projekt_Kubez2", GetType(System.String))
            dtRKOPF.Columns.Add("Projekt_Kubez3", GetType(System.String))
            dtRKOPF.Columns.Add("Kostenstelle", GetType(System.String))
            dtRKOPF.Columns.Add("Auftragsdaten_Text_1", GetType(System.String))
            dtRKOPF.Columns.Add("Auftragsdaten_Text_2", GetType(System.String))
            dtRKOPF.Columns.Add("Auftragsdaten_Text_3", GetType(System.String))
            dtRKOPF.Columns.Add("Vertrag_Nummer", GetType(System.String))
            dtRKOPF.Columns.Add("Auftrag_Vom", GetType(System.String))
            dtRKOPF.Columns.Add("Bauzeit_Von", GetType(System.String))
            dtRKOPF.Columns.Add("Bauzeit_Bis", GetType(System.String))


            dtRKOPF.Columns.Add("Kostenstellenbezeichnung", GetType(System.String))
            dtRKOPF.Columns.Add("Sachkonto", GetType(System.String))

            dtRKOPF.Columns.Add("Sachbearbeiter", GetType(System.String))

            ' DataTable column names may contain spaces and symbols. "Betrefftext 1" and
            ' "Rechnungsart+Rechnungsnummer" are valid names and must be matched exactly,
            ' including the space or plus sign.
            dtRKOPF.Columns.Add("Betrefftext 1", GetType(System.String))
            dtRKOPF.Columns.Add("Betrefftext 1 RTF", GetType(System.String))
            dtRKOPF.Columns.Add("Betrefftext 2", GetType(System.String))
            dtRKOPF.Columns.Add("Betrefftext 3", GetType(System.String))
            dtRKOPF.Columns.Add("Betrefftext 4", GetType(System.String))
            dtRKOPF.Columns.Add("Betrefftext 5", GetType(System.String))
            dtRKOPF.Columns.Add("Betrefftext 6", GetType(System.String))
            dtRKOPF.Columns.Add("Betrefftext 7", GetType(System.String))
            dtRKOPF.Columns.Add("Betrefftext 8", GetType(System.String))

            ' The two Paragraf flags are Boolean and each has a separate text column. A consumer
            ' can test the flag and print the matching text.
            dtRKOPF.Columns.Add("Paragraf 13", GetType(System.Boolean))
            dtRKOPF.Columns.Add("Paragraf 14", GetType(System.Boolean))
            dtRKOPF.Columns.Add("Paragraf 13 Text", GetType(System.String))
            dtRKOPF.Columns.Add("Paragraf 14 Text", GetType(System.String))


            ' MWST is kept twice: once as a Decimal value and once as a pre-formatted string in
            ' MWST_Druckaufbereitet.
            dtRKOPF.Columns.Add("MWST", GetType(System.Decimal))
            dtRKOPF.Columns.Add("MWST_Druckaufbereitet", GetType(System.String))
            dtRKOPF.Columns.Add("Zahlungsbedingung", GetType(System.String))
            ' The three payment-term day counts and their due dates are strings, not numbers or
            ' DateTime values.
            dtRKOPF.Columns.Add("Zahlungsbedingung_Tage1", GetType(System.String))
            dtRKOPF.Columns.Add("Zahlungsbedingung_Tage2", GetType(System.String))
            dtRKOPF.Columns.Add("Zahlungsbedingung_Tage3", GetType(System.String))
            dtRKOPF.Columns.Add("Zahlungsbedingung_Tage1_Datum", GetType(System.String))
            dtRKOPF.Columns.Add("Zahlungsbedingung_Tage2_Datum", GetType(System.String))
            dtRKOPF.Columns.Add("Zahlungsbedingung_Tage3_Datum", GetType(System.String))

            dtRKOPF.Columns.Add("Barcode", GetType(System.String))

            dtRKOPF.Columns.Add("Kostenträger", GetType(System.String))
            dtRKOPF.Columns.Add("Gewerkenummer", GetType(System.String))

            dtRKOPF.Columns.Add("Ansprechpartner_Name", GetType(System.String))
            dtRKOPF.Columns.Add("Ansprechpartner_Telefon", GetType(System.String))
            dtRKOPF.Columns.Add("Ansprechpartner_Mail", GetType(System.String))
            dtRKOPF.Columns.Add("Ansprechpartner_Telefax", GetType(System.String))

            dtRKOPF.Columns.Add("Kürzel_WE", GetType(System.String))
            dtRKOPF.Columns.Add("Mailadresse", GetType(System.String))


            dtRKOPF.Columns.Add("Bauleiter_Name", GetType(System.String))
            dtRKOPF.Columns.Add("Bauleiter_Telefon", GetType(System.String))
            dtRKOPF.Columns.Add("Bauleiter_Mail", GetType(System.String))
            dtRKOPF.Columns.Add("Bauleiter_Fax", GetType(System.String))
            dtRKOPF.Columns.Add("KZ_Bauleiter", GetType(System.String))

            dtRKOPF.Columns.Add("Anlage", GetType(System.String))

            ' The columns prefixed 399_ are all strings. This includes the net, VAT and gross
            ' request amounts, which are stored as already formatted text.
            dtRKOPF.Columns.Add("399_Leistungsbeschreibung", GetType(System.String))

            dtRKOPF.Columns.Add("399_Bruttoabzug_Vorhanden", GetType(System.String))
            dtRKOPF.Columns.Add("399_Anforderung_Netto", GetType(System.String))
            dtRKOPF.Columns.Add("399_Anforderung_Mwst", GetType(System.String))
            dtRKOPF.Columns.Add("399_Anforderung_Brutto", GetType(System.String))

            dtRKOPF.Columns.Add("399_Leistungsbeschreibung_P13", GetType(System.String))
            dtRKOPF.Columns.Add("399_Leistungsbeschreibung_P14", GetType(System.String))
            dtRKOPF.Columns.Add("399_Leistungsbeschreibung_Ende", GetType(System.String))

            ' Adding the table after its columns are defined means LLDRUCK receives the finished
            ' header schema. A DataTable can belong to only one DataSet, which holds because
            ' dtRKOPF was created new above.
            LLDRUCK.Tables.Add(dtRKOPF)


            ' The key columns repeat the header's names and types, so header and position rows can
            ' be matched on equal values.
            dtRPOSI.Columns.Add("Rechnungsnummer.Verteiler", GetType(System.String))
            dtRPOSI.Columns.Add("Rechnungsnummer", GetType(System.String))
            dtRPOSI.Columns.Add("Verteiler", GetType(System.Int32))
            dtRPOSI.Columns.Add("GRUPPE", GetType(System.String))
            dtRPOSI.Columns.Add("KZ", GetType(System.String))
            dtRPOSI.Columns.Add("Leistungsbeschreibung", GetType(System.String))
            dtRPOSI.Columns.Add("Lieferdatum", GetType(System.DateTime))
            dtRPOSI.Columns.Add("Lieferdatum_Alternativ", GetType(System.String))
            dtRPOSI.Columns.Add("Berichtsnummer", GetType(System.String))
            dtRPOSI.Columns.Add("Artikelnummer", GetType(System.String))
            dtRPOSI.Columns.Add("Menge", GetType(System.Decimal))
            dtRPOSI.Columns.Add("Mengeneinheit", GetType(System.String))

            ' EP, GP, Prozent and Neue_Zwischensumme are Decimal and can hold calculated amounts
            ' directly.
            dtRPOSI.Columns.Add("EP", GetType(System.Decimal))
            dtRPOSI.Columns.Add("GP", GetType(System.Decimal))
            dtRPOSI.Columns.Add("Prozent", GetType(System.Decimal))
            dtRPOSI.Columns.Add("Neue_Zwischensumme", GetType(System.Decimal))
            ' Kostenstelle and Kostenträger are Int32 here but String in the header table. The
            ' same name therefore has a different type in the two tables.
            dtRPOSI.Columns.Add("Erlöskonto", GetType(System.Int32))
            dtRPOSI.Columns.Add("Kostenstelle", GetType(System.Int32))
            dtRPOSI.Columns.Add("Kostenträger", GetType(System.Int32))
            dtRPOSI.Columns.Add("MWST", GetType(System.Decimal))

            ' The Skonto columns are strings and hold formatted values, not Decimals.
            dtRPOSI.Columns.Add("Skonto_Datum", GetType(System.String))
            dtRPOSI.Columns.Add("Skonto_Prozent", GetType(System.String))
            dtRPOSI.Columns.Add("Skonto_Betrag", GetType(System.String))
            dtRPOSI.Columns.Add("Skonto_Brutto", GetType(System.String))

            ' Each Bruttoabzug amount exists as a String column here and again as a Decimal with
            ' the suffix _Dez below. A filler that sets one form does not automatically set the
            ' other.
            dtRPOSI.Columns.Add("Bruttoabzug_Brutto", GetType(System.String))
            dtRPOSI.Columns.Add("Bruttoabzug_Mwst", GetType(System.String))
            dtRPOSI.Columns.Add("Bruttoabzug_Mwst_Prozent", GetType(System.String))
            dtRPOSI.Columns.Add("Bruttoabzug_Netto", GetType(System.String))
            dtRPOSI.Columns.Add("Bruttoabzug_Anforderung", GetType(System.String))
            dtRPOSI.Columns.Add("Bruttoabzug_Vorhanden", GetType(System.String))
            dtRPOSI.Columns.Add("Bruttoabzug_Text", GetType(System.String))
            dtRPOSI.Columns.Add("Bruttoabzug_Mwst_Dez", GetType(System.Decimal))
            dtRPOSI.Columns.Add("Bruttoabzug_Netto_Dez", GetType(System.Decimal))
            dtRPOSI.Columns.Add("Bruttoabzug_Brutto_Dez", GetType(System.Decimal))
            dtRPOSI.Columns.Add("Bruttoabzug_Anforderung_Dez", GetType(System.Decimal))


            dtRPOSI.Columns.Add("Bericht_Nummer", GetType(System.String))
            dtRPOSI.Columns.Add("Bericht_Text", GetType(System.String))
            dtRPOSI.Columns.Add("Bericht_Summe", GetType(System.String))
            dtRPOSI.Columns.Add("Leistungsstand", GetType(System.String))


            ' The request amounts in the positions are String, like their 399_ counterparts in the
            ' header.
            dtRPOSI.Columns.Add("Anforderung_Netto", GetType(System.String))
            dtRPOSI.Columns.Add("Anforderung_Mwst", GetType(System.String))
            dtRPOSI.Columns.Add("Anforderung_Brutto", GetType(System.String))

            dtRPOSI.Columns.Add("Summe_ohne_UST", GetType(System.String))


            ' After this line LLDRUCK contains exactly two tables, RKOPF and POSITION, in that
            ' order.
            LLDRUCK.Tables.Add(dtRPOSI)

        Catch ex As Exception
            ' Any exception inside the Try, such as a duplicate column name, ends the method
            ' early. That can leave LLDRUCK with only some of its tables. The exception is passed
            ' with the current stack trace to GL.Fehlermeldung and is not rethrown.
            Dim st As New StackTrace()
            Dim Fehlermeldung As New GL.Fehlermeldung(st, ex, False, "")

        End Try
    End Sub

#End Region ' Listlabel Datentable


End Class
