' Connects the form's function keys to its buttons and copies values between DataRow fields and
' the combo and numeric editor controls. F3, F5, F7 (and Escape) and F8 each press the matching
' button. Enter, for one specific message LParam, is turned into a Tab. The DB2 helpers fill
' controls from a row, and the 2DB helpers write control values back, using DBNull or a
' caller-supplied default when a control is empty. On load, startup goes through L_START, and
' L_PB_ANZ shows or hides the progress bar.
Partial Class KABDT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Funktions=Tasten"

    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        ' Ctrl+F and End fall through to the base handling unchanged.
        If keyData = (Keys.F Or Keys.Control) Then
        ElseIf keyData = Keys.F3 Then
            ' Focusing the button first makes the active editor lose focus before the click
            ' handler runs.
            F3.Focus()
            F3.PerformClick()
            ' Returning True marks the key as handled, so the base dialog processing does not also
            ' act on it.
            Return True
        ElseIf keyData = Keys.F5 Then
            F5.Focus()
            F5.PerformClick()
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = Keys.End Then
        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Enter Then
            ' Only an Enter whose LParam equals this exact value is rewritten. Any other Enter
            ' reaches the base handler.
            If CInt(msg.LParam) = 18612225 Then
                Dim sndKey As String = "{TAB}"
                ' SendKeys queues a Tab, which moves focus to the next control in tab order.
                SendKeys.Send(sndKey)
                ProcessCmdKey = True
                Return ProcessCmdKey
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

#End Region

#Region "INIT"

    ''' <summary>
    ''' Has no setup steps and always reports success.
    ''' </summary>
    Private Function InitPGM() As Boolean

        InitPGM = True

    End Function

#End Region

#Region "Prozeduren"

    ''' <summary>
    ''' An empty field, either DBNull or an empty string, clears the combo. Otherwise the field must
    ''' convert to Integer.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)

        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub

    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        ' Both empty and zero fields give 0 here. The Integer and Long variants set Nothing
        ' instead.
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If

    End Sub

    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Any non-Nothing combo value is written as an Integer. Otherwise the field gets DBNull or
    ''' ue_Wert, depending on ue_DBNull.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If ue_UCBO.Value IsNot Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)

        ' Zero counts as empty. For example, a value of 0 with ue_DBNull False and ue_Wert 5
        ' stores 5, and with ue_DBNull True it stores DBNull.
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        ' The zero test is done on the value as a Double before it is converted to Integer for
        ' storage.
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)

        ' Long version of the same rule: Nothing, an empty string, or 0 all take the
        ' DBNull-or-default branch.
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    Private Sub KABDT111_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        L_START()

    End Sub

    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)

        ' Only the exact string "AUS" hides the bar. Any other value resets it and shows it with
        ' the given maximum.
        If ART = "AUS" Then
            PB_OZ.Hide()
        Else
            PB_OZ.Value = 0
            PB_OZ.Show()
            PB_OZ.Maximum = V_MAX
            ' A step of 1 lets each PerformStep call advance the bar by one unit toward V_MAX.
            PB_OZ.Step = 1
        End If

    End Sub

#End Region

End Class
