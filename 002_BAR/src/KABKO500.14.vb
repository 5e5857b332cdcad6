' Event handlers for menus, address lookup, window size and hover styling on this form. Option
' menu items reopen their drop-downs after a click, so the user can keep choosing without
' reopening the menu. The LINR button gets an address ident from one of two dialogs, then calls
' L_LESE_AD to load that row into dtGLADRES. DollarStatus is shared state: PASUCH hands back its
' result through it, and L_LESE_AD resets it to signal found (0) or not found (-1), so the caller
' must read it right after each step.
Imports GL

Partial Class KABKO500
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Überschriften-Menü"

    ''' <summary>
    ''' Only when the item was already checked on entry are tsm_08 to tsm_11 cleared. On the first
    ''' click it is checked, the menus reopen and the others stay as they were.
    ''' </summary>
    Private Sub tsm_12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_12.Click
        '
        If tsm_12.Checked = True Then
        Else
            tsm_12.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            '
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        '
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_OPTIONEN.ShowDropDown()
        '
        tsm_GRAD.ShowDropDown()
        '
    End Sub

    Private Sub BX_LINR_Click(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) Handles BX_LINR.Click
        ' Delegates to B_LINR, so both controls share one lookup path.
        B_LINR.PerformClick()
    End Sub
    '
    Private Sub B_LINR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_LINR.Click
        '
        Dim GLAdresse As Int32 = 0
        '
        If (VerboteneVarianten.IndexOf("002") >= 0) Then
            ' When VerboteneVarianten contains "002", the PASUCH dialog is used instead of
            ' GLADRESSEN, and its result is read from DollarStatus afterwards.
            Cursor.Current = Cursors.WaitCursor
            Dim objPasuch As New PASUCH
            objPasuch.ShowInTaskbar = False
            Try
                ' The form stays disabled while the dialog is open. Finally re-enables it even
                ' when an error ends the method early.
                Me.Enabled = False
                objPasuch.ShowDialog()
                objPasuch.Dispose()
            Catch ex As Exception
                Dim objError As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                ' On error the method leaves before LINR and LINR_A are touched.
                Exit Sub
            Finally
                Me.Enabled = True
            End Try
            ' DollarStatus is reset after its value is taken, so L_LESE_AD starts from 0.
            GLAdresse = DollarStatus
            DollarStatus = 0
        Else
            Cursor.Current = Cursors.WaitCursor
            Dim objGLADR As GLADRESSEN = Nothing
            Try
                objGLADR = New GLADRESSEN()
                objGLADR.EinMitRueckgabe = True
                objGLADR.EinReiter = ""
                ' Only OK yields an ident. On cancel GLAdresse stays 0 and still goes through LINR
                ' and L_LESE_AD.
                If objGLADR.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' The first column of the returned row is taken as the ident.
                    GLAdresse = GL.GLModule.iBSInt(objGLADR.RueckdrGLADRES.ItemArray.GetValue(0))
                End If
            Catch ex As Exception
                Dim objError As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            Finally
                If objGLADR IsNot Nothing Then
                    objGLADR.Close()
                    objGLADR.Dispose()
                End If
            End Try
        End If
        LINR.Value = GLAdresse
        '
        Call L_LESE_AD(GL.GLModule.iBSInt(GLAdresse))
        'DollarStatus wird bei L_LESE_AD Neu ausgewertet!
        If DollarStatus = 0 Then
            ' Rows(0) is read only when L_LESE_AD found a row. On -1 the table is empty and
            ' Rows(0) would throw.
            LINR_A.Value = GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim
        Else
            LINR_A.Value = ""
        End If

    End Sub

    ''' <summary>
    ''' Loads the GLADRES row for _ident into a fresh dtGLADRES. DollarStatus ends as 0 when a row
    ''' exists, and -1 when none exists or the query fails.
    ''' </summary>
    Private Sub L_LESE_AD(ByVal _ident As Int32)

        DollarStatus = 0
        Dim cmdGLADRES As New Odbc.OdbcCommand

        Try
            With cmdGLADRES
                '
                .Parameters.Clear()
                .Connection = cnnPGMDBIBS
                .CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
                ' ODBC binds parameters by position, so this value fills the single "?"
                ' placeholder.
                .Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = _ident
                .CommandType = CommandType.Text
                '
                daGLADRES.SelectCommand = cmdGLADRES
                ' A new table on each call keeps rows from earlier lookups from piling up.
                dtGLADRES = New DataTable
                daGLADRES.Fill(dtGLADRES)
                '
                If dtGLADRES.Rows.Count = 0 Then
                    DollarStatus = -1
                    Exit Sub
                End If
                '
            End With
        Catch ex As Exception
            Dim objError As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            DollarStatus = -1
            Exit Sub
        Finally
            ' Runs on every exit path, including the Exit Sub for an empty result.
            If cmdGLADRES IsNot Nothing Then cmdGLADRES.Dispose()
        End Try
        '
    End Sub
#End Region

#Region "Ausgabesteuerung"

    ''' <summary>
    ''' The export-type choice reopens both drop-downs so the menu stays visible.
    ''' </summary>
    Private Sub tsm_EXART_EXCEL_Click(ByVal sender As Object,
                            ByVal e As System.EventArgs) Handles tsm_EXART_EXCEL.Click
        '
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
        '
    End Sub

    Private Sub tsm_EXART_PDF_Click(ByVal sender As Object,
                            ByVal e As System.EventArgs) Handles tsm_EXART_PDF.Click
        '
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()

    End Sub

#End Region

#Region "Ausrichtung-Menü"
    ''' <summary>
    ''' Reopens the Options and export-type drop-downs after the click.
    ''' </summary>
    Private Sub tsm_QUER_Click(ByVal sender As Object,
                            ByVal e As System.EventArgs) Handles tsm_QUER.Click
        '
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
        '
    End Sub

    Private Sub tsm_TT_Click(ByVal sender As Object,
                            ByVal e As System.EventArgs) Handles tsm_TT.Click
        '
        tsm_OPTIONEN.ShowDropDown()
        '
    End Sub

#End Region

#Region "Window-Sizes"
    ''' <summary>
    ''' Applies only when the form is shown modally. A minimize is answered with a message through
    ''' ASK, and the window is then set back to Normal.
    ''' </summary>
    Private Sub ME_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        '
        If Me.Modal = False Then Exit Sub
        '
        If Me.WindowState = FormWindowState.Minimized Then
            '
            ASKText = ""
            'ASKText aufbauen
            PutItemID(ASKText, "T0", "Die Maske kann in dieser Umgebung nicht 'minimiert' werden!")
            ' Unused text and button slots are filled with empty strings, leaving "OK" in B0 as
            ' the only button.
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
            PutItemID(ASKText, "BI", "I")
            'ASKText ausgeben
            DollarStatus = 0
            ASK()
            'Auswertung:
            Me.WindowState = FormWindowState.Normal
            '
        End If
        '
    End Sub
#End Region

#Region "Schriften"
    ''' <summary>
    ''' Nothing happens while StartMerker is True. Otherwise L_SCHRIST runs and the Options menu
    ''' reopens.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged
        '
        If StartMerker = True Then Exit Sub
        '
        L_SCHRIST()
        '
        tsm_OPTIONEN.ShowDropDown()
        '
    End Sub

    Private Sub F3_MouseEnter(ByVal sender As System.Object,
                        ByVal e As System.EventArgs) Handles F3.MouseEnter
        '
        F3.ForeColor = FTAbs
        ' A new bold font is made on each enter. The matching leave handler disposes it.
        F3.Font = New System.Drawing.Font(FTAfx, 8, System.Drawing.FontStyle.Bold)
        F3.Focus()
        '
    End Sub

    Private Sub F3_MouseLeave(ByVal sender As System.Object,
                        ByVal e As System.EventArgs) Handles F3.MouseLeave
        '
        F3.ForeColor = FTAbi
        Dim altFont As System.Drawing.Font = F3.Font
        F3.Font = FTAf0
        ' The replaced font is disposed unless it is the shared FTAf0, which must stay usable for
        ' other controls.
        If altFont IsNot Nothing AndAlso altFont IsNot FTAf0 Then altFont.Dispose()
        '
    End Sub

    Private Sub F7_MouseEnter(ByVal sender As System.Object,
                        ByVal e As System.EventArgs) Handles F7.MouseEnter
        '
        F7.ForeColor = FTAbs
        ' Same hover styling as F3: a new bold font that MouseLeave disposes.
        F7.Font = New System.Drawing.Font(FTAfx, 8, System.Drawing.FontStyle.Bold)
        F7.Focus()
        '
    End Sub

    Private Sub F7_MouseLeave(ByVal sender As System.Object,
                        ByVal e As System.EventArgs) Handles F7.MouseLeave
        '
        F7.ForeColor = FTAbi
        Dim altFont As System.Drawing.Font = F7.Font
        F7.Font = FTAf0
        ' Disposes only the hover font, never the shared FTAf0.
        If altFont IsNot Nothing AndAlso altFont IsNot FTAf0 Then altFont.Dispose()
        '
    End Sub

    Private Sub F8_MouseEnter(ByVal sender As System.Object,
                        ByVal e As System.EventArgs) Handles F8.MouseEnter
        '
        F8.ForeColor = FTAbs
        ' Same hover styling as F3 and F7.
        F8.Font = New System.Drawing.Font(FTAfx, 8, System.Drawing.FontStyle.Bold)
        F8.Focus()
        '
    End Sub

    Private Sub F8_MouseLeave(ByVal sender As System.Object,
                        ByVal e As System.EventArgs) Handles F8.MouseLeave
        '
        F8.ForeColor = FTAbi
        Dim altFont As System.Drawing.Font = F8.Font
        F8.Font = FTAf0
        ' Disposes only the hover font, never the shared FTAf0.
        If altFont IsNot Nothing AndAlso altFont IsNot FTAf0 Then altFont.Dispose()
        '
    End Sub
#End Region

End Class
