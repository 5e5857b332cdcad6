' Shows and edits the BEZNR_LANG value of one DRKOPF row, chosen by company, procedure and SPNR
' that the caller puts into the public fields before the form loads. Load opens the shared ODBC
' connection and calls InitPGM. InitPGM fills the table, splits the stored value into a leading
' "&" or "$" for the option set and the rest for the text box, and then gets a read-only
' description from ADPG through LeseADPG. KeineEvents keeps the change handlers quiet until
' initialisation succeeds, so that later edits enable OK. OK joins the prefix and the text again
' and writes the row back through the adapter.
Imports System.Data.Odbc

Partial Public Class DRA00001BEZEICHNUNG
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' One connection serves InitPGM, LeseADPG and the adapter update; it stays open from Load
    ''' until FormClosing.
    ''' </summary>
    Private cnnPGM As New Odbc.OdbcConnection
    ''' <summary>
    ''' EinVerfahren, EinFirma and EinSPNR must be set before Load: if the procedure is empty or
    ''' either number is zero or less, InitPGM returns False and the form closes.
    ''' </summary>
    Public EinVerfahren As String = ""  'Wenn R2 EINSTGFIRM mit Übergabeparametern aufgerufen wird 
    Public EinFirma As Integer = 0
    Public EinSPNR As Integer = 0
    ''' <summary>
    ''' Kept as a field so that btnOK_Click can write back through the update command built in
    ''' InitPGM.
    ''' </summary>
    Private daDRKOPF As OdbcDataAdapter = Nothing
    Private dtDRKOPF As New DataTable
    ''' <summary>
    ''' Stays True while InitPGM fills the controls, so those assignments do not enable OK; it is
    ''' cleared only after InitPGM succeeds.
    ''' </summary>
    Private KeineEvents As Boolean = True

    '********************************************************************************************************************
    'Allgemeine Prozeduren
    '*******************************************
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.F1 Then
            'HilfeSystem aufrufen
            Dim cGlobal As New telleRioGlobal
            cGlobal.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            'Mit F8 Jobablauf ausführen
            btnOK.Focus()
            btnOK.PerformClick()
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter Then
            ' Only Enter with exactly this LParam becomes a Tab; any other Enter goes to the base
            ' handling.
            If msg.LParam = 18612225 Then ' = 0x11C0001 >> Scancodebit ist gesetzt (Numblock)
                System.Windows.Forms.SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        'Ist noch nicht abgearbeitet
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    '********************************************************************************************************************
    'Diese Prozedur initialisiert das Programm
    '**********************************************
    Private Function InitPGM() As Boolean
        Dim cmdSQL As OdbcCommand = Nothing
        Try
            If EinVerfahren = "" OrElse EinFirma <= 0 OrElse EinSPNR <= 0 Then
                Return False
            End If
            cmdSQL = New OdbcCommand
            cmdSQL.Connection = cnnPGM
            cmdSQL.CommandText = "SELECT * FROM DRKOPF WHERE FIRMA = ?   AND VERFAHREN = ?   AND SPNR = ?"
            cmdSQL.CommandType = System.Data.CommandType.Text
            cmdSQL.Parameters.Add("FIRMA", OdbcType.Int).Value = EinFirma
            cmdSQL.Parameters.Add("VERFAHREN", OdbcType.Char).Value = EinVerfahren
            cmdSQL.Parameters.Add("SPNR", OdbcType.Int).Value = EinSPNR
            daDRKOPF = New Odbc.OdbcDataAdapter(cmdSQL)
            Dim cob As New OdbcCommandBuilder(daDRKOPF)
            ' The command builder derives the UPDATE from the SELECT; passing True names its
            ' parameters after the columns.
            daDRKOPF.UpdateCommand = cob.GetUpdateCommand(True)
            daDRKOPF.Fill(dtDRKOPF)
            ' Exactly one row is required, so both no match and duplicate matches make Load close
            ' the form.
            If dtDRKOPF.Rows.Count <> 1 Then Return False
            ' For example, stored "&ABC" gives option "&" and text "ABC", stored "XYZ" gives
            ' option "" and text "XYZ", and a blank value gives option "&" and leaves the text box
            ' unchanged.
            If Mid(iBSStr(dtDRKOPF.Rows(0).Item("BEZNR_LANG")).TrimEnd, 1, 1) = "&" OrElse Mid(iBSStr(dtDRKOPF.Rows(0).Item("BEZNR_LANG")).TrimEnd, 1, 1) = "$" Then
                uosFunktion.Value = Mid(iBSStr(dtDRKOPF.Rows(0).Item("BEZNR_LANG")).TrimEnd, 1, 1)
                uteBEZNR_LANG.Text = Mid(iBSStr(dtDRKOPF.Rows(0).Item("BEZNR_LANG")).TrimEnd, 2)
            ElseIf iBSStr(dtDRKOPF.Rows(0).Item("BEZNR_LANG")).Trim = "" Then
                uosFunktion.Value = "&"
            Else
                uosFunktion.Value = ""
                uteBEZNR_LANG.Text = iBSStr(dtDRKOPF.Rows(0).Item("BEZNR_LANG")).TrimEnd
            End If
            ' Called only after the fill, because LeseADPG reads row 0 of dtDRKOPF.
            uteBEZNR.Text = LeseADPG()
            Return True
        Catch ex As Exception
            ' The error is reported and False is returned, so Load closes the form.
            Dim myFehler As New Fehlermeldung(New StackTrace, ex)
            Return False
        Finally
            If Not cmdSQL Is Nothing Then cmdSQL.Dispose()
        End Try
    End Function
    Private Function LeseADPG() As String
        Dim cmdSQL As OdbcCommand = Nothing
        Dim dtADPG As New DataTable
        Try
            cmdSQL = New OdbcCommand
            cmdSQL.Connection = cnnPGM
            cmdSQL.CommandText = "SELECT BEZ FROM ADPG WHERE PROGRAMM = ?"
            cmdSQL.CommandType = CommandType.Text
            ' Looks up the program by the BEZNR of the loaded DRKOPF row.
            cmdSQL.Parameters.Add("PROGRAMM", OdbcType.Char).Value = iBSStr(dtDRKOPF.Rows(0).Item("BEZNR"))
            ' ExecuteScalar returns BEZ from the first matching row only.
            Return iBSStr(cmdSQL.ExecuteScalar).TrimEnd
        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New StackTrace, ex)
            ' On a failure the description box is simply left empty.
            Return ""
        Finally
            If Not cmdSQL Is Nothing Then cmdSQL.Dispose()
        End Try
    End Function

    '********************************************************************************************************************
    'Diese Prozedur prüft die Eingaben
    '**************************************
    Private Function Pruefen() As Boolean
        Try
            Return True
        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New StackTrace, ex)
            Return False
        End Try
    End Function

    '********************************************************************************************************************
    'Diese Prozeduren steuert das Form
    '**********************************
    Private Sub EINSTGEEIN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Me.Modal = True Then
            'Dieses Programm ist bei R2 nur als Dialog programmiert
        ElseIf iBSVariable.GLDLLVar.MitMenueProgramm = True Then
            'Nonmodal beim Start des MenueProgrammes
            Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
        End If
        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnOK, "F8")
        '************************************************************
        cnnPGM.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
        cnnPGM.Open()
        ' The connection must already be open here, because InitPGM and LeseADPG run their queries
        ' on it.
        If InitPGM() = False Then
            Me.Close()
        Else
            KeineEvents = False
        End If
    End Sub
    Private Sub EINSTGEEIN_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        cnnPGM.Close()
    End Sub
    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        ' Setting DialogResult closes a modal dialog with Cancel and writes nothing.
        DialogResult = DialogResult.Cancel
    End Sub
    Private Sub uosFunktion_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uosFunktion.ValueChanged
        Try
            If KeineEvents Then Return
            btnOK.Enabled = True
        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub
    Private Sub uteBEZNR_LANG_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uteBEZNR_LANG.ValueChanged
        Try
            If KeineEvents Then Return
            btnOK.Enabled = True
        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' The prefix and the text are joined again: "$" and "ABC" give "$ABC", and an empty
            ' option stores the text alone.
            dtDRKOPF.Rows(0).Item("BEZNR_LANG") = uosFunktion.Value.ToString & uteBEZNR_LANG.Text
            ' Update runs the generated command for the changed row; DialogResult becomes OK only
            ' if it succeeds, otherwise the error is shown and the dialog stays open.
            daDRKOPF.Update(dtDRKOPF)
            DialogResult = DialogResult.OK
        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub
End Class
