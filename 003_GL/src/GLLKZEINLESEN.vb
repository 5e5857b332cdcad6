' Imports country codes from a text file into the country list kept in GLPARAM under Firma 0,
' IDENT "LAND" and SO_NR "#". The dialog takes a file path, typed or picked with the "..." button,
' and btnOK passes it to LKZEinlesen. That function merges each line into the DATEN string of the
' existing row through PutItemID. It then writes the string back with UPDATE, or with INSERT when
' no row existed. It returns True and the line count, or reports the exception through
' Fehlermeldung and returns False.
Imports System.Data.Odbc
Imports System.IO

''' <summary>
''' Liest Länderkennzeichen aus einer Textdatei (je Zeile "LKZ;Bezeichnung", auch mit Tabulator
''' getrennt) in die Länderliste der Adressen ein: GLPARAM Firma 0, IDENT "LAND", SO_NR "#", aus
''' der GLADRESSEN die Auswahl der Länder lädt. Vorhandene Kennzeichen bekommen die neue
''' Bezeichnung, neue werden angehängt.
''' </summary>
Public Class GLLKZEINLESEN
    Inherits System.Windows.Forms.Form

    Friend WithEvents uteDatei As New CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents btnDatei As New CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents btnOK As New CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents btnEnde As New CYLARIA.ENTW.iBS.iBSButton

    Public Sub New()
        Text = "Länderkennzeichen einlesen"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(420, 90)
        uteDatei.SetBounds(12, 12, 360, 21)
        btnDatei.Text = "..."
        btnDatei.SetBounds(378, 11, 30, 23)
        btnOK.Text = "Einlesen"
        btnOK.SetBounds(240, 52, 80, 25)
        btnEnde.Text = "Ende"
        btnEnde.DialogResult = DialogResult.Cancel
        btnEnde.SetBounds(328, 52, 80, 25)
        Controls.AddRange(New Control() {uteDatei, btnDatei, btnOK, btnEnde})
        ' Because btnEnde is the CancelButton and its DialogResult is Cancel, Escape and "Ende"
        ' both close the dialog with Cancel.
        CancelButton = btnEnde
    End Sub

    Private Sub btnDatei_Click(sender As Object, e As EventArgs) Handles btnDatei.Click
        Using ofd As New OpenFileDialog
            ofd.Filter = "Textdateien (*.txt;*.csv)|*.txt;*.csv|Alle Dateien (*.*)|*.*"
            If ofd.ShowDialog(Me) = DialogResult.OK Then uteDatei.Text = ofd.FileName
        End Using
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim anzahl As Integer = 0
        If LKZEinlesen(uteDatei.Text.Trim, anzahl) Then
            MessageBox.Show(anzahl & " Länderkennzeichen eingelesen.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Setting DialogResult closes the modal dialog only on success. On failure it stays
            ' open, because LKZEinlesen has already reported the error.
            DialogResult = DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Übernimmt die Kennzeichen der Datei in die Zeile LAND/# und gibt ihre Anzahl zurück.
    ''' </summary>
    Public Function LKZEinlesen(ByVal ue_Datei As String, ByRef ue_Anzahl As Integer) As Boolean
        Dim cnn As OdbcConnection = Nothing
        Try
            Dim drLAND As DataRow = DBZugriff.GetGLPARAM_1ROW(0, "LAND", "#")
            Dim daten As String = ""
            If drLAND IsNot Nothing Then daten = iBSStr(drLAND("DATEN"))
            ue_Anzahl = 0
            For Each zeile As String In File.ReadAllLines(ue_Datei, System.Text.Encoding.Default)
                ' The line is split only at its first ";" or tab, so a name may contain more
                ' separators. "de;Deutsch;land" gives key "DE" and name "Deutsch;land". A line
                ' "AT" alone gives key "AT" with an empty name.
                Dim teile() As String = zeile.Split(New Char() {";"c, ControlChars.Tab}, 2)
                If teile(0).Trim = "" Then Continue For
                PutItemID(daten, teile(0).Trim.ToUpper, If(teile.Length > 1, teile(1).Trim, ""))
                ' Each non-blank line is counted, so a code that appears twice in the file counts
                ' twice.
                ue_Anzahl += 1
            Next

            ' The connection opens only after the whole file has been read. A file that cannot be
            ' read therefore writes nothing.
            cnn = New OdbcConnection(GLDLLVar.cnnStrgDBIBS)
            cnn.Open()
            Using cmd As New OdbcCommand
                cmd.Connection = cnn
                If drLAND IsNot Nothing Then
                    cmd.CommandText = "UPDATE GLPARAM SET DATEN = ? WHERE FIRMA = ? AND IDENT = ? AND SO_NR = ?"
                Else
                    cmd.CommandText = "INSERT INTO GLPARAM (DATEN, FIRMA, IDENT, SO_NR) VALUES (?, ?, ?, ?)"
                End If
                ' ODBC binds the ? placeholders by position. Both statements list DATEN, FIRMA,
                ' IDENT and SO_NR in this order, so one parameter set serves either of them.
                cmd.Parameters.Add("DATEN", OdbcType.Text).Value = daten
                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = 0
                cmd.Parameters.Add("IDENT", OdbcType.VarChar).Value = "LAND"
                cmd.Parameters.Add("SO_NR", OdbcType.VarChar).Value = "#"
                cmd.ExecuteNonQuery()
            End Using
            Return True
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return False
        Finally
            If cnn IsNot Nothing Then cnn.Dispose()
        End Try
    End Function

End Class
