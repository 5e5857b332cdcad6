' Copies a company's template position types and cost types into the current project, and shows a
' project's stored settings on the form. L_ANL_PANEU and L_ANL_KANEU read the template tables for
' PA_FIRMA or KA_FIRMA through cnnPGMKAIBS. They build one new row per template row, stamped with
' PR_FIRMA and PROJEKT_AKT, and save each row at once through its data adapter. L_ANZ_PRZ reads
' the project row from KABPRZ, creating one with defaults when none exists, and turns the flags
' and texts in its DATEN field into menu checks and text boxes. It then looks up the project's
' file folder under BAUAKTE. The two button handlers set AnfangOderEnde only for the length of
' their L_AUFRUF call.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System.Data.Odbc
Imports GL
Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Builds the project's position types from the template table KASPOA of company PA_FIRMA, one
    ''' dtKABPOA row per template row in ascending NUMMER order. Every copied column goes through
    ''' iBSStr and Trim, so it arrives as trimmed text. dtKABPOA and daKABPOA must already exist,
    ''' and new rows are appended to whatever dtKABPOA already holds.
    ''' </summary>
    Private Sub L_ANL_PANEU()
        iBS_SetStatusText("Anlegen der Positionsarten...")
        Refresh()
        Dim PA As Integer
        Dim odbcCMD As New OdbcCommand
        odbcCMD.Parameters.Clear()
        Try
            Dim NeueZeile As DataRow
            odbcCMD.Connection = cnnPGMKAIBS
            odbcCMD.CommandText = "SELECT * FROM KASPOA WHERE FIRMA = ? ORDER BY NUMMER ASC"
            odbcCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PA_FIRMA
            odbcCMD.CommandType = CommandType.Text
            daKASPOA.SelectCommand = odbcCMD
            dtKASPOA = New DataTable
            dtKASPOA.Clear()
            daKASPOA.Fill(dtKASPOA)
            ' With no template rows nothing is written; Exit Sub still runs the Finally block, so
            ' the command is disposed.
            If dtKASPOA.Rows.Count = 0 Then Exit Sub
            For PA = 0 To dtKASPOA.Rows.Count - 1
                NeueZeile = dtKABPOA.NewRow
                ' The copy is keyed to PR_FIRMA and PROJEKT_AKT, which need not match the template
                ' company PA_FIRMA.
                NeueZeile("FIRMA") = PR_FIRMA
                NeueZeile("PROJEKT") = PROJEKT_AKT

                NeueZeile("NUMMER") = iBSStr(dtKASPOA.Rows(PA)("NUMMER")).Trim
                NeueZeile("BEZEICHNUNG") = iBSStr(dtKASPOA.Rows(PA)("BEZEICHNUNG")).Trim
                NeueZeile("KURZ") = iBSStr(dtKASPOA.Rows(PA)("KURZ")).Trim
                NeueZeile("DRUCKBEZ") = iBSStr(dtKASPOA.Rows(PA)("DRUCKBEZ")).Trim
                NeueZeile("DRBEZ_MAS") = iBSStr(dtKASPOA.Rows(PA)("DRBEZ_MAS")).Trim
                NeueZeile("DRNEP") = iBSStr(dtKASPOA.Rows(PA)("DRNEP")).Trim
                NeueZeile("DRNEP") = iBSStr(dtKASPOA.Rows(PA)("DRNEP")).Trim
                NeueZeile("NEP") = iBSStr(dtKASPOA.Rows(PA)("NEP")).Trim

                NeueZeile("NACHTRAG") = iBSStr(dtKASPOA.Rows(PA)("NACHTRAG")).Trim
                NeueZeile("ENTFAELLT") = iBSStr(dtKASPOA.Rows(PA)("ENTFAELLT")).Trim
                NeueZeile("ZULAGE") = iBSStr(dtKASPOA.Rows(PA)("ZULAGE")).Trim
                NeueZeile("STAFFEL") = iBSStr(dtKASPOA.Rows(PA)("STAFFEL")).Trim
                NeueZeile("FIKTIV") = iBSStr(dtKASPOA.Rows(PA)("FIKTIV")).Trim
                NeueZeile("NICHT_UM") = iBSStr(dtKASPOA.Rows(PA)("NICHT_UM")).Trim

                NeueZeile("NEP_UM") = iBSStr(dtKASPOA.Rows(PA)("NEP_UM")).Trim
                NeueZeile("VORUMLAGE") = iBSStr(dtKASPOA.Rows(PA)("VORUMLAGE")).Trim
                NeueZeile("NURTEXT") = iBSStr(dtKASPOA.Rows(PA)("NURTEXT")).Trim

                NeueZeile("PAUSCHAL") = iBSStr(dtKASPOA.Rows(PA)("PAUSCHAL")).Trim
                NeueZeile("REGIE") = iBSStr(dtKASPOA.Rows(PA)("REGIE")).Trim
                NeueZeile("GAEB") = iBSStr(dtKASPOA.Rows(PA)("GAEB")).Trim
                NeueZeile("ASTRA") = iBSStr(dtKASPOA.Rows(PA)("ASTRA")).Trim

                NeueZeile("KOMMENTAR") = iBSStr(dtKASPOA.Rows(PA)("KOMMENTAR")).Trim


                dtKABPOA.Rows.Add(NeueZeile)
                Try
                    ' Each row is saved as soon as it is added. A failure is ignored: the failed
                    ' row is taken back out of dtKABPOA and the loop goes on.
                    daKABPOA.Update(dtKABPOA)
                Catch ex As Exception
                    NeueZeile.RejectChanges()
                End Try
            Next
        Catch ex As Exception
            ' Any failure outside the per-row save, such as the template query or a missing
            ' column, ends the copy and is reported through Fehlermeldung. Rows saved before that
            ' point stay in the database.
            Dim st As New StackTrace()
            Dim ErrText As String = ""
            Dim ER As New Fehlermeldung(st, ex, False, ErrText)
        Finally
            If Not odbcCMD Is Nothing Then odbcCMD.Dispose()
        End Try


    End Sub

    ''' <summary>
    ''' Builds the project's cost types in two phases: first KASKOA rows into dtKABKOA, then KASKOE
    ''' rows into dtKABKOE. Both phases read company KA_FIRMA and stamp rows with PR_FIRMA,
    ''' PROJEKT_AKT and GRUPPE "A". Numeric columns are converted with iBSDec or iBSInt, and text
    ''' columns with iBSStr and Trim. Each row is saved by its adapter right after it is added.
    ''' </summary>
    Private Sub L_ANL_KANEU()

        Dim odbcCMD As New OdbcCommand
        Dim odbcCMDP As OdbcCommand
        odbcCMD.Parameters.Clear()
        Dim KA As Integer
        Try
            Dim NeueZeile As DataRow
            odbcCMD.Connection = cnnPGMKAIBS
            odbcCMD.CommandText = "SELECT * FROM KASKOA WHERE FIRMA = ? ORDER BY NUMMER ASC"
            odbcCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = KA_FIRMA
            odbcCMD.CommandType = CommandType.Text
            daKASKOA.SelectCommand = odbcCMD
            dtKASKOA = New DataTable
            dtKASKOA.Clear()
            daKASKOA.Fill(dtKASKOA)
            ' No KASKOA rows ends the whole method here, so the KASKOE phase is skipped as well.
            If dtKASKOA.Rows.Count = 0 Then Exit Sub
            For KA = 0 To dtKASKOA.Rows.Count - 1
                NeueZeile = dtKABKOA.NewRow
                NeueZeile("FIRMA") = PR_FIRMA
                NeueZeile("PROJEKT") = PROJEKT_AKT
                ' Every copied cost type goes into group "A"; no group is read from the template.
                NeueZeile("GRUPPE") = "A"
                NeueZeile("NUMMER") = iBSStr(dtKASKOA.Rows(KA)("NUMMER")).Trim
                NeueZeile("BEZ") = iBSStr(dtKASKOA.Rows(KA)("BEZ")).Trim
                NeueZeile("KBEZ") = iBSStr(dtKASKOA.Rows(KA)("KBEZ")).Trim
                NeueZeile("BEZ") = iBSStr(dtKASKOA.Rows(KA)("BEZ")).Trim
                NeueZeile("ART") = iBSStr(dtKASKOA.Rows(KA)("ART")).Trim
                NeueZeile("KAART") = iBSStr(dtKASKOA.Rows(KA)("KAART")).Trim
                NeueZeile("ME") = iBSStr(dtKASKOA.Rows(KA)("ME")).Trim
                NeueZeile("MIT_LEI") = iBSStr(dtKASKOA.Rows(KA)("MIT_LEI")).Trim
                NeueZeile("MIT_FAK") = iBSStr(dtKASKOA.Rows(KA)("MIT_FAK")).Trim
                NeueZeile("ML") = iBSDec(dtKASKOA.Rows(KA)("ML"))
                NeueZeile("ZFAK") = iBSDec(dtKASKOA.Rows(KA)("ZFAK"))
                NeueZeile("BGK") = iBSDec(dtKASKOA.Rows(KA)("BGK"))
                NeueZeile("AGK") = iBSDec(dtKASKOA.Rows(KA)("AGK"))
                NeueZeile("WUG") = iBSDec(dtKASKOA.Rows(KA)("WUG"))
                NeueZeile("KFAK") = iBSDec(dtKASKOA.Rows(KA)("KFAK"))
                NeueZeile("BFAK") = iBSDec(dtKASKOA.Rows(KA)("BFAK"))
                NeueZeile("BFAK_K") = iBSDec(dtKASKOA.Rows(KA)("BFAK_K"))

                NeueZeile("KA_SUM") = iBSStr(dtKASKOA.Rows(KA)("KA_SUM")).Trim
                NeueZeile("BEBU_SACH") = iBSInt(dtKASKOA.Rows(KA)("BEBU_SACH"))
                NeueZeile("BEBU_ZEILE") = iBSInt(dtKASKOA.Rows(KA)("BEBU_ZEILE"))
                NeueZeile("UMLAGE") = iBSInt(dtKASKOA.Rows(KA)("UMLAGE"))
                NeueZeile("BAS") = iBSStr(dtKASKOA.Rows(KA)("BAS")).Trim
                NeueZeile("EPAUF") = iBSStr(dtKASKOA.Rows(KA)("EPAUF")).Trim
                NeueZeile("AUF_FAK") = iBSDec(dtKASKOA.Rows(KA)("AUF_FAK"))
                NeueZeile("FELD") = iBSInt(dtKASKOA.Rows(KA)("FELD"))
                NeueZeile("FELD_BEZ") = iBSStr(dtKASKOA.Rows(KA)("FELD_BEZ")).Trim
                NeueZeile("P01") = iBSStr(dtKASKOA.Rows(KA)("P01")).Trim
                NeueZeile("P02") = iBSStr(dtKASKOA.Rows(KA)("P02")).Trim
                NeueZeile("P03") = iBSStr(dtKASKOA.Rows(KA)("P03")).Trim
                NeueZeile("P04") = iBSStr(dtKASKOA.Rows(KA)("P04")).Trim
                NeueZeile("P05") = iBSStr(dtKASKOA.Rows(KA)("P05")).Trim
                NeueZeile("KOM") = iBSStr(dtKASKOA.Rows(KA)("KOM")).Trim
                ' The change columns are not taken from the template: each new row starts with
                ' Date.MinValue and empty user and change text.
                NeueZeile("AEN_DAT") = Date.MinValue
                NeueZeile("AEN_USER") = ""
                NeueZeile("AEN_WAS") = ""

                dtKABKOA.Rows.Add(NeueZeile)
                Try
                    daKABKOA.Update(dtKABKOA)
                Catch ex As Exception
                    ' A failed save is ignored: the failed row is taken back out of dtKABKOA
                    ' and the loop goes on with the next cost type.
                    NeueZeile.RejectChanges()
                End Try
            Next
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ErrText As String = ""
            Dim ER As New Fehlermeldung(st, ex, False, ErrText)
            ' An error in the first phase also ends the method, so KASKOE is only copied after
            ' KASKOA went through.
            Exit Sub
        Finally
            If Not odbcCMD Is Nothing Then odbcCMD.Dispose()
        End Try


        ' The second phase uses its own command, because odbcCMD has been disposed by the Finally
        ' above.
        odbcCMDP = New OdbcCommand
        odbcCMDP.Parameters.Clear()
        Try
            Dim NeueZeile As DataRow
            odbcCMDP.Connection = cnnPGMKAIBS
            odbcCMDP.CommandText = "SELECT * FROM KASKOE WHERE FIRMA = ? ORDER BY NUMMER ASC"
            odbcCMDP.Parameters.Add("FIRMA", OdbcType.Int).Value = KA_FIRMA
            odbcCMDP.CommandType = CommandType.Text
            daKASKOE.SelectCommand = odbcCMDP
            dtKASKOE = New DataTable
            dtKASKOE.Clear()
            daKASKOE.Fill(dtKASKOE)
            ' An empty KASKOE leaves the project without KABKOE rows; the Finally still disposes
            ' odbcCMDP.
            If dtKASKOE.Rows.Count = 0 Then Exit Sub
            For KA = 0 To dtKASKOE.Rows.Count - 1
                NeueZeile = dtKABKOE.NewRow
                NeueZeile("FIRMA") = PR_FIRMA
                NeueZeile("PROJEKT") = PROJEKT_AKT
                NeueZeile("GRUPPE") = "A"
                NeueZeile("NUMMER") = iBSStr(dtKASKOE.Rows(KA)("NUMMER")).Trim

                NeueZeile("BEBU_ZUF") = iBSInt(dtKASKOE.Rows(KA)("BEBU_ZUF"))
                NeueZeile("BEBU_BGK") = iBSInt(dtKASKOE.Rows(KA)("BEBU_BGK"))
                NeueZeile("BEBU_AGK") = iBSInt(dtKASKOE.Rows(KA)("BEBU_AGK"))
                NeueZeile("BEBU_WUG") = iBSInt(dtKASKOE.Rows(KA)("BEBU_WUG"))

                NeueZeile("KOMMENTAR") = iBSStr(dtKASKOE.Rows(KA)("KOMMENTAR")).Trim

                dtKABKOE.Rows.Add(NeueZeile)
                ' As with KABKOA, a failed save only takes that row back out with RejectChanges,
                ' and the loop moves on to the next template row.
                Try
                    daKABKOE.Update(dtKABKOE)
                Catch ex As Exception
                    NeueZeile.RejectChanges()
                End Try
            Next
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ErrText As String = ""
            Dim ER As New Fehlermeldung(st, ex, False, ErrText)
        Finally
            If Not odbcCMDP Is Nothing Then odbcCMDP.Dispose()
        End Try

    End Sub



    ''' <summary>
    ''' Shows the stored settings of the project in H_NUMMER. The KABPRZ row for PR_FIRMA and that
    ''' project keeps its settings as named items in the text field DATEN, read with GetItemID and
    ''' written with PutItemID. Afterwards the project's file folder is looked up when BAUAKTE is
    ''' set.
    ''' </summary>
    Public Sub L_ANZ_PRZ()
        Dim odbcCMD As New OdbcCommand
        odbcCMD.Parameters.Clear()
        Try
            odbcCMD.Connection = cnnPGMKAIBS
            odbcCMD.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            odbcCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            ' PROJEKT is bound as Char from H_NUMMER.Value, while the copy methods write
            ' PROJEKT_AKT.
            odbcCMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = H_NUMMER.Value
            odbcCMD.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = odbcCMD
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)
            Dim DATEN As String = ""
            ' When the fill reports no rows, a first KABPRZ row is created and saved with NK2_RUND
            ' and BGLA set to "F", so later reads find a row for the project.
            If daKABPRZ.Fill(dtKABPRZ) = 0 Then
                Dim NeueZeile As DataRow
                NeueZeile = dtKABPRZ.NewRow
                PutItemID(DATEN, "NK2_RUND", "F")
                PutItemID(DATEN, "BGLA", "F")
                NeueZeile("DATEN") = DATEN
                NeueZeile("FIRMA") = PR_FIRMA
                NeueZeile("PROJEKT") = H_NUMMER.Value
                dtKABPRZ.Rows.Add(NeueZeile)
                daKABPRZ.Update(dtKABPRZ)
            Else
                DATEN = dtKABPRZ.Rows(0)("DATEN")     '26.04.2014
            End If

            ' A flag counts as set only when its item reads "T". Any other value, including a
            ' missing item, clears the menu check.
            If iBSStr(GetItemID(DATEN, "NK2_RUND")) = "T" Then tsm_NK2_RUND.Checked = True Else tsm_NK2_RUND.Checked = False

            If iBSStr(GetItemID(DATEN, "BGLA")) = "T" Then tsm_BGLA.Checked = True Else tsm_BGLA.Checked = False


            If iBSStr(GetItemID(DATEN, "REB2009")) = "T" Then tsm_REB2009.Checked = True Else tsm_REB2009.Checked = False
            ' The display colours are set first, and the WIF menu check then replaces the
            ' background with WIFFarbe, so the order of these lines decides which colour wins.
            AD_TEXT4.Appearance.ForeColor = FARBE_ANZ_V
            AD_TEXT4.Appearance.BackColor = FARBE_ANZ_H
            AD_TEXT4.Value = iBSStr(GetItemID(DATEN, "AD_TEXT4"))
            If tsm_WIF_TE4.Checked = True Then
                AD_TEXT4.Appearance.BackColor = WIFFarbe
            End If
            ' The AUS menu check hides both the text box and its label; otherwise both are shown
            ' again.
            If tsm_AUS_TE4.Checked = True Then AD_TEXT4.Visible = False : LB_Zusatztext_4.Visible = False Else AD_TEXT4.Visible = True : LB_Zusatztext_4.Visible = True

            AD_TEXT5.Appearance.ForeColor = FARBE_ANZ_V
            AD_TEXT5.Appearance.BackColor = FARBE_ANZ_H
            AD_TEXT5.Value = iBSStr(GetItemID(DATEN, "AD_TEXT5"))
            If tsm_WIF_TE5.Checked = True Then
                AD_TEXT5.Appearance.BackColor = WIFFarbe
            End If
            If tsm_AUS_TE5.Checked = True Then AD_TEXT5.Visible = False : LB_Zusatztext_5.Visible = False Else AD_TEXT5.Visible = True : LB_Zusatztext_5.Visible = True


            If iBSStr(GetItemID(DATEN, "LVM_NOTIZ")) = "T" Then tsm_LVM_NOTIZ.Checked = True Else tsm_LVM_NOTIZ.Checked = False
            If iBSStr(GetItemID(DATEN, "VAM_NOTIZ")) = "T" Then tsm_VAM_NOTIZ.Checked = True Else tsm_VAM_NOTIZ.Checked = False
            If iBSStr(GetItemID(DATEN, "SCHME")) = "T" Then tsm_SCHME.Checked = True Else tsm_SCHME.Checked = False
            ' The stored key here is "tsm_ANL1", with the menu prefix, unlike the other keys.
            If iBSStr(GetItemID(DATEN, "tsm_ANL1")) = "T" Then tsm_ANL1.Checked = True Else tsm_ANL1.Checked = False

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ErrText As String = ""
            Dim ER As New Fehlermeldung(st, ex, False, ErrText)
            ' On a failed read the method ends here, so the Bauakte colours and fields below are
            ' not updated.
            Exit Sub
        Finally
            If Not odbcCMD Is Nothing Then odbcCMD.Dispose()
        End Try

        H_BAUAKTE.Appearance.ForeColor = FARBE_ANZ_V
        H_BAUAKTE.Appearance.BackColor = FARBE_ANZ_H
        If tsm_WIF_BAK.Checked = True Then
            H_BAUAKTE.Appearance.BackColor = WIFFarbe
        End If

        ' Without a Bauakte base path, the list BAANZ is hidden and unbound. Otherwise the KABPRZ
        ' row is read again, and its BAUAKTE item names a subfolder under BAUAKTE.
        If BAUAKTE = "" Then
            BAANZ.Hide()
            BAANZ.DataSource = Nothing
        Else
            odbcCMD.Parameters.Clear()
            Try
                odbcCMD.Connection = cnnPGMKAIBS
                odbcCMD.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
                odbcCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                odbcCMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = H_NUMMER.Value
                odbcCMD.CommandType = CommandType.Text
                daKABPRZ.SelectCommand = odbcCMD
                dtKABPRZ = New DataTable
                daKABPRZ.Fill(dtKABPRZ)

                ' H_BAUAKTE is enabled here only when no row or folder name is stored, or when the
                ' folder does not exist. With an existing folder, its enabled state is left as it
                ' was.
                If dtKABPRZ.Rows.Count = 0 Then
                    H_BAUAKTE.Value = ""
                    H_BAUAKTE.Enabled = True
                Else
                    H_BAUAKTE.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0)("DATEN"), "BAUAKTE"))


                    If H_BAUAKTE.Value = "" Then
                        H_BAUAKTE.Enabled = True
                    Else
                        ' Vorh_Flag starts True and is cleared only when the folder is missing.
                        Dim Vorh_Flag As Boolean = True
                        Dim DateiAnz As Integer = 0
                        ' Example: BAUAKTE "X" and a stored name "P100" give K_PFAD "X\P100".
                        Dim K_PFAD As String = BAUAKTE & "\" & H_BAUAKTE.Value

                        If IO.Directory.Exists(K_PFAD) Then
                            Dim files() As String
                            files = System.IO.Directory.GetFiles(K_PFAD)
                            DateiAnz = files.Length
                        Else
                            H_BAUAKTE.Enabled = True
                            Vorh_Flag = False
                        End If
                        ' L_HOLE_BA gets the folder path together with whether Directory.Exists
                        ' found that folder.
                        L_HOLE_BA(K_PFAD, Vorh_Flag)

                    End If
                End If
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim ErrText As String = ""
                Dim ER As New Fehlermeldung(st, ex, False, ErrText)
                Exit Sub
            Finally
                If Not odbcCMD Is Nothing Then odbcCMD.Dispose()
            End Try

        End If

    End Sub

    ''' <summary>
    ''' With tsm_RTF checked, RTF_AKTIV is switched on before the call; nothing here switches it off
    ''' again.
    ''' </summary>
    Private Sub A250U_Click(sender As Object, e As EventArgs) Handles A250U.Click
        If tsm_RTF.Checked = True And Not RTF_AKTIV = True Then RTF_AKTIV = True
        ' AnfangOderEnde holds "A" only while L_AUFRUF("KABAT111") runs and is reset to ""
        ' afterwards. Code that reads it during the call sees "A", and later reads see an empty
        ' value.
        AnfangOderEnde = "A"
        L_AUFRUF("KABAT111")
        AnfangOderEnde = "" ' 15.07.2010

    End Sub

    ''' <summary>
    ''' Works like A250U_Click, but passes "E" through AnfangOderEnde for the duration of the same
    ''' L_AUFRUF("KABAT111") call.
    ''' </summary>
    Private Sub E250U_Click(sender As Object, e As EventArgs) Handles E250U.Click
        If tsm_RTF.Checked = True And Not RTF_AKTIV = True Then RTF_AKTIV = True '12.12.2008
        AnfangOderEnde = "E"
        L_AUFRUF("KABAT111")
        AnfangOderEnde = ""

    End Sub


End Class
