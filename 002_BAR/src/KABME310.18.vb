' Part of the KABME310 form that works on Infragistics grid rows and on the KABPOS, KABMED and
' KABMEK tables over the ODBC connection cnnPGMKAIBS, with every query filtered by PR_FIRMA and
' PROJEKT_NR. One routine walks the OZ grid tree recursively looking for the row equal to LEPO,
' and another switches the OZ display between two modes kept in P_TREE. L_ME_LOE deletes the
' selected MEANZ rows from KABMED after a confirmation built in ASKText and shown by ASK, then
' reloads the grids and restores the cursor and address. The two update routines fill one row
' through a data adapter, change a column and write it back. Database errors are passed to
' GL.Fehlermeldung and not rethrown.
Imports CYLARIA.ENTW.iBS
Imports Infragistics
Imports System.Data.OleDb
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolTip
Imports System.Data.Odbc
Imports Infragistics.Shared
Imports Infragistics.Win
Imports GL.GLModule
Imports GL.UFModule

Partial Friend Class KABME310
    Inherits iBSForm

    ''' <summary>
    ''' Depth-first search below udr for the row whose OZ cell equals LEPO; returns True as soon as
    ''' one is found, which stops every outer loop through the recursive Return. A match found while
    ''' walking child bands is only activated, while a childless row passed in directly is also
    ''' selected and coloured Honeydew.
    ''' </summary>
    Private Function L_HOLE_OZ(ByRef udr As UltraWinGrid.UltraGridRow) As Boolean

        Dim l_oz As String = ""

        ' Each child row is compared first and only recursed into when it does not match, so a row
        ' with children is itself never compared here.
        If udr.HasChild = True Then
            For Each uic As Infragistics.Win.UltraWinGrid.UltraGridChildBand In udr.ChildBands
                For Each udri As UltraWinGrid.UltraGridRow In uic.Rows
                    l_oz = iBSStr(udri.Cells("OZ").Value)

                    If iBSStr(udri.Cells("OZ").Value) = LEPO Then
                        udri.Activated = True
                        Return True
                    Else
                        If L_HOLE_OZ(udri) Then
                            Return True
                        End If
                    End If
                Next
            Next
        Else
            If iBSStr(udr.Cells("OZ").Value) = LEPO Then
                udr.Activated = True
                udr.Selected = True
                udr.Appearance.BackColor = Color.Honeydew
                Return True
            End If
            ' Every childless row that is visited and does not match loses its activation and
            ' selection.
            udr.Activated = False
            udr.Selected = False
        End If
        Return False
    End Function
    ''' <summary>
    ''' Toggles the OZANZ display, clearing its data source first. When P_TREE is True the flag is
    ''' cleared and L_OZ_TREE runs at once. Otherwise the flag is set, KABPOS is reloaded into
    ''' dtKABPOS, and then L_OZ_TREE runs. The flag flips before the query, so a failed load still
    ''' changes the mode.
    ''' </summary>
    Private Sub L_ANZ_UM()

        OZANZ.DataSource = Nothing

        If P_TREE = True Then
            P_TREE = False
            L_OZ_TREE()
        Else
            P_TREE = True

            Dim cmdDB As New OdbcCommand
            Try
                cmdDB.Connection = cnnPGMKAIBS
                ' ODBC parameters are positional, so they must be added in the order of the
                ' question marks. OZ is compared as a character string against the fixed lower
                ' bound below.
                cmdDB.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"
                cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdDB.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                cmdDB.CommandType = CommandType.Text

                daKABPOS.SelectCommand = cmdDB
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
                Dim l_oz As String = ""
                ' Each OZ is split by KAS113_LSHIFT into the global G_ fields, and the loop stops
                ' at the first row after which G_POS is non-empty. An empty table skips the loop.
                For i As Integer = 0 To dtKABPOS.Rows.Count - 1
                    l_oz = iBSStr(dtKABPOS.Rows(i)("OZ"))
                    KAS113_LSHIFT(l_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    If G_POS <> "" Then
                        Exit For
                    End If
                Next
                L_OZ_TREE()
            Catch ex As Exception
                ' Building GL.Fehlermeldung with the stack trace and exception is the error
                ' report; the method then continues to Finally without rethrowing.
                Dim objStackTrace As New System.Diagnostics.StackTrace()
                Dim objFehler As New GL.Fehlermeldung(objStackTrace, ex)
            Finally
                If Not cmdDB Is Nothing Then
                    cmdDB.Dispose()
                End If
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Deletes the selected MEANZ rows from KABMED, one DELETE per row keyed by the row's ADR cell.
    ''' A row is skipped when BLANZ has a row with the same trimmed BNR and ERL = "T". Afterwards
    ''' the grids are reloaded, the previous row is activated again and the address field is
    ''' restored.
    ''' </summary>
    Public Sub L_ME_LOE()
        ' Keeps the ADRESSE value only when B_ADRESSE differs from LB_Adresse and no address is
        ' saved yet, so an earlier saved value is not overwritten.
        If (B_ADRESSE.Text <> LB_Adresse) And (AktuelleAdresse = "") Then
            AktuelleAdresse = CStr(ADRESSE.Value)
        End If
        ASKText = ""

        Try
            ' ActiveRow is Nothing when no row is active, and the resulting exception falls back
            ' to index 0.
            AktuellerIndex = (MEANZ.ActiveRow.Index)
        Catch ex As Exception
            AktuellerIndex = 0
        End Try

        Dim anz As Integer = 0
        ' Selected rows are counted and turned red so the user can see which rows the question
        ' refers to.
        For Each udr As UltraWinGrid.UltraGridRow In MEANZ.Rows
            If udr.Selected Then
                anz = anz + 1
                udr.Appearance.BackColor = Color.Red
            End If
        Next

        Dim ttext As String = ""
        If anz = 0 Then
            Exit Sub
        ElseIf anz = 1 Then
            ttext = "Soll die markierte Zeile gelöscht werden?"
        Else
            ttext = "Sollen die '" & CStr(anz) & "' markierten Zeilen gelöscht werden?"
        End If

        ASKText = ""

        ' ASKText is a keyed string for the ASK dialog: T0 to T5 hold text lines, B0 to B5 button
        ' captions, and BI one more item. Unused slots are set to empty.
        PutItemID(ASKText, "T0", ttext)
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")

        PutItemID(ASKText, "B0", "Nein")
        PutItemID(ASKText, "B1", "OK")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        ' DollarStatus is reset before ASK so that the value read afterwards comes from this
        ' dialog.
        DollarStatus = 0
        ASK()

        ' A status of 1 cancels: the selection is cleared, the colour reset to AKT_ZEILE_H, and
        ' nothing is deleted.
        If DollarStatus = 1 Then
            For Each udr As UltraWinGrid.UltraGridRow In MEANZ.Rows
                If udr.Selected Then
                    udr.Selected = False
                    udr.Appearance.BackColor = AKT_ZEILE_H
                End If
            Next
            Exit Sub
        End If

        Dim iaindex As Integer = 0
        Try
            iaindex = (MEANZ.ActiveRow.Index)
        Catch ex As Exception
            iaindex = 0
        End Try

        Dim l_adresse As String = ""
        Dim l_del As Integer = 0
        Dim l_del_nicht As Integer = 0

        For Each udr As UltraWinGrid.UltraGridRow In MEANZ.Rows
            If udr.Selected Then
                l_adresse = iBSStr(udr.Cells("ADR").Value).Trim
                Dim l_aufm As Boolean = True
                ' Scans every BLANZ row and stops at the first matching BNR whose ERL is "T". That
                ' row counts in l_del_nicht, and all others count in l_del.
                For Each udrb As UltraWinGrid.UltraGridRow In BLANZ.Rows
                    If iBSStr(udr.Cells("BNR").Value).Trim = iBSStr(udrb.Cells("BNR").Value).Trim Then
                        If iBSStr(udrb.Cells("ERL").Value) = "T" Then
                            l_aufm = False
                            l_del_nicht = l_del_nicht + 1
                            Exit For
                        End If
                    End If
                Next
                If l_aufm Then
                    l_del = l_del + 1
                    Dim cmdDB As New OdbcCommand
                    Try
                        cmdDB.Connection = cnnPGMKAIBS
                        cmdDB.Parameters.Clear()
                        ' A failed DELETE shows an error dialog for that address and the loop goes
                        ' on with the next selected row.
                        cmdDB.CommandText = "DELETE FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
                        cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                        cmdDB.Parameters.Add("ADRESSE", OdbcType.Char).Value = l_adresse
                        cmdDB.CommandType = CommandType.Text
                        cmdDB.ExecuteNonQuery()
                    Catch ex As Exception
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Löschen der Zeile '" & l_adresse & "' fehlgeschlagen !")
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
                    Finally
                        If Not cmdDB Is Nothing Then
                            cmdDB.Dispose()
                        End If
                    End Try

                End If
            End If
        Next

        ' The summary appears only when at least one row was skipped. For example, 5 selected rows
        ' with 2 locked give "'2' … nicht gelöscht" and "'3' … gelöscht".
        If l_del_nicht > 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurden '" & CStr(l_del_nicht) & "' Datensätze nicht gelöscht (-->Sperrkennzeichen Aufmaßblatt)!")
            PutItemID(ASKText, "T1", "'" & CStr(l_del) & "' Datensätze wurden gelöscht")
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
        End If

        ' MEANZ and the BP data are reloaded before the old index is used, so the index is clamped
        ' against the new row count.
        L_ME_ANZ()
        L_HOLE_BP()
        KOM_9.Value = ""
        FAKTOR.Value = ""
        KZ.Value = ""
        TERM.Value = ""
        ' Index 0 is never reactivated. For example, index 6 with 4 rows left activates row 3. If
        ' no rows remain the index becomes -1, and the caught exception is ignored.
        If AktuellerIndex > 0 Then
            If AktuellerIndex > MEANZ.Rows.Count - 1 Then
                AktuellerIndex = MEANZ.Rows.Count - 1
            End If

            Try

                MEANZ.Rows(AktuellerIndex).Activated = True
                MEANZ.ActiveRowScrollRegion.ScrollRowIntoView(MEANZ.ActiveRow)
            Catch ex As Exception
                'nix tun
            End Try
            AktuellerIndex = 0
        End If
        ' Without a saved address the F11 button's click handler runs. Otherwise the saved address
        ' is written back, copied into AdressePlus1, and cleared for the next call.
        If AktuelleAdresse = "" Then
            F11.PerformClick()
        Else
            ADRESSE.Value = AktuelleAdresse
            AdressePlus1 = CStr(ADRESSE.Value)
            AktuelleAdresse = ""
        End If
        L_AUF_MIT()

    End Sub
    ''' <summary>
    ''' Writes OFD.FileName into the GRAFIK column of the KABPOS row for OZAktuell. Rows(0) is used
    ''' directly, so OZAktuell must match a row. A failed load ends the method before any change.
    ''' </summary>
    Private Sub L_UP_POS()

        Dim cmdDB As New OdbcCommand
        cmdDB.Parameters.Clear()
        Try
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdDB.Parameters.Add("OZ", OdbcType.Char).Value = OZAktuell
            cmdDB.CommandType = CommandType.Text

            daKABPOS1.SelectCommand = cmdDB
            dtKABPOS1 = New DataTable
            daKABPOS1.Fill(dtKABPOS1)
        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objFehler As New GL.Fehlermeldung(objStackTrace, ex)
            Exit Sub
        Finally
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If
        End Try


        If OFD.FileName = "" Then
            dtKABPOS1.Rows(0)("GRAFIK") = ""
        Else
            dtKABPOS1.Rows(0)("GRAFIK") = OFD.FileName
        End If

        Try
            ' Update sends the changed row back through the update command daKABPOS1 carries;
            ' failures are only reported.
            daKABPOS1.Update(dtKABPOS1)
        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objFehler As New GL.Fehlermeldung(objStackTrace, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Sets AKTIV_KZ of KABMEK sheet _bnr from _akt ("T" gives True, anything else False), then
    ''' writes a derived sign code into MKZ of every KABMED row for that sheet.
    ''' </summary>
    Private Sub L_UP_BLA(ByVal _bnr As String, ByVal _akt As String)

        Dim cmdDB As New OdbcCommand
        Try
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ?  AND BLATT = ?"
            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdDB.Parameters.Add("BLATT", OdbcType.Char).Value = _bnr
            cmdDB.CommandType = CommandType.Text

            daKABMEK.SelectCommand = cmdDB
            dtKABMEK = New DataTable
            daKABMEK.Fill(dtKABMEK)
            ' With no KABMEK row for the sheet, the method ends here and KABMED is not touched.
            If dtKABMEK.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objFehler As New GL.Fehlermeldung(objStackTrace, ex)
            Exit Sub
        Finally
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If
        End Try

        If _akt = "T" Then
            dtKABMEK.Rows(0)("AKTIV_KZ") = iBSDBBool(True)
        Else
            dtKABMEK.Rows(0)("AKTIV_KZ") = iBSDBBool(False)
        End If

        Try
            daKABMEK.Update(dtKABMEK)
        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objFehler As New GL.Fehlermeldung(objStackTrace, ex)

        End Try

        ' The first of LV_MENGE, VA_MENGE and GS_MENGE that is "T" picks 1, 2 or 9, and if none is
        ' "T" the code stays 3.
        Dim i_sign As Integer = 3
        If iBSStr(dtKABMEK.Rows(0)("LV_MENGE")).Trim = "T" Then
            i_sign = 1
        ElseIf iBSStr(dtKABMEK.Rows(0)("VA_MENGE")).Trim = "T" Then
            i_sign = 2
        ElseIf iBSStr(dtKABMEK.Rows(0)("GS_MENGE")).Trim = "T" Then
            i_sign = 9
        End If

        ' Only an explicit "F" negates the code, so VA_MENGE "T" with _akt "F" gives -2. Any other
        ' non-"T" value clears AKTIV_KZ but keeps the code positive.
        If _akt = "F" Then
            i_sign = i_sign * -1
        End If

        Dim ucmdDB As New OdbcCommand
        Try
            ucmdDB.Connection = cnnPGMKAIBS
            ucmdDB.Parameters.Clear()
            ' MKZ is added first because its placeholder comes first in the positional ODBC
            ' statement. The update runs even if the KABMEK update above failed.
            ucmdDB.CommandText = "UPDATE KABMED SET MKZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
            ucmdDB.Parameters.Add("MKZ", OdbcType.Int).Value = i_sign
            ucmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            ucmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            ucmdDB.Parameters.Add("BLATT", OdbcType.Char).Value = _bnr
            ucmdDB.CommandType = CommandType.Text
            ucmdDB.ExecuteNonQuery()
        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objFehler As New GL.Fehlermeldung(objStackTrace, ex)
        Finally
            If Not ucmdDB Is Nothing Then
                ucmdDB.Dispose()
            End If
        End Try


    End Sub
End Class
