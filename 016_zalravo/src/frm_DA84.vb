' Lets the user pick one of three DA84 modes (GEW, POS, EKT) with radio buttons, shows only that
' mode's inputs, and passes the choice back as flags stored on frm_jalrinex. op_cl is the one
' place that sets the mode flags and control visibility, and the Load and CheckedChanged handlers
' call it with a single True argument. On bt_einlesen, the POS checkboxes are copied to
' frm_jalrinex and counted. A nonzero count sets da84_OK and closes the form; a zero count lets
' the user retry or cancel, and cancelling sets da84_cancel.
Imports System.Data.OracleClient
Imports System.Windows.Forms

Public Class frm_DA84


    ''' <summary>
    ''' POS is the starting mode, and op_cl is called directly so the flags and visibility match it
    ''' even if no CheckedChanged event fires during load.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.RB_EP_GEW.Checked = False
        Me.RB_EP_POS.Checked = True
        Me.RB_EP_EKT.Checked = False
        op_cl(False, True, False)

    End Sub


    ''' <summary>
    ''' Entry point that opens this form as the main window once visual styles are enabled.
    ''' </summary>
    <STAThread()> _
    Shared Sub Main()

        Application.EnableVisualStyles()
        Application.Run(New frm_DA84())

    End Sub

    ''' <summary>
    ''' Only the button that becomes checked acts; the others, unchecked here, raise CheckedChanged
    ''' with Checked False and do nothing, so op_cl runs once per switch.
    ''' </summary>
    Private Sub RB_EP_POS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_EP_POS.CheckedChanged

        If Me.RB_EP_POS.Checked = True Then

            Me.RB_EP_GEW.Checked = False
            Me.RB_EP_EKT.Checked = False

            op_cl(False, True, False)
        End If

    End Sub
    Private Sub RB_EP_EKT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_EP_EKT.CheckedChanged


        If Me.RB_EP_EKT.Checked = True Then

            Me.RB_EP_POS.Checked = False
            Me.RB_EP_GEW.Checked = False

            op_cl(False, False, True)
        End If

    End Sub

    Private Sub RB_EP_GEW_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_EP_GEW.CheckedChanged

        If Me.RB_EP_GEW.Checked = True Then

            Me.RB_EP_EKT.Checked = False
            Me.RB_EP_POS.Checked = False
            op_cl(True, False, False)


        End If

    End Sub


    ''' <summary>
    ''' Expects exactly one argument True. Writes the choice flags to frm_jalrinex and shows only the
    ''' inputs that belong to the chosen option.
    ''' </summary>
    Private Sub op_cl(ByVal opcl_ep_gew As Boolean, ByVal opcl_ep_pos As Boolean, ByVal opcl_ep_ekt As Boolean)

        ' Each of the three blocks sets one flag and shows or hides one control group, so a call
        ' with a single True leaves just that group visible.
        If opcl_ep_gew Then


            frm_jalrinex.da84_ep_gew = True
            COB_GEW.Visible = True
            COB_SUB_VORH.Visible = True
            BT_ADRESSE.Visible = True

        Else

            frm_jalrinex.da84_ep_gew = False
            COB_GEW.Visible = False
            COB_SUB_VORH.Visible = False
            BT_ADRESSE.Visible = False

        End If
        If opcl_ep_pos Then
            frm_jalrinex.da84_ep_POS = True
            CB_ZEP.Visible = True
            CB_FAKT_EP.Visible = True
            CB_EP_Loe.Visible = True


        Else
            frm_jalrinex.da84_ep_POS = False
            CB_ZEP.Visible = False
            CB_FAKT_EP.Visible = False
            CB_EP_Loe.Visible = False

        End If

        If opcl_ep_ekt Then
            frm_jalrinex.da84_ep_ekt = True
            COB_Koart.Visible = True
            TB_TL.Visible = True
            TB_EKT.Visible = True
            TB_EKT_TEXT.Visible = True
            TB_EKT_Faktor.Visible = True

        Else
            frm_jalrinex.da84_ep_ekt = False
            COB_Koart.Visible = False
            TB_TL.Visible = False
            TB_EKT.Visible = False
            TB_EKT_TEXT.Visible = False
            TB_EKT_Faktor.Visible = False
        End If

    End Sub

    Private Sub bt_einlesen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_einlesen.Click

        Dim da84_cancel_msg As String
        Dim da84_Fehlermeldung As String = ""
        ' Counts chosen options; chk_eingabe_da84_ok adds to it ByRef before the checks below, and
        ' only whether it is zero matters later.
        Dim da84_cancel As Integer = 0

        da84_cancel_msg = "Nichts ausgewählt"
        If chk_eingabe_da84_ok(da84_Fehlermeldung, da84_cancel) Then

        Else
            System.Windows.Forms.MessageBox.Show(da84_Fehlermeldung, "Fehler in der Auswahl", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

        End If

        If frm_jalrinex.da84_ep_gew Then

        Else

        End If

        ' Example: in POS with ZEP and FAKT checked, chk_eingabe_da84_ok adds 2 and this block
        ' adds 2 more, giving 4, which is nonzero and accepted.
        If frm_jalrinex.da84_ep_POS Then

            If Me.CB_ZEP.Checked Then
                frm_jalrinex.da84_ep_ZEP = True
                da84_cancel = da84_cancel + 1
            Else
                ' The False branches are needed because chk_eingabe_da84_ok only ever sets these
                ' flags True, so a flag left over from an earlier read would otherwise remain.
                frm_jalrinex.da84_ep_ZEP = False
            End If
            If Me.CB_FAKT_EP.Checked Then
                frm_jalrinex.da84_ep_FAKT = True
                da84_cancel = da84_cancel + 1
            Else
                frm_jalrinex.da84_ep_FAKT = False
            End If
            If Me.CB_EP_Loe.Checked Then
                frm_jalrinex.da84_ep_loe = True
            Else
                frm_jalrinex.da84_ep_loe = False
            End If

        End If

        If frm_jalrinex.da84_ep_ekt Then

        Else

        End If


        ' With nothing counted, Retry keeps the form open for changes, while Cancel records the
        ' cancel flag and closes.
        If da84_cancel = 0 Then



            Dim DA84_Result As DialogResult = System.Windows.Forms.MessageBox.Show(da84_cancel_msg, "Eingaben DA84 prüfen", MessageBoxButtons.RetryCancel, MessageBoxIcon.Question)

            If DA84_Result = DialogResult.Cancel Then
                frm_jalrinex.da84_cancel = True
                Me.Close()
            Else

            End If


        Else

            ' Any counted option marks the input as accepted for frm_jalrinex.
            frm_jalrinex.da84_OK = True
            Me.Close()
        End If


    End Sub

    ''' <summary>
    ''' Counts the checked POS boxes into da84_anz and derives da84_ep_POS from that count; it only
    ''' acts while the POS radio button is checked.
    ''' </summary>
    Private Function chk_eingabe_da84_ok(ByRef da84_fehler As String, ByRef da84_anz As Integer) As Boolean

        If frm_jalrinex.da84_ep_ekt Then


        Else


        End If

        If Me.RB_EP_POS.Checked Then

            If Me.CB_ZEP.Checked Then
                frm_jalrinex.da84_ep_ZEP = True
                da84_anz = da84_anz + 1

            End If
            If Me.CB_FAKT_EP.Checked Then
                frm_jalrinex.da84_ep_FAKT = True
                da84_anz = da84_anz + 1

            End If
            If Me.CB_EP_Loe.Checked Then
                frm_jalrinex.da84_ep_loe = True
                da84_anz = da84_anz + 1

            End If
            ' POS with no box checked clears da84_ep_POS, so the caller skips its POS block and
            ' the count stays 0, leading to the retry prompt.
            If da84_anz > 0 Then
                frm_jalrinex.da84_ep_POS = True

            Else
                frm_jalrinex.da84_ep_POS = False


            End If

        End If

        If frm_jalrinex.da84_ep_gew Then


        Else


        End If
        ' Every path reaches this line, so da84_fehler stays empty.
        Return True
    End Function


    ''' <summary>
    ''' Closing through this button always reports a cancel to frm_jalrinex, whatever was selected.
    ''' </summary>
    Private Sub bt_abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_abbruch.Click
        frm_jalrinex.da84_cancel = True
        Me.Close()
    End Sub
End Class
