' Runs the confirm button of a search panel on the KABRK300 form. It loads KABRKO rows over ODBC
' for the current firm, the type, an optional year and BKR, and a date range, then filters them in
' memory by name, text and ZB. Matching rows go into the RBANZ grid with a total row at the
' bottom. The grid is then exported to an .xlsx file in TMPDIR named after the user and opened in
' Excel. A failure or an empty result ends in an ASK dialog or a Fehlermeldung and returns early,
' which leaves the panel open.
Imports System.Data.Odbc
Imports System.Math
Imports GL

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs the whole search in sequence. Each stage exits the Sub on its own failure, so later
    ''' stages can rely on dtKABRKO holding at least one row and dtANZ holding at least one match.
    ''' </summary>
    Private Sub REBU_OK_Click(sender As Object, e As EventArgs) Handles REBU_OK.Click

        ' Both stay 0 unless the type is "R", so for any other type the query matches only rows
        ' whose JAHR and BKR are 0.
        Dim JAHR As Integer = 0
        Dim BKR As Integer = 0
        Dim cmdKABRKO As OdbcCommand

        ' Datum holen
        If DD_TYP.Value = "R" Then
            ' The part of DD_BKR.Value before the first dot becomes JAHR and the part after it
            ' becomes BKR, both converted with iBSInt.
            Dim x As String()
            x = DD_BKR.Value.split("."c)
            JAHR = iBSInt(x(0))
            BKR = iBSInt(x(1))
        End If

        RBANZ.DataSource = Nothing
        iBS_SetStatusText("Datenbankabfrage aktiv...")
        Refresh()

        cmdKABRKO = New OdbcCommand

        Try
            cmdKABRKO.Parameters.Clear()
            cmdKABRKO.Connection = cnnPGMKAIBS
            cmdKABRKO.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND " & _
                "BKR = ? AND RDATUM >= ? AND RDATUM <= ? ORDER BY NUMMER"
            ' ODBC binds "?" placeholders by position, not by name, so these Add calls must stay
            ' in the same order as the placeholders. That is also why the two RDATUM parameters
            ' can share a name: the first is the lower bound and the second the upper bound.
            cmdKABRKO.Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
            cmdKABRKO.Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
            cmdKABRKO.Parameters.Add("JAHR", OdbcType.Char).Value = JAHR
            cmdKABRKO.Parameters.Add("BKR", OdbcType.Char).Value = BKR
            cmdKABRKO.Parameters.Add("RDATUM", OdbcType.Date).Value = REBU_VON.Value
            cmdKABRKO.Parameters.Add("RDATUM", OdbcType.Date).Value = REBU_BIS.Value
            cmdKABRKO.CommandType = CommandType.Text
            daKABRKO.SelectCommand = cmdKABRKO
            ' A new DataTable is made on each run, so rows from an earlier search never remain in
            ' dtKABRKO.
            dtKABRKO = New DataTable
            dtKABRKO.Clear()
            daKABRKO.Fill(dtKABRKO)
        Catch myException As Exception
            ' Reports the query error and leaves the Sub; the Finally block still disposes the
            ' command.
            Dim myFS As New Diagnostics.StackTrace
            Dim GLException As New Fehlermeldung(myFS, myException, False, "")
            Exit Sub
        Finally
            If Not cmdKABRKO Is Nothing Then cmdKABRKO.Dispose()
        End Try

        ' No rows came back from the database, so a one-line message with an OK button is shown
        ' and focus returns to the start-date field so the range can be changed.
        If dtKABRKO.Rows.Count = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine Daten im angegebenen Bereich gefunden!")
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
            REBU_VON.Focus()
            Exit Sub
        End If

        L_HOLE_MW()

        ' Tabellendaten für die Anzeige vorbereiten
        Dim dtANZ As New DataTable
        ' All six display columns are strings, so amounts are stored already formatted, and the
        ' grid and the Excel export show that text.
        dtANZ.Columns.Add("RNR", GetType(String))
        dtANZ.Columns.Add("BT1", GetType(String))
        dtANZ.Columns.Add("AGN", GetType(String))
        dtANZ.Columns.Add("SUM", GetType(String))
        dtANZ.Columns.Add("DAT", GetType(String))
        dtANZ.Columns.Add("KNR", GetType(String))

        Dim RNR As String = ""
        Dim BT1 As String = ""
        Dim AGN As String = ""
        Dim DAT As String = ""
        Dim SUM As String = ""
        Dim ART As String = ""
        Dim GESAMTSUM As Decimal = 0
        Dim weiter As Boolean = True
        Dim Anzeigen As Integer = 0
        Dim KSTR As String = ""

        iBS_SetStatusText("Sortierung aktiv...")
        Refresh()
        Try
            ' A row is shown only if it passes every filter that is set; an empty text field, or a
            ' ZB of 0 or less, turns that filter off.
            For i As Integer = 0 To dtKABRKO.Rows.Count - 1
                weiter = True
                AGN = iBSStr((dtKABRKO.Rows(i)("AG_NAME1"))).Trim
                BT1 = iBSStr((dtKABRKO.Rows(i)("TEXT_01"))).Trim
                ART = iBSStr((dtKABRKO.Rows(i)("ART"))).Trim
                ' The name and text filters are case-insensitive substring matches, so "meier"
                ' matches "Meier GmbH".
                If REBU_AG.Text <> "" Then
                    If AGN.ToLower.IndexOf(REBU_AG.Text.ToLower) < 0 Then weiter = False
                End If
                If REBU_BT.Text <> "" Then
                    If BT1.ToLower.IndexOf(REBU_BT.Text.ToLower) < 0 Then weiter = False
                End If
                If iBSInt(REBU_ZB.Text) > 0 Then
                    If iBSInt(dtKABRKO.Rows(i)("ZB")) <> iBSInt(REBU_ZB.Text) Then weiter = False
                End If
                If weiter Then
                    Anzeigen += 1
                    RNR = iBSStr((dtKABRKO.Rows(i)("NUMMER"))).Trim
                    ' Keeps only the first ten characters of the date's string form, which drops
                    ' the time part when the date is printed first.
                    DAT = dtKABRKO.Rows(i)("RDATUM").ToString.Substring(0, 10)
                    ' L_HOLE_UFAK sets ust_fak for this row's USTNR before the amount below uses
                    ' it.
                    L_HOLE_UFAK(iBSInt((dtKABRKO.Rows(i)("USTNR"))))
                    ' Amounts are rounded to two places with halves away from zero. For example,
                    ' RSUMME 100 with ust_fak 1.19 gives 119.00, and for ART "G" a positive sum is
                    ' negated to -119.00. A zero or negative "G" sum keeps its sign.
                    If ART = "G" And iBSDec((dtKABRKO.Rows(i)("RSUMME"))) > 0 Then
                        SUM = (Round(iBSDec((dtKABRKO.Rows(i)("RSUMME"))) * ust_fak * (-1), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
                    Else
                        SUM = (Round(iBSDec((dtKABRKO.Rows(i)("RSUMME"))) * ust_fak, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
                    End If
                    KSTR = iBSInt((dtKABRKO.Rows(i)("KOST"))).ToString("#########0")
                    ' The total adds the formatted, already rounded amount converted back by
                    ' iBSDec, so it equals the sum of the displayed values rather than of the
                    ' unrounded products.
                    GESAMTSUM += iBSDec(SUM)
                    dtANZ.Rows.Add(RNR, BT1, AGN, SUM, DAT, KSTR)
                End If
            Next i
        Catch myException As Exception
            Dim myFS As New Diagnostics.StackTrace
            Dim GLException As New Fehlermeldung(myFS, myException, False, "")
            Exit Sub
        End Try
        ' Every fetched row was filtered out, so T0 is filled with the search term of each filter
        ' that is set.
        If Anzeigen = 0 Then
            ASKText = ""
            If REBU_AG.Text <> "" Then PutItemID(ASKText, "T0", "Nichts mit dem Suchbegriff '" & REBU_AG.Text & "' gefunden!")
            If REBU_BT.Text <> "" Then PutItemID(ASKText, "T0", "Nichts mit dem Suchbegriff '" & REBU_BT.Text & "' gefunden!")
            If iBSInt(REBU_ZB.Text) > 0 Then PutItemID(ASKText, "T0", "Nichts mit dem Suchbegriff '" & REBU_ZB.Text & "' gefunden!")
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
            REBU_AG.Focus()
            Exit Sub
        End If
        ' The total row passes five values for six columns, so KNR stays empty. It is added last
        ' and so appears at the bottom of the grid.
        dtANZ.Rows.Add("", "***Gesamtsumme", "", GESAMTSUM.ToString("###,###,##0.00"), "")

        RBANZ.DataSource = dtANZ.DefaultView
        RBANZ.Location = New Point(0, 0)
        ' The grid fills the width of MBANZ and its height less 50 pixels.
        RBANZ.Height = Me.MBANZ.Height - 50
        RBANZ.Width = Me.MBANZ.Width
        RBANZ.Show()

        REBU_LB_VON.Hide()
        REBU_LB_AG.Hide()
        REBU_LB_BT.Hide()
        REBU_LB_ZB.Hide()

        L_PB_ANZ("AUS", 0) ' Umschalten Taste AN/AUF

        ' This check comes only after the grid is shown, so without a temp directory the result
        ' stays on screen but no Excel file is made.
        If TMPDIR = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das 'TMP' Verzeichnis existiert nicht!")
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
            Exit Sub
        End If

        ' The file name is the temp directory plus the user name, so each user overwrites only
        ' their own export.
        Dim fn As String = TMPDIR & AppVar.BENUTZER
        Dim myPFAD As String = ""
        Dim UF_TYP As String = ""

        Cursor.Current = Cursors.WaitCursor

        myPFAD = fn & ".xlsx"
        ' A failed delete shows a dialog but does not return, so the export below still runs and
        ' its own Catch reports any error.
        Try
            If System.IO.File.Exists(myPFAD) = True Then
                System.IO.File.Delete(myPFAD)
            End If
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Datei '" & myPFAD & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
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
        End Try

        '######### EXCEL ##########
        Try
            iBS_SetStatusText("Starten von Excel aktiv...[-->" & myPFAD & "]")
            Refresh()
            ' Exports what RBANZ currently shows, meaning the filtered rows plus the total row. It
            ' then opens the file with excel.exe, quoting the path so any spaces in it survive.
            UltraGridExcelExporter.Export(Me.RBANZ, myPFAD)
            Process.Start("excel.exe", """" & myPFAD & """")
        Catch ex As Exception
            Dim myFS As New Diagnostics.StackTrace
            Dim GLException As New Fehlermeldung(myFS, ex, False, "")
            iBS_SetStatusText("")
            Refresh()
            Cursor.Current = Cursors.Arrow
            Exit Sub
        End Try

        iBS_SetStatusText("")
        Refresh()
        Cursor.Current = Cursors.Arrow

        ' The search group box is hidden and focus moves to H_RNR only when the export succeeded.
        Me.GB_REBU.Hide()
        H_RNR.Focus()

    End Sub

End Class
