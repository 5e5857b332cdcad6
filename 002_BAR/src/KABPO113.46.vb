' Copies the calculation lines kept in a project's notes into a new measurement sheet and writes a
' protocol of what was stored. tsm_MAS_Click first checks that notes containing "#" exist and asks
' for confirmation. It then writes the sheet header to KABMEK and reads the highest existing
' address through L_ADR_HOCH, which also loads dtKABMED for the inserts. Each note line then
' becomes one KABMED row at an address advanced by L_ADR_PLUS1. The protocol rows gathered in
' dtPROTO end up in a text file opened in Notepad.
Imports System.IO
Imports GL

Partial Friend Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub tsm_MAS_Click(sender As Object, e As EventArgs) Handles tsm_MAS.Click
        Dim i As Integer

        LV_MENGE.Value = 0 : NOTIZ.Text = "" : VA_MENGE.Value = 0
        tst_BNR.backcolor = HeaderFarbe

        ' a counts comment rows and l counts Ansatz rows written; both appear in the closing
        ' message.
        Dim a As Integer = 0
        Dim l As Integer = 0

        Dim cmKABPON As New Odbc.OdbcCommand
        Try
            cmKABPON.Connection = cnnPGMKAIBS
            ' This first load only decides whether there is anything to import; the notes are
            ' loaded again before the copy loop.
            cmKABPON.CommandText = "SELECT * FROM KABPON WHERE FIRMA = ? AND PROJEKT = ? ORDER BY OZ"
            cmKABPON.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmKABPON.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmKABPON.CommandType = CommandType.Text
            daKABPON.SelectCommand = cmKABPON
            dtKABPON = New DataTable
            daKABPON.Fill(dtKABPON)
            ' With no notes for the project, the user is told so and nothing is written.
            If dtKABPON.Rows.Count = 0 Then
                ASKText = "" : PutItemID(ASKText, "T0", "Für dieses Projekt existieren keine Notizen!")
                PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                Exit Sub
            End If
            Dim masndn As Boolean = False
            For i = 0 To dtKABPON.Rows.Count - 1
                ' A note qualifies if it contains "#" anywhere; the copy loop uses the same test
                ' to pick which notes to process.
                If iBSStr(dtKABPON.Rows(i)("NOTIZ")).Trim.IndexOf("#") >= 0 Then
                    masndn = True
                    Exit For
                End If
            Next
            If masndn = False Then
                ASKText = "" : PutItemID(ASKText, "T0", "Für dieses Projekt existiert keine LV Mengenermittlung!")
                PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                Exit Sub
            End If
        Catch ex As Exception
            ' Load errors are reported through Fehlermeldung and end the import before any write.
            Dim st As New StackTrace : Dim er As New Fehlermeldung(st, ex, False)

            Exit Sub
        Finally
            If cmKABPON IsNot Nothing Then cmKABPON.Dispose()
        End Try
        ' An empty sheet number defaults to "001", which is also used as the BLATT key below.
        If tst_BNR.Text = "" Then tst_BNR.Text = "001"
        ASKText = "" : PutItemID(ASKText, "T0", "Soll jetzt die LV Mengenermittlung in das Aufmaßblatt '" & tst_BNR.Text & "' übernommen werden?")
        PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        ' Any status above 1 after the confirmation dialog ends the import before anything is
        ' written.
        If DollarStatus > 1 Then
            Exit Sub
        End If

        'Hier Kopfsatz Aufmaßblatt anlegen
        Dim cmZEKALK As New Odbc.OdbcCommand
        Try
            cmZEKALK.Connection = cnnPGMKAIBS
            cmZEKALK.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
            cmZEKALK.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmZEKALK.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmZEKALK.Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = iBSStr(tst_BNR.Text).Trim
            cmZEKALK.CommandType = CommandType.Text
            daKABMEK.SelectCommand = cmZEKALK
            dtKABMEK = New DataTable
            daKABMEK.Fill(dtKABMEK)
            ' An existing header for this firm, project and sheet stops the import, so data is
            ' never added to an existing sheet.
            If dtKABMEK.Rows.Count > 0 Then
                ASKText = "" : PutItemID(ASKText, "T0", "Das Aufmaßblatt '" & iBSStr(tst_BNR.Text).Trim & "' ist bereits vorhanden!")
                PutItemID(ASKText, "T1", "Geben Sie bitte eine noch nicht vorhandene Blattnummer ein.") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                ASK()
                Exit Sub
            End If
            ' dtPROTO gathers one text line per write; only its rows reach the protocol file,
            ' while nrPROTO is only counted up.
            dtPROTO = New DataTable("PROTO")
            dtPROTO.Columns.Add("TEXT", GetType(String)) : nrPROTO = 0
            ' The header is built from dtKABMEK so it has the table's columns; only FA_MENGE is
            ' set true among the quantity flags.
            Dim drZEKALK As DataRow = dtKABMEK.NewRow
            Try
                drZEKALK("FIRMA") = PR_FIRMA
                drZEKALK("PROJEKT") = PROJEKT_NR
                drZEKALK("BLATT") = iBSStr(tst_BNR.Text).Trim
                drZEKALK("AKTIV_KZ") = iBSDBBool(True)
                drZEKALK("TEXT_01") = "Übernahme aus LV Mengenermittlung [Notizen]"
                drZEKALK("DATUM_ERF") = Date.Today
                drZEKALK("FA_MENGE") = iBSDBBool(True)
                drZEKALK("LV_MENGE") = iBSDBBool(False)
                drZEKALK("GS_MENGE") = iBSDBBool(False)
                drZEKALK("VA_MENGE") = iBSDBBool(False)
                drZEKALK("GL_MENGE") = iBSDBBool(False)
                drZEKALK("AU_MENGE") = iBSDBBool(False)
                dtKABMEK.Rows.Add(drZEKALK)
                Try
                    ' The header is committed at once, so it stays in the database even if later
                    ' row inserts fail.
                    daKABMEK.Update(dtKABMEK)
                    nrPROTO = nrPROTO + 1
                    drPROTO = dtPROTO.NewRow()
                    drPROTO("TEXT") = "Schreiben Aufmaßkopfsatz: " & iBSStr(tst_BNR.Text).Trim
                    dtPROTO.Rows.Add(drPROTO)
                Catch ex As Exception
                    Dim st As New StackTrace : Dim er As New Fehlermeldung(st, ex, False)

                    Exit Sub
                End Try
            Catch ex As Exception
                Dim st As New StackTrace : Dim er As New Fehlermeldung(st, ex, False)
                Exit Sub
            Finally
            End Try
        Catch ex As Exception
            Dim st As New StackTrace : Dim er As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            If cmZEKALK IsNot Nothing Then cmZEKALK.Dispose()
        End Try

        ' L_ADR_HOCH also refills dtKABMED and sets daKABMED's select command, which the loop
        ' below relies on for its inserts; an empty address means that lookup failed.
        Dim adr As String : adr = "" : Call L_ADR_HOCH(adr)
        If adr = "" Then Exit Sub
        ' The same command object is refilled, so its old parameters are cleared first or the two
        ' would be added twice.
        cmKABPON.Parameters.Clear()
        Try
            '*** laden der DataTable KABPON ***
            cmKABPON.Connection = cnnPGMKAIBS
            cmKABPON.CommandText = "SELECT * FROM KABPON WHERE FIRMA = ? AND PROJEKT = ? ORDER BY OZ"
            cmKABPON.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmKABPON.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR

            cmKABPON.CommandType = CommandType.Text
            daKABPON.SelectCommand = cmKABPON
            dtKABPON = New DataTable
            daKABPON.Fill(dtKABPON)
            '*** laden der DataTable KABPON ***

            Dim strkz As String = ""
            Dim kmzeile As String = ""
            Dim ttzeile As Decimal = 0D
            For i = 0 To dtKABPON.Rows.Count - 1

                If iBSStr(dtKABPON.Rows(i)("NOTIZ")).Trim.IndexOf("#") < 0 Then Continue For

                ' Notes are split on carriage return only; the Trim at the next read removes the
                ' line feed left from CR LF pairs.
                Dim nnzeilen() As String = iBSStr(dtKABPON.Rows(i)("NOTIZ")).Trim.Split(Chr(13))
                ' Reading past the last line throws and is caught to leave the loop, so the bound
                ' of 1000 only caps very long notes. A blank line also ends the note, and any
                ' lines after it are skipped.
                For j As Integer = 0 To 1000
                    Try
                        kmzeile = iBSStr(nnzeilen(j)).Trim
                        If kmzeile = "" Then Exit For
                    Catch ex As Exception
                        Exit For    'Konnte der letzte Index nicht erzeugt werden!
                    End Try

                    'Prüfung ob Kommentar oder Ansatz
                    ttzeile = 0D

                    ' Only lines starting with "#" are Ansatz rows; every other line of a
                    ' qualifying note is stored as a comment.
                    If kmzeile.Substring(0, 1) = "#" Then
                        l = l + 1 : strkz = ""
                        'Ansatz
                        If (kmzeile.IndexOf("=") >= 0) Then
                            ' The leading "#" and everything from "=" on are dropped, e.g.
                            ' "#2*3,5=7" keeps the term "2*3,5".
                            kmzeile = (kmzeile.Substring(1, kmzeile.IndexOf("=") - 1)).ToString
                        Else
                            kmzeile = (kmzeile.Substring(1, kmzeile.Length - 1)).ToString
                        End If

                        rechner1 = New rechnen()
                        Try
                            ' The result is rounded to 3 places with halves away from zero, e.g.
                            ' 1.2345 becomes 1.235. If Eval fails, the error is swallowed and the
                            ' value stays 0.
                            ttzeile = Math.Round(rechner1.Eval(kmzeile, GRADEINGABEN), 3, MidpointRounding.AwayFromZero)
                        Catch
                        End Try
                    Else
                        'Kommentar
                        a = a + 1 : strkz = "*"
                    End If
                    ' The address is advanced before each row, so the first row gets the next
                    ' address after the highest existing one. For example, an empty project starts
                    ' from "0001A0" and writes its first row at "0001B0".
                    Call L_ADR_PLUS1(adr)
                    iBS_SetStatusText("Erzeugung der Mengenermittlung '" & adr & "' aktiv...")
                    ' The refresh keeps the status text visible during the long loop.
                    Me.Refresh()

                    Dim drKABMED As DataRow = dtKABMED.NewRow
                    Try
                        drKABMED("FIRMA") = PR_FIRMA
                        drKABMED("PROJEKT") = PROJEKT_NR
                        drKABMED("BLATT") = iBSStr(tst_BNR.Text).Trim
                        drKABMED("ADRESSE") = iBSStr(adr).Trim
                        drKABMED("OZ") = dtKABPON.Rows(i)("OZ")
                        drKABMED("MKZ") = 3
                        ' KZ "*" marks comment rows, and an empty KZ marks Ansatz rows.
                        drKABMED("KZ") = strkz
                        If strkz = "*" Then
                            'Ein Kommentar kann nur bis zu einer Länge von 55 Stellen eingegeben werden!
                            If kmzeile.Length > 55 Then
                                drKABMED("KOM") = kmzeile.Substring(0, 55)
                                drKABMED("ERG") = 0
                                nrPROTO = nrPROTO + 1
                                drPROTO = dtPROTO.NewRow()
                                drPROTO("TEXT") = "Schreiben Kommentar an: " & adr & "[Stellenanzahl auf 55 Stellen gekürzt!]"
                                dtPROTO.Rows.Add(drPROTO)
                            Else
                                drKABMED("KOM") = kmzeile
                                drKABMED("ERG") = 0
                                nrPROTO = nrPROTO + 1
                                drPROTO = dtPROTO.NewRow()
                                drPROTO("TEXT") = "Schreiben Kommentar an: " & adr
                                dtPROTO.Rows.Add(drPROTO)
                            End If
                        Else
                            drKABMED("FORMEL") = 91
                            drKABMED("TERM") = kmzeile
                            drKABMED("ERG") = ttzeile

                            'Ein Ansatz kann nur bis zu einer Länge von 38 Stellen eingegeben werden!
                            If kmzeile.Length > 38 Then
                                nrPROTO = nrPROTO + 1
                                drPROTO = dtPROTO.NewRow()
                                drPROTO("TEXT") = "Bitte Ansatz prüfen an: " & adr & "[Stellenanzahl > 38!]"
                                dtPROTO.Rows.Add(drPROTO)
                            Else
                                nrPROTO = nrPROTO + 1
                                drPROTO = dtPROTO.NewRow()
                                drPROTO("TEXT") = "Schreiben Ansatz an: " & adr
                                dtPROTO.Rows.Add(drPROTO)
                            End If
                        End If
                        drKABMED("KOMMENTAR") = ""
                        drKABMED("ZSU") = 0
                        drKABMED("FAKTOR") = 0
                        drKABMED("DATUM") = System.DateTime.Today
                        drKABMED("ERFASSER") = AppVar.BENUTZER
                        dtKABMED.Rows.Add(drKABMED)
                        Try
                            ' Each row is saved immediately. A failure stops the import with
                            ' earlier rows and the header already stored, and no summary or
                            ' protocol file follows.
                            daKABMED.Update(dtKABMED)
                        Catch ex As Exception
                            Dim st As New StackTrace : Dim er As New Fehlermeldung(st, ex, False)
                            Exit Sub
                        End Try
                    Catch ex As Exception
                        Dim st As New StackTrace : Dim er As New Fehlermeldung(st, ex, False)

                        Exit Sub
                    Finally
                    End Try
                Next
            Next
        Catch ex As Exception
            ' Errors here are reported but not returned from, so the summary and protocol below
            ' still show how far the import got.
            Dim st As New StackTrace : Dim er As New Fehlermeldung(st, ex, False)

        Finally
            If cmKABPON IsNot Nothing Then cmKABPON.Dispose()
        End Try
        iBS_SetStatusText("Erzeugung der Mengenermittlung beendet.")
        Me.Refresh()
        ASKText = "" : PutItemID(ASKText, "T0", "Übernahme der LV Mengenermittlungsdaten in Blatt '" & tst_BNR.Text & "'beendet.")
        PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", CStr(l) & " Ansätze wurden geschrieben.") : PutItemID(ASKText, "T3", CStr(a) & " Kommentare wurden geschrieben.")
        PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "!")
        DollarStatus = 0
        ASK()

        'Schreiben Protokoll und Anzeigen in Notepad
        Dim fdr100 As String = TMPDIR & "\" & "Erzeuge_Mengenermittlung_" & AppVar.BENUTZER & ".txt"
        Dim frw100 As StreamWriter = File.CreateText(fdr100)
        frw100.Write("Protokoll Mengenermittlung vom " & Date.Now & " von: " & AppVar.BENUTZERNAME & vbNewLine & vbNewLine)
        For Each drZEILE As DataRow In dtPROTO.Rows
            frw100.Write(drZEILE("TEXT") & vbNewLine)
        Next
        frw100.Close()
        System.Diagnostics.Process.Start("notepad.exe", fdr100)
    End Sub

    ''' <summary>
    ''' Advances an address of the form four digits, letter, digit to the next letter, e.g. "0012C0"
    ''' becomes "0012D0" and "0012Z0" becomes "0013A0".
    ''' </summary>
    Public Sub L_ADR_PLUS1(ByRef _adr As String)
        ' The address must have at least five characters, or Substring throws.
        Dim a1 As Integer = iBSInt(_adr.Substring(0, 4))
        Dim a2 As String = iBSStr(_adr.Substring(4, 1)).Trim

        ' "Z" wraps to "A" and carries one into the number.
        If a2 = "Z" Then
            a1 = a1 + 1 : a2 = "A"
        Else
            ' A letter outside "A" to "Y" (for example lowercase or blank) stays unchanged, so
            ' such an address only has its last character reset.
            If a2 = "A" Then : a2 = "B"
            ElseIf a2 = "B" Then : a2 = "C"
            ElseIf a2 = "C" Then : a2 = "D"
            ElseIf a2 = "D" Then : a2 = "E"
            ElseIf a2 = "E" Then : a2 = "F"
            ElseIf a2 = "F" Then : a2 = "G"
            ElseIf a2 = "G" Then : a2 = "H"
            ElseIf a2 = "H" Then : a2 = "I"
            ElseIf a2 = "I" Then : a2 = "J"
            ElseIf a2 = "J" Then : a2 = "K"
            ElseIf a2 = "K" Then : a2 = "L"
            ElseIf a2 = "L" Then : a2 = "M"
            ElseIf a2 = "M" Then : a2 = "N"
            ElseIf a2 = "N" Then : a2 = "O"
            ElseIf a2 = "O" Then : a2 = "P"
            ElseIf a2 = "P" Then : a2 = "Q"
            ElseIf a2 = "Q" Then : a2 = "R"
            ElseIf a2 = "R" Then : a2 = "S"
            ElseIf a2 = "S" Then : a2 = "T"
            ElseIf a2 = "T" Then : a2 = "U"
            ElseIf a2 = "U" Then : a2 = "V"
            ElseIf a2 = "V" Then : a2 = "W"
            ElseIf a2 = "W" Then : a2 = "X"
            ElseIf a2 = "X" Then : a2 = "Y"
            ElseIf a2 = "Y" Then : a2 = "Z"
            End If
        End If

        ' Numbers are left-padded to four digits; values of 10000 or more keep five digits and
        ' lengthen the address.
        Dim tx As String = CStr(a1)
        If tx.Length = 4 Then
        ElseIf tx.Length = 3 Then : tx = "0" & tx
        ElseIf tx.Length = 2 Then : tx = "00" & tx
        ElseIf tx.Length = 1 Then : tx = "000" & tx
        End If

        ' The last position is always reset to "0".
        _adr = tx & a2 & "0"

    End Sub
    ''' <summary>
    ''' Returns the highest KABMED address of the project, "0001A0" if there is none, or "" on a
    ''' database error. As a side effect it leaves dtKABMED filled and daKABMED bound for later
    ''' inserts.
    ''' </summary>
    Public Sub L_ADR_HOCH(ByRef _adr As String)
        Dim cmKABMED As New Odbc.OdbcCommand

        cmKABMED.Parameters.Clear()
        Try
            cmKABMED.Connection = cnnPGMKAIBS
            ' The lookup spans all sheets of the project. Descending string order gives the
            ' highest address because addresses have a fixed width.
            cmKABMED.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? ORDER BY ADRESSE DESC"
            cmKABMED.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmKABMED.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR

            cmKABMED.CommandType = CommandType.Text
            daKABMED.SelectCommand = cmKABMED
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)
            If dtKABMED.Rows.Count = 0 Then
                _adr = "0001A0"
                Exit Sub
            End If
        Catch ex As Exception
            Dim st As New StackTrace : Dim er As New Fehlermeldung(st, ex, False)
            ' The empty result tells the caller that the lookup failed.
            _adr = "" : Exit Sub
        Finally
            If cmKABMED IsNot Nothing Then cmKABMED.Dispose()
        End Try
        ' The first row in descending order holds the highest address.
        _adr = iBSStr(dtKABMED.Rows(0)("ADRESSE")).Trim
    End Sub

    ''' <summary>
    ''' Handles the step menu item and then reopens the options drop-down, so the menu stays open
    ''' after the click.
    ''' </summary>
    Private Sub SCHRITT_Click(sender As Object, e As EventArgs) Handles tsm_SCHRITT.Click
        ' Checking the item resets SCHRITT to 0 before L_SETZE_VG runs.
        If tsm_SCHRITT.Checked Then SCHRITT.Value = 0D
        Call L_SETZE_VG()
        tsm_OPTIONEN.ShowDropDown()
    End Sub
End Class
