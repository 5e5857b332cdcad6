' Maps the form's keyboard shortcuts onto its buttons according to the current iBSEbene value, and
' turns Enter into Tab for one key message. Any key not handled here goes to the base iBSForm.
Imports Infragistics.Win.UltraWinTree
Imports System.Web.HttpUtility

Partial Public Class GLBENUTZER
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "geerbte Routinen"

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = (Keys.Control Or Keys.F) Then                      ' STRG+F
            ' Suchen
            If iBSEbene = 1 Then
                tsbSuchen.PerformClick()
                Return True
            End If

        ElseIf keyData = Keys.F1 Then                               ' F1
            ' Hilfe anzeigen
            Dim giGlobal As New telleRioGlobal
            giGlobal.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Name)
            Return True

        ElseIf keyData = Keys.F2 Then                               ' F2
            ' No Return True follows, so F2 still reaches the base handler after TasteF2.
            TasteF2()

        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then  ' F7, ESC
            btnEnde.PerformClick()
            Return True

        ElseIf keyData = Keys.F8 Then                               ' F8
            If iBSEbene = 2 Then
                ' Daten als neuen Datensatz speichern!
                btnSpeichern.Focus()
                btnSpeichern.PerformClick()
                Return True
            ElseIf iBSEbene = 99 Then
                btnSpeichern.PerformClick()
                Return True
            End If
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter Then
            Dim g As Int32 = CType(msg.LParam, Int32)
            ' Only Enter with exactly this LParam becomes Tab; any other Enter passes to the base
            ' unchanged.
            If g = &H11C0001 Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

#End Region

End Class
