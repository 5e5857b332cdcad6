' Part of a form that shows totals for one project. The function keys are routed to the form's
' buttons, and a marked Enter is turned into Tab. InitPGM reads the project header row into the
' title and the outline-digit fields. L_HOLE_PS reads every matching position row, adds hours and
' amounts into the form-level PR_GES_* totals, and takes one allocation value per position through
' L_LESE_AOP. L_PB_ANZ must be called with "EIN" before that loop and with "AUS" after it, because
' the loop's step tiers match the maximum it sets. The remaining helpers copy values between
' DataRow fields and combo or numeric editors.
Imports System.Drawing.Color
Imports GL.User
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid.ExcelExport

Imports GL

Partial Friend Class KABZG220
    Inherits CYLARIA.ENTW.iBS.iBSForm
#Region "Allgemeine Form-Events"
    ''' <summary>
    ''' F2, F5, F7, F8 and F11 each click their own button and return True so the key is consumed.
    ''' Escape counts as F7. Every other key, including Control, Enter and End, falls through to the
    ''' base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Control Then                  '***** Return aktiv?
        ElseIf keyData = Keys.F2 Then          '*** im Dialogfenster, sonst Enter
            ' Focus moves to the button before the click, so the control that had focus loses it
            ' before the click handler runs.
            F2.Focus()
            F2.PerformClick()
            Return True
        ElseIf keyData = Keys.F5 Then          '*** im Dialogfenster, sonst Enter
            F5.Focus()
            F5.PerformClick()
            Return True
        ElseIf keyData = Keys.F7 Or keyData = Keys.Escape Then          '*** im Dialogfenster, sonst Enter
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then          '*** im Dialogfenster, sonst Enter
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = Keys.F11 Then          '*** im Dialogfenster, sonst Enter
            F11.Focus()
            F11.PerformClick()
            Return True
        ElseIf keyData = Keys.Enter Then
            'nix tabben
        ElseIf keyData = Keys.End Then          '*** Eingabe im Dialog- kein Enter
        Else
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' An Enter whose LParam equals the marker value is replaced by a Tab keystroke, and True
    ''' swallows the original message. Every other Enter, and every other key, goes to the base
    ''' class.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter Then
            If msg.LParam = 20080415 Then '20080415 nach Tab
                System.Windows.Forms.SendKeys.Send("{TAB}")
                Return True 'somit ist LParam geschluckt
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
#End Region
    ''' <summary>
    ''' Returns False when the project row is missing, after the message box, or when an exception
    ''' occurs, and True otherwise. The Finally block disposes the command on all three paths,
    ''' including the early Return.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Dim cmd As New Odbc.OdbcCommand
        Dim KZ_TITEL As String

        Try
            With cmd
                .Connection = cnnPGMKAIBS

                ' ODBC binds "?" markers by position, so the order of the Parameters.Add calls
                ' must match the order of the placeholders; the names are not used for binding.
                .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"

                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .CommandType = CommandType.Text
            End With
            daKABPRO.SelectCommand = cmd
            daKABPRO.Fill(dtKABPRO)
            If dtKABPRO.Rows.Count = 0 Then
                ' Builds the dialog text with only line T0 filled and a single "OK" button. The
                ' project shown is taken from the first row of dtKAUSER.
                ASKText = ""
                PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0)("PROJEKT")) & " nicht gefunden!")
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
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0

                ASK()
                Return False
            End If

            KZ_TITEL = iBSStr(dtKABPRO.Rows(0)("NUMMER")).Trim


            ' The title takes as many description parts as the last non-empty one needs. Example:
            ' NUMMER "P1", KUBEZ1 "A", KUBEZ2 "", KUBEZ3 "C" gives "P1 - A -  - C", while KUBEZ3
            ' "" and KUBEZ2 "" give "P1 - A".
            Dim kubez1 As String = iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
            Dim kubez2 As String = iBSStr(dtKABPRO.Rows(0)("KUBEZ2")).Trim
            Dim kubez3 As String = iBSStr(dtKABPRO.Rows(0)("KUBEZ3")).Trim
            If kubez3 <> "" Then
                A_PROJEKT.Text = KZ_TITEL & " - " & kubez1 & " - " & kubez2 & " - " & kubez3
            Else
                If kubez2 <> "" Then
                    A_PROJEKT.Text = KZ_TITEL & " - " & kubez1 & " - " & kubez2
                Else
                    A_PROJEKT.Text = KZ_TITEL & " - " & kubez1
                End If
            End If

            ' These digit counts per outline level are stored in form-level fields; this method
            ' only sets them.
            G_OZST5 = iBSInt(dtKABPRO.Rows(0)("OZ_S5_STELLEN"))
            G_OZST4 = iBSInt(dtKABPRO.Rows(0)("OZ_S4_STELLEN"))
            G_OZST3 = iBSInt(dtKABPRO.Rows(0)("OZ_S3_STELLEN"))
            G_OZST2 = iBSInt(dtKABPRO.Rows(0)("OZ_S2_STELLEN"))
            G_OZST1 = iBSInt(dtKABPRO.Rows(0)("OZ_S1_STELLEN"))
            G_OZPOS = iBSInt(dtKABPRO.Rows(0)("OZ_PO_STELLEN"))
            G_OZIND = iBSInt(dtKABPRO.Rows(0)("OZ_IX_STELLEN"))

        Catch ex As Exception
            ' The error report gets the current stack trace and the exception, and the function
            ' then reports failure.
            Dim objSt As New StackTrace
            Dim meldung As New Fehlermeldung(objSt, ex, False, "")
            InitPGM = False
            Exit Function
        Finally
            If (Not cmd Is Nothing) Then
                cmd.Dispose()
            End If
        End Try
        InitPGM = True
    End Function
    ''' <summary>
    ''' DBNull.ToString returns an empty string, so a null field and an empty field both clear the
    ''' combo.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)
        If Not ue_dr(ue_FeldName).ToString = "" Then
            'wenn in der DB ein Wert steht
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            'wenn in der DB kein Wert steht
            ue_UCBO.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' AndAlso keeps CDbl away from null fields. Null, empty and zero all give the editor 0,
    ''' whereas the Integer and Long variants give Nothing.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If Not ue_dr(ue_FeldName).ToString = "" AndAlso Not CDbl(ue_dr(ue_FeldName)) = 0 Then
            'wenn in der DB ein Wert steht
            ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
        Else
            'wenn in der DB kein Wert steht
            ue_UNE.Value = 0
        End If
    End Sub
    ''' <summary>
    ''' A stored 0 is treated like a missing value, so the editor shows empty instead of 0.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If Not ue_dr(ue_FeldName).ToString = "" AndAlso Not CInt(ue_dr(ue_FeldName)) = 0 Then
            'wenn in der DB ein Wert steht
            ue_UNE.Value = CInt(ue_dr(ue_FeldName))
        Else
            'wenn in der DB kein Wert steht
            ue_UNE.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Same rules as the Integer variant, using Long conversion.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If Not ue_dr(ue_FeldName).ToString = "" AndAlso Not CLng(ue_dr(ue_FeldName)) = 0 Then
            'wenn in der DB ein Wert steht
            ue_UNE.Value = CLng(ue_dr(ue_FeldName))
        Else
            'wenn in der DB kein Wert steht
            ue_UNE.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' An empty combo writes DBNull when ue_DBNull is True, otherwise ue_Wert. Example: Nothing,
    ''' False, 0 stores 0.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If Not ue_UCBO.Value Is Nothing Then
            'wenn im UCBO ein Wert steht
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub
    ''' <summary>
    ''' Zero counts as empty here. Example: an editor holding 0 with ue_DBNull True stores DBNull,
    ''' and with False stores ue_Wert.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        If Not ue_UNE.Value Is Nothing AndAlso Not ue_UNE.Value.ToString = "" AndAlso Not CDbl(ue_UNE.Value) = 0 Then
            'wenn im UNE ein Wert steht
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub
    ''' <summary>
    ''' The zero test uses CDbl, but the value written is converted with CInt.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If Not ue_UNE.Value Is Nothing AndAlso Not ue_UNE.Value.ToString = "" AndAlso Not CDbl(ue_UNE.Value) = 0 Then
            'wenn im UNE ein Wert steht
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub
    ''' <summary>
    ''' Same rules as the Double variant, with the zero test and the stored value both in Long.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        If Not ue_UNE.Value Is Nothing AndAlso Not ue_UNE.Value.ToString = "" AndAlso Not CLng(ue_UNE.Value) = 0 Then
            'wenn im UNE ein Wert steht
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub
    ''' <summary>
    ''' Translation runs after L_START, so it covers the controls in the state L_START leaves them
    ''' in.
    ''' </summary>
    Private Sub KABZG220_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        L_START()
        iBSTranslate.iBSTranslateControl(Me)
    End Sub
    Public Sub L_HOLE_PS()
        Dim Cmd As New Odbc.OdbcCommand
        Dim pos_gp_Ziel As Decimal
        Dim pos_gp_kal As Decimal
        Dim pos_uml As Decimal

        Cmd.Connection = cnnPGMKAIBS

        ' Only rows whose KZ_STUFE flag is false are read. OZ is compared as text against the
        ' fixed pattern, which acts as a lower bound, and ORDER BY OZ keeps the positions in
        ' outline order.
        Cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND KZ_STUFE = ? AND OZ > ? ORDER BY OZ"

        Cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
        Cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
        MacheCmdParameterBool(Cmd, "KZ_STUFE", False)
        Cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
        Cmd.CommandType = CommandType.Text
        daKABPOS.SelectCommand = Cmd

        ' A new table is used on each call, so an earlier load is not appended to.
        dtKABPOS = New DataTable
        daKABPOS.Fill(dtKABPOS)

        ' The bar's maximum is scaled with the same tiers the loop uses for stepping, so the bar
        ' ends full.
        L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
        Dim oz_zaehler As Integer = 0
        Dim pos_zaehler As Integer = 0
        Dim pos_kosten_ri As Integer = 0
        Dim pos_std_vor_pmse As Integer = 0
        ' The totals are form-level fields and would otherwise keep the sums from a previous call.
        PR_GES_H = 0
        PR_GES_N = 0
        PR_GES_F = 0
        PR_GES_K = 0

        Dim ges_uml As Decimal = 0
        Dim pb_wert As Integer = 0
        For i As Integer = 0 To dtKABPOS.Rows.Count - 1
            ' One step is taken every n rows, with n growing with the row count. Example: 250 rows
            ' use Mod 50 and step at i = 50, 100, 150 and 200, four steps against a maximum of 4.
            ' Under 50 rows, every row after the first steps.
            If dtKABPOS.Rows.Count < 50 Then
                pb_wert = 0
            ElseIf dtKABPOS.Rows.Count < 100 Then
                pb_wert = i Mod 10
            ElseIf dtKABPOS.Rows.Count < 500 Then
                pb_wert = i Mod 50
            ElseIf dtKABPOS.Rows.Count < 1000 Then
                pb_wert = i Mod 100
            ElseIf dtKABPOS.Rows.Count < 2000 Then
                pb_wert = i Mod 200
            ElseIf dtKABPOS.Rows.Count < 3000 Then
                pb_wert = i Mod 300
            ElseIf dtKABPOS.Rows.Count < 4000 Then
                pb_wert = i Mod 400
            ElseIf dtKABPOS.Rows.Count < 5000 Then
                pb_wert = i Mod 500
            Else
                pb_wert = i Mod 1000
            End If
            ' The test i > 0 skips the first row, where every modulus is 0. Refresh repaints
            ' because the loop runs on the UI thread.
            If pb_wert = 0 And i > 0 Then
                UPB.PerformStep()
                iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                Me.Refresh()
            End If
            oz_zaehler = oz_zaehler + 1
            ' Each row lands in exactly one counter: both unit prices zero goes to ANZ_PO, only
            ' EP_ZIEL zero goes to ANZ_PM, and all other rows go to ANZ_PZ. The three counters
            ' therefore add up to ANZ_OZ.
            If GL.GLModule.iBSDec(dtKABPOS.Rows(i)("EP_KAL")) = 0 And GL.GLModule.iBSDec(dtKABPOS.Rows(i)("EP_ZIEL")) = 0 Then
                pos_std_vor_pmse = pos_std_vor_pmse + 1
            ElseIf GL.GLModule.iBSDec(dtKABPOS.Rows(i)("EP_ZIEL")) = 0 Then
                pos_zaehler = pos_zaehler + 1
            Else
                pos_kosten_ri = pos_kosten_ri + 1
            End If
            ' Planned hours are STD_VOR times LV_MENGE, rounded to 2 places away from zero, and
            ' only when GP_KAL is non-zero. Example: 0.335 × 1 gives 0.34.
            If GL.GLModule.iBSDec(dtKABPOS.Rows(i)("GP_KAL")) = 0 Then
                pos_gp_kal = 0
            Else
                pos_gp_kal = Math.Round(GL.GLModule.iBSDec(dtKABPOS.Rows(i)("STD_VOR")) * GL.GLModule.iBSDec(dtKABPOS.Rows(i)("LV_MENGE")), 2, MidpointRounding.AwayFromZero)
            End If


            ' With the menu option checked, actual hours (STD_IST) and GP_FAK are summed.
            ' Otherwise the planned hours above and GP_KAL are summed.
            If tsm_MH_FA.Checked = True Then
                PR_GES_H = PR_GES_H + GL.GLModule.iBSDec(dtKABPOS.Rows(i)("STD_IST"))
                PR_GES_N = PR_GES_N + GL.GLModule.iBSDec(dtKABPOS.Rows(i)("GP_FAK"))
            Else
                PR_GES_H = PR_GES_H + pos_gp_kal
                PR_GES_N = PR_GES_N + GL.GLModule.iBSDec(dtKABPOS.Rows(i)("GP_KAL"))
            End If

            ' Setting PART.Value moves its active row to this row's POSART, whose NEP flag decides
            ' the case. For non-NEP rows, pos_gp_kal is reused as EP_KAL × LV_MENGE. This is safe
            ' only because PR_GES_H was already updated above.
            If GL.GLModule.iBSDec(dtKABPOS.Rows(i)("EP_ZIEL")) <> 0 Then
                ' =========================   PART
                PART.Value = iBSStr(dtKABPOS.Rows(i)("POSART")).Trim
                If GL.GLModule.iBSBool(PART.ActiveRow.Cells("NEP").Value) Then
                Else
                    pos_gp_Ziel = Math.Round(GL.GLModule.iBSDec(dtKABPOS.Rows(i)("EP_ZIEL")) * GL.GLModule.iBSDec(dtKABPOS.Rows(i)("LV_MENGE")), 2, MidpointRounding.AwayFromZero)
                    pos_gp_kal = Math.Round(GL.GLModule.iBSDec(dtKABPOS.Rows(i)("EP_KAL")) * GL.GLModule.iBSDec(dtKABPOS.Rows(i)("LV_MENGE")), 2, MidpointRounding.AwayFromZero)
                    PR_GES_F = PR_GES_F + pos_gp_Ziel
                    PR_GES_K = PR_GES_K + pos_gp_kal
                End If
            End If


            ' L_LESE_AOP resets pos_uml to 0 first, so a position without an allocation row adds
            ' nothing to ges_uml.
            L_LESE_AOP(dtKABPOS.Rows(i)("OZ"), pos_uml)
            ges_uml = ges_uml + pos_uml

        Next
        L_PB_ANZ("AUS", 0)

        GESAMT_H.Value = PR_GES_H.ToString("###,###,###,##0.00") & " h"
        GESAMT_N.Value = PR_GES_N.ToString("###,###,###,##0.00") & " €"
        ' mwst_satz is a percentage. Example: N 1000.00 at 19 gives M 190.00 and B 1190.00.
        Dim mwst_betrag As Decimal = Math.Round(PR_GES_N * mwst_satz / 100, 2, MidpointRounding.AwayFromZero)
        GESAMT_M.Value = mwst_betrag.ToString("###,###,###,##0.00") & " €"
        GESAMT_B.Value = Math.Round(PR_GES_N + (PR_GES_N * mwst_satz / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,###,##0.00") & " €"
        GESAMT_F.Value = PR_GES_F.ToString("###,###,###,##0.00") & " €"
        GESAMT_K.Value = PR_GES_K.ToString("###,###,###,##0.00") & " €"
        ' A positive value means the costing total exceeds the target total.
        GESAMT_D.Value = (PR_GES_K - PR_GES_F).ToString("###,###,###,##0.00") & " €"
        GESAMT_UML.Value = ges_uml.ToString("###,###,###,##0.00") & " €"


        ANZ_OZ.Value = oz_zaehler
        ANZ_PM.Value = pos_zaehler
        ANZ_PZ.Value = pos_kosten_ri
        ANZ_PO.Value = pos_std_vor_pmse

        If Not Cmd Is Nothing Then
            Cmd.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Returns in _uml the VS_01 value of the first KABAOP row for the position. It returns 0 when
    ''' no row exists or on error, because _uml is cleared before the Try. dtKABAOP is replaced on
    ''' each call.
    ''' </summary>
    Private Sub L_LESE_AOP(ByRef _oz_ As String, ByRef _uml As Decimal)

        _uml = 0

        Dim cmd As New Odbc.OdbcCommand

        cmd.Parameters.Clear()

        Try

            cmd.Connection = cnnPGMKAIBS

            cmd.CommandText = "SELECT * FROM KABAOP WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"

            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz_
            cmd.CommandType = CommandType.Text

            daKABAOP.SelectCommand = cmd

            dtKABAOP = New DataTable
            daKABAOP.Fill(dtKABAOP)

            If dtKABAOP.Rows.Count = 0 Then
                Exit Sub
            End If

            'nur erste Umlage:
            _uml = iBSDec(dtKABAOP.Rows(0)("VS_01"))
        Catch ex As Exception
            Dim objSt As New StackTrace
            Dim meldung As New Fehlermeldung(objSt, ex, False, "")
            Exit Sub
        Finally
            If (Not cmd Is Nothing) Then
                cmd.Dispose()
            End If

        End Try
    End Sub
    ''' <summary>
    ''' "AUS" hides the bar and shows the two checkboxes. Any other ART resets the bar, sizes it,
    ''' and hides them.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
            CB_HKA.Visible = True
            CB_KA0.Visible = True
        Else
            UPB.Value = 0
            ' The bar fills the panel width left over by the five buttons, minus a 20-pixel
            ' margin.
            UPB.Width = Panel1.Width - F2.Width - F5.Width - F7.Width - F8.Width - F11.Width - 20
            UPB.Show()
            ' Under 50 rows the maximum is the row count. Above that it is rows divided by the
            ' tier minus 1, rounded away from zero. Example: 1500 gives 1500 / 200 − 1 = 6.5,
            ' rounded to 7, which matches the loop stepping at 200, 400, … up to 1400.
            If V_MAX < 50 Then
            ElseIf V_MAX < 100 Then
                V_MAX = Math.Round(V_MAX / 10 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 500 Then
                V_MAX = Math.Round(V_MAX / 50 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 1000 Then
                V_MAX = Math.Round(V_MAX / 100 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 2000 Then
                V_MAX = Math.Round(V_MAX / 200 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 3000 Then
                V_MAX = Math.Round(V_MAX / 300 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 4000 Then
                V_MAX = Math.Round(V_MAX / 400 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 5000 Then
                V_MAX = Math.Round(V_MAX / 500 - 1, 0, MidpointRounding.AwayFromZero)
            Else
                V_MAX = Math.Round(V_MAX / 1000 - 1, 0, MidpointRounding.AwayFromZero)
            End If
            UPB.Maximum = V_MAX
            CB_HKA.Visible = False
            CB_KA0.Visible = False

            ' With UPB_WiN the theme draws the bar; otherwise the fill is drawn in the configured
            ' foreground and background colors.
            If UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If

            ' One PerformStep per tier in L_HOLE_PS advances the bar by exactly one unit.
            UPB.Step = 1
        End If

    End Sub
    ''' <summary>
    ''' Linear search in dtKABKOA on the trimmed GRUPPE and NUMMER values. The arguments are
    ''' compared untrimmed, so callers must pass trimmed values. On a match _i holds the row index
    ''' and DollarStatus is 0. Otherwise _i ends at Rows.Count (0 for an empty table) and
    ''' DollarStatus is -1.
    ''' </summary>
    Public Sub L_LEKA(ByVal _gr As String, ByVal _ka As String, ByRef _i As Integer)
        For _i = 0 To dtKABKOA.Rows.Count - 1
            If iBSStr(dtKABKOA.Rows(_i)("GRUPPE")).Trim = _gr And iBSStr(dtKABKOA.Rows(_i)("NUMMER")).Trim = _ka Then
                DollarStatus = 0
                Exit Sub
            End If
        Next
        DollarStatus = -1
    End Sub
End Class
