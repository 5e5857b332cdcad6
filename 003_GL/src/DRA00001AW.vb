Imports System.IO

''' <summary>
''' Auswahl der Druckdatei in der Druckverwaltung (DRA00001), wenn zu einem Druck außer der
''' Datei ".L" weitere Dateien (".F" für Fehler, sonstige Endungen) vorhanden sind. Vor dem Aufruf
''' wird EinPfadnameOhneErweiterung gesetzt; nach OK steht die gewählte Endung mit Punkt
''' (z.B. ".L") in RausErweiterung.
''' </summary>
Public Class DRA00001AW
    Inherits System.Windows.Forms.Form

    Public EinPfadnameOhneErweiterung As String = ""
    Public RausErweiterung As String = ""

    Friend WithEvents lstDateien As New ListBox
    Friend WithEvents btnOK As New CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents btnEnde As New CYLARIA.ENTW.iBS.iBSButton

    Public Sub New()
        Text = "Druckdatei auswählen"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(320, 200)
        lstDateien.SetBounds(12, 12, 296, 140)
        btnOK.Text = "OK"
        btnOK.SetBounds(140, 162, 80, 25)
        btnEnde.Text = "Ende"
        btnEnde.DialogResult = DialogResult.Cancel
        btnEnde.SetBounds(228, 162, 80, 25)
        Controls.AddRange(New Control() {lstDateien, btnOK, btnEnde})
        AcceptButton = btnOK
        CancelButton = btnEnde
    End Sub

    Private Sub DRA00001AW_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            For Each datei As String In Directory.GetFiles(Path.GetDirectoryName(EinPfadnameOhneErweiterung), Path.GetFileName(EinPfadnameOhneErweiterung) & ".*")
                lstDateien.Items.Add(Path.GetExtension(datei).ToUpper)
            Next
            If lstDateien.Items.Count > 0 Then lstDateien.SelectedIndex = 0
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
        End Try
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click, lstDateien.DoubleClick
        If lstDateien.SelectedItem Is Nothing Then Exit Sub
        RausErweiterung = lstDateien.SelectedItem.ToString
        DialogResult = DialogResult.OK
    End Sub

End Class
