' Maintains one KASPST status record for the firm in BAR_Global.ST_FIRMA, keyed by the status
' number held in H_NUMMER. L_ANZ loads that record into the text fields and checkboxes, marks the
' matching row in the STANZ grid and, through L_ANZ_PR, shows how many KABPRO projects of
' BAR_Global.PR_FIRMA carry the status. L_SPEICHERN re-reads the same record, copies the edited
' fields into it, writes it back through daKASPST, then calls L_ANZ to redisplay and patches the
' grid row's BEZ cell. Both methods share daKASPST and dtKASPST, and each query replaces dtKASPST
' with a fresh table. Errors are reported through GL.Fehlermeldung and not rethrown.
Imports CYLARIA.ENTW.Allgemein
Imports CYLARIA.ENTW
Imports CYLARIA.ENTW.iBS
Imports iBSWindowsControls2.iBSStandardSammler2
Imports GL.Prozeduren
Imports GL.GLModule
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid

Partial Class KASST007
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The record is queried again for the current H_NUMMER, so daKASPST's SelectCommand and
    ''' dtKASPST refer to that status when Update runs in the second block.
    ''' </summary>
    Public Sub L_SPEICHERN()
        Dim cmdSPEICH As New OdbcCommand
        cmdSPEICH.Parameters.Clear()
        Try
            cmdSPEICH.Connection = cnnPGMKAIBS
            cmdSPEICH.CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? AND STATUS = ?"
            cmdSPEICH.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.ST_FIRMA
            cmdSPEICH.Parameters.Add("STATUS", Odbc.OdbcType.Char).Value = H_NUMMER.Value
            cmdSPEICH.CommandType = CommandType.Text
            daKASPST.SelectCommand = cmdSPEICH
            dtKASPST = New DataTable
            dtKASPST.Clear()
            daKASPST.Fill(dtKASPST)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim err As New GL.Fehlermeldung(st, ex, False, "")
        Finally
            cmdSPEICH.Dispose()
        End Try

        Try
            ' If the query found no row, Rows(0) throws here. The catch reports it, and Exit Sub
            ' skips the reload and the grid update.
            dtKASPST.Rows(0)("BEZEICHNUNG") = iBSStr(BEZEICHNUNG.Value).Trim
            dtKASPST.Rows(0)("KOMMENTAR") = iBSStr(KOMMENTAR.Value).Trim
            ' Only the first checked box in the order A, K, E, J, P, G, S, O is stored. If none is
            ' checked, KATEGORIE keeps the value just loaded from the database.
            If CB_A.Checked = True Then
                dtKASPST.Rows(0)("KATEGORIE") = "A"
            ElseIf CB_K.Checked = True Then
                dtKASPST.Rows(0)("KATEGORIE") = "K"
            ElseIf CB_E.Checked = True Then
                dtKASPST.Rows(0)("KATEGORIE") = "E"
            ElseIf CB_J.Checked = True Then
                dtKASPST.Rows(0)("KATEGORIE") = "J"
            ElseIf CB_P.Checked = True Then
                dtKASPST.Rows(0)("KATEGORIE") = "P"
            ElseIf CB_G.Checked = True Then
                dtKASPST.Rows(0)("KATEGORIE") = "G"
            ElseIf CB_S.Checked = True Then
                dtKASPST.Rows(0)("KATEGORIE") = "S"
            ElseIf CB_O.Checked = True Then
                dtKASPST.Rows(0)("KATEGORIE") = "O"
            End If
            ' Flags are stored as the text "T" or "F", the same values L_ANZ tests when it reads
            ' them back.
            If CB_LOESCHEN.Checked = True Then
                dtKASPST.Rows(0)("LOESCHEN") = "T"
            Else
                dtKASPST.Rows(0)("LOESCHEN") = "F"
            End If
            If CB_ARCHIV.Checked = True Then
                dtKASPST.Rows(0)("ARCHIV") = "T"
            Else
                dtKASPST.Rows(0)("ARCHIV") = "F"
            End If
            Call daKASPST.Update(dtKASPST)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim err As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try
        ' Reloading puts the saved, trimmed values on the form and sets H_NUMMER to the trimmed
        ' STATUS, which the untrimmed comparison below relies on.
        L_ANZ()
        ' Only the first grid row whose trimmed SNR equals the status gets its BEZ cell set, so
        ' the list shows the new description without a grid reload. A failure setting the cell is
        ' ignored.
        For Each rowSNR As UltraGridRow In STANZ.Rows
            If iBSStr(rowSNR.Cells("SNR").Value).Trim = H_NUMMER.Value Then
                Try
                    rowSNR.Cells("BEZ").Value = iBSStr(BEZEICHNUNG.Value).Trim
                Catch ex As Exception
                End Try
                Exit For
            End If
        Next
        H_NUMMER.Focus()
    End Sub
    ''' <summary>
    ''' Shows the KASPST record for H_NUMMER. When the query returns no row, L_ANL_NEU is called,
    ''' and the code after the Try still reads Rows(0) of dtKASPST.
    ''' </summary>
    Public Sub L_ANZ()
        Dim cmdANL As New OdbcCommand
        Try
            cmdANL.Connection = cnnPGMKAIBS
            cmdANL.CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? AND STATUS = ?"
            cmdANL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.ST_FIRMA
            cmdANL.Parameters.Add("STATUS", Odbc.OdbcType.Char).Value = H_NUMMER.Value
            cmdANL.CommandType = CommandType.Text
            daKASPST.SelectCommand = cmdANL
            dtKASPST = New DataTable
            daKASPST.Fill(dtKASPST)
            If dtKASPST.Rows.Count = 0 Then
                L_ANL_NEU()
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim err As New GL.Fehlermeldung(st, ex, False, "")
            ' On a query error the method returns before any control is changed, so the form keeps
            ' its previous content.
            Exit Sub
        Finally
            cmdANL.Dispose()
        End Try
        H_NUMMER.Appearance.ForeColor = BAR_Global.FARBE_WIF_V
        H_NUMMER.Appearance.BackColor = BAR_Global.FARBE_WIF_H
        H_NUMMER.Value = iBSStr(dtKASPST.Rows(0)("STATUS")).Trim
        ' letzte_st holds the status last displayed, taken after trimming.
        letzte_st = H_NUMMER.Value
        BEZEICHNUNG.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        BEZEICHNUNG.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        BEZEICHNUNG.Value = iBSStr(dtKASPST.Rows(0)("BEZEICHNUNG")).Trim
        ' All eight boxes are cleared first, so a stored category outside A, K, E, J, P, G, S, O
        ' leaves every box unchecked.
        CB_A.Checked = False
        CB_K.Checked = False
        CB_E.Checked = False
        CB_J.Checked = False
        CB_P.Checked = False
        CB_G.Checked = False
        CB_S.Checked = False
        CB_O.Checked = False
        If iBSStr(dtKASPST.Rows(0)("KATEGORIE")).Trim = "A" Then
            CB_A.Checked = True
        ElseIf iBSStr(dtKASPST.Rows(0)("KATEGORIE")).Trim = "K" Then
            CB_K.Checked = True
        ElseIf iBSStr(dtKASPST.Rows(0)("KATEGORIE")).Trim = "E" Then
            CB_E.Checked = True
        ElseIf iBSStr(dtKASPST.Rows(0)("KATEGORIE")).Trim = "J" Then
            CB_J.Checked = True
        ElseIf iBSStr(dtKASPST.Rows(0)("KATEGORIE")).Trim = "P" Then
            CB_P.Checked = True
        ElseIf iBSStr(dtKASPST.Rows(0)("KATEGORIE")).Trim = "G" Then
            CB_G.Checked = True
        ElseIf iBSStr(dtKASPST.Rows(0)("KATEGORIE")).Trim = "S" Then
            CB_S.Checked = True
        ElseIf iBSStr(dtKASPST.Rows(0)("KATEGORIE")).Trim = "O" Then
            CB_O.Checked = True
        End If
        ' Any LOESCHEN value other than "T", including an empty one, shows as unchecked. ARCHIV
        ' below follows the same rule.
        If iBSStr(dtKASPST.Rows(0)("LOESCHEN")).Trim = "T" Then
            CB_LOESCHEN.Checked = True
        Else
            CB_LOESCHEN.Checked = False
        End If
        If iBSStr(dtKASPST.Rows(0)("ARCHIV")).Trim = "T" Then
            CB_ARCHIV.Checked = True
        Else
            CB_ARCHIV.Checked = False
        End If
        KOMMENTAR.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        KOMMENTAR.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        KOMMENTAR.Value = iBSStr(dtKASPST.Rows(0)("KOMMENTAR")).Trim

        ' Each grid row is visited: rows whose trimmed SNR matches are activated and selected, and
        ' all others are cleared. This way only the displayed status stays highlighted.
        For Each rowSNR As UltraGridRow In STANZ.Rows
            If iBSStr(rowSNR.Cells("SNR").Value).Trim = iBSStr(H_NUMMER.Value).Trim Then
                rowSNR.Activated = True
                rowSNR.Selected = True
            Else
                rowSNR.Activated = False
                rowSNR.Selected = False
            End If
        Next
        L_ANZ_PR()
        ' With search text present and search active, focus returns to the search field with the
        ' caret at the end so typing can continue. On the edit level (L_SCHALTEN) the field being
        ' entered keeps the focus.
        If SUEIN.Value <> "" And BAR_Global.SUEIN_AKTIV Then
            SUEIN.Focus()
            SUEIN.SelectionStart = SUEIN.TextLength
        ElseIf ebene = 1 Then
            H_NUMMER.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Counts KABPRO rows for the shown status under BAR_Global.PR_FIRMA, which is a separate firm
    ''' setting from the ST_FIRMA used for KASPST. The result is kept in projekte_mit_status.
    ''' </summary>
    Private Sub L_ANZ_PR()
        Dim cmdANZP As New OdbcCommand
        cmdANZP.Parameters.Clear()
        Try
            cmdANZP.Connection = cnnPGMKAIBS
            cmdANZP.CommandText = "SELECT COUNT(NUMMER) FROM KABPRO WHERE FIRMA = ? AND STATUS = ?"
            cmdANZP.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdANZP.Parameters.Add("STATUS", Odbc.OdbcType.Char).Value = iBSStr(H_NUMMER.Value).Trim
            cmdANZP.CommandType = CommandType.Text
            projekte_mit_status = iBSInt(cmdANZP.ExecuteScalar)
            ' For example, a count of 3 gives the label "[3 Projekte haben diesen Status.]". On an
            ' error the label keeps its old text.
            ANZ_PR.Text = "[" & projekte_mit_status & " Projekte haben diesen Status.]"
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim err As New GL.Fehlermeldung(st, ex, False, "")
        Finally
            cmdANZP.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The info button only delegates to L_PRO_PR.
    ''' </summary>
    Private Sub B_INFO_Click(sender As Object, e As EventArgs) Handles B_INFO.Click
        L_PRO_PR()
    End Sub
End Class
