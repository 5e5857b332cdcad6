' Drives a cost-calculation form: loading runs the start routine and translates the form, and
' showing it hides EK215 and runs the F10 handler. F1 copies the TL of the "Wie vor..." position
' into the current OZ, recalculates and saves it, then shows it again. F2 opens the owned KABEX215
' window, and L_KABEX215_ANZ is the public entry that repeats the recalculate, save and show
' sequence. On close, unless variant 220 is forbidden, the form logs the user off and writes the
' sum of the position prices into the project. BAR_Global.DollarStatus carries status codes
' between these routines and the helpers they call.
Imports System.Data.Odbc
Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Public Sub New()
        MyBase.New()
        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Writes the editor value into the row when it is non-null, non-empty and nonzero; otherwise
    ''' writes DBNull if ue_DBNull is True, else ue_Wert. Example: value 0, ue_DBNull False, ue_Wert
    ''' 1.5 gives 1.5, so an entered zero is never stored as such. Non-numeric editor text makes
    ''' CDbl throw.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        If Not ue_UNE.Value Is Nothing AndAlso Not ue_UNE.Value.ToString = "" AndAlso Not CDbl(ue_UNE.Value) = 0 Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    ''' <summary>
    ''' The nonzero test uses CDbl but the stored value uses CInt, so 0.4 passes the test and is
    ''' stored as 0, and 2.5 is stored as 2 because CInt rounds half to even.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If Not ue_UNE.Value Is Nothing AndAlso Not ue_UNE.Value.ToString = "" AndAlso Not CDbl(ue_UNE.Value) = 0 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the Integer variant, the test itself uses CLng, so 0.4 rounds to 0 here and the
    ''' fallback (DBNull or ue_Wert) is written instead.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        If Not ue_UNE.Value Is Nothing AndAlso Not ue_UNE.Value.ToString = "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    ''' <summary>
    ''' A DollarStatus of 123 requests L_AUFMIT_TL on the next activation; resetting it to 0 makes
    ''' the request run once. Other positive values are left untouched.
    ''' </summary>
    Private Sub KABEN220_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' F-Tasten können erst verwendet werden, wenn das Programm auch aktiviert ist
        If BAR_Global.DollarStatus = 123 Then
            L_AUFMIT_TL()
            BAR_Global.DollarStatus = 0
            Exit Sub
        End If

        If BAR_Global.DollarStatus > 0 Then
            Exit Sub
        End If

    End Sub

    Private Sub KABEN220_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The tooltip is set before the translation call so iBSTranslateControl also sees it.
        tipFTaste.SetToolTip(F7, "[F7] Programmende")

        L_START()

        GL.iBSTranslate.iBSTranslateControl(Me)

    End Sub
    ''' <summary>
    ''' All project bookkeeping is skipped when "220" is found in the forbidden-variants list;
    ''' disposing and closing the connections below happen in both cases.
    ''' </summary>
    Private Sub KABEN220_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Prüfen ob das Programm über die Verbotsliste beendet werden soll
        If BAR_Global.VerboteneVarianten.IndexOf("220") < 0 Then

            ' Refresh forces the highlight colour to paint before Sleep blocks the UI thread for
            ' 100 ms, giving a short flash of F7.
            F7.BackColor = BAR_Global.F7Farbe
            Me.Refresh()
            Threading.Thread.Sleep(100)
            F7.BackColor = BAR_Global.F7_FARBE_H

            L_SETZE_VG()

            L_ABMELDEN(AppVar.BENUTZER)

            Dim l_cmd As New OdbcCommand
            Dim l_KALKULIERT As Decimal
            Dim l_SummeOK As Boolean = False

            ' If the sum query fails, this 0 stays and the update below is skipped.
            l_KALKULIERT = 0
            Try
                l_cmd.Connection = cnnPGMKAIBS
                ' Both queries key the project by PR_FIRMA and PROJEKT_NR; the column is PROJEKT
                ' in KABPOS and NUMMER in KABPRO.
                l_cmd.CommandText = "SELECT SUM (GP_KAL) FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ?"
                l_cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                l_cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                l_cmd.CommandType = CommandType.Text
                l_KALKULIERT = GL.GLModule.iBSDec(l_cmd.ExecuteScalar())
                l_SummeOK = True
            Catch ex As Exception
            Finally
                l_cmd.Dispose()
            End Try
            Try
                ' The update runs only after a successful sum, so a failed read never overwrites
                ' KALKULIERT with 0.
                If Not l_SummeOK Then Exit Try
                l_cmd.Connection = cnnPGMKAIBS
                ' ODBC binds "?" markers by position, so the two SELECT parameters must be removed
                ' before the three UPDATE parameters are added in marker order.
                l_cmd.Parameters.Clear()
                l_cmd.CommandText = "UPDATE KABPRO SET KALKULIERT = ? WHERE FIRMA = ? AND NUMMER = ?"
                l_cmd.Parameters.Add("KALKULIERT", OdbcType.Decimal).Value = l_KALKULIERT
                l_cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                l_cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                l_cmd.CommandType = CommandType.Text
                l_cmd.ExecuteNonQuery()
            Catch ex As Exception
            Finally
                l_cmd.Dispose()
            End Try

        End If

        ' Every error during teardown is swallowed so that closing the form cannot fail.
        Try
            Me.Dispose()
            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()

            ' Referenz löschen
            If Me.Modal = False Then
                ' Non-modal forms are reported to the menu by name so it can drop its reference.
                If Not AppVar.MENU Is Nothing Then
                    AppVar.MENU.PGMEnde(Me.Name)
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub KABEN220_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        EK215.Visible = False
        ' The first display is produced by the F10 handler, as if the user had pressed F10.
        F10.PerformClick()

    End Sub

    Private Sub KABEN220_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter

        Dim l_dummy As String = "S"

    End Sub

    Private Sub KABEN220_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus

        ' While StartMerker is True, focus events return immediately.
        If StartMerker = True Then
            Exit Sub
        End If

        Dim l_dummy As String = "S"

    End Sub

    Private Sub tsm_ENDE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click
        ' The menu's end entry reuses the F7 button's handler.
        F7.PerformClick()
    End Sub

    Private Sub F1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles F1.Click

        ' ASK messages are assembled with PutItemID keys T0–T5 for text lines and B0–B5 for
        ' buttons; here only T0 and the single OK button carry text.
        BAR_Global.ASKText = ""

        '>>Fehlermeldung als ASK
        If WieVorPos = "" Then
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Es ist keine 'Wie vor...' Position vorhanden!")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "W")
            ' DollarStatus is cleared before the dialog so a stale code does not influence ASK.
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            Exit Sub
        End If

        ' Source and target would be the same OZ, which the copy does not allow.
        If WieVorPos = BAR_Global.OZAktuell Then
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Die 'Wie vor...' Position kann nicht in sich selbst kopiert werden!")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "W")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            Exit Sub
        End If

        Dim l_projektnr_q As String
        Dim l_projektnr_z As String
        Dim l_oz_q As String
        Dim l_oz_z As String

        ' Source and target are always in the same project; only the OZ differs.
        l_projektnr_q = BAR_Global.PROJEKT_NR
        l_projektnr_z = BAR_Global.PROJEKT_NR
        l_oz_q = WieVorPos
        l_oz_z = BAR_Global.OZAktuell

        ' kopieren_aktiv stays True for the whole copy; the -1 branch below returns before it is
        ' set back to False.
        kopieren_aktiv = True

        KAS210.KAS210_KOPIERE_TL(l_projektnr_q, l_oz_q, l_projektnr_z, l_oz_z, "", True, False)

        '>> Fehlermeldung als ASK
        If BAR_Global.DollarStatus = -1 Then
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Keine TL in der Quellposition vorhanden!")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "W")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            Exit Sub
        End If

        kopieren_aktiv = False

        ' The status is cleared before the unit price for the current OZ is recalculated into the
        ' g_oz_* globals.
        BAR_Global.DollarStatus = 0
        ' neue Einheitspreis ermitteln
        KAS210.KAS210_TL_NR(BAR_Global.OZAktuell, BAR_Global.g_oz_std, BAR_Global.g_oz_kos, BAR_Global.g_oz_ep_)
        ' Each Refresh makes the status text paint before and after the blocking save.
        MyBase.iBS_SetStatusText("Speichern OZ aktiv...")
        Me.Refresh()
        L_SPEICHERN_OZ()
        MyBase.iBS_SetStatusText("")
        Me.Refresh()

        L_ANZ_TL()
        ' After the TL list is redisplayed, the F10 handler refreshes the rest of the form, as at
        ' startup.
        F10.PerformClick()

        Exit Sub

    End Sub

    Private Sub F2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles F2.Click

        Dim i_zae As Integer

        Cursor.Current = Cursors.WaitCursor

        ' The loop calls Show at most seven times: each failure with i_zae 0 to 5 increments it
        ' and discards the form, and a failure at 6 gives up.
        i_zae = 0
        Do
            ' An existing window is reused and restored from minimised; a new one is owned by this
            ' form and kept out of the taskbar.
            If X_KABEX215 Is Nothing Then
                X_KABEX215 = New KABEX215
                Me.AddOwnedForm(X_KABEX215)
                X_KABEX215.ShowInTaskbar = False
            Else
                X_KABEX215.WindowState = FormWindowState.Normal
            End If

            Try
                X_KABEX215.Show()
                X_KABEX215.Activate()
                Exit Do
            Catch ex As Exception
                If i_zae > 5 Then
                    Exit Do
                Else
                    i_zae = i_zae + 1
                    ' Dropping the reference makes the next pass create a fresh KABEX215.
                    X_KABEX215 = Nothing
                End If
            Finally
                ' Finally also runs after a successful Show, so the wait cursor is always reset.
                Cursor.Current = Cursors.Default
            End Try
        Loop

    End Sub

    ''' <summary>
    ''' Called from outside the form after changes in KABEX215; it clears OZ_GES_H and OZ_EIN_B,
    ''' then repeats F1's recalculate, save, show and F10 steps without the status text.
    ''' </summary>
    Public Sub L_KABEX215_ANZ()

        OZ_GES_H = 0
        OZ_EIN_B = 0

        KAS210.KAS210_TL_NR(BAR_Global.OZAktuell, BAR_Global.g_oz_std, BAR_Global.g_oz_kos, BAR_Global.g_oz_ep_)
        L_SPEICHERN_OZ()

        L_ANZ_TL()

        F10.PerformClick()

    End Sub

End Class
