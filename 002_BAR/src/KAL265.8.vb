' Saves the form's current settings and, in 2017 mode, its percentage values to the database
' through ODBC data adapters. L_SETZE_VG first loads the KAVOR row for the form name and current
' user, collects the checkbox states, window position and field values as keyed items in its DRVOR
' string, and writes the row back. When CB_2017 is checked it then loads the KABPRZ row for
' PR_FIRMA and PROJEKT_NR, stores the GEW, BWA and LWA values and the per-group values from the
' A2017 grid in DATEN, and saves it. Finally it copies that same DATEN string to the company's
' record with project "0". The KABPRZ steps share daKABPRZ and dtKABPRZ, so each step refills the
' table before it updates.
Imports System.Data.Odbc
Imports GL

Partial Friend Class KAL265
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Allgemeine Deklerationen und Infos"

#Region "Allgemeine Deklarationen"

#End Region

#End Region


#Region "DatenBank-Updates"

    ''' <summary>
    ''' Errors are reported through Fehlermeldung instead of being thrown. A failure in the KAVOR
    ''' part does not stop the KABPRZ part. A failed project load or a missing project row ends the
    ''' method before the default record is touched.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim UpdCmd_DV As New Odbc.OdbcCommand
        UpdCmd_DV.Parameters.Clear()
        Try
            Dim UpdVwCb As OdbcCommandBuilder
            UpdCmd_DV.Connection = cnnPGMKAIBS
            UpdCmd_DV.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            UpdCmd_DV.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            UpdCmd_DV.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            UpdCmd_DV.CommandType = CommandType.Text
            daKAVOR.SelectCommand = UpdCmd_DV
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The builder derives the insert, update and delete commands from the SelectCommand
            ' set just above. True makes the parameters take the column names.
            UpdVwCb = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = UpdVwCb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = UpdVwCb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = UpdVwCb.GetDeleteCommand(True)
            Dim x As String = ""
            ' Rows(0) throws when no KAVOR row exists for this program and user. The Catch then
            ' reports it and no settings are saved, but the method still goes on with the KABPRZ
            ' part.
            x = dtKAVOR.Rows(0).Item("DRVOR")
            Dim DR As DataRow = dtKAVOR.Rows(0)

            ' If neither year box is checked, "2008" is stored, so 2008 acts as the default
            ' edition.
            If CB_2008.Checked = True Then
                PutItemID(x, "Ausgabe", "2008")
            ElseIf CB_2017.Checked = True Then
                PutItemID(x, "Ausgabe", "2017")
            Else
                PutItemID(x, "Ausgabe", "2008")
            End If

            PutItemID(x, "X_POS", Me.Location.X)
            PutItemID(x, "Y_POS", Me.Location.Y)
            PutItemID(x, "Vorlage", DD_DV.Value)

            PutItemID(x, "DIFF", DD_KA.Value)
            PutItemID(x, "TX", H_TX.Value)
            PutItemID(x, "DD_DRU", DD_DRU.Text)


            ' These values are stored as text with two decimals in the current culture, e.g. 3.5
            ' becomes "3.50" and 12 becomes "12.00".
            PutItemID(x, "SK", iBSDec(H_SK.Value).ToString("##0.00"))

            PutItemID(x, "LN", iBSDec(H_LN.Value).ToString("##0.00"))

            If tsm_CENTER.Checked = True Then
                PutItemID(x, "ZENTRIERT", "T")
            Else
                PutItemID(x, "ZENTRIERT", "F")
            End If
            If tsm_SCHRIST.Checked = True Then
                PutItemID(x, "tsm_SCHRIST", "T")
            Else
                PutItemID(x, "tsm_SCHRIST", "F")
            End If


            ' Only the first checked output box counts. If none is checked, no AUSGABE item is put
            ' in this call.
            If CB_PDF.Checked = True Then
                PutItemID(x, "AUSGABE", "P")
            ElseIf CB_VOR.Checked = True Then
                PutItemID(x, "AUSGABE", "V")
            ElseIf CB_DRD.Checked = True Then
                PutItemID(x, "AUSGABE", "D")
            ElseIf CB_DRW.Checked = True Then
                PutItemID(x, "AUSGABE", "W")
            ElseIf CB_EXL.Checked = True Then
                PutItemID(x, "AUSGABE", "E")
            End If

            If CB_KAX265.Checked = True Then
                PutItemID(x, "KAX265", "T")
            Else
                PutItemID(x, "KAX265", "F")
            End If
            If CB_ZUM.Checked = True Then
                PutItemID(x, "Mit_ZUM", "T")
            Else
                PutItemID(x, "Mit_ZUM", "F")
            End If
            If CB_ML.Checked = True Then
                PutItemID(x, "Mit_ML", "T")
            Else
                PutItemID(x, "Mit_ML", "F")
            End If
            If CB_KOF.Checked = True Then
                PutItemID(x, "Mit_KOF", "T")
            Else
                PutItemID(x, "Mit_KOF", "F")
            End If

            ' The key columns are set again with DRVOR, so the saved row keeps the program and
            ' user it was loaded for.
            DR("DRVOR") = x
            DR("PROGRAMM") = Me.Name
            DR("BENUTZER") = AppVar.BENUTZER
            '  Daten schreiben
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False)
        Finally
            If UpdCmd_DV IsNot Nothing Then UpdCmd_DV.Dispose()
        End Try
        ' x_LO receives the project's DATEN string only after every grid value was put. The
        ' default-record step below runs only when x_LO is not empty.
        Dim x_LO As String = ""
        If CB_2017.Checked = True Then
            Try
                Dim UpdVwCb As OdbcCommandBuilder
                ' The commands are built from whatever SelectCommand daKABPRZ holds at this point,
                ' before the project query is assigned below. Any error here is ignored and the
                ' method goes on.
                UpdVwCb = New OdbcCommandBuilder(daKABPRZ)
                daKABPRZ.InsertCommand = UpdVwCb.GetInsertCommand(True)
                daKABPRZ.UpdateCommand = UpdVwCb.GetUpdateCommand(True)
                daKABPRZ.DeleteCommand = UpdVwCb.GetDeleteCommand(True)

            Catch ex As Exception

            End Try

            Dim UpdCmd_PRZ As New Odbc.OdbcCommand
            UpdCmd_PRZ.Parameters.Clear()
            Try
                UpdCmd_PRZ.Connection = cnnPGMKAIBS
                UpdCmd_PRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
                UpdCmd_PRZ.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                UpdCmd_PRZ.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                UpdCmd_PRZ.CommandType = CommandType.Text
                daKABPRZ.SelectCommand = UpdCmd_PRZ
                ' A new table replaces the old one, so no rows or columns from an earlier fill
                ' remain.
                dtKABPRZ = New DataTable
                daKABPRZ.Fill(dtKABPRZ)
            Catch ex As Exception
                Dim FMErr As New Fehlermeldung(New StackTrace, ex, False, "")
                UpdCmd_PRZ.Dispose()
                ' Exiting here also skips the default-record step further down.
                Exit Sub
            End Try

            ' Without a KABPRZ row for this company and project nothing is saved.
            If dtKABPRZ.Rows.Count = 0 Then
                UpdCmd_PRZ.Dispose()
                Exit Sub
            End If
            Dim x1 As String = dtKABPRZ.Rows(0)("DATEN")
            Dim DR1 As DataRow = dtKABPRZ.Rows(0)
            ' These three values are stored multiplied by 100, unlike the two-decimal grid values
            ' below. For example, 0.19 becomes 19.
            PutItemID(x1, "GEW", H_GEW.Value * 100)
            PutItemID(x1, "BWA", H_BWA.Value * 100)
            PutItemID(x1, "LWA", H_LWA.Value * 100)

            Try
                If CB_2017.Checked = True And A2017.Rows.Count > 0 Then
                    ' The grid rows have fixed positions: each group of GEW, BWA and LWA starts
                    ' six rows after the previous one (8, 14, 20, 26, 32), so the grid needs at
                    ' least 35 rows. If a row is missing, the exception is reported, the keys
                    ' already put stay in x1, and x_LO stays empty.
                    PutItemID(x1, "GEW_LO", iBSDec(A2017.Rows(8).Cells("PRO").Value).ToString("##0.00"))
                    PutItemID(x1, "BWA_LO", iBSDec(A2017.Rows(9).Cells("PRO").Value).ToString("##0.00"))
                    PutItemID(x1, "LWA_LO", iBSDec(A2017.Rows(10).Cells("PRO").Value).ToString("##0.00"))
                    PutItemID(x1, "GEW_MA", iBSDec(A2017.Rows(14).Cells("PRO").Value).ToString("##0.00"))
                    PutItemID(x1, "BWA_MA", iBSDec(A2017.Rows(15).Cells("PRO").Value).ToString("##0.00"))
                    PutItemID(x1, "LWA_MA", iBSDec(A2017.Rows(16).Cells("PRO").Value).ToString("##0.00"))
                    PutItemID(x1, "GEW_GE", iBSDec(A2017.Rows(20).Cells("PRO").Value).ToString("##0.00"))
                    PutItemID(x1, "BWA_GE", iBSDec(A2017.Rows(21).Cells("PRO").Value).ToString("##0.00"))
                    PutItemID(x1, "LWA_GE", iBSDec(A2017.Rows(22).Cells("PRO").Value).ToString("##0.00"))
                    PutItemID(x1, "GEW_SO", iBSDec(A2017.Rows(26).Cells("PRO").Value).ToString("##0.00"))
                    PutItemID(x1, "BWA_SO", iBSDec(A2017.Rows(27).Cells("PRO").Value).ToString("##0.00"))
                    PutItemID(x1, "LWA_SO", iBSDec(A2017.Rows(28).Cells("PRO").Value).ToString("##0.00"))
                    PutItemID(x1, "GEW_NU", iBSDec(A2017.Rows(32).Cells("PRO").Value).ToString("##0.00"))
                    PutItemID(x1, "BWA_NU", iBSDec(A2017.Rows(33).Cells("PRO").Value).ToString("##0.00"))
                    PutItemID(x1, "LWA_NU", iBSDec(A2017.Rows(34).Cells("PRO").Value).ToString("##0.00"))
                    x_LO = x1
                End If
            Catch ex As Exception
                Dim FMGrid As New Fehlermeldung(New StackTrace, ex, False, "")
            End Try


            DR1("DATEN") = x1
            DR1("FIRMA") = PR_FIRMA
            DR1("PROJEKT") = PROJEKT_NR
            'Daten schreiben
            Try
                daKABPRZ.Update(dtKABPRZ)
            Catch ex As Exception
                Dim FMErr As New Fehlermeldung(New StackTrace, ex, False)
            Finally
                If UpdCmd_PRZ IsNot Nothing Then UpdCmd_PRZ.Dispose()
            End Try
        End If
        ' This runs after the project record was saved and uses the same condition as the grid
        ' step. It is reached only when the project step did not exit early.
        If CB_2017.Checked = True And A2017.Rows.Count > 0 Then
            Dim UpdCmd_PRZ As New Odbc.OdbcCommand
            UpdCmd_PRZ.Parameters.Clear()
            Try
                UpdCmd_PRZ.Connection = cnnPGMKAIBS
                UpdCmd_PRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
                UpdCmd_PRZ.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                ' Project "0" selects the record of the same company that receives the project's
                ' values.
                UpdCmd_PRZ.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = "0"
                UpdCmd_PRZ.CommandType = CommandType.Text
                daKABPRZ.SelectCommand = UpdCmd_PRZ
                dtKABPRZ = New DataTable
                daKABPRZ.Fill(dtKABPRZ)
            Catch ex As Exception
                ' If Fill fails, the table created just before it is empty. The check below then
                ' takes the Else branch and only disposes the command.
                Dim FMFill As New Fehlermeldung(New StackTrace, ex, False, "")
            End Try

            If dtKABPRZ.Rows.Count > 0 AndAlso x_LO <> "" Then
                Dim x0 As String = dtKABPRZ.Rows(0)("DATEN")
                Dim DR0 As DataRow = dtKABPRZ.Rows(0)
                ' The default record's DATEN is replaced entirely by the project string, not
                ' merged with it. If the grid step failed, nothing is written.
                x0 = x_LO
                DR0("DATEN") = x0
                DR0("FIRMA") = PR_FIRMA
                DR0("PROJEKT") = "0"
                'Daten schreiben
                Try
                    daKABPRZ.Update(dtKABPRZ)
                Catch ex As Exception
                    Dim FMErr As New Fehlermeldung(New StackTrace, ex, False)
                Finally
                    If UpdCmd_PRZ IsNot Nothing Then UpdCmd_PRZ.Dispose()
                End Try
            Else
                ' When no project "0" record exists, none is created. The command is only
                ' disposed.
                UpdCmd_PRZ.Dispose()
            End If

        End If

    End Sub
#End Region


End Class
