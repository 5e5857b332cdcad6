' A dialog for editing a short and a long text that belong to the EinPDF value, and for handing
' all three to DMSELO.EloDokument2Postbox. The caller sets EinKurztext, EinLangtext and EinPDF
' before showing the form. Load then calls InitPGM, which copies the trimmed texts into the
' editors, or the form closes if InitPGM fails. KeineEvents stays True until InitPGM succeeds, so
' filling the editors does not enable OK. The button handlers set DialogResult, which ends the
' dialog.
Imports CYLARIA.ENTW.iBS
Imports System.Windows.Forms
Imports System.Data.Common


Partial Public Class DRA00001ELO
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' These fields are read only in InitPGM during Load, so assigning them after the form is shown
    ''' has no effect.
    ''' </summary>
    Friend EinKurztext As String = ""
    Friend EinLangtext As String = ""
    Friend EinPDF As String = ""

    ''' <summary>
    ''' Starts as True so that ValueChanged fired while InitPGM fills the editors is ignored. It is
    ''' cleared only after InitPGM succeeds.
    ''' </summary>
    Private KeineEvents As Boolean = True

    ''' <summary>
    ''' F1 opens help keyed by this form's Name. F7 and Escape act as btnEnde (Cancel), and F8
    ''' focuses OK and then clicks it. All other keys go to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        Select Case keyData
            Case Windows.Forms.Keys.F1
                Dim Helf As New telleRioGlobal
                Helf.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
                Return True
            Case Windows.Forms.Keys.F7, Windows.Forms.Keys.Escape
                btnEnde.PerformClick()
                Return True
            Case Windows.Forms.Keys.F8
                btnOK.Focus()
                btnOK.PerformClick()
                Return True

            Case Else
                Return MyBase.ProcessDialogKey(keyData)
        End Select
    End Function
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            Case Keys.Enter
                ' Enter becomes a Tab only when LParam equals exactly this value. Any other Enter
                ' is passed on unchanged.
                If CType(msg.LParam, Integer) = 18612225 Then
                    SendKeys.Send("{TAB}")
                    Return True
                End If
        End Select
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Function InitPGM() As Boolean
        Try
            ' An empty EinPDF makes InitPGM return False, so Load closes the form at once.
            If EinPDF = "" Then Return False
            uteKurztext.Text = EinKurztext.Trim
            uteLangtext.Text = EinLangtext.Trim


            Return True
        Catch ex As Exception
            Dim MyST = New StackTrace
            Dim neuerFehler = New Fehlermeldung(MyST, ex, False, "")
            Return False
        End Try


    End Function

    Private Function Pruefen() As Boolean
        Try
            Return True
        Catch ex As Exception
            Dim MyST = New StackTrace
            Dim neuerFehler = New Fehlermeldung(MyST, ex, False, "")
            Return False
        End Try

    End Function

    Private Sub EINSTGEEIN_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A modal dialog keeps its default position. Only a non-modal form opened from the menu
        ' program is moved to StartPosX/StartPosY.
        If Me.Modal Then
            ' Personalisierung des Verarbeitung Fenstrs ist gesperrt

        Else
            If iBSVariable.GLDLLVar.MitMenueProgramm Then
                Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
            End If
        End If

        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnOK, "F8")

        If InitPGM() = False Then
            Me.Close()
        Else
            KeineEvents = False
        End If
    End Sub

    Private Sub EINSTGEEIN_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
    End Sub

    Private Sub btnEnde_Click(sender As Object, e As EventArgs) Handles btnEnde.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub


    Private Sub uosFunktion_ValueChanged(sender As Object, e As EventArgs)
        Try
            If KeineEvents Then Exit Sub
            btnOK.Enabled = True
        Catch ex As Exception
            Dim MyST = New StackTrace
            Dim neuerFehler = New Fehlermeldung(MyST, ex, False, "")
        End Try
    End Sub



    ''' <summary>
    ''' After initialisation, any edit of the long text enables OK.
    ''' </summary>
    Private Sub uteBEZNR_LANG_ValueChanged(sender As Object, e As EventArgs) Handles uteLangtext.ValueChanged
        Try
            If KeineEvents Then Exit Sub
            btnOK.Enabled = True
        Catch ex As Exception
            Dim MyST = New StackTrace
            Dim neuerFehler = New Fehlermeldung(MyST, ex, False, "")
        End Try
    End Sub


    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Try
            ' A blank or whitespace-only short text blocks saving and returns focus to its editor.
            If uteKurztext.Text.Trim = "" Then
                MessageBox.Show("Bitte einen Kurztxt eingeben", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                uteKurztext.Focus()
                Exit Sub
            End If
            DMSELO.EloDokument2Postbox(EinPDF, uteKurztext.Text, uteLangtext.Text)
            ' DialogResult is set only after the call returns. If it throws, Fehlermeldung reports
            ' the error and the dialog stays open.
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            Dim MyST = New StackTrace
            Dim neuerFehler = New Fehlermeldung(MyST, ex, False, "")
        End Try
    End Sub


End Class
