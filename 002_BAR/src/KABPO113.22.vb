' Drives the enabled and visible state and the fonts of this form's controls, turns function keys
' into button clicks, and moves values between DataRow fields and combo or numeric editors.
' L_SCHALTEN reads ebene, the G_OZST1 to G_OZST5 counters and the tsm_POLI check state to decide
' which navigation and function controls can be used. L_SCHALTEN_EA shows or hides one block of
' entry fields as a group, and L_SCHRIST restyles the form from SCHRIST or the tsm_SCHRIST menu
' item. The DB2… and …2DB helpers share one rule: an empty or zero value is treated as "no value",
' and each helper decides what takes its place. On Load, L_START runs before the form is passed to
' the translation call.
Imports CYLARIA.ENTW.iBS
Partial Class KABPO113
    Inherits iBSForm

#Region " Enable / Disable Buttons "

    ''' <summary>
    ''' Every call first returns the navigation controls and the F2 caption to a baseline, then
    ''' narrows them by ebene. Without that reset, a control disabled by an earlier call would stay
    ''' disabled. At ebene = 1 the hierarchy buttons are trimmed from the top. Any other ebene value
    ''' disables all of them and enables text editing instead.
    ''' </summary>
    Private Sub L_SCHALTEN()

        F2.Text = "F2: Navigieren Ein"
        H_ST5.Enabled = True
        H_ST4.Enabled = True
        H_ST3.Enabled = True
        H_ST2.Enabled = True
        H_ST1.Enabled = True
        H_POS.Enabled = True
        H_IND.Enabled = True
        OZANZ.Enabled = True

        If ebene = 1 Then
            F7.Text = "F7: Ende"

            ' The checks run from level 5 down, so the first counter above zero wins. For example,
            ' G_OZST5 = 0, G_OZST4 = 0 and G_OZST3 = 2 disables H_ST5 and H_ST4 and leaves H_ST3
            ' to H_ST1 enabled. If all five counters are zero or negative, every H_ST button is
            ' disabled. A positive G_OZST5 leaves all five enabled.
            If G_OZST5 > 0 Then

            ElseIf G_OZST4 > 0 Then
                H_ST5.Enabled = False

            ElseIf G_OZST3 > 0 Then
                H_ST5.Enabled = False
                H_ST4.Enabled = False

            ElseIf G_OZST2 > 0 Then
                H_ST5.Enabled = False
                H_ST4.Enabled = False
                H_ST3.Enabled = False

            ElseIf G_OZST1 > 0 Then
                H_ST5.Enabled = False
                H_ST4.Enabled = False
                H_ST3.Enabled = False
                H_ST2.Enabled = False
            Else
                H_ST5.Enabled = False
                H_ST4.Enabled = False
                H_ST3.Enabled = False
                H_ST2.Enabled = False
                H_ST1.Enabled = False
            End If

            ROANZ.Enabled = False
            SUEIN.Visible = False
            SUEIN.Width = 10

            ' F7 and F8 are not enabled or disabled in this branch, so they keep whatever state
            ' they already had.
            F1.Enabled = True
            F2.Enabled = True
            F3.Enabled = False
            F4.Enabled = True
            F5.Enabled = True
            F6.Enabled = True
            F11.Enabled = True
            F12.Enabled = True

            RTF_TEXT.Enabled = False
            tsm_REFPR.Enabled = False
            tsm_REFOZ.Enabled = False
            tsm_REFSU.Enabled = False
            tsb_TX.Enabled = False

            LB_OZ.ForeColor = Color.Black

        Else
            ' This colour is replaced by Crimson at the end of the same branch, so Crimson is the
            ' colour that shows outside level 1.
            LB_OZ.ForeColor = Color.BlueViolet

            ' Outside level 1, OZANZ keeps the enable from the top of the method only while
            ' tsm_POLI is checked.
            If tsm_POLI.Checked = True Then
            Else
                OZANZ.Enabled = False
            End If

            RTF_TEXT.Enabled = True
            F7.Text = "F7: Abbruch"
            H_ST5.Enabled = False
            H_ST4.Enabled = False
            H_ST3.Enabled = False
            H_ST2.Enabled = False
            H_ST1.Enabled = False
            H_POS.Enabled = False
            H_IND.Enabled = False

            ROANZ.Enabled = True
            SUEIN.Visible = False

            ' F1 is left untouched here, so it keeps its earlier state, while F8 is switched on.
            F2.Enabled = False
            F3.Enabled = True
            F4.Enabled = False
            F5.Enabled = False
            F6.Enabled = False
            F8.Enabled = True
            F11.Enabled = False
            F12.Enabled = False
            tsm_REFPR.Enabled = True
            tsm_REFOZ.Enabled = True
            tsm_REFSU.Enabled = True
            tsb_TX.Enabled = True
            LB_OZ.ForeColor = Color.Crimson
        End If
    End Sub

#End Region

#Region " Enable / Disable Controls für EA"

    ''' <summary>
    ''' Only the exact strings "EIN" and "AUS" change anything; any other value leaves every control
    ''' as it is. MW_AUS moves the opposite way to the other controls: it is hidden by "EIN" and
    ''' shown by "AUS".
    ''' </summary>
    Private Sub L_SCHALTEN_EA(ByVal _art As String)

        If _art = "EIN" Then
            LV_MENGE.Show()
            LB_LV_Menge.Show()
            ' SF_MENGE and LFNR appear only if their menu items are checked at the moment of the
            ' call, so changing those check states later needs another "EIN" call. DD_PA is never
            ' shown here; only DD_PAneu is.
            If tsm_SF_MENGE.Checked = True Then
                SF_MENGE.Show()
                LB_SF_MENGE.Show()
            End If
            If tsm_POLI.Checked = True Then
                LFNR.Visible = True
            End If
            H_ME.Show()
            DD_PAneu.Show()
            LB_PA.Show()
            EP_ZIEL.Show()
            EP_FAK.Show()
            PROZENT.Show()
            VA_MENGE.Show()
            VA_MENGE_Label.Show()
            DRUCK_OZ.Show()
            DD_GR.Show()
            DD_GW.Show()
            NACH_NR.Show()
            CB_BIE.Show()
            NEUE_SEITE.Show()
            CB_EFB.Show()
            KZ_ZUSCHLAG.Show()
            NOTIZ.Show()
            MW_AUS.Hide()
            CB_MAS_AUS.Show()
            CB_ZWISU.Show()
            CB_ZFREI.Show()

            EP_KAL.Visible = True
            EP_KAL_Label.Visible = True
            EP_ZIEL.Visible = True
            EP_ZIEL_Label.Visible = True
            EP_FAK.Visible = True
            EP_Fak_Label.Visible = True
            GRUPPE_Label.Visible = True
            PROZENT.Enabled = True
        End If

        If _art = "AUS" Then

            ' "AUS" hides every optional field, whatever the menu check states are.
            LV_MENGE.Hide()
            LB_LV_Menge.Hide()
            SF_MENGE.Hide()
            LB_SF_MENGE.Hide()
            LFNR.Visible = False
            H_ME.Hide()
            DD_PA.Hide()
            DD_PAneu.Hide()
            LB_PA.Hide()
            EP_ZIEL.Hide()
            EP_FAK.Hide()
            VA_MENGE.Hide()
            VA_MENGE_Label.Hide()
            NACH_NR.Hide()
            CB_BIE.Hide()
            CB_EFB.Hide()
            KZ_ZUSCHLAG.Hide()
            DD_GR.Hide()
            DD_GW.Hide()
            MW_AUS.Show()
            CB_MAS_AUS.Hide()
            CB_ZWISU.Hide()
            CB_ZFREI.Hide()

            EP_KAL.Visible = False
            EP_KAL_Label.Visible = False
            EP_ZIEL.Visible = False
            EP_ZIEL_Label.Visible = False
            EP_FAK.Visible = False
            EP_Fak_Label.Visible = False
            GRUPPE_Label.Visible = False
            PROZENT.Enabled = True
            NEUE_SEITE.Hide()

        End If

    End Sub

#End Region

#Region " Schriftart ändern "

    ''' <summary>
    ''' SCHRIST = "Bold" takes priority. Otherwise a checked tsm_SCHRIST gives the same bold layout.
    ''' "Regular" is applied only when tsm_SCHRIST is unchecked. Any other SCHRIST value with the
    ''' item unchecked leaves all fonts unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()

        ' Fett
        If SCHRIST = "Bold" Then
            ' Controls holds only the form's direct children, so controls inside containers are
            ' not reached by this loop. The named controls after it get their own size and style,
            ' which overrides the loop for any of them that are direct children.
            For Each ctr As Control In Controls
                ctr.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next

            ' In the bold layouts the H_ button row uses size 9, one point larger than the rest.
            H_ST5.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
            H_ST4.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
            H_ST3.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
            H_ST2.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
            H_ST1.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
            H_POS.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
            H_IND.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)

            LV_MENGE.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            SF_MENGE.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            NACH_NR.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            EP_KAL.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            EP_ZIEL.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            EP_FAK.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            PROZENT.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            VA_MENGE.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

            F11.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            F12.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        ElseIf tsm_SCHRIST.Checked = True Then
            For Each ctr As Control In Controls
                ctr.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next

            H_ST5.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
            H_ST4.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
            H_ST3.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
            H_ST2.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
            H_ST1.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
            H_POS.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
            H_IND.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)

            LV_MENGE.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            SF_MENGE.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            NACH_NR.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            EP_KAL.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            EP_ZIEL.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            EP_FAK.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            PROZENT.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            VA_MENGE.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

            F11.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            F12.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)


        ElseIf SCHRIST = "Regular" Then
            For Each ctr As Control In Controls
                ctr.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next

            ' In the Regular layout these named controls stay bold at size 8. NACH_NR, PROZENT,
            ' VA_MENGE, F11 and F12 switch to regular.
            H_ST5.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_ST4.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_ST3.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_ST2.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_ST1.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_POS.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_IND.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

            LV_MENGE.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            SF_MENGE.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            NACH_NR.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            EP_KAL.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            EP_ZIEL.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            EP_FAK.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            PROZENT.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            VA_MENGE.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)

            F11.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            F12.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        End If
    End Sub

#End Region

#Region " Tasten abfangen"

    ''' <summary>
    ''' Each mapped key moves focus to the matching F control, calls PerformClick on it and returns
    ''' True, so the key is consumed and does not reach the base class. Escape is routed the same
    ''' way as F7. keyData includes modifier keys, so a combination such as Shift+F1 matches none of
    ''' these tests and goes to the base class.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If keyData = Keys.Control Then
        End If

        If keyData = Keys.F1 Then
            Me.F1.Focus()
            Me.F1.PerformClick()
            Return True
            Exit Function
        End If


        If keyData = Keys.F2 Then
            Me.F2.Focus()
            Me.F2.PerformClick()
            Return True
            Exit Function
        End If


        If keyData = Keys.F3 Then
            Me.F3.Focus()
            Me.F3.PerformClick()
            Return True
            Exit Function
        End If


        If keyData = Keys.F4 Then
            Me.F4.Focus()
            Me.F4.PerformClick()
            Return True
            Exit Function
        End If


        If keyData = Keys.F5 Then
            Me.F5.Focus()
            Me.F5.PerformClick()
            Return True
            Exit Function
        End If


        If keyData = Keys.F6 Then
            Me.F6.Focus()
            Me.F6.PerformClick()
            Return True
            Exit Function
        End If


        If keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            Me.F7.Focus()
            Me.F7.PerformClick()
            Return True
            Exit Function
        End If


        If keyData = Keys.F8 Then
            Me.F8.Focus()
            Me.F8.PerformClick()
            Return True
            Exit Function
        End If

        If keyData = Keys.F11 Then
            Me.F11.Focus()
            Me.F11.PerformClick()
            Return True
            Exit Function
        End If

        If keyData = Keys.F12 Then
            Me.F12.Focus()
            Me.F12.PerformClick()
            Return True
            Exit Function
        End If


        If keyData = Keys.End Then

        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Enter becomes a Tab keystroke only when the message's LParam equals 20080415. Every other
    ''' Enter, and every other key, goes through the base handling unchanged.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Enter Then
            If msg.LParam.ToInt32 = 20080415 Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function


#End Region

#Region " Pgm-Dialog initialisieren "

    ''' <summary>
    ''' Always returns True.
    ''' </summary>
    Private Function InitPGM() As Boolean

        Return True

    End Function

#End Region

#Region "Datenbank initialisieren"

#End Region

#Region " DB => UCBO "

    ''' <summary>
    ''' A DBNull field gives an empty string from ToString, so a null column clears the combo to
    ''' Nothing. Any other value goes through CInt: "12" becomes 12, and text that is not numeric
    ''' throws InvalidCastException.
    ''' </summary>
    Private Sub DB2UCBOInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UCBO As iBSuCombo)

        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub

#End Region

#Region " DB => UNE "

    ''' <summary>
    ''' Unlike the Integer and Long variants, an empty or zero field here gives the editor 0 rather
    ''' than Nothing. Both branches assign 0, so the inner zero test changes nothing.
    ''' </summary>
    Private Sub DB2UNEDouble(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" Then
            If CDbl(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = 0
            End If
        Else
            ue_UNE.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Zero and null both clear the editor to Nothing. CInt uses banker's rounding, so a stored 2.5
    ''' shows as 2 and 3.5 shows as 4.
    ''' </summary>
    Private Sub DB2UNEInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" Then
            If CInt(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CInt(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the Integer variant, converted with CLng, so a stored 0 shows an empty editor.
    ''' </summary>
    Private Sub DB2UNELong(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" Then
            If CLng(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CLng(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

#End Region

#Region " UCBO => DB "

    ''' <summary>
    ''' The choice runs in three steps. A selected combo value is written as an Integer. With no
    ''' selection, ue_DBNull picks between writing DBNull and writing the default ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UCBO As iBSuCombo, ue_DBNull As Boolean, ue_Wert As Integer)

        If Not ue_UCBO.Value Is Nothing Then
            ue_dr.Item(ue_FeldName) = CInt(ue_UCBO.Value)
        ElseIf ue_DBNull Then
            ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub

#End Region

#Region " UNE => DB "

    Private Sub UNE2DBDouble(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Double)

        ' AndAlso stops at the first failing test, so ToString and CDbl are never called on
        ' Nothing. A value of 0 counts as empty, so it stores DBNull or ue_Wert. A 0 loaded by
        ' DB2UNEDouble is therefore not written back as 0.
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr.Item(ue_FeldName) = CDbl(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub

    Private Sub UNE2DBInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Integer)

        ' The zero test uses CDbl but the stored value uses CInt. An editor value of 0.4 passes
        ' the test and is then written as 0, while 0.6 is written as 1.
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr.Item(ue_FeldName) = CInt(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub

    Private Sub UNE2DBLong(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Long)

        ' Here the zero test itself uses CLng, so 0.4 rounds to 0 and is handled as empty.
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr.Item(ue_FeldName) = CLng(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub

#End Region

#Region " Ladevorgang"
    ''' <summary>
    ''' The form is passed to the translation routine only after L_START has returned.
    ''' </summary>
    Private Sub KABPO113_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        L_START()
        GL.iBSTranslate.iBSTranslateControl(Me)
    End Sub

#End Region

End Class
