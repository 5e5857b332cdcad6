' Handles this bank form's keyboard shortcuts, switches its controls between the two levels held
' in iBSEbene, and builds an IBAN from the bank code and account number. At level 1 the grid, New
' and Delete are active and Save is off; at level 2 the grid and New are locked and Save is on.
' Keys pressed at level 2 are routed to the same buttons the user would click, so each shortcut
' follows the normal button handlers.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Imports CYLARIA.ENTW.iBS

Partial Public Class FIBANKEN
    Inherits iBSForm

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.F1 Then 'Hilfe

            Dim GlScope As New telleRioGlobal
            GlScope.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
            Return True
        Else
            ' At level 2 the End button is labelled "Abbruch", so F7 or Escape cancels the edit
            ' through that button; at any other level the form simply closes.
            If keyData = Keys.F7 OrElse keyData = Keys.Escape Then
                Select Case MyBase.iBSEbene
                    Case 2
                        Me.btnEnde.Focus()
                        Me.btnEnde.PerformClick()
                    Case Else
                        Me.Close()
                End Select
                Return True
            Else
                If keyData = Keys.F8 Then

                    Select Case MyBase.iBSEbene
                        ' At level 1 F8 falls through to the base handler, so it only saves at
                        ' level 2.
                        Case 1

                        Case 2
                            Me.btnSpeichern.Focus()
                            Me.btnSpeichern.PerformClick()
                            Return True

                    End Select

                ElseIf keyData = (Keys.Control + Keys.N) Then

                    Me.btnNeu.Focus()
                    Me.btnNeu.PerformClick()
                    Return True

                End If

                Return MyBase.ProcessDialogKey(keyData)
            End If
        End If
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try
            If keyData = Keys.Enter Then
                ' Enter becomes Tab only when LParam equals this exact value; any other Enter
                ' message goes to the base handler unchanged.
                If CInt(msg.LParam) = &H11C0001 Then 'ENTER
                    'enter im suchfeld

                    System.Windows.Forms.SendKeys.Send("{TAB}")
                    Return True
                End If
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
        End Try
    End Function
    Private Sub Ebene()
        Try
            Select Case MyBase.iBSEbene
                Case 1
                    ' Going back to level 1 clears the variant, so the next entry into level 2
                    ' starts from UNDEFINED.
                    Me.iBSVariante = iBSEnumVariante.UNDEFINED

                    Me.ugAnzeige.Enabled = True

                    Me.btnNeu.Enabled = True
                    Me.tsmiMaskeNeuerSatz.Enabled = True
                    Me.tsbNeu.Enabled = True

                    Me.tsbLoeschen.Enabled = True
                    Me.tsmiMaskeLoeschen.Enabled = True

                    Me.btnSpeichern.Enabled = False
                    Me.tsmiMaskeSpeichern.Enabled = False
                    Me.tsbSpeichern.Enabled = False

                    Me.uneBANKNR.ReadOnly = True


                    Me.btnEnde.Text = "Ende"
                    Me.btnSpeichern.Text = "OK"

                Case 2
                    ' Entering level 2 without a chosen variant defaults to display, which keeps
                    ' the bank number read-only in the Else branch below.
                    If Me.iBSVariante = iBSEnumVariante.UNDEFINED Then
                        Me.iBSVariante = iBSEnumVariante.Anzeigen
                    End If

                    '-----------------------------------------
                    ' Navigationsleiste Groupbox
                    '-----------------------------------------
                    Me.btnNeu.Enabled = False
                    Me.tsmiMaskeNeuerSatz.Enabled = False
                    Me.tsbNeu.Enabled = False
                    Me.ugAnzeige.Enabled = False

                    Me.btnSpeichern.Enabled = True
                    Me.tsmiMaskeSpeichern.Enabled = True
                    Me.tsbSpeichern.Enabled = True
                    Me.btnEnde.Text = "Abbruch"
                    Me.btnSpeichern.Text = "OK"


                    ' Only a new record may have its bank number typed in; an existing one cannot
                    ' be deleted while it is being created.
                    If Me.iBSVariante = iBSEnumVariante.Neu Then

                        Me.tsbLoeschen.Enabled = False
                        Me.tsmiMaskeLoeschen.Enabled = False

                        Me.uneBANKNR.ReadOnly = False
                        uneBANKNR.Focus()
                    Else

                        Me.tsbLoeschen.Enabled = True
                        Me.tsmiMaskeLoeschen.Enabled = True

                        Me.uneBANKNR.ReadOnly = True

                    End If
            End Select
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub
    Private Function ErmittleIBAN() As String
        Try
            ' Both values must be positive, otherwise the IBAN already in the text box is returned
            ' unchanged.
            If iBSInt(Me.uneBLZ.Value) > 0 AndAlso iBSDec(Me.uteBANKKTO.Value) > 0 Then
                ' The bank code is padded to 8 digits and the account to 10, for example 1234 and
                ' 567 give 000012340000000567. Converting to Decimal drops the leading zeros, but
                ' the 18-digit format on the next line restores them.
                Dim IBAN As Decimal = iBSDec(iBSInt(Me.uneBLZ.Value).ToString("00000000") & iBSDec(Me.uteBANKKTO.Value).ToString("0000000000"))
                Dim Pruefziffer As Decimal = iBSDec(IBAN.ToString("000000000000000000") & "131400")
                ' This is the standard mod-97 check: a remainder of 1 gives 97 and a remainder of
                ' 96 gives 2, which "00" formats as "02".
                Pruefziffer = 98 - Pruefziffer Mod 97


                Return "DE" & Pruefziffer.ToString("00") & iBSInt(Me.uneBLZ.Value).ToString("00000000") & iBSDec(Me.uteBANKKTO.Value).ToString("0000000000")

            Else
                Return iBSStr(Me.uteIBAN.Text)
            End If
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
            ' Any failure is reported and an empty string is returned instead of an IBAN.
            Return ""
        End Try

    End Function

End Class
