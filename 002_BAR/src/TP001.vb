' Runs a small TestPanel form. On load it opens two ODBC connections with the connection strings
' from AppVariable, translates the controls, and closes both connections again when the form
' closes. Pressing the F8 key or the F8 button decodes Base64 text from the RichTextBox into an
' image. The image is saved as a JPEG in TMPDIR and then pasted back into the box through the
' clipboard.
Imports System.Data.Odbc
Imports GL

Public Class TP001


    Private Me_Text As String = "TestPanel"

    ' DefaultAppWerte einlesen
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben

    ' common used OdbcConnection
    Private cnnPGMDBIBS As New OdbcConnection
    Private cnnPGMKAIBS As New OdbcConnection
    Private daKAVOR As New OdbcDataAdapter
    Private dtKAVOR As New DataTable

    ' common used DataTable
    '------------------------------
    Private dtPROTO As New DataTable
    ''' <summary>
    ''' NewRow gets dtPROTO's columns as they are during field initialisation, and the row is not
    ''' added to the table.
    ''' </summary>
    Private drPROTO As DataRow = dtPROTO.NewRow

    Public Sub L_START()

        Call START_INI() 'Übernimmt die Programmvariablen

        ' don´t touch it!-------------Connect to DBs-----
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            ' If the first Open fails, the second connection is never attempted, and the form
            ' keeps loading with the status set to -999.
            DollarStatus = -999
        End Try


        Me.Text = Me_Text & ": "

        Me.iBS_SetStatusTextWidth(9999)


    End Sub
    Private Sub TP001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        L_START()

        Call iBSTranslateControl(Me)

    End Sub

    Private Sub TP001_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub



    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()


        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub


    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        ' A bare Control key is passed straight on to the base handling.
        If keyData = Keys.Control Then
            Return MyBase.ProcessDialogKey(keyData)
        End If
        Select Case keyData
            ' Returning True marks F7 and Escape as handled, so the base dialog-key processing
            ' never receives them.
            Case Keys.F7, Keys.Escape

                Return True

            Case Keys.F8
                F8.Focus()
                F8.PerformClick()
                Return True

            Case Keys.End

            Case Else

        End Select
        Return MyBase.ProcessDialogKey(keyData)

    End Function
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click

        Try
            ' Invalid Base64 text or bytes that are not an image throw an exception here, and the
            ' Catch block shows that message.
            Dim bytes = Convert.FromBase64String(Me.RichTextBox1.Text)
            Using Str As New System.IO.MemoryStream(bytes)

                Using DesImage As System.Drawing.Image = System.Drawing.Image.FromStream(Str)
                    ' Image zurückwandeln und als JPEG abspeichern.
                    DesImage.Save(TMPDIR & "\bild1.jpg", System.Drawing.Imaging.ImageFormat.Jpeg)

                    'Image in die RichTextBox einfügen
                    Clipboard.SetImage(DesImage)
                    ' The decoded image replaces the Base64 text, and it also replaces whatever
                    ' was on the clipboard before.
                    RichTextBox1.Clear()
                    RichTextBox1.Paste()
                End Using
            End Using

        Catch ex As Exception

            Dim myTrace As New StackTrace
            Dim myFehler As New GL.Fehlermeldung(myTrace, ex)
            MessageBox.Show(ex.Message)


        End Try


    End Sub

End Class
