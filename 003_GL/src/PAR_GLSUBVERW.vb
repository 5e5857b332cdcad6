' Backs a settings dialog that reads and writes one GLPARAM row (FIRMA 0, IDENT "GLSUBVERW", SO_NR
' "*") over a single ODBC connection that is opened on load and closed when the form closes. Load
' runs InitPGM, which derives the adapter's write commands, then AnzeigenDaten, which reads the
' row and spreads its DATEN field across the controls. Editing any control moves the form to level
' 2, where saving is enabled. Saving packs the controls back into DATEN as key=value entries, each
' ending in Chr(27), and writes them through the shared adapter. A successful save, or "zurück" at
' level 2, returns the form to level 1.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinTabControl
Imports CYLARIA.ENTW.iBS
Imports iBSGL

Partial Public Class PAR_GLSUBVERW
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Not read anywhere in the code shown.
    ''' </summary>
    Dim NurAnzeigen As Boolean = False
    Dim cnnPGMDBIBS As New OdbcConnection
    Dim daGLPARAM As New OdbcDataAdapter
    Dim dtGLPARAM As New DataTable
    ''' <summary>
    ''' Starts True so the tab-change handler does nothing until loading finishes. Load's Finally
    ''' clears it even when loading fails.
    ''' </summary>
    Dim KeineEvents As Boolean = True

#Region " Funktionen"

    ''' <summary>
    ''' F1 opens help for this form, F7 and Escape act like the exit button, and F8 saves. Any other
    ''' key goes to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.F1 Then
            Dim iBSGlobal As New telleRioGlobal
            iBSGlobal.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            ' Focus moves to the button first, so focus leaves the field being edited before the
            ' save reads the controls.
            btnSpeichern.Focus()
            btnSpeichern.PerformClick()
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If

    End Function

    ''' <summary>
    ''' Clears every control before reading, so a missing row or a duplicate row shows empty fields.
    ''' Setting these controls raises their change events, which switch the form to level 2. Every
    ''' caller therefore sets level 1 again afterwards.
    ''' </summary>
    Private Sub AnzeigenDaten()
        '----------------------
        ' Ausgabe der Daten
        '----------------------
        Try
            LeseGLPARAM("GLSUBVERW")
            uchkFS2KTO.Checked = False
            uneSDS_ID_ZUSATZ.Value = Nothing
            uteEIBE_key.Text = ""
            uteEIBE_user.Text = ""
            If Not dtGLPARAM Is Nothing AndAlso dtGLPARAM.Rows.Count = 1 Then
                If UFModule.GetItemID(dtGLPARAM.Rows(0)("DATEN").ToString, "FS2KTO") = "JA" Then
                    uchkFS2KTO.Checked = True
                End If

                '-------------------------------------------------------------------------
                ' SDS_ID_ZUSATZ
                '-------------------------------------------------------------------------
                Dim intWert As Integer = GLModule.iBSInt(UFModule.GetItemID(dtGLPARAM.Rows(0)("DATEN").ToString, "SDS_ID_ZUSATZ"))
                ' A stored 0, written when the field was left empty, shows as an empty field
                ' rather than 0.
                If intWert > 0 Then uneSDS_ID_ZUSATZ.Value = intWert

                uteEIBE_user.Text = UFModule.GetItemID(dtGLPARAM.Rows(0)("DATEN").ToString, "EIBE_USER")
                uteEIBE_key.Text = UFModule.GetItemID(dtGLPARAM.Rows(0)("DATEN").ToString, "EIBE_KEY")

            End If


        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Level 1 is display mode, with save disabled and the exit button labelled "Ende". Level 2
    ''' means unsaved edits, with save enabled and "zurück". Any other level leaves the buttons
    ''' unchanged.
    ''' </summary>
    Private Sub Ebene()
        Select Case iBSEbene
            Case 1
                btnEnde.Text = "Ende"
                btnSpeichern.Enabled = False
            Case 2
                btnEnde.Text = "zurück"
                btnSpeichern.Enabled = True
        End Select

    End Sub

    ''' <summary>
    ''' Empties dtGLPARAM and refills it with the matching rows. Row 0 then serves as both the
    ''' display source and the row that SpeichernDaten updates. This replaces only the adapter's
    ''' SelectCommand, so the write commands built in InitPGM stay in place.
    ''' </summary>
    Private Sub LeseGLPARAM(ByVal ue_IDENT As String)
        '-------------------------------------------
        ' Lesen der Kopfdaten des Programm-Parameter
        '-------------------------------------------
        Dim cmd As OdbcCommand = Nothing
        Try

            ' Without this Clear, each reload would add the same row again. The Rows.Count = 1
            ' check in AnzeigenDaten would then fail and show empty fields.
            dtGLPARAM.Clear()
            cmd = New OdbcCommand
            cmd.Connection = cnnPGMDBIBS
            cmd.CommandText = "SELECT * FROM GLPARAM WHERE FIRMA = 0 " & _
                                                  "  AND IDENT = ? " & _
                                                  "  AND SO_NR = '*'"
            cmd.CommandType = CommandType.Text
            cmd.Parameters.Add("IDENT", OdbcType.Char).Value = ue_IDENT
            daGLPARAM.SelectCommand = cmd
            daGLPARAM.Fill(dtGLPARAM)

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Must run before any save, because daGLPARAM.Update needs the Insert, Update and Delete
    ''' commands built here.
    ''' </summary>
    Private Sub InitPGM()
        '----------------------------------------------------------
        ' initialisiert das Programm
        '----------------------------------------------------------
        Dim cmd As OdbcCommand = Nothing
        Try

            '-------------------------------------------
            ' Lesen der Kopfdaten des Programm-Parameter
            '-------------------------------------------
            If GLModule.LizenzOK("GLSUBVERW", "SDS", True) Then
                lblSDS_ID_ZUSATZ.Visible = True
                uneSDS_ID_ZUSATZ.Visible = True
            Else
                lblSDS_ID_ZUSATZ.Visible = False
                uneSDS_ID_ZUSATZ.Visible = False
            End If

            cmd = New OdbcCommand
            cmd.Connection = cnnPGMDBIBS
            ' This select only gives OdbcCommandBuilder a GLPARAM column layout to derive commands
            ' from. The Fill below also gives dtGLPARAM its columns before LeseGLPARAM fills it by
            ' key.
            cmd.CommandText = "SELECT * FROM GLPARAM WHERE FIRMA = -1"
            cmd.CommandType = CommandType.Text
            daGLPARAM.SelectCommand = cmd
            Dim GLPCB As New OdbcCommandBuilder(daGLPARAM)
            ' Passing True makes the builder name parameters after the columns.
            daGLPARAM.DeleteCommand = GLPCB.GetDeleteCommand(True)
            daGLPARAM.InsertCommand = GLPCB.GetInsertCommand(True)
            daGLPARAM.UpdateCommand = GLPCB.GetUpdateCommand(True)
            daGLPARAM.Fill(dtGLPARAM)


        Catch ex As Exception
            MessageBox.Show("Fehler in InitPGM (GLPARAM). [" & ex.Message & "]", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Builds DATEN in the format AnzeigenDaten reads back. For example, checked, 5, user "abc" and
    ''' key "k" give "FS2KTO=JA", "SDS_ID_ZUSATZ=5", "EIBE_USER=abc" and "EIBE_KEY=k", each followed
    ''' by Chr(27). Returns the write result, or False if building the row throws.
    ''' </summary>
    Private Function SpeichernDaten() As Boolean
        '-------------------------------------------
        ' Speichern der Programmparameter
        '-------------------------------------------
        Try

            Dim dr As DataRow
            ' With no stored row, a new row with the fixed key is added, and the adapter will
            ' insert it. Otherwise row 0 is changed in place and will be updated.
            If dtGLPARAM.Rows.Count = 0 Then
                dr = dtGLPARAM.NewRow
                dr.Item("FIRMA") = 0
                dr.Item("IDENT") = "GLSUBVERW"
                dr.Item("SO_NR") = "*"
                dr.Item("U_VERSION") = "!"

                dtGLPARAM.Rows.Add(dr)
            Else
                dr = dtGLPARAM.Rows(0)
            End If

            '-------------------------------------------------------------------------
            ' FS2KTO
            '-------------------------------------------------------------------------
            Dim strWert As String = ""
            If uchkFS2KTO.Checked = True Then
                ' The unchecked state is stored explicitly as NEIN. Only JA turns the box on when
                ' the row is read.
                strWert &= "FS2KTO=JA" & Chr(27)
            Else
                strWert &= "FS2KTO=NEIN" & Chr(27)
            End If

            '-------------------------------------------------------------------------
            ' SDS_ID_ZUSATZ
            '-------------------------------------------------------------------------
            strWert &= "SDS_ID_ZUSATZ=" & GLModule.iBSInt(uneSDS_ID_ZUSATZ.Value).ToString() & Chr(27)

            '-------------------------------------------------------------------------
            ' EIBE_USER
            '-------------------------------------------------------------------------
            strWert &= "EIBE_USER=" & uteEIBE_user.Text & Chr(27)

            '-------------------------------------------------------------------------
            ' EIBE_KEY
            '-------------------------------------------------------------------------
            strWert &= "EIBE_KEY=" & uteEIBE_key.Text & Chr(27)

            ' Speichern Datenset
            dr.Item("DATEN") = strWert

            ' Schreiben des Datensatzes
            Return SchreibeGLPARAM()

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Update sends every pending change in dtGLPARAM through the commands built in InitPGM. Any
    ''' failure shows one generic message and returns False, so the form stays at level 2.
    ''' </summary>
    Private Function SchreibeGLPARAM() As Boolean
        '----------------------------------------------
        ' Schreiben des Datensatzes
        ' Individuelle Parameter
        ' Tabelle: GLPARAM
        ' Key:     FIRMA, IDENT, SO_NR
        '----------------------------------------------
        Try

            daGLPARAM.Update(dtGLPARAM)
            Return True

        Catch ex As Exception
            MessageBox.Show("Einstellungen können nicht erfasst/geändert werden", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False

        End Try

    End Function

#End Region

#Region " Ereignisse Formular"

    ''' <summary>
    ''' Order matters here: the connection opens, InitPGM builds the commands, and AnzeigenDaten
    ''' reads the row. Level 1 is then set last, because filling the controls has already raised
    ''' their change events. If anything throws, the error is reported and the form stays open.
    ''' </summary>
    Private Sub EINSTGEEIN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If Me.Modal Then

            ElseIf iBSVariable.GLDLLVar.MitMenueProgramm Then
                Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
            End If

            Me.tipFTaste.SetToolTip(btnEnde, "F7")
            Me.tipFTaste.SetToolTip(btnSpeichern, "F8")

            cnnPGMDBIBS.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            '----------------------------------------
            ' INITIALISIERUNG DES PROGRAMMS ABSCHLIESSEN
            '----------------------------------------
            InitPGM()

            AnzeigenDaten()

            '-----------------------------------
            ' STATUS DES FORMULARS FESTLEGEN
            '-----------------------------------
            iBSEbene = 1
            Ebene()

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            KeineEvents = False
        End Try

    End Sub

    ''' <summary>
    ''' Closes the connection opened in Load whenever the form closes, whether or not changes were
    ''' saved.
    ''' </summary>
    Private Sub EINSTGEEIN_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        cnnPGMDBIBS.Close()

    End Sub

#End Region

#Region " Ereignisse Buttons"

    ''' <summary>
    ''' At level 2, "zurück" discards edits by reloading the stored row, and only then sets level 1.
    ''' Setting level 1 before the reload would be overwritten by the change events it raises.
    ''' </summary>
    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        '-------------------------------------------------------------
        ' Click-Ereignis "Ende" (Ebene 1) oder "zurück" (Ebene >=2)
        '-------------------------------------------------------------
        If iBSEbene = 1 Then
            Me.Close()

        ElseIf iBSEbene = 2 Then
            AnzeigenDaten()
            iBSEbene = 1
            Ebene()
        End If

    End Sub

    Private Sub btnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click
        '-----------------------------------
        ' Click-Ereignis "Speichern"
        '-----------------------------------
        Dim _Gesamtstatus As Boolean = True
        ' A False result keeps level 2, so the edits stay on screen and can be saved again.
        _Gesamtstatus = SpeichernDaten()

        '-----------------------------------------------
        ' Wenn keine Fehler aufgetreten:
        ' Setze Ebene zurück (Anzeige-Modus)
        '-----------------------------------------------
        If _Gesamtstatus Then
            iBSEbene = 1
            Ebene()
        End If
    End Sub

#End Region

#Region " Ereignisse UltraTabControl"


    ''' <summary>
    ''' Any pending edits are dropped and reloaded from the database before the tab changes.
    ''' </summary>
    Private Sub utcPGM_ActiveTabChanging(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.ActiveTabChangingEventArgs)
        '--------------------------------------------------
        ' Click-Ereignis "Reiterwechsel" im TabControl
        '--------------------------------------------------
        If KeineEvents Then Exit Sub

        AnzeigenDaten()
        iBSEbene = 1
        Ebene()
    End Sub

#End Region

#Region " Ereignisse uCheckEditor"

    ''' <summary>
    ''' Every change marks the form as edited, including changes made by AnzeigenDaten, which its
    ''' callers then reset.
    ''' </summary>
    Private Sub uchkFS2KTO_CheckedChanged(sender As Object, e As EventArgs) Handles uchkFS2KTO.CheckedChanged
        iBSEbene = 2
        Ebene()
    End Sub

#End Region

#Region " Ereignisse uTextEditor"

    ''' <summary>
    ''' One handler covers all three editors, so a change in any of them enables saving.
    ''' </summary>
    Private Sub uteFelder_ValueChanged(sender As Object, e As EventArgs) Handles uneSDS_ID_ZUSATZ.ValueChanged, uteEIBE_user.ValueChanged, uteEIBE_key.ValueChanged
        iBSEbene = 2
        Ebene()
    End Sub

#End Region

#Region " Ereignisse iBSLinkLabel"

    Private Sub lnkEIBE_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkEIBE.LinkClicked
        Try
            ' The link text itself is passed to Process.Start as the target. A failure is reported
            ' rather than thrown.
            System.Diagnostics.Process.Start(lnkEIBE.Text)
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

#End Region


End Class
