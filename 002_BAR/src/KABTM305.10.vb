' Handles two actions and some menu and label behaviour on the part-quantity billing form. The
' conversion action reads the measurement rows (KABMED) of the current firm and project, checks
' every sheet number, and sums ERG per sheet and position. Each sum goes into the NEU column of
' the matching KABKTM record for the selected cost unit, and a record is created first when none
' exists. The delete action removes all KABKTM records of one sheet, taken from the installment
' number. Every user dialog is built in the shared ASKText and DollarStatus state before ASK is
' called, and both actions reload the view through L_HOLE_AR when they finish.
Imports System.Data.Odbc
Imports System.Diagnostics
Imports System.Windows.Forms.Cursor
Imports GL

Partial Public Class KABTM305
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Converts measurement rows into part-quantity records after the user confirms. Sheet numbers
    ''' are validated before anything is written, so a bad sheet leaves the database untouched.
    ''' </summary>
    Private Sub tsm_KONV_Click(sender As Object, e As EventArgs) Handles tsm_KONV.Click

        ' ASKText is rebuilt from empty for every dialog: T0–T5 are text lines, B0–B5 are buttons,
        ' and BI is the icon code. DollarStatus is reset to 0 before ASK, and afterwards a value
        ' above 1 is treated as the user not choosing OK.
        ASKText = ""
        PutItemID(ASKText, "T0", "Sollen die in der Mengenermittlung erfassten Ansätze in die Teilmengenfaktura konvertiert werden?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "Hinweis: Die Mengen werden positionsweise kumulativ (Nach Aufmaßblättern) ermittelt.")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "Voraussetzung: Die Abschlagsnummer entspricht der Blattnummer!")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        If DollarStatus > 1 Then Exit Sub

        Dim cmdCMD As New OdbcCommand
        cmdCMD.Parameters.Clear()

        Try

            cmdCMD.Connection = cnnPGMKAIBS
            ' The ordering by BLATT, then OZ, is required: the grouping loop below only spots a
            ' new group when the key differs from the previous row, so unsorted rows would split
            ' one position into several partial sums.
            cmdCMD.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? ORDER BY BLATT ASC, OZ ASC"
            cmdCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdCMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR

            daKABMED.SelectCommand = cmdCMD
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)

            If dtKABMED.Rows.Count = 0 Then

                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Mengenermittlungsdaten gefunden!")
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
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                ASK()
                Exit Sub

            End If

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If cmdCMD IsNot Nothing Then cmdCMD.Dispose()
        End Try

        ' The wait cursor is set here and is not reset anywhere in this method.
        Cursor.Current = Cursors.WaitCursor

        ' Every row is checked first, so one invalid sheet number stops the whole conversion
        ' before any KABKTM write. A trimmed length above 3, or a numeric value of zero or less,
        ' is rejected.
        For X_Idx As Integer = 0 To dtKABMED.Rows.Count - 1

            If (iBSStr(dtKABMED.Rows(X_Idx)("BLATT")).Trim.Length > 3) Or (iBSInt(dtKABMED.Rows(X_Idx)("BLATT")) <= 0) Then

                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Konvertierung möglich wegen Blattnummer '" & iBSStr(dtKABMED.Rows(X_Idx)("BLATT")).Trim & "'!")
                PutItemID(ASKText, "T1", "Die Blattnummer muß im Bereich '01' bis '999' liegen und darf nicht '0' sein!")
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
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                Exit Sub

            End If

        Next X_Idx

        ' The group key is the sheet number padded to three digits plus the OZ text. The first row
        ' seeds the key, so the loop does not flush an empty group at index 0. Example: BLATT "7"
        ' becomes "007" and "42" becomes "042".
        Dim decMENGE As Decimal = 0.0
        Dim strOLDNR As String = iBSStr(dtKABMED.Rows(0)("BLATT")).Trim
        Select Case strOLDNR.Length
            Case 1
                strOLDNR = "00" & strOLDNR
            Case 2
                strOLDNR = "0" & strOLDNR
        End Select
        Dim strOLDPOS As String = iBSStr(dtKABMED.Rows(0)("OZ"))

        ' The loop runs one step past the last row on purpose. At y_Index = Count the final group
        ' is flushed, and the method then leaves through Exit For before any row is indexed.
        For y_Index As Integer = 0 To dtKABMED.Rows.Count

            ' OrElse keeps the sentinel step from reading a row that does not exist.
            ' Strings.Right("00" & BLATT, 3) gives the same padding as the Select Case blocks for
            ' lengths 1 to 3, so a row of the same sheet never counts as a change.
            If (y_Index = dtKABMED.Rows.Count) OrElse ((Strings.Right("00" & iBSStr(dtKABMED.Rows(y_Index)("BLATT")).Trim, 3) <> strOLDNR) Or (iBSStr(dtKABMED.Rows(y_Index)("OZ")) <> strOLDPOS)) Then

                Dim cmdKTM As New OdbcCommand
                cmdKTM.Parameters.Clear()

                Try

                    cmdKTM.Connection = cnnPGMKAIBS
                    ' Looks up the part-quantity record for the finished group: the same firm and
                    ' project, the padded sheet, the position, and the cost unit chosen in DD_KTR.
                    cmdKTM.CommandText = "SELECT * FROM KABKTM WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ? AND KTR = ? AND OZ = ?"
                    cmdKTM.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    cmdKTM.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    cmdKTM.Parameters.Add("BLATT", OdbcType.Char).Value = strOLDNR
                    cmdKTM.Parameters.Add("KTR", OdbcType.Char).Value = DD_KTR.Value
                    cmdKTM.Parameters.Add("OZ", OdbcType.Char).Value = strOLDPOS
                    cmdKTM.CommandType = CommandType.Text

                    daKABKTM.SelectCommand = cmdKTM
                    dtKABKTM = New DataTable
                    daKABKTM.Fill(dtKABKTM)

                    ' With no existing record, a new row with NEU and BISHER set to 0 is inserted
                    ' and saved at once. This means the NEU assignment below always has a row 0 to
                    ' write to.
                    If dtKABKTM.Rows.Count = 0 Then

                        Dim dtNEWKTM As DataRow
                        dtNEWKTM = dtKABKTM.NewRow()
                        dtNEWKTM("NEU") = 0
                        dtNEWKTM("BISHER") = 0
                        dtNEWKTM("FIRMA") = PR_FIRMA
                        dtNEWKTM("PROJEKT") = PROJEKT_NR
                        dtNEWKTM("BLATT") = strOLDNR
                        dtNEWKTM("OZ") = strOLDPOS
                        dtNEWKTM("KTR") = DD_KTR.Value
                        dtKABKTM.Rows.Add(dtNEWKTM)

                        Try
                            daKABKTM.Update(dtKABKTM)
                        Catch exOLE As Exception
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Fehler beim Erzeugen Teilmengensatz an Blatt '" & strOLDNR & "'/Position '" & strOLDPOS & "'!")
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
                            cmdKTM.Dispose()
                            Exit Sub
                        End Try

                    End If

                    ' Only the first matching row receives the sum. NEU is overwritten, not added
                    ' to, so running the conversion again replaces earlier values rather than
                    ' doubling them.
                    dtKABKTM.Rows(0)("NEU") = decMENGE

                Catch ex As Exception
                    Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
                    cmdKTM.Dispose()
                    Exit Sub
                Finally
                End Try


                Try
                    ' This second Update saves the NEU change. For a newly created row it runs
                    ' after that row's insert has already been saved.
                    daKABKTM.Update(dtKABKTM)
                Catch ex As Exception
                    Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
                    Exit Sub
                Finally
                    If cmdKTM IsNot Nothing Then cmdKTM.Dispose()
                End Try

                ' After the sentinel flush there is no next row to start a group from, so the loop
                ' ends here.
                If y_Index = dtKABMED.Rows.Count Then Exit For

                ' Starts the next group from the current row, padding it the same way as the first
                ' key. The sum is reset, and this row's own ERG is then added below because the
                ' flow falls through.
                strOLDNR = iBSStr(dtKABMED.Rows(y_Index)("BLATT")).Trim
                Select Case strOLDNR.Length
                    Case 1
                        strOLDNR = "00" & strOLDNR
                    Case 2
                        strOLDNR = "0" & strOLDNR
                End Select
                strOLDPOS = iBSStr(dtKABMED.Rows(y_Index)("OZ"))
                decMENGE = 0.0

            End If

            ' Rows flagged "*" or "H" in KZ stay in the grouping but add nothing to the sum.
            ' Example: ERG 2.5 and 1.5 with an empty KZ, plus ERG 4 with "H", gives NEU = 4.0.
            If iBSStr(dtKABMED.Rows(y_Index)("KZ")).Trim = "*" Then Continue For
            If iBSStr(dtKABMED.Rows(y_Index)("KZ")).Trim = "H" Then Continue For
            decMENGE += iBSDec(dtKABMED.Rows(y_Index)("ERG"))

        Next y_Index

        ASKText = ""
        ' The count shown is the number of KABMED rows read, not the number of KABKTM records
        ' written.
        PutItemID(ASKText, "T0", "Es wurden '" & CStr(dtKABMED.Rows.Count) & "' neue Zeilen erzeugt/geändert!")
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
        PutItemID(ASKText, "BI", "!")
        DollarStatus = 0
        ASK()

        L_HOLE_AR()

    End Sub

    ''' <summary>
    ''' Deletes every part-quantity record of the sheet whose number matches the installment number
    ''' in CE_ANR, after the user confirms.
    ''' </summary>
    Private Sub B_LOE_Click(sender As Object, e As EventArgs) Handles B_LOE.Click

        ' A value of 0 from iBSInt covers an empty field as well, and the user only gets a notice.
        If iBSInt(CE_ANR.Value) = 0 Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Abschlagnummer eingegeben!")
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
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()

        Else

            ASKText = ""
            PutItemID(ASKText, "T0", "Sollen alle Daten der Abschlagsrechnung '" & iBSInt(CE_ANR.Value) & "' gelöscht werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            If DollarStatus > 1 Then Exit Sub

            ' The installment number is padded to three digits, the same way the conversion stores
            ' BLATT, so "5" matches the sheet "005".
            Dim strBLATT As String = iBSStr(CE_ANR.Value).Trim
            Select Case strBLATT.Length
                Case 1
                    strBLATT = "00" & strBLATT
                Case 2
                    strBLATT = "0" & strBLATT
            End Select

            Dim cmdDEL As New OdbcCommand

            Try
                cmdDEL.Connection = cnnPGMKAIBS
                cmdDEL.Parameters.Clear()
                ' The filter has no KTR condition, so records of every cost unit on that sheet are
                ' removed.
                cmdDEL.CommandText = "DELETE FROM KABKTM WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
                cmdDEL.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdDEL.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdDEL.Parameters.Add("BLATT", OdbcType.Int).Value = strBLATT
                cmdDEL.CommandType = CommandType.Text
                ' The success message below is shown even when no row was deleted. Only an
                ' exception exits early.
                If cmdDEL.ExecuteNonQuery = 0 Then

                End If
            Catch ex As Exception
                Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            Finally
                If cmdDEL IsNot Nothing Then cmdDEL.Dispose()
            End Try

            ASKText = ""
            PutItemID(ASKText, "T0", "Die Daten der Abschlagsrechnung '" & iBSInt(CE_ANR.Value) & "' wurden gelöscht!")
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
            DollarStatus = 0
            ASK()

            ' Reloads the displayed data so the deleted records vanish from the form.
            L_HOLE_AR()

        End If

    End Sub

    ''' <summary>
    ''' Holds the bold hover font so it is created once per hover and can be disposed when the mouse
    ''' leaves.
    ''' </summary>
    Private fntF7Hover As Font

    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter

        F7.ForeColor = FTAbs
        ' The font is created only when none is cached, so repeated enter events without a leave
        ' do not build several fonts.
        If fntF7Hover Is Nothing Then fntF7Hover = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Font = fntF7Hover
        ' Hovering also moves input focus to the label.
        F7.Focus()

    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave

        F7.ForeColor = FTAbi
        ' The control is switched back to FTAf0 before the hover font is disposed, so F7 never
        ' keeps a disposed font. Reversing these steps would leave the label pointing at a
        ' released font.
        F7.Font = FTAf0
        If fntF7Hover IsNot Nothing Then fntF7Hover.Dispose()
        ' Clearing the field lets the next MouseEnter create a new font instead of reusing the
        ' disposed one.
        fntF7Hover = Nothing

    End Sub

    ''' <summary>
    ''' Picking this entry reopens the options drop-down.
    ''' </summary>
    Private Sub tsm_MIT_Click(sender As Object, e As EventArgs) Handles tsm_MIT.Click
        tsm_OPTIONEN_LT.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Works the same as tsm_MIT_Click: the options drop-down is shown again after the choice.
    ''' </summary>
    Private Sub tsm_OHNE_Click(sender As Object, e As EventArgs) Handles tsm_OHNE.Click
        tsm_OPTIONEN_LT.ShowDropDown()
    End Sub


End Class
