' Handles the keyboard and the function-key buttons of a print form. F5, F7 (or Escape) and F8 are
' forwarded to their buttons, and Enter can be turned into Tab. F5 checks the inputs and loads the
' distributor with L_HOLE_VT. It then stamps a comment into the chosen template and either runs
' L_BLATT (type "B") or reads the template and prints. F7 either clears the active-print flag or
' ends the form via L_ENDE.
Imports BAR.GL
Imports System.Threading
Imports Infragistics.Win.UltraWinGrid

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Each handled key focuses its button and then clicks it, returning True so no further
    ''' processing happens. The Control and End branches are empty, so those keys fall through to
    ''' the base handler.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If (keyData = Keys.Control) Then
        ElseIf (keyData = Keys.F5) Then
            F5.Focus()
            F5.PerformClick()
            Return True
        ElseIf keyData = (Keys.F7) Or (keyData = Keys.Escape) Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf (keyData = Keys.F8) Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf (keyData = Keys.End) Then
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Enter is replaced by a Tab only when the message's LParam equals this fixed value. Any other
    ''' Enter goes to the base handling unchanged.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If (keyData = Keys.Enter) Then
            If msg.LParam = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub F7_Click(sender As System.Object, e As System.EventArgs) Handles F7.Click
        ' The colour flashes for 100 ms and is then reset to F7_FARBE_H rather than to the
        ' previous colour.
        F7.BackColor = F7Farbe
        Me.Refresh()
        Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        ' While DruckenAktiv is set, a press only clears that flag. Only a press while it is clear
        ' calls L_ENDE.
        If DruckenAktiv Then
            DruckenAktiv = False
        Else
            L_ENDE()
        End If
    End Sub

    Private Sub F5_Click(sender As System.Object, e As System.EventArgs) Handles F5.Click
        Dim Farbe8 As Color
        ' The current colour is saved so it can be restored after the flash.
        Farbe8 = F5.BackColor
        F5.BackColor = F8Farbe
        Me.Refresh()
        Thread.Sleep(100)
        F5.BackColor = Farbe8

        If AppVar.BEZ_FIRMA.ToLower.IndexOf("calvavel") >= 0 Then
            L_CALVAVEL_ZT()
        End If

        ' Type "A" requires a non-zero SB_ARNR. VB's And evaluates both comparisons, with no
        ' short-circuit.
        If DD_ART.Value = "A" And SB_ARNR.Value = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Abschlagsnummer darf nicht '0' sein!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            SB_ARNR.Focus()
            Exit Sub
        End If

        L_HOLE_VT()

        ' A negative DollarStatus left by L_HOLE_VT aborts the run and puts focus on B_VT.
        If DollarStatus < 0 Then
            B_VT.Focus() : Exit Sub
        End If

        ' This only warns and the run continues either way. If ASK leaves DollarStatus at 2, the
        ' distributor is switched off first.
        If SB_VT.Value > 1 And CB_VT_AKTIV.Checked Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Der Verteiler ist mit '" & SB_VT.Value & "' Ausgaben aktiviert!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Verteiler deaktivieren")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()
            If DollarStatus = 2 Then
                CB_VT_AKTIV.Checked = False
            End If
        End If

        LLDesignerAufrufen = True
        Try
            ' The template name is the text before the first "-->". For example, "Liste-->Text"
            ' gives "Liste". Any failure here, including a short date string below, is swallowed
            ' so printing still continues.
            Dim UmsatzListe() As String = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
            Dim cKommentar As New LLKommentar()
            Dim cPasswort As String = ""
            ' The date is converted to a string in the current culture. The stamp takes its first
            ' ten characters and the five characters starting at index 11.
            Dim cNow As String = Date.Now
            cKommentar.SchreibeKommentar(DRUCKVORLAGEN & "\" & UmsatzListe(0) & ".LST", iBSVariable.GLDLLVar.LL_LicensingInfo _
                                            , "[" & AppVar.BENUTZER & " · " & cNow.Substring(0, 10) & " · " & cNow.Substring(11, 5) & "]", cPasswort)
        Catch ex As Exception

        End Try

        If DD_ART.Value = "B" Then
            ' Type "B" needs a start document number before L_BLATT runs.
            If H_BNR.Value = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben keine Startbelegnummer eingegeben.")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                H_BNR.Focus()
                Exit Sub
            End If
            L_BLATT()

        Else
            If DD_ART.Value = "S" Then
                ' Type "S" forces SB_ARNR to 999 before printing.
                SB_ARNR.Value = 999
            End If
            Try
                ' The whole template is read into LST_Komplett. The path uses DD_DV.Text, while
                ' the error message shows DD_DV.Value.
                LST_Komplett = System.IO.File.ReadAllText(DRUCKVORLAGEN & "\" & DD_DV.Text & ".LST")
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Druckvorlagendatei '" & DD_DV.Value & "' ist nicht vorhanden!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                DD_DV.Focus()
                ASK()
                Exit Sub
            End Try

            L_DRUCKEN()
            ' After L_DRUCKEN returns, the print flag is cleared and L_PB_ANZ is called with "AUS"
            ' and 0.
            DruckenAktiv = False
            L_PB_ANZ("AUS", 0)
        End If

    End Sub
End Class
