Imports System.Data.Odbc

''' <summary>
''' 730 Datenexport GAEB: writes the LV of a project (KABPOS) as a GAEB DA XML 3.2 file of the
''' chosen data type, the counterpart of the import KABDT111. 81 and 83 carry quantities and
''' texts, 84 and 86 also the prices (EP_FAK, GP_FAK). Stufe rows (KZ_STUFE) become the
''' categories, the other rows their items, nested by OZ ("01", "01.0010" ...).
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
        Text = "730 Datenexport GAEB"
        KeyPreview = True
        ClientSize = New Size(460, 150)
        Dim zeile As Integer = 12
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
        If DATEI.Text.Trim = "" Then DATEI.Text = IO.Path.Combine(TMPDIR, PROJEKT.Text.Trim & ".X" & da)
        Try
            Dim anzahl As Integer = L_EXPORT(PROJEKT.Text.Trim, da, DATEI.Text.Trim)
            MessageBox.Show(anzahl & " Positionen nach '" & DATEI.Text.Trim & "' geschrieben.", Text)
        Catch ex As Exception
            Dim objError As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the file and returns the number of items written.
    ''' </summary>
    Public Function L_EXPORT(ByVal projekt As String, ByVal da As String, ByVal datei As String) As Integer
        Dim dt As New DataTable
        Using cnn As New OdbcConnection(AppVar.cnnStrgKAIBS), cmd As New OdbcCommand("SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? ORDER BY OZ", cnn)
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = projekt
            Using ad As New OdbcDataAdapter(cmd)
                ad.Fill(dt)
            End Using
        End Using

        Dim ns As XNamespace = "http://www.gaeb.de/GAEB_DA_XML/DA" & da & "/3.2"
        Dim mitPreis As Boolean = (da = "84" OrElse da = "86")
        Dim wurzel As New XElement(ns + "BoQBody")
        ' Open categories, innermost last, each with its OZ.
        Dim offen As New List(Of KeyValuePair(Of String, XElement))
        Dim anzahl As Integer = 0
        For Each dr As DataRow In dt.Rows
            Dim oz As String = iBSStr(dr("OZ")).Trim
            While offen.Count > 0 AndAlso Not oz.StartsWith(offen(offen.Count - 1).Key & ".")
                offen.RemoveAt(offen.Count - 1)
            End While
            Dim body As XElement = If(offen.Count = 0, wurzel, offen(offen.Count - 1).Value.Element(ns + "BoQBody"))
            Dim teil As String = oz.Substring(oz.LastIndexOf("."c) + 1)
            If iBSStr(dr("KZ_STUFE")) = iBSDBBool(True) Then
                Dim ctgy As New XElement(ns + "BoQCtgy", New XAttribute("RNoPart", teil),
                                         New XElement(ns + "LblTx", iBSStr(dr("TEXT")).Trim), New XElement(ns + "BoQBody"))
                body.Add(ctgy)
                offen.Add(New KeyValuePair(Of String, XElement)(oz, ctgy))
            Else
                Dim liste As XElement = body.Element(ns + "Itemlist")
                If liste Is Nothing Then
                    liste = New XElement(ns + "Itemlist")
                    body.Add(liste)
                End If
                Dim item As New XElement(ns + "Item", New XAttribute("RNoPart", teil),
                                         New XElement(ns + "Qty", iBSDec(dr("LV_MENGE")).ToString("0.000", Globalization.CultureInfo.InvariantCulture)),
                                         New XElement(ns + "QU", iBSStr(dr("DIM")).Trim))
                If mitPreis Then
                    item.Add(New XElement(ns + "UP", iBSDec(dr("EP_FAK")).ToString("0.00", Globalization.CultureInfo.InvariantCulture)),
                             New XElement(ns + "IT", iBSDec(dr("GP_FAK")).ToString("0.00", Globalization.CultureInfo.InvariantCulture)))
                End If
                item.Add(New XElement(ns + "Description", New XElement(ns + "CompleteText",
                            New XElement(ns + "DetailTxt", New XElement(ns + "Text", New XElement(ns + "p", iBSStr(dr("LANG"))))),
                            New XElement(ns + "OutlineText", New XElement(ns + "OutlTxt", New XElement(ns + "TextOutlTxt", New XElement(ns + "p", iBSStr(dr("TEXT")).Trim)))))))
                liste.Add(item)
                anzahl += 1
            End If
        Next

        Dim gaeb As New XElement(ns + "GAEB",
            New XElement(ns + "GAEBInfo", New XElement(ns + "Version", "3.2"), New XElement(ns + "Date", Date.Today.ToString("yyyy-MM-dd")), New XElement(ns + "ProgSystem", "iBS")),
            New XElement(ns + "Award", New XElement(ns + "DP", da),
                New XElement(ns + "BoQ", New XElement(ns + "BoQInfo", New XElement(ns + "Name", projekt)), wurzel)))
        gaeb.Save(datei)
        Return anzahl
    End Function

End Class
