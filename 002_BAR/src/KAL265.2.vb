' Builds the empty schema of the header table used for printing and wraps it in a new print
' DataSet whose name and report settings come from the entry currently chosen in DD_DV. L_DEF_TAB
' replaces both the dtKOPF and LLDRUCK fields on every call, so code that fills or prints them
' must run after it and read the fields again rather than keep older references. Only columns are
' defined here; no rows are added.
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.DataSource
Imports System.Data.SqlClient
Imports Infragistics.Win

Partial Friend Class KAL265
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Legt Tabellen fest"

    ''' <summary>
    ''' Any exception inside the Try is reported and not rethrown, so the caller gets no signal.
    ''' After such a failure dtKOPF may hold only some of its columns and may not yet belong to
    ''' LLDRUCK.
    ''' </summary>
    Private Sub L_DEF_TAB()
        ' Created before the Try, so dtKOPF is replaced even when the rest of the method fails.
        dtKOPF = New DataTable("KOPF")
        ' Splits on the literal "-->" and uses only the first part. For example, "ABC-->Text"
        ' gives "ABC", and a value without the separator is used whole. This line is outside the
        ' Try, so an exception from reading or splitting the value reaches the caller.
        Dim varTemp() As String = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
        Try
            ' The DataSet name is that first part plus ".Druck", so "ABC" gives "ABC.Druck".
            LLDRUCK = New DataSet(String.Concat(varTemp(0), ".Druck"))
            ' The four extended properties travel with the DataSet to whatever consumes it.
            ' LLDataMember names "KOPF", which matches the table name given to dtKOPF above, and
            ' the template key reuses the same first part of the selection. Because LLDRUCK was
            ' just created, these Add calls cannot meet an existing key.
            LLDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", varTemp(0))
            LLDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List")
            LLDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables")
            LLDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF")
            ' Column names are the keys by which the header values are filled and printed, so
            ' renaming or retyping a column changes how those values are found. DataColumn names
            ' may contain spaces, colons and umlauts, as several below do.
            dtKOPF.Columns.Add("Verbindung", GetType(System.String))
            dtKOPF.Columns.Add("Bezeichnung", GetType(System.String))
            ' Datumzeit holds the full DateTime. Datum and Uhrzeit below are plain strings, so
            ' their format is set by whoever fills the row.
            dtKOPF.Columns.Add("Datumzeit", GetType(System.DateTime))
            dtKOPF.Columns.Add("Firma", GetType(System.Decimal))
            dtKOPF.Columns.Add("Firma_Bezeichnung", GetType(System.String))
            dtKOPF.Columns.Add("Datum", GetType(System.String))
            dtKOPF.Columns.Add("Uhrzeit", GetType(System.String))
            dtKOPF.Columns.Add("Benutzer_kurz", GetType(System.String))
            dtKOPF.Columns.Add("Benutzer", GetType(System.String))
            dtKOPF.Columns.Add("Anwendungs_Name", GetType(System.String))
            dtKOPF.Columns.Add("Anwendungs_Release", GetType(System.String))
            dtKOPF.Columns.Add("Anwendungs_Copyright", GetType(System.String))
            dtKOPF.Columns.Add("Programm_Name", GetType(System.String))
            dtKOPF.Columns.Add("Formular", GetType(System.String))
            dtKOPF.Columns.Add("Verteiler_Drucker", GetType(System.String))
            dtKOPF.Columns.Add("Projektnummer", GetType(System.String))
            dtKOPF.Columns.Add("Projektkurzbezeichnis_1", GetType(System.String))
            dtKOPF.Columns.Add("Projektkurzbezeichnis_2", GetType(System.String))
            dtKOPF.Columns.Add("Projektkurzbezeichnis_3", GetType(System.String))
            dtKOPF.Columns.Add("AG Name 1", GetType(System.String))
            dtKOPF.Columns.Add("EFB:Vergabenummer", GetType(System.String))
            dtKOPF.Columns.Add("EFB:Erläuterung", GetType(System.String))
            ' Each cost group (Lohn, Stoff, Gerät, Sonst, Sub__) gets its own Decimal columns
            ' ending in _Pro, with _2017 variants beside the unsuffixed ones. Lohn also carries
            ' _Eur columns and further rate columns.
            dtKOPF.Columns.Add("Lohn:Mittellohn Netto", GetType(System.Decimal))
            dtKOPF.Columns.Add("Lohn:Sozialkostenanteil_Pro", GetType(System.Decimal))
            dtKOPF.Columns.Add("Lohn:Sozialkostenanteil_Eur", GetType(System.Decimal))
            dtKOPF.Columns.Add("Lohn:Lohnnebenkostenanteil_Pro", GetType(System.Decimal))
            dtKOPF.Columns.Add("Lohn:Lohnnebenkostenanteil_Eur", GetType(System.Decimal))
            dtKOPF.Columns.Add("Lohn:Kalkulationslohn_KL", GetType(System.Decimal))
            dtKOPF.Columns.Add("Lohn:ZuschlagAufKalkulationslohn_KL_Pro", GetType(System.Decimal))
            dtKOPF.Columns.Add("Lohn:ZuschlagAufKalkulationslohn_KL_Eur", GetType(System.Decimal))
            dtKOPF.Columns.Add("Lohn:Verrechnungslohn_VL", GetType(System.Decimal))
            dtKOPF.Columns.Add("Lohn:BGK_Pro", GetType(System.Decimal))
            dtKOPF.Columns.Add("Lohn:AGK_Pro", GetType(System.Decimal))
            dtKOPF.Columns.Add("Lohn:WUG_Pro", GetType(System.Decimal))
            dtKOPF.Columns.Add("Lohn:GES_Pro", GetType(System.Decimal))
            dtKOPF.Columns.Add("Lohn:WUG_Pro_2017", GetType(System.Decimal))
            dtKOPF.Columns.Add("Lohn:BWA_Pro_2017", GetType(System.Decimal))
            dtKOPF.Columns.Add("Lohn:LWA_Pro_2017", GetType(System.Decimal))
            dtKOPF.Columns.Add("Stoff:BGK_Pro", GetType(System.Decimal))
            dtKOPF.Columns.Add("Stoff:AGK_Pro", GetType(System.Decimal))
            dtKOPF.Columns.Add("Stoff:WUG_Pro", GetType(System.Decimal))
            dtKOPF.Columns.Add("Stoff:WGB_Pro", GetType(System.Decimal))
            dtKOPF.Columns.Add("Stoff:WGL_Pro", GetType(System.Decimal))
            dtKOPF.Columns.Add("Stoff:GES_Pro", GetType(System.Decimal))
            dtKOPF.Columns.Add("Stoff:WUG_Pro_2017", GetType(System.Decimal))
            dtKOPF.Columns.Add("Stoff:BWA_Pro_2017", GetType(System.Decimal))
            dtKOPF.Columns.Add("Stoff:LWA_Pro_2017", GetType(System.Decimal))
            dtKOPF.Columns.Add("Gerät:BGK_Pro", GetType(System.Decimal))
            dtKOPF.Columns.Add("Gerät:AGK_Pro", GetType(System.Decimal))
            dtKOPF.Columns.Add("Gerät:WUG_Pro", GetType(System.Decimal))
            dtKOPF.Columns.Add("Gerät:GES_Pro", GetType(System.Decimal))
            dtKOPF.Columns.Add("Gerät:WUG_Pro_2017", GetType(System.Decimal))
            dtKOPF.Columns.Add("Gerät:BWA_Pro_2017", GetType(System.Decimal))
            dtKOPF.Columns.Add("Gerät:LWA_Pro_2017", GetType(System.Decimal))
            dtKOPF.Columns.Add("Sonst:BGK_Pro", GetType(System.Decimal))
            dtKOPF.Columns.Add("Sonst:AGK_Pro", GetType(System.Decimal))
            dtKOPF.Columns.Add("Sonst:WUG_Pro", GetType(System.Decimal))
            dtKOPF.Columns.Add("Sonst:GES_Pro", GetType(System.Decimal))
            dtKOPF.Columns.Add("Sonst:WUG_Pro_2017", GetType(System.Decimal))
            dtKOPF.Columns.Add("Sonst:BWA_Pro_2017", GetType(System.Decimal))
            dtKOPF.Columns.Add("Sonst:LWA_Pro_2017", GetType(System.Decimal))
            dtKOPF.Columns.Add("Sub__:BGK_Pro", GetType(System.Decimal))
            dtKOPF.Columns.Add("Sub__:AGK_Pro", GetType(System.Decimal))
            dtKOPF.Columns.Add("Sub__:WUG_Pro", GetType(System.Decimal))
            dtKOPF.Columns.Add("Sub__:GES_Pro", GetType(System.Decimal))
            dtKOPF.Columns.Add("Sub__:WUG_Pro_2017", GetType(System.Decimal))
            dtKOPF.Columns.Add("Sub__:BWA_Pro_2017", GetType(System.Decimal))
            dtKOPF.Columns.Add("Sub__:LWA_Pro_2017", GetType(System.Decimal))
            ' The Gesamtsumme columns come in one set per group. Lohn is split into _VL_, _Std and
            ' _Eur, and the other groups into _Ekt, _Pro and _Ang, plus a single
            ' Gesamtsumme_Angebot.
            dtKOPF.Columns.Add("Gesamtsumme_Lohn_VL_", GetType(System.Decimal))
            dtKOPF.Columns.Add("Gesamtsumme_Lohn_Std", GetType(System.Decimal))
            dtKOPF.Columns.Add("Gesamtsumme_Lohn_Eur", GetType(System.Decimal))
            dtKOPF.Columns.Add("Gesamtsumme_Stoff_Ekt", GetType(System.Decimal))
            dtKOPF.Columns.Add("Gesamtsumme_Stoff_Pro", GetType(System.Decimal))
            dtKOPF.Columns.Add("Gesamtsumme_Stoff_Ang", GetType(System.Decimal))
            dtKOPF.Columns.Add("Gesamtsumme_Gerät_Ekt", GetType(System.Decimal))
            dtKOPF.Columns.Add("Gesamtsumme_Gerät_Pro", GetType(System.Decimal))
            dtKOPF.Columns.Add("Gesamtsumme_Gerät_Ang", GetType(System.Decimal))
            dtKOPF.Columns.Add("Gesamtsumme_Sonst_Ekt", GetType(System.Decimal))
            dtKOPF.Columns.Add("Gesamtsumme_Sonst_Pro", GetType(System.Decimal))
            dtKOPF.Columns.Add("Gesamtsumme_Sonst_Ang", GetType(System.Decimal))
            dtKOPF.Columns.Add("Gesamtsumme_Sub___Ekt", GetType(System.Decimal))
            dtKOPF.Columns.Add("Gesamtsumme_Sub___Pro", GetType(System.Decimal))
            dtKOPF.Columns.Add("Gesamtsumme_Sub___Ang", GetType(System.Decimal))
            dtKOPF.Columns.Add("Gesamtsumme_Angebot", GetType(System.Decimal))
            ' After this, every column in the table is of type String, DateTime or Decimal.
            dtKOPF.Columns.Add("Erläuterung_Bieter", GetType(System.String))


            ' Attaching the table is the last step, so it joins the DataSet only if every column
            ' was added without error. A DataTable can belong to only one DataSet, which holds
            ' here because dtKOPF is new.
            LLDRUCK.Tables.Add(dtKOPF)
        Catch ex As Exception
            ' The exception and the current stack trace are passed to GL.Fehlermeldung together
            ' with False and an empty string. The resulting object is not used further.
            Dim st As New StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

#End Region


End Class
