' Loads the KASTL record for the current company, selected catalog and number, and shows its
' fields in the form's controls. If no record matches, L_ANL_NEU runs first. If the lookup is
' still empty after that, the number falls back to the first TNR that L_HOLE_TL loads, and the
' field display is skipped. After filling the fields it reruns SUCHEN on dvKASTL, selects the
' matching row in the TLANZ grid and calls L_ANZ_EKT.
Imports GL
Partial Friend Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Sub L_ANZ()
        ' An empty number is replaced by 0 so the NUMMER parameter always gets a value.
        If H_NUMMER.Value = "" Then
            H_NUMMER.Value = 0
        End If

        Dim cmdDB As New Odbc.OdbcCommand

        Try

            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KASTL WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.TL_FIRMA
            cmdDB.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KAT.Value
            cmdDB.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value
            cmdDB.CommandType = CommandType.Text

            daKASTL.SelectCommand = cmdDB
            ' dtKASTL is replaced on each call, and every later step reads Rows(0) of this table.
            dtKASTL = New DataTable

            daKASTL.Fill(dtKASTL)

            If dtKASTL.Rows.Count = 0 Then
                ' If L_ANL_NEU leaves DollarStatus negative, the status is reset to 0 and the
                ' method ends; otherwise it goes on, even with an empty table.
                Call L_ANL_NEU("0")
                If DollarStatus < 0 Then
                    DollarStatus = 0
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            Dim ErrTxt As String = ""
            ' Errors are passed to GL.Fehlermeldung, and execution continues after the block.
            Dim objError As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False,
                                                 ErrTxt)
        Finally
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If
        End Try

        H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
        H_NUMMER.Appearance.BackColor = FARBE_WIF_H
        Try
            ' With no row, Rows(0) throws, so the catch uses the first TNR from dtTL, or ends the
            ' method if dtTL is empty.
            H_NUMMER.Value = iBSStr(dtKASTL.Rows(0)("NUMMER")).Trim
        Catch ex As Exception
            Call L_HOLE_TL()
            If dtTL.Rows.Count > 0 Then
                H_NUMMER.Value = iBSStr(dtTL.Rows(0)("TNR")).Trim
            Else
                Exit Sub
            End If
        End Try

        Me.Text = Me_Text & " [Katalog = " & DD_KAT.Value & " · " & DD_KAT.Text & "]"
        ' NummerAlt is set on the fallback path as well.
        NummerAlt = CType(H_NUMMER.Value, String)

        KATALOG_Label.Text = "Katalog: " & DD_KAT.Text

        BEZ.Appearance.ForeColor = FARBE_ANZ_V
        BEZ.Appearance.BackColor = FARBE_ANZ_H
        ' On the fallback path Rows(0) throws again here, so only the title, label and number
        ' change.
        Try
            BEZ.Value = iBSStr(dtKASTL.Rows(0)("BEZ")).Trim
        Catch ex As Exception
            Exit Sub
        End Try


        H_ME.Appearance.ForeColor = FARBE_ANZ_V
        H_ME.Appearance.BackColor = FARBE_ANZ_H
        H_ME.Value = iBSStr(dtKASTL.Rows(0)("ME")).Trim

        RAF.Appearance.ForeColor = FARBE_ANZ_V
        RAF.Appearance.BackColor = FARBE_ANZ_H
        RAF.Value = iBSStr(dtKASTL.Rows(0)("RAF")).Trim

        A_RAF.ForeColor = FARBE_ANZ_V
        A_RAF.Text = iBSDec(dtKASTL.Rows(0)("FAK")).ToString("###,###,##0.0000")
        tlfak = iBSDec(dtKASTL.Rows(0)("FAK"))

        ' Reads the factor back from the formatted text and hides it when it is 1 or 0; a FAK of
        ' 2.5 shows "2.5000".
        If iBSDec(A_RAF.Text) = 1 Or iBSDec(A_RAF.Text) = 0 Then
            A_RAF.Hide()
        Else
            A_RAF.Show()
        End If

        RAL.Appearance.ForeColor = FARBE_ANZ_V
        RAL.Appearance.BackColor = FARBE_ANZ_H
        RAL.Value = iBSStr(dtKASTL.Rows(0)("RAL")).Trim

        A_RAL.ForeColor = FARBE_ANZ_V
        A_RAL.Text = iBSDec(dtKASTL.Rows(0)("LEI")).ToString("###,###,##0.0000")
        tllei = iBSDec(dtKASTL.Rows(0)("LEI"))

        If iBSDec(A_RAL.Text) = 1 Or iBSDec(A_RAL.Text) = 0 Then
            A_RAL.Hide()
        Else
            A_RAL.Show()
        End If

        DD_GRUPPE.Appearance.ForeColor = FARBE_ANZ_V
        DD_GRUPPE.Appearance.BackColor = FARBE_ANZ_H
        DD_GRUPPE.Value = iBSStr(dtKASTL.Rows(0)("GRUPPE")).Trim
        LetzteGruppe = iBSStr(dtKASTL.Rows(0)("GRUPPE")).Trim

        FOLGE.Appearance.ForeColor = FARBE_ANZ_V
        FOLGE.Appearance.BackColor = FARBE_ANZ_H
        FOLGE.Value = iBSStr(dtKASTL.Rows(0)("FOLGE")).Trim

        SUEIN.Value = ""
        SUEIN.Visible = False

        Call SUCHEN(dvKASTL, "", False)

        ' Only rows whose trimmed TNR equals H_NUMMER stay activated and selected, each one
        ' scrolled into view; all other rows are cleared.
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In TLANZ.Rows
            If iBSStr(row.Cells("TNR").Value).Trim = H_NUMMER.Value Then
                row.Activated = True
                row.Selected = True
                TLANZ.ActiveRowScrollRegion.ScrollRowIntoView(TLANZ.ActiveRow)
            Else
                row.Activated = False
                row.Selected = False
            End If
        Next

        Call L_ANZ_EKT()

        H_NUMMER.Focus()

    End Sub

End Class
