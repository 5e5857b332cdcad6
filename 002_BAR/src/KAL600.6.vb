' Hands the values shown on this form to a combit List & Label report. L_DRUCKEN builds an
' in-memory DataSet with a one-row header table KOPF and a detail table DATEN, joined on the
' column Verbindung. The header row gets project data from dtKABPRO, the client name from an ODBC
' lookup in GLADRES, and the current Value of the B1_… to B6_… controls. The method then picks an
' output format and target file, and starts either the List & Label designer or an export through
' GL.LLAufruf. It reports problems through Fehlermeldung or an ASK dialog built in ASKText, and
' most failures end the print early.
Imports GL
Imports telleRio = CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.Base
Imports CYLARIA.ENTW.Base.Public
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinEditors
Imports System.Threading
Imports Infragistics.Documents.Excel
Imports Infragistics.Shared
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports System.Data
Imports System.IO
Imports ListLabel27
Imports combit
Imports combit.ListLabel27DataProviders
Imports Infragistics.Win.UltraWinGrid.WordWriter

Partial Public Class KAL600
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Builds the print DataSet and passes it to List &amp; Label. The template name, output format
    ''' and target folder come from DD_DV, CB_PDF/CB_VOR and CB_BA on the form. It expects dtKABPRO,
    ''' PROJEKT_NR, DRUCKVORLAGEN and TMPDIR to be set already.
    ''' </summary>
    Private Sub L_DRUCKEN()
        Dim DR As DataRow
        Dim DRD As DataRow
        Dim TMPTEXT As String

        Try
            ' The chosen template name is used three ways: in the DataSet name, in the
            ' LLAuswahlVorlage property and in the .LST path built further down. So it has to be
            ' read before any of those.
            DruckVorlage = DD_DV.Text
        Catch ex As Exception
            DruckVorlage = DD_DV.Text
        End Try

        Try
            ' A new DataSet is made for each print, so no rows from an earlier run remain in
            ' LLDRUCK.
            LLDRUCK = New DataSet(DruckVorlage & ".Druck")

            ' These extended properties travel with the DataSet as settings for the report call:
            ' template name, project type, master mode, and KOPF as the data member.
            LLDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", DruckVorlage)
            LLDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List")
            LLDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables")
            LLDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF")

            ' KOPF holds exactly one row per print. Every value column is typed String except
            ' Firma, which is Decimal. Column names must match the names used in the .LST layout.
            Dim dtKOPF As New DataTable("KOPF")

            dtKOPF.Columns.Add("Bezeichnung", GetType(System.String))
            dtKOPF.Columns.Add("Verbindung", GetType(System.String))
            dtKOPF.Columns.Add("Firma", GetType(System.Decimal))
            dtKOPF.Columns.Add("Firma_Bezeichnung", GetType(System.String))
            dtKOPF.Columns.Add("Datum", GetType(System.String))
            dtKOPF.Columns.Add("Verteiler_Drucker", GetType(System.String))
            dtKOPF.Columns.Add("Pfadname_Formblatt", GetType(System.String))

            dtKOPF.Columns.Add("Projektnummer", GetType(System.String))
            dtKOPF.Columns.Add("Projektkurzbezeichnis_1", GetType(System.String))
            dtKOPF.Columns.Add("Projektnummer - Kubez1", GetType(System.String))
            dtKOPF.Columns.Add("Projektkurzbezeichnis_2", GetType(System.String))
            dtKOPF.Columns.Add("Projektkurzbezeichnis_3", GetType(System.String))
            dtKOPF.Columns.Add("AG Name 1", GetType(System.String))

            dtKOPF.Columns.Add("B1_A3_ANZ", GetType(System.String))
            dtKOPF.Columns.Add("B1_A3_LON", GetType(System.String))
            dtKOPF.Columns.Add("B1_A3_GES", GetType(System.String))
            dtKOPF.Columns.Add("B1_L6_ANZ", GetType(System.String))
            dtKOPF.Columns.Add("B1_L6_LON", GetType(System.String))
            dtKOPF.Columns.Add("B1_L6_GES", GetType(System.String))
            dtKOPF.Columns.Add("B1_L5_ANZ", GetType(System.String))
            dtKOPF.Columns.Add("B1_L5_LON", GetType(System.String))
            dtKOPF.Columns.Add("B1_L5_GES", GetType(System.String))
            dtKOPF.Columns.Add("B1_L4_ANZ", GetType(System.String))
            dtKOPF.Columns.Add("B1_L4_LON", GetType(System.String))
            dtKOPF.Columns.Add("B1_L4_GES", GetType(System.String))
            dtKOPF.Columns.Add("B1_L3_ANZ", GetType(System.String))
            dtKOPF.Columns.Add("B1_L3_LON", GetType(System.String))
            dtKOPF.Columns.Add("B1_L3_GES", GetType(System.String))
            dtKOPF.Columns.Add("B1_L2_ANZ", GetType(System.String))
            dtKOPF.Columns.Add("B1_L2_LON", GetType(System.String))
            dtKOPF.Columns.Add("B1_L2_GES", GetType(System.String))
            dtKOPF.Columns.Add("B1_L1_ANZ", GetType(System.String))
            dtKOPF.Columns.Add("B1_L1_LON", GetType(System.String))
            dtKOPF.Columns.Add("B1_L1_GES", GetType(System.String))
            dtKOPF.Columns.Add("B1_SU_ANZ", GetType(System.String))
            dtKOPF.Columns.Add("B1_SU_GES", GetType(System.String))
            dtKOPF.Columns.Add("B1_GML", GetType(System.String))

            dtKOPF.Columns.Add("B2_BZN", GetType(System.String))
            dtKOPF.Columns.Add("B2_BZ", GetType(System.String))
            dtKOPF.Columns.Add("B2_LE", GetType(System.String))
            dtKOPF.Columns.Add("B2_SU_ERH", GetType(System.String))
            dtKOPF.Columns.Add("B2_GML", GetType(System.String))

            dtKOPF.Columns.Add("B3_USTD", GetType(System.String))
            dtKOPF.Columns.Add("B3_SU_USTD", GetType(System.String))
            dtKOPF.Columns.Add("B3_NSTD", GetType(System.String))
            dtKOPF.Columns.Add("B3_SU_NSTD", GetType(System.String))
            dtKOPF.Columns.Add("B3_SSTD", GetType(System.String))
            dtKOPF.Columns.Add("B3_SU_SSTD", GetType(System.String))
            dtKOPF.Columns.Add("B3_FSTD", GetType(System.String))
            dtKOPF.Columns.Add("B3_SU_FSTD", GetType(System.String))
            dtKOPF.Columns.Add("B3_EZUL", GetType(System.String))
            dtKOPF.Columns.Add("B3_SU_EZUL", GetType(System.String))
            dtKOPF.Columns.Add("B3_LZUL", GetType(System.String))
            dtKOPF.Columns.Add("B3_SU_LZUL", GetType(System.String))
            dtKOPF.Columns.Add("B3_SZUL", GetType(System.String))
            dtKOPF.Columns.Add("B3_SU_SZUL", GetType(System.String))
            dtKOPF.Columns.Add("B3_VZUL", GetType(System.String))
            dtKOPF.Columns.Add("B3_SU_VZUL", GetType(System.String))
            dtKOPF.Columns.Add("B3_SU_GES", GetType(System.String))
            dtKOPF.Columns.Add("B3_GML", GetType(System.String))

            dtKOPF.Columns.Add("B4_SOZ", GetType(System.String))
            dtKOPF.Columns.Add("B4_SU_SOZ", GetType(System.String))
            dtKOPF.Columns.Add("B4_GML", GetType(System.String))

            dtKOPF.Columns.Add("B5_AUS_ANZ", GetType(System.String))
            dtKOPF.Columns.Add("B5_AUS_AKT", GetType(System.String))
            dtKOPF.Columns.Add("B5_AUS_SUM", GetType(System.String))
            dtKOPF.Columns.Add("B5_REG_ANZ", GetType(System.String))
            dtKOPF.Columns.Add("B5_REG_AKT", GetType(System.String))
            dtKOPF.Columns.Add("B5_REG_SUM", GetType(System.String))
            dtKOPF.Columns.Add("B5_RZV_ANZ", GetType(System.String))
            dtKOPF.Columns.Add("B5_RZV_AKT", GetType(System.String))
            dtKOPF.Columns.Add("B5_RZV_SUM", GetType(System.String))
            dtKOPF.Columns.Add("B5_FKO_ANZ", GetType(System.String))
            dtKOPF.Columns.Add("B5_FKO_AKT", GetType(System.String))
            dtKOPF.Columns.Add("B5_FKO_SUM", GetType(System.String))
            dtKOPF.Columns.Add("B5_VPF_ANZ", GetType(System.String))
            dtKOPF.Columns.Add("B5_VPF_AKT", GetType(System.String))
            dtKOPF.Columns.Add("B5_VPF_SUM", GetType(System.String))
            dtKOPF.Columns.Add("B5_NKO_SUM", GetType(System.String))
            dtKOPF.Columns.Add("B5_STD", GetType(System.String))
            dtKOPF.Columns.Add("B5_NKO", GetType(System.String))
            dtKOPF.Columns.Add("B5_ZWI", GetType(System.String))
            dtKOPF.Columns.Add("B5_PRO", GetType(System.String))
            dtKOPF.Columns.Add("B5_PRO_SUM", GetType(System.String))
            dtKOPF.Columns.Add("B5_GML", GetType(System.String))

            dtKOPF.Columns.Add("B6_KGW_PRO", GetType(System.String))
            dtKOPF.Columns.Add("B6_KGW_SUM", GetType(System.String))
            dtKOPF.Columns.Add("B6_NNF_PRO", GetType(System.String))
            dtKOPF.Columns.Add("B6_NNF_SUM", GetType(System.String))
            dtKOPF.Columns.Add("B6_SON_PRO", GetType(System.String))
            dtKOPF.Columns.Add("B6_SON_SUM", GetType(System.String))
            dtKOPF.Columns.Add("B6_SUM_GES", GetType(System.String))
            dtKOPF.Columns.Add("B6_GML", GetType(System.String))


            LLDRUCK.Tables.Add(dtKOPF)

            ' DATEN is the detail table. It carries only a group key and one value, B1_A3_ANZ.
            Dim dtDATEN As New DataTable("DATEN")
            dtDATEN.Columns.Add("Verbindung", GetType(System.String))
            dtDATEN.Columns.Add("Gruppe", GetType(System.String))
            dtDATEN.Columns.Add("B1_A3_ANZ", GetType(System.String))

            LLDRUCK.Tables.Add(dtDATEN)

            ' Relation V0 makes DATEN rows children of the KOPF row with the same Verbindung. Both
            ' rows below use "Daten", so the single detail row hangs under the single header row.
            LLDRUCK.Relations.Add(New DataRelation("V0", dtKOPF.Columns("Verbindung"), dtDATEN.Columns("Verbindung")))


        Catch ex As Exception
            ' A failure while building the schema is reported, but the method carries on to fill
            ' rows.
            Dim st As New StackTrace()
            Dim ergebnis As New Fehlermeldung(st, ex, False, "")
        End Try

        ' Firma and B1… are filled below, but Firma is never assigned, so it stays DBNull in the
        ' printed row.
        DR = LLDRUCK.Tables("KOPF").NewRow
        DR("Verbindung") = "Daten"
        DR("Firma_Bezeichnung") = GL.iBSVariable.GLDLLVar.Firmenname
        DR("Datum") = System.DateTime.Today.ToString("dd.MM.yyyy")
        DR("Verteiler_Drucker") = DD_DRU.Text
        ' The path to KAL600.PDF in the templates folder is passed as plain data. The layout
        ' decides what to do with it.
        DR("Pfadname_Formblatt") = DRUCKVORLAGEN & "\KAL600.PDF"

        ' dtKABPRO.Rows(0) is read outside any Try, so dtKABPRO must have at least one row.
        ' Otherwise the exception goes to the caller.
        DR("Projektnummer") = GL.iBSStr(PROJEKT_NR).Trim
        DR("Projektkurzbezeichnis_1") = GL.iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
        ' Combines project number and first short name. For example, PROJEKT_NR " 123 " and KUBEZ1
        ' "Neubau" give "123 - Neubau".
        DR("Projektnummer - Kubez1") = GL.iBSStr(PROJEKT_NR).Trim & " - " & GL.iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
        DR("Projektkurzbezeichnis_2") = GL.iBSStr(dtKABPRO.Rows(0)("KUBEZ2")).Trim
        DR("Projektkurzbezeichnis_3") = GL.iBSStr(dtKABPRO.Rows(0)("KUBEZ3")).Trim

        ' The outer Try/Finally disposes the command on every path, including the Exit Sub in the
        ' inner Catch.
        Dim CMD As New Odbc.OdbcCommand
        Try
            Try
                CMD.Parameters.Clear()
                CMD.Connection = cnnPGMDBIBS
                ' ODBC parameters are positional. The "?" is bound to the first added parameter,
                ' whatever its name.
                CMD.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
                CMD.Parameters.Add("IDENT", System.Data.Odbc.OdbcType.Int).Value = GL.iBSInt(dtKABPRO.Rows(0)("BAUHERR1"))

                CMD.CommandType = System.Data.CommandType.Text
                daGLADRES.SelectCommand = CMD
                ' A fresh table is filled each time, so rows from an earlier lookup cannot leak
                ' into this print.
                dtGLADRES = New System.Data.DataTable
                daGLADRES.Fill(dtGLADRES)
                ' An unknown client ID does not stop the print. The field instead shows a note
                ' naming the missing ID.
                If dtGLADRES.Rows.Count = 0 Then
                    DR("AG Name 1") = "Identnummer: " & GL.iBSInt(dtKABPRO.Rows(0)("BAUHERR1")) & " nicht vorhanden!"
                Else
                    DR("AG Name 1") = GL.iBSStr(dtGLADRES.Rows(0)("NAME1")).Trim
                End If
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim ergebnis As New Fehlermeldung(st, ex, False, "")
                ' A failed lookup aborts the whole print before any control values are copied.
                Exit Sub
            End Try
        Finally
            If CMD IsNot Nothing Then
                CMD.Dispose()
            End If
        End Try

        Try

            ' Each control's Value goes into the column of the same name. A new report field
            ' therefore needs a column above, a control and a line here.
            DR("B1_A3_ANZ") = B1_A3_ANZ.Value
            DR("B1_A3_LON") = B1_A3_LON.Value
            DR("B1_A3_GES") = B1_A3_GES.Value
            DR("B1_L6_ANZ") = B1_L6_ANZ.Value
            DR("B1_L6_LON") = B1_L6_LON.Value
            DR("B1_L6_GES") = B1_L6_GES.Value
            DR("B1_L5_ANZ") = B1_L5_ANZ.Value
            DR("B1_L5_LON") = B1_L5_LON.Value
            DR("B1_L5_GES") = B1_L5_GES.Value
            DR("B1_L4_ANZ") = B1_L4_ANZ.Value
            DR("B1_L4_LON") = B1_L4_LON.Value
            DR("B1_L4_GES") = B1_L4_GES.Value
            DR("B1_L3_ANZ") = B1_L3_ANZ.Value
            DR("B1_L3_LON") = B1_L3_LON.Value
            DR("B1_L3_GES") = B1_L3_GES.Value
            DR("B1_L2_ANZ") = B1_L2_ANZ.Value
            DR("B1_L2_LON") = B1_L2_LON.Value
            DR("B1_L2_GES") = B1_L2_GES.Value
            DR("B1_L1_ANZ") = B1_L1_ANZ.Value
            DR("B1_L1_LON") = B1_L1_LON.Value
            DR("B1_L1_GES") = B1_L1_GES.Value
            DR("B1_SU_ANZ") = B1_SU_ANZ.Value
            DR("B1_SU_GES") = B1_SU_GES.Value
            DR("B1_GML") = B1_GML.Value

            DR("B2_BZN") = B2_BZN.Value
            DR("B2_BZ") = B2_BZ.Value
            DR("B2_LE") = B2_LE.Value
            DR("B2_SU_ERH") = B2_SU_ERH.Value
            DR("B2_GML") = B2_GML.Value

            DR("B3_USTD") = B3_USTD.Value
            DR("B3_SU_USTD") = B3_SU_USTD.Value
            DR("B3_NSTD") = B3_NSTD.Value
            DR("B3_SU_NSTD") = B3_SU_NSTD.Value
            DR("B3_SSTD") = B3_SSTD.Value
            DR("B3_SU_SSTD") = B3_SU_SSTD.Value
            DR("B3_FSTD") = B3_FSTD.Value
            DR("B3_SU_FSTD") = B3_SU_FSTD.Value
            DR("B3_EZUL") = B3_EZUL.Value
            DR("B3_SU_EZUL") = B3_SU_EZUL.Value
            DR("B3_LZUL") = B3_LZUL.Value
            DR("B3_SU_LZUL") = B3_SU_LZUL.Value
            DR("B3_SZUL") = B3_SZUL.Value
            DR("B3_SU_SZUL") = B3_SU_SZUL.Value
            DR("B3_VZUL") = B3_VZUL.Value
            DR("B3_SU_VZUL") = B3_SU_VZUL.Value
            DR("B3_SU_GES") = B3_SU_GES.Value
            DR("B3_GML") = B3_GML.Value

            DR("B4_SOZ") = B4_SOZ.Value
            DR("B4_SU_SOZ") = B4_SU_SOZ.Value
            DR("B4_GML") = B4_GML.Value

            DR("B5_AUS_ANZ") = B5_AUS_ANZ.Value
            DR("B5_AUS_AKT") = B5_AUS_AKT.Value
            DR("B5_AUS_SUM") = B5_AUS_SUM.Value
            DR("B5_REG_ANZ") = B5_REG_ANZ.Value
            DR("B5_REG_AKT") = B5_REG_AKT.Value
            DR("B5_REG_SUM") = B5_REG_SUM.Value
            DR("B5_RZV_ANZ") = B5_RZV_ANZ.Value
            DR("B5_RZV_AKT") = B5_RZV_AKT.Value
            DR("B5_RZV_SUM") = B5_RZV_SUM.Value
            DR("B5_FKO_ANZ") = B5_FKO_ANZ.Value
            DR("B5_FKO_AKT") = B5_FKO_AKT.Value
            DR("B5_FKO_SUM") = B5_FKO_SUM.Value
            DR("B5_VPF_ANZ") = B5_VPF_ANZ.Value
            DR("B5_VPF_AKT") = B5_VPF_AKT.Value
            DR("B5_VPF_SUM") = B5_VPF_SUM.Value
            DR("B5_NKO_SUM") = B5_NKO_SUM.Value
            DR("B5_STD") = B5_STD.Value
            DR("B5_NKO") = B5_NKO.Value
            DR("B5_ZWI") = B5_ZWI.Value
            DR("B5_PRO") = B5_PRO.Value
            DR("B5_PRO_SUM") = B5_PRO_SUM.Value
            DR("B5_GML") = B5_GML.Value

            DR("B6_KGW_PRO") = B6_KGW_PRO.Value
            DR("B6_KGW_SUM") = B6_KGW_SUM.Value
            DR("B6_NNF_PRO") = B6_NNF_PRO.Value
            DR("B6_NNF_SUM") = B6_NNF_SUM.Value
            DR("B6_SON_PRO") = B6_SON_PRO.Value
            DR("B6_SON_SUM") = B6_SON_SUM.Value
            DR("B6_SUM_GES") = B6_SUM_GES.Value
            DR("B6_GML") = B6_GML.Value

            ' The header row is added only after every field is set. Any failed assignment jumps
            ' to the Catch and ends the method, so no partial row is printed.
            LLDRUCK.Tables("KOPF").Rows.Add(DR)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ergebnis As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        ' The detail row uses the same Verbindung key "Daten" as the header, so relation V0 links
        ' the two. It carries group "B1" and repeats B1_A3_ANZ.
        DRD = LLDRUCK.Tables("DATEN").NewRow
        DRD("Verbindung") = "Daten"
        DRD("Gruppe") = "B1"
        DRD("B1_A3_ANZ") = B1_A3_ANZ.Value
        LLDRUCK.Tables("DATEN").Rows.Add(DRD)
        ' TMPTEXT is the target file for the report call. It is cleared here and set in one of the
        ' two branches below.
        TMPTEXT = ""
        Try
            ' Checkbox priority decides the format. CB_PDF wins, then CB_VOR selects preview, and
            ' HTML is used when neither is checked.
            Dim ausgabeformat As GL.LLAufruf.CLSAusgabeFormat = GL.LLAufruf.CLSAusgabeFormat.PDF
            If CB_PDF.Checked = True Then
                ausgabeformat = GL.LLAufruf.CLSAusgabeFormat.PDF
            ElseIf CB_VOR.Checked = True Then
                ausgabeformat = GL.LLAufruf.CLSAusgabeFormat.Vorschau
            Else
                ausgabeformat = GL.LLAufruf.CLSAusgabeFormat.HTML
            End If

            ' The template folder is set globally so the report call can find related template
            ' files.
            GL.iBSVariable.GLDLLVar.PfadLLVorlagen = DRUCKVORLAGEN
            ' For example, DRUCKVORLAGEN "X:\Vorlagen" and template "KAL600" give
            ' "X:\Vorlagen\KAL600.LST".
            Dim formatdatei As String = DRUCKVORLAGEN & "\" & DruckVorlage & ".LST"

            ' With no project file folder, or CB_BA unchecked, output goes to a fixed temp file.
            ' Otherwise a timestamped file is written into BAUAKTE_PROJEKT.
            If BAUAKTE_PROJEKT = "" Or Not CB_BA.Checked = True Then
                ' The name is fixed per user, so each print reuses it and the old file must be
                ' deleted first. TMPDIR is joined without a separator, so it must end with one.
                TMPTEXT = TMPDIR & "KAL600_" & AppVar.BENUTZER & ".PDF"
                If System.IO.File.Exists(TMPTEXT) Then
                    Try
                        File.Delete(TMPTEXT)
                    Catch ex As Exception
                        ' Deletion usually fails because a viewer still holds the file. The loop
                        ' looks for such a viewer and offers to close it.
                        Dim pa As Process

                        For Each pa In Process.GetProcesses
                            ' Only processes with a main window are checked. The name test is a
                            ' case-insensitive substring match on "acrord32".
                            If Not pa.MainWindowHandle = IntPtr.Zero Then
                                If pa.ProcessName.ToLower.IndexOf("acrord32") >= 0 Then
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
                                    ' DollarStatus is reset before ASK, so the test below reads
                                    ' only this dialog's answer.
                                    DollarStatus = 0
                                    ASK()
                                    If DollarStatus = 1 Then
                                        ' Kills the first matching viewer, then waits half a
                                        ' second so the file can be released before the retry. No
                                        ' further processes are checked.
                                        pa.Kill()
                                        Thread.Sleep(500)
                                        Exit For
                                    Else
                                        ' If the user declines, the print is cancelled without
                                        ' output.
                                        Exit Sub
                                    End If
                                End If
                            End If

                        Next
                    End Try
                    ' The second delete runs whether or not a viewer was found and killed. A
                    ' further failure means the file is still locked, and the print is abandoned.
                    Try
                        File.Delete(TMPTEXT)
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
                ' Each date and time part is padded to two digits by prefixing "0" when its text
                ' has one character. For example, minute 7 gives "07". The result reads
                ' year_MM_dd__HH_mm_ss. Each part calls DateTime.Now separately.
                Dim i As Integer = 0
                Dim s As String
                s = System.DateTime.Now.Month
                i = s.Length
                If i = 1 Then s = 0 & s
                Dim t As String
                t = System.DateTime.Now.Day
                i = t.Length
                If i = 1 Then t = 0 & t
                Dim u As String
                u = System.DateTime.Now.Hour
                i = u.Length
                If i = 1 Then u = 0 & u
                Dim v As String
                v = System.DateTime.Now.Minute
                i = v.Length
                If i = 1 Then v = 0 & v
                Dim w As String
                w = System.DateTime.Now.Second
                i = w.Length
                If i = 1 Then w = 0 & w
                Dim JAHR As String = System.DateTime.Now.Year & "_" & s & "_" & t & "__" & u & "_" & v & "_" & w
                ' The target name has no file extension. It ends with the user name in square
                ' brackets.
                TMPTEXT = BAUAKTE_PROJEKT & "\" & JAHR & "_Zuschlagsfaktoren_[" & AppVar.BENUTZER & "]"
                ' The project file folder is created on demand, so the first print into a new
                ' project does not fail for a missing directory.
                If Not Directory.Exists(BAUAKTE_PROJEKT) Then
                    Directory.CreateDirectory(BAUAKTE_PROJEKT)
                End If
            End If

            ' The wait cursor and status text show that the hand-off to the report engine has
            ' started.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
            Refresh()

            ' Design mode opens the layout file in the designer instead of producing output. The
            ' prepared DataSet and target file are not passed on this path.
            If LLDesignerAufrufen Then
                L_LLDESIGNER("", formatdatei)
            Else
                iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
                Refresh()
                Dim LLAufruf As New GL.LLAufruf
                ' KOPF is the root table and DATEN is reached through relation V0. Starten returns
                ' False when the output cannot be created, and only then is the dialog below
                ' shown.
                If LLAufruf.Starten(GL.iBSVariable.GLDLLVar.LL_LicensingInfo, GL.iBSVariable.GLDLLVar.Benutzer, formatdatei, LLDRUCK, "KOPF", combit.Reporting.LlProject.List, combit.Reporting.LlAutoMasterMode.AsFields, ausgabeformat, TMPTEXT) = False Then
                    'wenn Starten fehlschlägt....
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Erzeugen der Druckdatei (Vorhandensein des Verzeichnisses?/Dateizugriff?/Berechtigung?)")
                    PutItemID(ASKText, "T1", "")
                    ' The dialog shows the target path, so the user can check whether the folder
                    ' or its permissions caused the failure.
                    PutItemID(ASKText, "T2", TMPTEXT)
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
                    DollarStatus = 0 'wird benötigt für Nachfragen
                    ASK()
                End If

            End If

        Catch ex As Exception
            ' Any other exception during output selection, file handling or the report call is
            ' reported, and the print ends.
            Dim st As New StackTrace()
            Dim ergebnis As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

    End Sub

End Class
