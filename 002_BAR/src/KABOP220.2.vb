' Saves the edited 'VA Mengen' and 'Ziel-EP' values when F8 is pressed. L_SPEICHERN asks for
' confirmation through the shared ASKText/DollarStatus/ASK dialog, then walks every row of the
' OZANZ grid and writes VAME and EP_ZIEL into KABPOS for the current PR_FIRMA, PROJEKT_NR and row
' OZ over cnnPGMKAIBS. A second dialog then reports how many rows were saved and how many failed.
Imports System.Data.Odbc
Imports vb = Microsoft.VisualBasic
Imports GL
Imports CKG = System.Globalization.CultureInfo
Imports DEV = VS.RPT.Infragistics.Printing
Imports DRU = VS.TLZ.Druckdialog
Imports SX = System.Xml
Imports SF = VS.SharedFunctions
Imports RPT = CombitListLabel


Partial Class KABOP220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        'Sichern der Änderungen oder des neuzugangs.
        L_SPEICHERN()
    End Sub

    Private Sub L_SPEICHERN()

        ASKText = ""
        PutItemID(ASKText, "T0", "Sollen die Eingaben in den 'VA Mengen' und 'Ziel-EP' gepeichert werden?")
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
        ' DollarStatus is reset before ASK; any value above 1 afterwards ends the method before
        ' anything is written.
        DollarStatus = 0
        ASK()
        If DollarStatus > 1 Then Exit Sub

        Cursor.Current = Cursors.WaitCursor

        ' UPB steps once per grid row, skipped rows included, so the progress bar is sized to the
        ' full row count.
        L_PB_ANZ("EIN", OZANZ.Rows.Count)
        Dim anz As Integer = 0
        Dim fehler As Integer = 0

        Using cmd As New OdbcCommand
            For i1 As Integer = 0 To OZANZ.Rows.Count - 1
                UPB.PerformStep()
                ' A row whose LVME is blank is neither written nor counted.
                If iBSStr(OZANZ.Rows(i1).Cells("LVME").Value).Trim = "" Then Continue For

                ' anz rises for every row that passes the LVME check and is taken back if the
                ' write fails; this count is what the closing message reports.
                anz += 1
                OZANZ.Rows(i1).Activated = True
                OZANZ.Rows(i1).Selected = True
                Try
                    cmd.Connection = cnnPGMKAIBS
                    ' ODBC binds the ? markers by position, so clearing and re-adding keeps
                    ' exactly five values in the order the statement expects; the parameter names
                    ' play no part in binding.
                    cmd.Parameters.Clear()
                    cmd.CommandText = "UPDATE KABPOS SET VA_MENGE = ?, EP_ZIEL = ? WHERE FIRMA = ? AND PROJEKT = ?  AND OZ = ?"
                    cmd.Parameters.Add("VA_MENGE", OdbcType.Decimal).Value = iBSDec(OZANZ.Rows(i1).Cells("VAME").Value)
                    cmd.Parameters.Add("EP_ZIEL", OdbcType.Decimal).Value = iBSDec(OZANZ.Rows(i1).Cells("EP_ZIEL").Value)

                    cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    cmd.Parameters.Add("OZ", OdbcType.Char).Value = iBSStr(OZANZ.Rows(i1).Cells("OZ").Value)
                    cmd.CommandType = CommandType.Text
                    cmd.ExecuteNonQuery()

                Catch ex As Exception
                    ' The exception is swallowed so the remaining rows are still attempted.
                    anz -= 1
                    fehler += 1
                End Try

                OZANZ.Rows(i1).Activated = False
                OZANZ.Rows(i1).Selected = False
            Next

        End Using

        ASKText = ""
        PutItemID(ASKText, "T0", "Es wurden '" & CStr(anz) & "' Positionen gepeichert.")
        ' Example: 5 rows, one with blank LVME and one failing update, give anz = 3 and fehler =
        ' 1.
        PutItemID(ASKText, "T1", If(fehler > 0, "Bei '" & CStr(fehler) & "' Positionen ist das Speichern fehlgeschlagen.", ""))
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

        L_PB_ANZ("AUS", 0)

        ' The first row is reselected only when the grid has rows, since Rows(0) needs one.
        If OZANZ.Rows.Count > 0 Then
            OZANZ.Rows(0).Activated = True
            OZANZ.Rows(0).Selected = True
        End If

    End Sub

End Class
