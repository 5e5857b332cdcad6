Imports GL
Imports GL.GLModule
Imports Infragistics.Win.UltraWinGrid

Imports CYLARIA.ENTW.iBS
Imports combit.ListLabel27

Partial Class KABAN111
    Inherits CYLARIA.ENTW.iBS.iBSForm



    ''' <summary>
    ''' Replaces the $ placeholders in the RichTextBox's RTF source with company, date, client and
    ''' project values and writes the result back. A placeholder only matches where its characters
    ''' stand together in the RTF source, so one with a formatting change inside it stays as it is.
    ''' </summary>
    Private Sub L_Konvertieren()

        Dim RTEext As New System.Text.StringBuilder

        Try


            ' Grundwerte


            RTEext.Append(RichTextBox.Rtf)
            RTEext.Replace("$AD_Firmenbezeichnung", AppVar.BEZ_FIRMA)
            ' Uses the short date format of the current culture.
            RTEext.Replace("$AD_Datum", iBSDate(DateTime.Now).ToShortDateString)


            ' Values go into the RTF source as they are, so a backslash or brace in them is read
            ' as RTF markup. A field that is Nothing removes its placeholder.
            RTEext.Replace("$AG_Adresse", AG_Adresse)
            RTEext.Replace("$AG_Name1", AG_Name1)
            RTEext.Replace("$AG_Name2", AG_Name2)
            RTEext.Replace("$AG_Name3", AG_Name3)
            RTEext.Replace("$AG_Name4", AG_Name4)

            RTEext.Replace("$AG_Name1", AG_Name1)
            RTEext.Replace("$AG_Strasse", AG_STR)
            RTEext.Replace("$AG_LKZ", AG_LKZ)
            ' $AG_PLZ_PF and $AG_ORT_PF must be replaced before $AG_PLZ and $AG_ORT. These shorter
            ' names are prefixes of the longer ones, so swapping the order would leave "_PF" after
            ' the value.
            RTEext.Replace("$AG_PLZ_PF", AG_PLZ_PF)
            RTEext.Replace("$AG_ORT_PF", AG_ORT_PF)
            RTEext.Replace("$AG_PLZ", AG_PLZ)
            RTEext.Replace("$AG_ORT", AG_ORT)

            RTEext.Replace("$PR_Projektnummer", PR_Projektnummer)
            RTEext.Replace("$PR_Kurzbezeichnung_1", PR_Kurzbezeichnung_1)
            RTEext.Replace("$PR_Kurzbezeichnung_2", PR_Kurzbezeichnung_2)
            RTEext.Replace("$PR_Kurzbezeichnung_3", PR_Kurzbezeichnung_3)

        Catch ex As Exception
            Dim m As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

        ' This also runs after the Catch, so a failure partway through still writes back whatever
        ' was replaced up to that point.
        RichTextBox.Rtf = RTEext.ToString

    End Sub
End Class
