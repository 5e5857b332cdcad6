' Fills a rich-text template by replacing "$" placeholders in the RTF source with the company
' name, the date, client address fields and project values, then writes the result back to the
' same box.
Imports GL
Imports GL.GLModule
Imports Infragistics.Win.UltraWinGrid

Imports CYLARIA.ENTW.iBS
Imports combit.ListLabel27

Partial Class KABAN111
    Inherits CYLARIA.ENTW.iBS.iBSForm



    Private Sub L_Konvertieren()

        Dim RTEext As New System.Text.StringBuilder

        Try


            ' Grundwerte


            RTEext.Append(RichTextBox.Rtf)
            RTEext.Replace("$AD_Firmenbezeichnung", RtfText(AppVar.BEZ_FIRMA))
            RTEext.Replace("$AD_Datum", iBSDate(DateTime.Now).ToShortDateString)


            ' Backslashes and braces in the values are escaped before they go into the RTF
            ' source. A field that is Nothing removes its placeholder.
            RTEext.Replace("$AG_Adresse", RtfText(AG_Adresse))
            RTEext.Replace("$AG_Name1", RtfText(AG_Name1))
            RTEext.Replace("$AG_Name2", RtfText(AG_Name2))
            RTEext.Replace("$AG_Name3", RtfText(AG_Name3))
            RTEext.Replace("$AG_Name4", RtfText(AG_Name4))

            RTEext.Replace("$AG_Name1", RtfText(AG_Name1))
            RTEext.Replace("$AG_Strasse", RtfText(AG_STR))
            RTEext.Replace("$AG_LKZ", RtfText(AG_LKZ))
            ' The postbox codes are replaced before the plain ones, because replacing "$AG_PLZ"
            ' first would also match inside "$AG_PLZ_PF" and leave "_PF" behind. The same holds
            ' for the ORT pair.
            RTEext.Replace("$AG_PLZ_PF", RtfText(AG_PLZ_PF))
            RTEext.Replace("$AG_ORT_PF", RtfText(AG_ORT_PF))
            RTEext.Replace("$AG_PLZ", RtfText(AG_PLZ))
            RTEext.Replace("$AG_ORT", RtfText(AG_ORT))

            RTEext.Replace("$PR_Projektnummer", RtfText(PR_Projektnummer))
            RTEext.Replace("$PR_Kurzbezeichnung_1", RtfText(PR_Kurzbezeichnung_1))
            RTEext.Replace("$PR_Kurzbezeichnung_2", RtfText(PR_Kurzbezeichnung_2))
            RTEext.Replace("$PR_Kurzbezeichnung_3", RtfText(PR_Kurzbezeichnung_3))

        Catch ex As Exception
            Dim m As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

        ' This line sits outside the Try, so after a reported failure the box still receives
        ' whatever replacements were made before it.
        RichTextBox.Rtf = RTEext.ToString

    End Sub

    Private Function RtfText(ByVal Wert As String) As String
        If Wert Is Nothing Then Return Nothing
        ' Backslashes are doubled first. Otherwise the backslashes just added before the braces
        ' would be doubled too, turning "{" into "\\{".
        Return Wert.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}")
    End Function
End Class
