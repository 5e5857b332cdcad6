' Reacts to each cell activation in the TLEIN grid by showing a status-bar hint for the new
' column, entering edit mode, and for some columns changing form state or the cell value. The SNR
' column syncs the four type checkboxes and display panels with the row's ART code. The cost-type
' columns KA3 to KA9 are skipped backwards when their description reads "Nicht belegt", and the
' RAF and RAL columns cut their text down to a short form. Activating STD, KOX, ZUL or EP_ moves
' to the next row and activates the start column chosen by the tsm_AUF_MIT_ menu items.
' Activations made here raise the handler again, so the cases chain into each other; StartMerker
' and the one-shot KeineEvents flag are the only guards that stop a run.
Option Explicit On

Imports System.Runtime.CompilerServices
Imports System.Data.SqlClient
Imports iBSDataGridColumnChooser
Imports System.ComponentModel.Container
Imports Infragistics.Documents
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Shared

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs after every cell activation in TLEIN. What it does depends only on the Key of the newly
    ''' active column; a column with no matching case gets no hint and no edit mode.
    ''' </summary>
    Private Sub TLEIN_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles TLEIN.AfterCellActivate
        ' While StartMerker is set the handler does nothing, so activations in that phase leave
        ' status text, checkboxes and cell values untouched.
        If StartMerker Then Exit Sub
        ' KeineEvents suppresses exactly one activation. It is cleared here, so code that sets it
        ' before activating a cell skips only that one call, and the next activation is handled
        ' normally.
        If KeineEvents Then
            KeineEvents = False
            Exit Sub
        End If
        Dim AktuellerKey As String
        ' Reading the key throws when no cell is active, and the exception is swallowed so the
        ' handler leaves quietly. The comparison with Nothing also treats an empty key as absent,
        ' because VB string comparison equates Nothing with the empty string.
        Try
            Dim AKZ = Me.TLEIN.ActiveCell.Column.Key
            If AKZ = Nothing Then Exit Sub
        Catch S As Exception
            Exit Sub
        End Try

        ' The guard above has shown that an active cell with a nonempty key exists, so this second
        ' read cannot hit the missing-cell case.
        AktuellerKey = Me.TLEIN.ActiveCell.Column.Key
        Select Case AktuellerKey
            ' The hint lists the accepted type codes. Each letter and its digit are
            ' interchangeable, as the SNR case tests both forms.
            Case "ART"
                Me.iBS_SetStatusText("T oder 1-->TL, G oder 2-->GE, M oder 3-->MA, L oder 4-->LO")
                ' EnterEditMode puts the activated cell straight into editing, so the user can
                ' type without an extra click; most cases below do the same after setting their
                ' hint.
                Me.TLEIN.PerformAction(UltraGridAction.EnterEditMode)
                Exit Select
            Case "SNR"
                Me.iBS_SetStatusText("Stammdatennummer")
                Me.TLEIN.PerformAction(UltraGridAction.EnterEditMode)
                ' The trimmed stock-data number is stored in SnrOrg_TL as it stood when the cell
                ' was entered, before the user edits it.
                SnrOrg_TL = GL.GLModule.iBSStr(Me.TLEIN.ActiveRow.Cells("SNR").Value).Trim

                ' The row's ART code picks one of four display modes. Exactly one of CB_TL, CB_GE,
                ' CB_MA and CB_LO is checked, and stamm_anz gets the letter. All other panels,
                ' including RLANZ, POANZ and REANZ, are hidden. The matching panel is shown only
                ' when its counter is above zero; for example, ART "2" with gezae = 0 checks CB_GE
                ' and leaves every panel hidden.
                If Me.TLEIN.ActiveRow.Cells("ART").Value = "1" Or Me.TLEIN.ActiveRow.Cells("ART").Value = "T" Then
                  stamm_anz = "T"
                  Me.CB_TL.Checked = True
                  Me.CB_MA.Checked = False
                  Me.CB_LO.Checked = False
                  Me.CB_GE.Checked = False
                  Me.GEANZ.Hide()
                  Me.LOANZ.Hide()
                  Me.MAANZ.Hide()

                  '13.06.2005
                  Me.RLANZ.Hide()
                  Me.POANZ.Hide()
                  Me.REANZ.Hide()

                  If tlzae > 0 Then
                    Me.TLANZ.Show()
                  End If
                ElseIf Me.TLEIN.ActiveRow.Cells("ART").Value = "2" Or Me.TLEIN.ActiveRow.Cells("ART").Value = "G" Then
                  stamm_anz = "G"
                  Me.CB_TL.Checked = False
                  Me.CB_MA.Checked = False
                  Me.CB_LO.Checked = False
                  Me.CB_GE.Checked = True
                  Me.TLANZ.Hide()
                  Me.LOANZ.Hide()
                  Me.MAANZ.Hide()

                  '13.06.2005
                  Me.RLANZ.Hide()
                  Me.POANZ.Hide()
                  Me.REANZ.Hide()
                  If gezae > 0 Then
                    Me.GEANZ.Show()
                  End If
                ElseIf Me.TLEIN.ActiveRow.Cells("ART").Value = "3" Or Me.TLEIN.ActiveRow.Cells("ART").Value = "M" Then
                  stamm_anz = "M"
                  Me.CB_TL.Checked = False
                  Me.CB_MA.Checked = True
                  Me.CB_LO.Checked = False
                  Me.CB_GE.Checked = False
                  Me.TLANZ.Hide()
                  Me.LOANZ.Hide()
                  Me.GEANZ.Hide()

                  '13.06.2005
                  Me.RLANZ.Hide()
                  Me.POANZ.Hide()
                  Me.REANZ.Hide()
                  If mazae > 0 Then
                      Me.MAANZ.Show()
                  End If
                ElseIf Me.TLEIN.ActiveRow.Cells("ART").Value = "4" Or Me.TLEIN.ActiveRow.Cells("ART").Value = "L" Then
                    stamm_anz = "L"
                    Me.CB_TL.Checked = False
                    Me.CB_MA.Checked = False
                    Me.CB_LO.Checked = True
                    Me.CB_GE.Checked = False
                    Me.TLANZ.Hide()
                    Me.MAANZ.Hide()
                    Me.GEANZ.Hide()

                    '13.06.2005
                    Me.RLANZ.Hide()
                    Me.POANZ.Hide()
                    Me.REANZ.Hide()
                    If lozae > 0 Then
                        Me.LOANZ.Show()
                    End If
                ElseIf Me.TLEIN.ActiveRow.Cells("ART").Value <> "" Then
                    '01.03.07:
                    ASKText = ""
                    ' ASKText is rebuilt from empty with the message in slot T0 and a single OK
                    ' button in B0. The other text and button slots are set explicitly to empty,
                    ' so the dialog has one line of text and one button.
                    Call GL.UFModule.PutItemID(ASKText, "T0", "Sie haben eine unbekannte Stammdatenart [weder T,G,M,L oder 1,2,3,4] eingegeben!")
                    Call GL.UFModule.PutItemID(ASKText, "T1", "")
                    Call GL.UFModule.PutItemID(ASKText, "T2", "")
                    Call GL.UFModule.PutItemID(ASKText, "T3", "")
                    Call GL.UFModule.PutItemID(ASKText, "T4", "")
                    Call GL.UFModule.PutItemID(ASKText, "T5", "")
                    Call GL.UFModule.PutItemID(ASKText, "B0", "OK")
                    Call GL.UFModule.PutItemID(ASKText, "B1", "")
                    Call GL.UFModule.PutItemID(ASKText, "B2", "")
                    Call GL.UFModule.PutItemID(ASKText, "B3", "")
                    Call GL.UFModule.PutItemID(ASKText, "B4", "")
                    Call GL.UFModule.PutItemID(ASKText, "B5", "")
                    Call GL.UFModule.PutItemID(ASKText, "BI", "I")
                    ' ASK() is called with DollarStatus at zero; this handler does not read any
                    ' value ASK() leaves there.
                    DollarStatus = 0
                    ASK()
                    ' After ART is cleared the row falls into the blank case, so later activations
                    ' of SNR change nothing until a valid code is typed.
                    Me.TLEIN.ActiveRow.Cells("ART").Value = ""
                End If
                Exit Select
            ' This handler only shows the hint for the '+' user-text input; it does not process
            ' that input.
            Case "BEZ"
                Me.iBS_SetStatusText("Bezeichnung der Teilleistung. Eingabe '+' und Benutzertextnummer '1', '2',...'9', '0'. ")
                Me.TLEIN.PerformAction(UltraGridAction.EnterEditMode)
                Exit Select
            Case "ME_"
                Me.iBS_SetStatusText("Mengeneinheit der Teilleistung")
                Me.TLEIN.PerformAction(UltraGridAction.EnterEditMode)
                Exit Select
            Case "KA1"
                ' When k1_mls equals "T" the plain hint is shown; any other value appends the note
                ' that the performance rate is not applied for this cost type. Wage figures use
                ' ##0.00, so 42.5 shows as 42.50 and 0.5 as 0.50.
                If k1_mls = "T" Then
                    Me.iBS_SetStatusText("Kostenart: " & k1_bez & "  Kalkulatorischer Mittellohn: " & k1_mlb.ToString("##0.00") & " € [Nettomittellohn: " & k1_mln.ToString("##0.00") & " €]")
                Else
                    Me.iBS_SetStatusText("Kostenart: " & k1_bez & "  Kalkulatorischer Mittellohn: " & k1_mlb.ToString("##0.00") & " € [Nettomittellohn: " & k1_mln.ToString("##0.00") & " €][Der Leistungsansatz wird bei dieser Kostenart 'nicht' berücksichtigt!]")
                End If
                Me.TLEIN.PerformAction(UltraGridAction.EnterEditMode)
                Exit Select
            Case "KA2"
                ' KA2 to KA9 show a surcharge factor with six decimals, so 1.15 becomes 1.150000.
                ' They follow the same "T" rule as KA1 for the extra note.
                If k2_mls = "T" Then
                    Me.iBS_SetStatusText("Kostenart: " & k2_bez & "  Zuschlagsfaktor: " & k2_zuf.ToString("##0.000000"))
                Else
                    Me.iBS_SetStatusText("Kostenart: " & k2_bez & "  Zuschlagsfaktor: " & k2_zuf.ToString("##0.000000") & " [Der Leistungsansatz wird bei dieser Kostenart 'nicht' berücksichtigt!]")
                End If
                Me.TLEIN.PerformAction(UltraGridAction.EnterEditMode)
                Exit Select
            Case "KA3"
                ' An unused cost type, marked by the description "Nicht belegt", is never edited.
                ' The grid steps to the previous cell instead, which raises this handler again for
                ' whatever column that is, so a chain of unused columns is stepped back through
                ' one activation at a time.
                If k3_bez = "Nicht belegt" Then
                    Me.TLEIN.PerformAction(UltraGridAction.PrevCell)
                Else
                    If k3_mls = "T" Then
                        Me.iBS_SetStatusText("Kostenart: " & k3_bez & "  Zuschlagsfaktor: " & k3_zuf.ToString("##0.000000"))
                    Else
                        Me.iBS_SetStatusText("Kostenart: " & k3_bez & "  Zuschlagsfaktor: " & k3_zuf.ToString("##0.000000") & " [Der Leistungsansatz wird bei dieser Kostenart 'nicht' berücksichtigt!]")
                    End If
                    Me.TLEIN.PerformAction(UltraGridAction.EnterEditMode)
                End If
                Exit Select
            Case "KA4"
                If k4_bez = "Nicht belegt" Then
                    Me.TLEIN.PerformAction(UltraGridAction.PrevCell)
                Else
                    If k4_mls = "T" Then
                        Me.iBS_SetStatusText("Kostenart: " & k4_bez & "  Zuschlagsfaktor: " & k4_zuf.ToString("##0.000000"))
                    Else
                        Me.iBS_SetStatusText("Kostenart: " & k4_bez & "  Zuschlagsfaktor: " & k4_zuf.ToString("##0.000000") & " [Der Leistungsansatz wird bei dieser Kostenart 'nicht' berücksichtigt!]")
                    End If
                    Me.TLEIN.PerformAction(UltraGridAction.EnterEditMode)
                End If
                Exit Select
            Case "KA5"
                If k5_bez = "Nicht belegt" Then
                    Me.TLEIN.PerformAction(UltraGridAction.PrevCell)
                Else
                    If k5_mls = "T" Then
                        Me.iBS_SetStatusText("Kostenart: " & k5_bez & "  Zuschlagsfaktor: " & k5_zuf.ToString("##0.000000"))
                    Else
                        Me.iBS_SetStatusText("Kostenart: " & k5_bez & "  Zuschlagsfaktor: " & k5_zuf.ToString("##0.000000") & " [Der Leistungsansatz wird bei dieser Kostenart 'nicht' berücksichtigt!]")
                    End If
                    Me.TLEIN.PerformAction(UltraGridAction.EnterEditMode)
                End If
                Exit Select
            Case "KA6"
                If k6_bez = "Nicht belegt" Then
                    Me.TLEIN.PerformAction(UltraGridAction.PrevCell)
                Else
                    If k6_mls = "T" Then
                        Me.iBS_SetStatusText("Kostenart: " & k6_bez & "  Zuschlagsfaktor: " & k6_zuf.ToString("##0.000000"))
                    Else
                        Me.iBS_SetStatusText("Kostenart: " & k6_bez & "  Zuschlagsfaktor: " & k6_zuf.ToString("##0.000000") & " [Der Leistungsansatz wird bei dieser Kostenart 'nicht' berücksichtigt!]")
                    End If
                    Me.TLEIN.PerformAction(UltraGridAction.EnterEditMode)
                End If
                Exit Select
            Case "KA7"
                If k7_bez = "Nicht belegt" Then
                    Me.TLEIN.PerformAction(UltraGridAction.PrevCell)
                Else
                    If k7_mls = "T" Then
                        Me.iBS_SetStatusText("Kostenart: " & k7_bez & "  Zuschlagsfaktor: " & k7_zuf.ToString("##0.000000"))
                    Else
                        Me.iBS_SetStatusText("Kostenart: " & k7_bez & "  Zuschlagsfaktor: " & k7_zuf.ToString("##0.000000") & " [Der Leistungsansatz wird bei dieser Kostenart 'nicht' berücksichtigt!]")
                    End If
                    Me.TLEIN.PerformAction(UltraGridAction.EnterEditMode)
                End If
                Exit Select
            Case "KA8"
                If k8_bez = "Nicht belegt" Then
                    Me.TLEIN.PerformAction(UltraGridAction.PrevCell)
                Else
                    If k8_mls = "T" Then
                        Me.iBS_SetStatusText("Kostenart: " & k8_bez & "  Zuschlagsfaktor: " & k8_zuf.ToString("##0.000000"))
                    Else
                        Me.iBS_SetStatusText("Kostenart: " & k8_bez & "  Zuschlagsfaktor: " & k8_zuf.ToString("##0.000000") & " [Der Leistungsansatz wird bei dieser Kostenart 'nicht' berücksichtigt!]")
                    End If
                    Me.TLEIN.PerformAction(UltraGridAction.EnterEditMode)
                End If
                Exit Select
            ' KA9 is handled exactly like KA3 to KA8, with its own k9_ description, flag and
            ' factor.
            Case "KA9"
                '13.03.2007
                If k9_bez = "Nicht belegt" Then
                    Me.TLEIN.PerformAction(UltraGridAction.PrevCell)
                Else
                    If k9_mls = "T" Then
                        Me.iBS_SetStatusText("Kostenart: " & k9_bez & "  Zuschlagsfaktor: " & k9_zuf.ToString("##0.000000"))
                    Else
                        Me.iBS_SetStatusText("Kostenart: " & k9_bez & "  Zuschlagsfaktor: " & k9_zuf.ToString("##0.000000") & " [Der Leistungsansatz wird bei dieser Kostenart 'nicht' berücksichtigt!]")
                    End If
                    Me.TLEIN.PerformAction(UltraGridAction.EnterEditMode)
                End If
                Exit Select
            Case "RAF"
                '06.02.2013
                L_ANZ_POV(LEPO)
                ' SS and AS1 are local to this Case block; the RAL case declares its own separate
                ' SS and AS1.
                Dim SS() As String
                Dim AS1() As String
                Me.iBS_SetStatusText("Rechenansatz [=Faktor] für diese TL")
                Me.TLEIN.PerformAction(UltraGridAction.EnterEditMode)
                ' An empty or blank cell is left as it is and the case ends here, with edit mode
                ' already entered.
                If GL.GLModule.iBSStr(Me.TLEIN.ActiveRow.Cells("RAF").Value).Trim = "" Then
                    Exit Select
                End If
                ' The text is reduced to a first token plus the second space-separated word. With
                ' an "=", the first token is the part before the first "=": "2=4.5 m" splits into
                ' {"2=4.5","m"} and {"2","4.5 m"} and becomes "2 m".
                SS = Me.TLEIN.ActiveRow.Cells("RAF").Value.Split(" "c)
                If Me.TLEIN.ActiveRow.Cells("RAF").Value.IndexOf("=") >= 0 Then
                    AS1 = Me.TLEIN.ActiveRow.Cells("RAF").Value.Split("="c)
                    ' When the text has no space, SS has one element and SS(1) throws. The catch
                    ' then keeps only the part before "=", so "2=4.5" becomes "2". If the second
                    ' word is empty, as with the double space in "2=4.5  m", the value is not
                    ' changed.
                    Try
                        If SS(1) <> "" Then
                            Me.TLEIN.ActiveRow.Cells("RAF").Value = AS1(0) & " " & SS(1)
                        End If
                    Catch ex As Exception
                        Me.TLEIN.ActiveRow.Cells("RAF").Value = AS1(0)
                    End Try
                Else
                    ' Without "=", the first two words are kept and any further words are dropped,
                    ' so "3 Std x" becomes "3 Std". A single word such as "3" comes back unchanged
                    ' through the catch.
                    Try
                        If SS(1) <> "" Then
                            Me.TLEIN.ActiveRow.Cells("RAF").Value = SS(0) & " " & SS(1)
                        End If
                    Catch ex As Exception
                        Me.TLEIN.ActiveRow.Cells("RAF").Value = SS(0)
                    End Try
                End If
                Exit Select
            ' RAL gets the same reduction as RAF, applied to its own cell, with the same examples
            ' holding; only the status text differs.
            Case "RAL"
                '06.02.2013
                L_ANZ_POV(LEPO)
                Dim SS() As String
                Me.iBS_SetStatusText("Rechenansatz [=Leistung] für diese TL")
                Me.TLEIN.PerformAction(UltraGridAction.EnterEditMode)
                If GL.GLModule.iBSStr(Me.TLEIN.ActiveRow.Cells("RAL").Value).Trim = "" Then
                    Exit Select
                End If
                SS = Me.TLEIN.ActiveRow.Cells("RAL").Value.Split(" "c)
                If Me.TLEIN.ActiveRow.Cells("RAL").Value.IndexOf("=") >= 0 Then
                    Dim AS1() As String
                    AS1 = Me.TLEIN.ActiveRow.Cells("RAL").Value.Split("="c)
                    Try
                        If SS(1) <> "" Then
                            Me.TLEIN.ActiveRow.Cells("RAL").Value = AS1(0) & " " & SS(1)
                        End If
                    Catch ex As Exception
                        Me.TLEIN.ActiveRow.Cells("RAL").Value = AS1(0)
                    End Try
                Else
                    Try
                        If SS(1) <> "" Then
                            Me.TLEIN.ActiveRow.Cells("RAL").Value = SS(0) & " " & SS(1)
                        End If
                    Catch ex As Exception
                        Me.TLEIN.ActiveRow.Cells("RAL").Value = SS(0)
                    End Try
                End If
                Exit Select
            ' Activating STD ends the row: the grid moves to the next row. The first checked
            ' tsm_AUF_MIT_ menu item, tested in the order SNR, BEZ, KA1 to KA9, ART, decides which
            ' cell is activated there. That activation raises this handler again, so the chosen
            ' column's own case shows its hint and enters edit mode.
            Case "STD"
                Me.TLEIN.PerformAction(UltraGridAction.NextRow)
                If Me.tsm_AUF_MIT_SNR.Checked Then
                    Me.TLEIN.ActiveRow.Cells("SNR").Activated = True
                ElseIf Me.tsm_AUF_MIT_BEZ.Checked Then
                    Me.TLEIN.ActiveRow.Cells("BEZ").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA1.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA1").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA2.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA2").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA3.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA3").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA4.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA4").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA5.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA5").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA6.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA6").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA7.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA7").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA8.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA8").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA9.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA9").Activated = True
                ElseIf Me.tsm_AUF_MIT_ART.Checked Then
                    Me.TLEIN.ActiveRow.Cells("ART").Activated = True
                Else
                    Me.TLEIN.ActiveRow.Cells("ART").Activated = True
                    Me.TLEIN.PerformAction(UltraGridAction.EnterEditMode)
                End If
                Exit Select
            ' KOX repeats the STD row change unchanged, so reaching this column also jumps to the
            ' next row with the same start-column rule.
            Case "KOX"
                Me.TLEIN.PerformAction(UltraGridAction.NextRow)
                If Me.tsm_AUF_MIT_SNR.Checked Then
                    Me.TLEIN.ActiveRow.Cells("SNR").Activated = True
                ElseIf Me.tsm_AUF_MIT_BEZ.Checked Then
                    Me.TLEIN.ActiveRow.Cells("BEZ").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA1.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA1").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA2.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA2").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA3.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA3").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA4.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA4").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA5.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA5").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA6.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA6").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA7.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA7").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA8.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA8").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA9.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA9").Activated = True
                ElseIf Me.tsm_AUF_MIT_ART.Checked Then
                    Me.TLEIN.ActiveRow.Cells("ART").Activated = True
                Else
                    Me.TLEIN.ActiveRow.Cells("ART").Activated = True
                    Me.TLEIN.PerformAction(UltraGridAction.EnterEditMode)
                End If
                Exit Select
            ' ZUL repeats the same row change and start-column rule as STD and KOX.
            Case "ZUL"
                Me.TLEIN.PerformAction(UltraGridAction.NextRow)
                If Me.tsm_AUF_MIT_SNR.Checked Then
                    Me.TLEIN.ActiveRow.Cells("SNR").Activated = True
                ElseIf Me.tsm_AUF_MIT_BEZ.Checked Then
                    Me.TLEIN.ActiveRow.Cells("BEZ").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA1.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA1").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA2.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA2").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA3.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA3").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA4.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA4").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA5.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA5").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA6.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA6").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA7.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA7").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA8.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA8").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA9.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA9").Activated = True
                ElseIf Me.tsm_AUF_MIT_ART.Checked Then
                    Me.TLEIN.ActiveRow.Cells("ART").Activated = True
                Else
                    Me.TLEIN.ActiveRow.Cells("ART").Activated = True
                    Me.TLEIN.PerformAction(UltraGridAction.EnterEditMode)
                End If
            ' EP_ is the fourth column with the row change. ZUL above needs no Exit Select,
            ' because a VB Select Case never falls through into the next Case.
            Case "EP_"
                Me.TLEIN.PerformAction(UltraGridAction.NextRow)
                If Me.tsm_AUF_MIT_SNR.Checked Then
                    Me.TLEIN.ActiveRow.Cells("SNR").Activated = True
                ElseIf Me.tsm_AUF_MIT_BEZ.Checked Then
                    Me.TLEIN.ActiveRow.Cells("BEZ").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA1.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA1").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA2.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA2").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA3.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA3").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA4.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA4").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA5.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA5").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA6.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA6").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA7.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA7").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA8.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA8").Activated = True
                ElseIf Me.tsm_AUF_MIT_KA9.Checked Then
                    Me.TLEIN.ActiveRow.Cells("KA9").Activated = True
                ElseIf Me.tsm_AUF_MIT_ART.Checked Then
                    Me.TLEIN.ActiveRow.Cells("ART").Activated = True
                Else
                    Me.TLEIN.ActiveRow.Cells("ART").Activated = True
                    Me.TLEIN.PerformAction(UltraGridAction.EnterEditMode)
                End If
                Exit Select
        End Select

    End Sub

End Class
