' Shows one user's row from SDS.ALLZUSR (login time, host name, IP address and user) in a dialog
' and can delete that row. The caller must call Eingangsdaten before the form loads, because Load
' uses the stored connection string and InitPGM queries by the stored user id. InitPGM fills the
' shared table and prepares the adapter's delete command, which btnOK_Click later uses. The
' connection is closed on FormClosing, and DialogResult is OK after a deletion, Cancel on exit and
' Abort when an error is caught.
Imports telleRio.Strings
Imports telleRio

Partial Public Class GLSDSCHECK
    Dim EincnnStrgDBIBS As String
    Dim EinBenutzer As String

    Dim cnnPGMSDS As New Odbc.OdbcConnection
    Dim daALLZUSR As New Odbc.OdbcDataAdapter
    Dim dtALLZUSR As New DataTable

    ''' <summary>
    ''' Set to False only after InitPGM succeeds in Load.
    ''' </summary>
    Dim KeineEvents As Boolean = True

    Public Sub Eingangsdaten(ByVal ue_cnnStrgDBIBS As String,
                             ByVal ue_Benutzer As String,
                             ByVal ue_MitNormieren As Boolean)
        Try
            EincnnStrgDBIBS = ue_cnnStrgDBIBS
            EinBenutzer = ue_Benutzer

            ' Without normalizing, the OK button is hidden, so this dialog cannot delete the row.
            If Not ue_MitNormieren Then
                btnOK.Visible = False
            End If

        Catch ex As Exception
            Dim objCError As New Fehlermeldung(New StackTrace, ex, False, "")
            Me.DialogResult = Windows.Forms.DialogResult.Abort
        End Try
    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' F1 is swallowed, and F7 clicks the exit button, matching the tooltip set in Load.
        If keyData = System.Windows.Forms.Keys.F1 Then
            Return True
        ElseIf keyData = Keys.F7 Then
            btnEnde.PerformClick()
            Return True
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Private Function InitPGM() As Boolean
        Dim sstmt As New Odbc.OdbcCommand

        Try
            sstmt.Connection = cnnPGMSDS
            sstmt.CommandText = <![CDATA[SELECT * FROM SDS.ALLZUSR WHERE SDS_ID = ?]]>.Value
            sstmt.CommandType = CommandType.Text

            sstmt.Parameters.Clear()

            ' Binds the user id positionally to the ? placeholder.
            sstmt.Parameters.Add("SDS_ID", Odbc.OdbcType.Char).Value = EinBenutzer

            daALLZUSR.SelectCommand = sstmt

            ' The builder derives the DELETE statement from the SELECT, and the True argument
            ' names its parameters after the columns.
            Dim cmBADR = New Odbc.OdbcCommandBuilder(daALLZUSR)
            daALLZUSR.DeleteCommand = cmBADR.GetDeleteCommand(True)

            daALLZUSR.Fill(dtALLZUSR)
            ' Exactly one row is required, so a missing or duplicated id returns False and Load
            ' closes the form.
            If dtALLZUSR Is Nothing OrElse dtALLZUSR.Rows.Count <> 1 Then
                MessageBox.Show("Kann Benutzersatz nicht lesen.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            udteLOGIN.DateTime = CDate(dtALLZUSR.Rows(0).Item("SDS_LOGIN"))
            uteSDSHOSTNAME.Text = RTrim(dtALLZUSR.Rows(0).Item("SDS_HOSTNAME").ToString)
            uteSDS_IP.Text = RTrim(dtALLZUSR.Rows(0).Item("SDS_IP").ToString)
            uteSDS_USER.Text = RTrim(dtALLZUSR.Rows(0).Item("SDS_USER").ToString)

            Return True

        Catch ex As Exception
            Dim objCError As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        End Try
    End Function

    Private Sub GLSDSCHECK_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        tipFTaste.SetToolTip(Me.btnEnde, "F7")

        Try
            ' Open errors are not reported here; InitPGM's query runs on this connection next.
            cnnPGMSDS.ConnectionString = EincnnStrgDBIBS
            cnnPGMSDS.Open()

        Catch ex As Exception

        End Try

        If Not InitPGM() Then
            Me.Close()
            Me.Dispose()
        Else
            btnEnde.Select()

            KeineEvents = False
        End If
    End Sub

    Private Sub GLSDSCHECK_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        cnnPGMSDS.Close()
    End Sub

    Private Sub btnEnde_Click(sender As Object, e As EventArgs) Handles btnEnde.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Try
            ' Update sends the generated DELETE only for rows marked deleted.
            dtALLZUSR.Rows(0).Delete()
            daALLZUSR.Update(dtALLZUSR)

            Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Catch ex As Exception
            Dim objCError As New Fehlermeldung(New StackTrace, ex, False, "")
            Me.DialogResult = System.Windows.Forms.DialogResult.Abort
        End Try

        ' Runs in both outcomes, so FormClosing always closes the connection.
        Me.Close()
    End Sub
End Class
