' Exports the positions of a project as a GAEB DA XML 3.2 file. The form offers project, data type
' and file name, and F8 passes them to L_EXPORT. L_EXPORT reads the positions in OZ order and the
' project's stage widths through L_LESEN. It then walks the rows once, keeping a stack of open
' categories so that each item lands in the body of its innermost stage. Finally it adds the
' breakdown info and the header and saves the file, returning the count of items only. Errors of
' the export go to Fehlermeldung instead of the count message.
Imports System.Data.Odbc

''' <summary>
''' 730 Datenexport GAEB: writes the LV of a project (KABPOS) as a GAEB DA XML 3.2 file of the
''' chosen data type, the counterpart of the import KABDT111. 81 and 83 carry quantities and
''' texts, 84 and 86 also the prices (EP_FAK, GP_FAK). Stufe rows (KZ_STUFE) become the
''' categories, the other rows their items, nested by the stage fields of OZ.
''' BAR_Global.VerbindungsOffizier "DA84X" preselects 84.
''' </summary>
Public Class KABA8730
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private AppVar As New AppVariable
    Private WithEvents F8 As New Button
    Private WithEvents F7 As New Button
    Private PROJEKT As New TextBox
    Private DATENART As New ComboBox
    Private DATEI As New TextBox

    Public Sub New()
        Name = "KABA8730"
        Text = "730 Datenexport GAEB"
        ' KeyPreview lets KABA8730_KeyDown see F7, F8 and Escape even while a text box or the
        ' combo box has the focus.
        KeyPreview = True
        ClientSize = New Size(460, 176)
        Dim zeile As Integer = 12
        ' Each caption and its field share a row, 30 pixels below the previous one: rows at 12, 42
        ' and 72. The label sits 3 pixels lower to line up with the field's text.
        For Each paar As Object() In New Object() {New Object() {"Projekt", PROJEKT}, New Object() {"Datenart", DATENART}, New Object() {"Datei", DATEI}}
            Controls.Add(New Label With {.Text = CStr(paar(0)), .Location = New Point(12, zeile + 3), .AutoSize = True})
            Dim feld As Control = CType(paar(1), Control)
            feld.Location = New Point(90, zeile)
            feld.Width = 350
            Controls.Add(feld)
            zeile += 30
        Next
        DATENART.DropDownStyle = ComboBoxStyle.DropDownList
        DATENART.Items.AddRange(New Object() {"81", "83", "84", "86"})
        ' The combo is a drop-down list, so SelectedItem always holds one of the four codes and F8
        ' never reads an empty type.
        DATENART.SelectedItem = If(BAR_Global.VerbindungsOffizier = "DA84X", "84", "83")
        PROJEKT.Text = BAR_Global.PROJEKT_NR
        F8.Text = "F8 Export"
        F8.SetBounds(250, 110, 90, 28)
        F7.Text = "F7 Ende"
        F7.SetBounds(350, 110, 90, 28)
        Controls.AddRange(New Control() {F8, F7})
    End Sub

    Private Sub KABA8730_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F8 Then F8.PerformClick()
        If e.KeyCode = Keys.F7 OrElse e.KeyCode = Keys.Escape Then F7.PerformClick()
    End Sub

    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        Close()
    End Sub

    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        Dim da As String = CStr(DATENART.SelectedItem)
        ' A blank file name becomes TMPDIR plus project and ".X" plus type, e.g. project "4711"
        ' with 84 gives "4711.X84". The name stays in the box, so a later export with another type
        ' keeps it.
        If DATEI.Text.Trim = "" Then DATEI.Text = IO.Path.Combine(TMPDIR, PROJEKT.Text.Trim & ".X" & da)
        Try
            Dim anzahl As Integer = L_EXPORT(PROJEKT.Text.Trim, da, DATEI.Text.Trim)
            MessageBox.Show(anzahl & " Positionen nach '" & DATEI.Text.Trim & "' geschrieben.", Text)
        Catch ex As Exception
            Dim objError As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>The rows of a query on the company and the project.</summary>
    Private Function L_LESEN(ByVal sql As String, ByVal projekt As String) As DataTable
        Dim dt As New DataTable
        ' The placeholders are positional: every query given here must have exactly the company
        ' first and the project second, even where the column is NUMMER.
        Using cnn As New OdbcConnection(AppVar.cnnStrgKAIBS), cmd As New OdbcCommand(sql, cnn)
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = projekt
            Using ad As New OdbcDataAdapter(cmd)
                ad.Fill(dt)
            End Using
        End Using
        Return dt
    End Function

    ''' <summary>
    ''' Writes the file and returns the number of items written.
    ''' </summary>
    Public Function L_EXPORT(ByVal projekt As String, ByVal da As String, ByVal datei As String) As Integer
        Dim dt As DataTable = L_LESEN("SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? ORDER BY OZ", projekt)
        ' The widths of the stages S5..S1, the position and the index, as the project keeps them.
        Dim pro As DataTable = L_LESEN("SELECT KUBEZ1, OZ_S5_STELLEN, OZ_S4_STELLEN, OZ_S3_STELLEN, OZ_S2_STELLEN, OZ_S1_STELLEN, OZ_PO_STELLEN, OZ_IX_STELLEN FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?", projekt)
        ' Where the project names none, the widest number that the field holds.
        Dim breite(6) As Integer
        For i As Integer = 0 To 6
            ' Column 0 of the KABPRO row is KUBEZ1, so i + 1 maps i = 0..6 to S5, S4, S3, S2, S1,
            ' position and index.
            If pro.Rows.Count > 0 Then breite(i) = iBSInt(pro.Rows(0)(i + 1))
            Dim feld As Integer = i
            ' The six appended colons make Split yield at least seven parts, so field feld always
            ' exists: "01:02" becomes "01:02::::::". With no rows, DefaultIfEmpty gives 0, and a
            ' width of 0 later leaves that level out of BoQBkdn.
            If breite(i) = 0 Then breite(i) = dt.Rows.Cast(Of DataRow).Select(Function(r) (iBSStr(r("OZ")) & "::::::").Split(":"c)(feld).Trim.Length).DefaultIfEmpty(0).Max
        Next

        ' The namespace follows the data type, e.g. 83 gives ".../DA83/3.2".
        Dim ns As XNamespace = "http://www.gaeb.de/GAEB_DA_XML/DA" & da & "/3.2"
        Dim mitPreis As Boolean = (da = "84" OrElse da = "86")
        Dim wurzel As New XElement(ns + "BoQBody")
        ' Open categories, innermost last, each with its stage path ("1", "1:2" ...).
        Dim offen As New List(Of KeyValuePair(Of String, XElement))
        Dim anzahl As Integer = 0
        ' KABPOS.OZ holds the fields S5:S4:S3:S2:S1:position:index, right-aligned; RNoPart is a
        ' field filled with zeros to its width.
        Dim teil = Function(wert As String, stellen As Integer) If(IsNumeric(wert), wert.PadLeft(stellen, "0"c), wert)
        For Each dr As DataRow In dt.Rows
            Dim felder As String() = iBSStr(dr("OZ")).Split(":"c).Select(Function(f) f.Trim).ToArray
            ' The array is fixed at seven fields: extra fields are dropped and missing ones stay
            ' Nothing, which the comparisons below treat as empty.
            ReDim Preserve felder(6)
            Dim stufen As New List(Of Integer)
            For i As Integer = 0 To 4
                If iBSStr(felder(i)) <> "" Then stufen.Add(i)
            Next
            ' Only the filled stage fields form the path. Empty S5, S4 and S3 with S2 "01" and S1
            ' "02" give "01:02".
            Dim pfad As String = String.Join(":", stufen.Select(Function(i) felder(i)))
            Dim istStufe As Boolean = iBSStr(dr("KZ_STUFE")) = iBSDBBool(True)
            ' Closes every open category that is not an ancestor of this row. The added ":" stops
            ' "1" from matching "10". A stage row with the same path as the innermost category
            ' also closes it, so the new category becomes its sibling. Example: with "01" and
            ' "01:02" open, path "01:03" closes "01:02" and keeps "01".
            While offen.Count > 0 AndAlso (Not (pfad & ":").StartsWith(offen(offen.Count - 1).Key & ":") OrElse (istStufe AndAlso offen(offen.Count - 1).Key = pfad))
                offen.RemoveAt(offen.Count - 1)
            End While
            ' Because a row can only be placed in an already open category, the OZ order must
            ' bring each stage row before its contents.
            Dim body As XElement = If(offen.Count = 0, wurzel, offen(offen.Count - 1).Value.Element(ns + "BoQBody"))
            If istStufe Then
                Dim s As Integer = stufen(stufen.Count - 1)
                ' RNoPart is the deepest filled stage field. IDs use the row index with prefix C
                ' or I, so no two elements share one.
                Dim ctgy As New XElement(ns + "BoQCtgy", New XAttribute("ID", "C" & dt.Rows.IndexOf(dr)), New XAttribute("RNoPart", teil(felder(s), breite(s))),
                                         New XElement(ns + "LblTx", New XElement(ns + "p", New XElement(ns + "span", iBSStr(dr("TEXT")).Trim))), New XElement(ns + "BoQBody"))
                body.Add(ctgy)
                offen.Add(New KeyValuePair(Of String, XElement)(pfad, ctgy))
            Else
                ' Each body holds at most one Itemlist, created with its first item and reused for
                ' the following ones.
                Dim liste As XElement = body.Element(ns + "Itemlist")
                If liste Is Nothing Then
                    liste = New XElement(ns + "Itemlist")
                    body.Add(liste)
                End If
                Dim item As New XElement(ns + "Item", New XAttribute("ID", "I" & dt.Rows.IndexOf(dr)), New XAttribute("RNoPart", teil(felder(5), breite(5))))
                If felder(6) <> "" Then item.Add(New XAttribute("RNoIndex", felder(6)))
                ' The invariant culture writes a decimal point whatever the user's settings, e.g.
                ' 12.5 becomes "12.500".
                item.Add(New XElement(ns + "Qty", iBSDec(dr("LV_MENGE")).ToString("0.000", Globalization.CultureInfo.InvariantCulture)),
                         New XElement(ns + "QU", iBSStr(dr("DIM")).Trim))
                If mitPreis Then
                    item.Add(New XElement(ns + "UP", iBSDec(dr("EP_FAK")).ToString("0.00", Globalization.CultureInfo.InvariantCulture)),
                             New XElement(ns + "IT", iBSDec(dr("GP_FAK")).ToString("0.00", Globalization.CultureInfo.InvariantCulture)))
                End If
                ' LANG is split at both CRLF and LF, and each line, even an empty one, becomes its
                ' own paragraph.
                Dim absaetze = iBSStr(dr("LANG")).Split({vbCrLf, vbLf}, StringSplitOptions.None).Select(Function(z) New XElement(ns + "p", New XElement(ns + "span", z)))
                item.Add(New XElement(ns + "Description", New XElement(ns + "CompleteText",
                            New XElement(ns + "DetailTxt", New XElement(ns + "Text", absaetze)),
                            New XElement(ns + "OutlineText", New XElement(ns + "OutlTxt", New XElement(ns + "TextOutlTxt", New XElement(ns + "p", New XElement(ns + "span", iBSStr(dr("TEXT")).Trim))))))))
                liste.Add(item)
                anzahl += 1
            End If
        Next

        ' The numbering of the stages in use, the positions and the index (BoQBkdn).
        Dim info As New XElement(ns + "BoQInfo", New XElement(ns + "Name", projekt))
        For i As Integer = 0 To 6
            ' Levels 0 to 4 are BoQLevel, 5 is Item and 6 is Index. They are written in that
            ' order, only those with a width above 0.
            If breite(i) > 0 Then info.Add(New XElement(ns + "BoQBkdn", New XElement(ns + "Type", If(i < 5, "BoQLevel", If(i = 5, "Item", "Index"))), New XElement(ns + "Length", breite(i))))
        Next

        Dim gaeb As New XElement(ns + "GAEB",
            New XElement(ns + "GAEBInfo", New XElement(ns + "Version", "3.2"), New XElement(ns + "Date", Date.Today.ToString("yyyy-MM-dd")), New XElement(ns + "ProgSystem", "iBS")),
            New XElement(ns + "PrjInfo", New XElement(ns + "NamePrj", projekt), New XElement(ns + "LblPrj", If(pro.Rows.Count > 0, iBSStr(pro.Rows(0)("KUBEZ1")).Trim, ""))),
            New XElement(ns + "Award", New XElement(ns + "DP", da),
                New XElement(ns + "BoQ", New XAttribute("ID", "B1"), info, wurzel)))
        ' The whole document is built in memory first, so a failing read leaves no partial file.
        gaeb.Save(datei)
        Return anzahl
    End Function

End Class
