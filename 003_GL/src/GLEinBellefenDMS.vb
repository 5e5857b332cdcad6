' Edits one parameter row in GLPARAM for the current firm, keyed by IDENT "ROHDEDMS" and SO_NR
' "*". On load the form opens the ODBC connection and calls InitPGM to prepare the adapter's write
' commands. AnzeigenWerte then reads the row and splits its DATEN string into five text fields and
' one option set. Any edit moves the form to level 2, which enables Save. Save packs the fields
' back into DATEN, passes the table to VerwalteGLTABCHANGE and writes it through the adapter,
' while Ende either closes the form or discards the edits.
Imports System.Xml.XPath
Imports System.Net.Mail
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBS.Dlg.VBExcel
Imports System.Data.SqlClient


Partial Public Class GLEinBellefenDMS

    Dim NurAnzeigen As Boolean = False

    ''' <summary>
    ''' F1 is consumed here and does nothing further. F7 and Escape act as the Ende button, F8 acts
    ''' as Save, and every other key goes to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If (keyData = Keys.F1) Then
            'Hilfe
            Try
            Catch ex As Exception

            End Try
            Return True
        ElseIf (keyData = Keys.F7 OrElse keyData = Keys.Escape) Then
            btnEnde.PerformClick()
            Return True

        ElseIf (keyData = Keys.F8) Then
            ' Moving focus to the button first takes it off the current editor before the save
            ' reads the field texts.
            btnSpeichern.Focus()
            btnSpeichern.PerformClick()
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If

    End Function

    'UNTER Windows 8 - geht nun mit TAB
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter Then
            ' Only an Enter whose message LParam equals this exact value becomes a Tab; any other
            ' Enter falls through to the base.
            If (CInt(msg.LParam) = 18612225) Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Opened in Load and closed in FormClosing; every command and the adapter below run on it.
    ''' </summary>
    Private cnnPGMDBIBS As New OdbcConnection
    Private _PassWort As New telleRioPassWort
    ''' <summary>
    ''' Holds the select set by the last LeseGLPARAM call plus the insert, update and delete
    ''' commands built once in InitPGM.
    ''' </summary>
    Private daGLPARAM As New OdbcDataAdapter
    Private dtGLPARAM As New DataTable
    Dim CLS_IBSCrypt As New iBSCrypt

    ''' <summary>
    ''' Clears all fields before reading, so zero or several matching rows leave empty texts and the
    ''' option "OHNE".
    ''' </summary>
    Private Sub AnzeigenWerte()
        Dim DateipfadKomplett As String = ""

        Try
            'Zeilen vorhanden ?
            'aus GLPARAM lesen
            LeseGLPARAM(iBSVariable.GLDLLVar.Firma, "ROHDEDMS", "*", True)


            uteAbwNrIndex.Text = ""
            uteAuszugMaske.Text = ""
            uteFirmaNrIndex.Text = ""
            uteAuszugNrIndex.Text = ""
            uteAuszugBankverbIndex.Text = ""
            uosAuszugZusatz.Value = "OHNE"

            If Not dtGLPARAM Is Nothing Then
                If dtGLPARAM.Rows.Count = 1 Then
                    ' DATEN is the string SpeichernWerte builds from KEY=value pairs, each ended
                    ' by Chr(27); GetItemID is given it with one key per field.
                    uteAbwNrIndex.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "ABWNRINDEX")
                    uteAuszugMaske.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "AUSZUGMASKE")
                    uteFirmaNrIndex.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "FIRMANRINDEX")
                    uteAuszugNrIndex.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "AUSZUGNRINDEX")
                    uteAuszugBankverbIndex.Text = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "AUSZUGBANKVERBINDEX")
                    uosAuszugZusatz.Value = UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "AUSZUGZUSATZ")
                End If
            End If

            ' If the option set has no value after the load, it falls back to the same "OHNE"
            ' default.
            If uosAuszugZusatz.Value Is Nothing Then
                uosAuszugZusatz.Value = "OHNE"
            End If
        Catch ex As Exception
            Dim Fehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Level 1 means unchanged, with Save disabled and the button reading "Ende". Level 2 means
    ''' edited, with Save enabled and the button reading "zurück". Any other level leaves both
    ''' buttons as they are.
    ''' </summary>
    Private Sub Ebene()

        Select Case Me.iBSEbene
            Case 1
                btnEnde.Text = "Ende"
                btnSpeichern.Enabled = False
            Case 2
                btnEnde.Text = "zurück"
                btnSpeichern.Enabled = True
            Case Else

        End Select


    End Sub

    ''' <summary>
    ''' The ODBC "?" placeholders bind by position, so the three Parameters.Add calls must stay in
    ''' the FIRMA, IDENT, SO_NR order. Passing False appends to rows already loaded.
    ''' </summary>
    Private Sub LeseGLPARAM(ByVal ue_FIRMA As Integer, ByVal ue_IDENT As String, ByVal ue_SO_NR As String, Optional ByVal ue_ClearGLPARAM As Boolean = True)

        Dim cmdS As OdbcCommand = Nothing

        Try

            ' Without clearing, a reload would leave two rows. AnzeigenWerte would then show
            ' defaults, and SpeichernWerte would edit only the older row 0.
            If ue_ClearGLPARAM = True Then
                dtGLPARAM.Clear()
            End If

            cmdS = New OdbcCommand
            cmdS.Connection = cnnPGMDBIBS


            cmdS.CommandText = "SELECT * FROM GLPARAM WHERE FIRMA = ?" & _
                                 "   AND IDENT = ?" & _
                                 "   AND SO_NR = ?"

            cmdS.CommandType = CommandType.Text

            cmdS.Parameters.Add("FIRMA", OdbcType.Char).Value = ue_FIRMA
            cmdS.Parameters.Add("IDENT", OdbcType.Char).Value = ue_IDENT
            cmdS.Parameters.Add("SO_NR", OdbcType.Char).Value = ue_SO_NR

            daGLPARAM.SelectCommand = cmdS

            daGLPARAM.Fill(dtGLPARAM)
        Catch ex As Exception
            Dim Fehler As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not cmdS Is Nothing Then cmdS.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' The FIRMA = -1 select serves as the template from which OdbcCommandBuilder derives insert,
    ''' update and delete. Fill loads the GLPARAM columns into dtGLPARAM, so NewRow has FIRMA,
    ''' IDENT, SO_NR, U_VERSION and DATEN. It must run before LeseGLPARAM and SpeichernWerte.
    ''' </summary>
    Private Sub InitPGM()

        Dim cmdS As OdbcCommand = Nothing

        Try

            cmdS = New OdbcCommand
            cmdS.Connection = cnnPGMDBIBS


            cmdS.CommandText = "SELECT * FROM GLPARAM WHERE FIRMA = -1"
            cmdS.CommandType = CommandType.Text


            daGLPARAM.SelectCommand = cmdS
            Dim CB As New OdbcCommandBuilder(daGLPARAM)

            ' Assigning the generated commands to the adapter keeps them there after LeseGLPARAM
            ' swaps the SelectCommand.
            daGLPARAM.DeleteCommand = CB.GetDeleteCommand(True)
            daGLPARAM.InsertCommand = CB.GetInsertCommand(True)
            daGLPARAM.UpdateCommand = CB.GetUpdateCommand(True)

            daGLPARAM.Fill(dtGLPARAM)

        Catch ex As Exception
            Dim Fehler As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not cmdS Is Nothing Then cmdS.Dispose()
        End Try
    End Sub


    Private Function SpeichernWerte() As Boolean
        Dim drZeileGLPARAM As System.Data.DataRow = Nothing
        Dim Daten As String = ""


        Try

            ' With no loaded row, a new keyed row is added, so the adapter issues an INSERT.
            ' Otherwise row 0 is changed and becomes an UPDATE.
            If dtGLPARAM.Rows.Count = 0 Then
                'Neue Zeile anlegen
                drZeileGLPARAM = dtGLPARAM.NewRow
                drZeileGLPARAM.Item("FIRMA") = iBSVariable.GLDLLVar.Firma
                drZeileGLPARAM.Item("IDENT") = "ROHDEDMS"
                drZeileGLPARAM.Item("SO_NR") = "*"
                drZeileGLPARAM.Item("U_VERSION") = "!"
                dtGLPARAM.Rows.Add(drZeileGLPARAM)
            Else
                drZeileGLPARAM = dtGLPARAM.Rows(0)
            End If

            '	Besprechung am 27.06.2016
            '	ABWNRINDEX=10060-10018
            '	AUSZUGMASKE=MS=2000520010000000000
            '	FIRMANRINDEX=10001
            '	AUSZUGNRINDEX=10037
            '	AUSZUGBANKVERBINDEX=10048
            '	AUSZUGZUSATZ=10070

            Daten = ""
            ' Each value is trimmed at the end and closed by Chr(27). For example, a field text
            ' "12 " yields "ABWNRINDEX=12" followed by Chr(27). The keys must match those
            ' AnzeigenWerte asks GetItemID for.
            Daten = Daten + "ABWNRINDEX=" & uteAbwNrIndex.Text.TrimEnd & Chr(27)
            Daten = Daten + "AUSZUGMASKE=" & uteAuszugMaske.Text.TrimEnd & Chr(27)
            Daten = Daten + "FIRMANRINDEX=" & uteFirmaNrIndex.Text.TrimEnd & Chr(27)
            Daten = Daten + "AUSZUGNRINDEX=" & uteAuszugNrIndex.Text.TrimEnd & Chr(27)
            Daten = Daten + "AUSZUGBANKVERBINDEX=" & uteAuszugBankverbIndex.Text.TrimEnd & Chr(27)
            Daten = Daten + "AUSZUGZUSATZ=" & GLModule.iBSStr(uosAuszugZusatz.Value) & Chr(27)

            drZeileGLPARAM.Item("DATEN") = Daten

            ' Called before SchreibeGLPARAM, so it receives the table while the new or changed row
            ' is still pending.
            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(iBSVariable.GLDLLVar.Firma, iBSVariable.GLDLLVar.Benutzer, _
                                                    "ParameterROHDEDMS", _
                                                    "GLPARAM", dtGLPARAM, Nothing)

            ' The result decides in btnSpeichern_Click whether the form returns to level 1.
            Return SchreibeGLPARAM()


        Catch ex As Exception
            Dim Fehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        End Try

    End Function

    Private Function SchreibeGLPARAM() As Boolean
        Try
            ' Update sends each added, changed or deleted row through the commands from InitPGM.
            ' Any failure shows the message and returns False.
            daGLPARAM.Update(dtGLPARAM)
            Return True
        Catch ex As Exception
            MessageBox.Show("Einstellungen können nicht erfasst/geändert werden", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Private KeineEvents As Boolean = True

    Private Sub EINSTGEEIN_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ' Only a non-modal form started from the menu program is placed at StartPosX/StartPosY.
        If Me.Modal = True Then
            'das machen wir nur, wenn wir das Formular als allein stehendes Formular aufrufen
        Else
            If iBSVariable.GLDLLVar.MitMenueProgramm Then
                Me.SetDesktopLocation(StartPosX, StartPosY)
            End If
        End If

        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnSpeichern, "F8")

        '	GLDB ODBC oeffnen
        cnnPGMDBIBS.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
        cnnPGMDBIBS.Open()

        ' The order matters. The connection must be open before InitPGM, and InitPGM must build
        ' the commands before AnzeigenWerte reads.
        InitPGM()
        AnzeigenWerte()


        KeineEvents = False
        ' die Ebene hochsetzen
        Me.iBSEbene = 1
        Ebene()

    End Sub

    Private Sub EINSTGEEIN_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        'Hier den Speicherplatz für irgendwelche Daten freigeben, Filehandles schliessen
        'falls Filehandles oder andere Objekte geöffnet
        cnnPGMDBIBS.Close()
        ' Speicherplatz freigeben BITTE NICHT VERESSEN !!!
    End Sub

    Private Sub btnEnde_Click(sender As System.Object, e As System.EventArgs) Handles btnEnde.Click

        If Me.iBSEbene = 1 Then

            ' At level 2 the button discards the edits by reloading from the database. It then
            ' resets to level 1 after the reload's ValueChanged events.
            Me.Close()

        ElseIf Me.iBSEbene = 2 Then
            AnzeigenWerte()
            Me.iBSEbene = 1
            Ebene()
        End If

    End Sub

    Private Sub btnSpeichern_Click(sender As System.Object, e As System.EventArgs) Handles btnSpeichern.Click
        Dim BW As Boolean = True

        Try
            BW = SpeichernWerte()

            ' A failed save keeps level 2, so the user can retry or discard with "zurück".
            If BW = True Then
                Me.iBSEbene = 1
                Ebene()
            End If
        Catch ex As Exception
            Dim Fehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub


    Private Sub uosFelder_ValueChanged(sender As System.Object, e As System.EventArgs) Handles uosAuszugZusatz.ValueChanged
        ' Any change in the option set marks the form as edited.
        Me.iBSEbene = 2
        Ebene()
    End Sub

    Private Sub uteFelder_ValueChanged(sender As System.Object, e As System.EventArgs) Handles uteFirmaNrIndex.ValueChanged, uteAuszugMaske.ValueChanged, uteAuszugNrIndex.ValueChanged, uteAuszugBankverbIndex.ValueChanged, uteAbwNrIndex.ValueChanged
        ' A change in any of the five text fields marks the form as edited.
        Me.iBSEbene = 2
        Ebene()
    End Sub

End Class
