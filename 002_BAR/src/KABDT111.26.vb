' This partial form class works on the marked rows of the DTANZ position grid and on related
' dialogs and files. The two toolbar handlers first check that the grid has rows and that some are
' marked, offering to load a file via F5 or to mark all via B_MARK. They then ask for confirmation
' and shift a stage value into another column row by row. Each dialog is built into ASKText with
' PutItemID (texts T0–T5, buttons B0–B5, icon BI), shown with ASK(), and the choice is read back
' from DollarStatus. The class also adds hover styling, keeps three checkboxes mutually exclusive,
' writes a cleaned "_NEU" copy of an X8x file, and opens KABKA111 or ANZINFO.
Imports GL
Imports System.IO
Imports System.Text
Imports System.Data.Odbc
Imports Infragistics.Win

Partial Class KABDT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub tsb_54_Click(sender As Object, e As EventArgs) Handles tsb_54.Click
        ' Counts rows whose MA cell is True. Later it is reused for the number of rows actually
        ' changed.
        Dim anz As Integer = 0

        ' With no rows there is nothing to mark or shift, so the user is sent to load a file
        ' instead.
        If DTANZ.Rows.Count = 0 Then
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Sie müssen zuerst eine entsprechende GAEB Datei aufrufen!")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "Jetzt GAEB Datei aufrufen")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "!")
            ASK()
            ' In this handler a result of 2 goes with the second button, B1 ("Jetzt GAEB Datei
            ' aufrufen"), and triggers the F5 handler. Any other result simply leaves.
            ' DollarStatus is not reset before this ASK call.
            If DollarStatus = 2 Then
                F5.PerformClick()
            End If
            Exit Sub
        End If

        ' The empty Catch skips any row whose MA value cannot be compared with True, such as
        ' DBNull under late binding, instead of aborting the count.
        For Each zeile As UltraWinGrid.UltraGridRow In DTANZ.Rows
            Try
                If zeile.Cells("MA").Value = True Then
                    anz += 1
                End If
            Catch ex As Exception
            End Try
        Next

        If anz = 0 Then
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Keine markierten Positionen gefunden!")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "Jetzt alle markieren")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "I")
            ' DollarStatus is reset so that a value left over from an earlier dialog cannot be
            ' read as this dialog's answer.
            DollarStatus = 0
            ASK()
            ' A result of 1 (B0, "OK") cancels. Otherwise B_MARK marks the rows and
            ' CountMarkedRows supplies the new total for the confirmation text.
            If DollarStatus = 1 Then
                Exit Sub
            End If
            B_MARK.PerformClick()
            anz = CountMarkedRows()
        End If
        ASKText = ""
        UFModule.PutItemID(ASKText, "T0", "Sollen bei den '" & anz & "' markierten Positionen die Werte der Stufe 5 in die Stufe 4 verschoben werden?")
        UFModule.PutItemID(ASKText, "T1", "")
        UFModule.PutItemID(ASKText, "T2", "")
        UFModule.PutItemID(ASKText, "T3", "")
        UFModule.PutItemID(ASKText, "T4", "")
        UFModule.PutItemID(ASKText, "T5", "")
        UFModule.PutItemID(ASKText, "B0", "OK")
        UFModule.PutItemID(ASKText, "B1", "Abbrechen")
        UFModule.PutItemID(ASKText, "B2", "")
        UFModule.PutItemID(ASKText, "B3", "")
        UFModule.PutItemID(ASKText, "B4", "")
        UFModule.PutItemID(ASKText, "B5", "")
        UFModule.PutItemID(ASKText, "BI", "?")
        ASK()
        ' A result above 1, such as 2 from B1 ("Abbrechen"), cancels. Results 0 and 1 go on to the
        ' shift.
        If DollarStatus > 1 Then
            Exit Sub
        End If
        ' The count is restarted because only marked rows with a non-empty S5 are changed. For
        ' example, 5 marked rows of which 2 have an empty S5 report 3 changed lines.
        anz = 0
        For Each zeile As UltraWinGrid.UltraGridRow In DTANZ.Rows
            ' AndAlso short-circuits, so MA and S5 are only compared after the DBNull checks pass.
            ' This loop has no Try around it.
            If Not IsDBNull(zeile.Cells("MA").Value) AndAlso zeile.Cells("MA").Value = True AndAlso Not IsDBNull(zeile.Cells("S5").Value) AndAlso zeile.Cells("S5").Value <> "" Then
                ' S4 is overwritten without checking its old value. S5 is then set to an empty
                ' string, so running the action again skips this row.
                zeile.Cells("S4").Value = zeile.Cells("S5").Value
                zeile.Cells("S5").Value = ""
                anz += 1
                ' The grid is refreshed and the changed row is activated and scrolled into view on
                ' every iteration, so the user can watch the changes move down the grid.
                DTANZ.Refresh()
                zeile.Activated = True
                DTANZ.ActiveRowScrollRegion.ScrollRowIntoView(DTANZ.ActiveRow)
            End If
        Next
        ' Row 0 is known to exist because of the empty-grid check at the top.
        DTANZ.Rows(0).Activated = True
        ASKText = ""
        UFModule.PutItemID(ASKText, "T0", "Es wurden insgesamt '" & anz & "' Zeilen geändert.")
        UFModule.PutItemID(ASKText, "T1", "")
        UFModule.PutItemID(ASKText, "T2", "")
        UFModule.PutItemID(ASKText, "T3", "")
        UFModule.PutItemID(ASKText, "T4", "")
        UFModule.PutItemID(ASKText, "T5", "")
        UFModule.PutItemID(ASKText, "B0", "OK")
        UFModule.PutItemID(ASKText, "B1", "")
        UFModule.PutItemID(ASKText, "B2", "")
        UFModule.PutItemID(ASKText, "B3", "")
        UFModule.PutItemID(ASKText, "B4", "")
        UFModule.PutItemID(ASKText, "B5", "")
        UFModule.PutItemID(ASKText, "BI", "I")
        DollarStatus = 0
        ASK()
    End Sub

    ''' <summary>
    ''' Same guard, confirm and shift flow as tsb_54_Click. Here marked rows move their non-empty S1
    ''' value into PO and S1 is cleared.
    ''' </summary>
    Private Sub tsb_1P_Click(sender As Object, e As EventArgs) Handles tsb_1P.Click
        Dim anz As Integer = 0

        If DTANZ.Rows.Count = 0 Then
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Sie müssen zuerst eine entsprechende GAEB Datei aufrufen!")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "Jetzt GAEB Datei aufrufen")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "!")
            ASK()
            If DollarStatus = 2 Then
                F5.PerformClick()
            End If
            Exit Sub
        End If

        For Each zeile As UltraWinGrid.UltraGridRow In DTANZ.Rows
            Try
                If zeile.Cells("MA").Value = True Then
                    anz += 1
                End If
            Catch ex As Exception
            End Try
        Next

        If anz = 0 Then
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Keine markierten Positionen gefunden!")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "Jetzt alle markieren")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            If DollarStatus = 1 Then
                Exit Sub
            End If
            B_MARK.PerformClick()
            anz = CountMarkedRows()
        End If
        ASKText = ""
        UFModule.PutItemID(ASKText, "T0", "Sollen bei den '" & anz & "' markierten Positionen die Werte der Stufe 1 in die Positionsnummer verschoben werden?")
        UFModule.PutItemID(ASKText, "T1", "")
        UFModule.PutItemID(ASKText, "T2", "")
        UFModule.PutItemID(ASKText, "T3", "")
        UFModule.PutItemID(ASKText, "T4", "")
        UFModule.PutItemID(ASKText, "T5", "")
        UFModule.PutItemID(ASKText, "B0", "OK")
        UFModule.PutItemID(ASKText, "B1", "Abbrechen")
        UFModule.PutItemID(ASKText, "B2", "")
        UFModule.PutItemID(ASKText, "B3", "")
        UFModule.PutItemID(ASKText, "B4", "")
        UFModule.PutItemID(ASKText, "B5", "")
        UFModule.PutItemID(ASKText, "BI", "?")
        ASK()
        If DollarStatus > 1 Then
            Exit Sub
        End If
        anz = 0
        For Each zeile As UltraWinGrid.UltraGridRow In DTANZ.Rows
            If Not IsDBNull(zeile.Cells("MA").Value) AndAlso zeile.Cells("MA").Value = True AndAlso Not IsDBNull(zeile.Cells("S1").Value) AndAlso zeile.Cells("S1").Value <> "" Then
                ' PO is overwritten with the S1 text. The row is counted only when S1 held
                ' something.
                zeile.Cells("PO").Value = zeile.Cells("S1").Value
                zeile.Cells("S1").Value = ""
                anz += 1
                DTANZ.Refresh()
                zeile.Activated = True
                DTANZ.ActiveRowScrollRegion.ScrollRowIntoView(DTANZ.ActiveRow)
            End If
        Next
        DTANZ.Rows(0).Activated = True
        ASKText = ""
        UFModule.PutItemID(ASKText, "T0", "Es wurden insgesamt '" & anz & "' Zeilen geändert.")
        UFModule.PutItemID(ASKText, "T1", "")
        UFModule.PutItemID(ASKText, "T2", "")
        UFModule.PutItemID(ASKText, "T3", "")
        UFModule.PutItemID(ASKText, "T4", "")
        UFModule.PutItemID(ASKText, "T5", "")
        UFModule.PutItemID(ASKText, "B0", "OK")
        UFModule.PutItemID(ASKText, "B1", "")
        UFModule.PutItemID(ASKText, "B2", "")
        UFModule.PutItemID(ASKText, "B3", "")
        UFModule.PutItemID(ASKText, "B4", "")
        UFModule.PutItemID(ASKText, "B5", "")
        UFModule.PutItemID(ASKText, "BI", "I")
        DollarStatus = 0
        ASK()
    End Sub

    ''' <summary>
    ''' On hover, the button gets the FTAbs colour, a new bold 8-point FTAfx font and the focus.
    ''' MouseLeave restores FTAbi and FTAf0. The F3, F5, F7 and F8 handlers below repeat this
    ''' pattern.
    ''' </summary>
    Private Sub B_MARK_MouseEnter(sender As Object, e As EventArgs) Handles B_MARK.MouseEnter
        B_MARK.ForeColor = FTAbs
        B_MARK.Font = New Font(FTAfx, 8, FontStyle.Bold)
        B_MARK.Focus()
    End Sub

    Private Sub B_MARK_MouseLeave(sender As Object, e As EventArgs) Handles B_MARK.MouseLeave
        B_MARK.ForeColor = FTAbi
        B_MARK.Font = FTAf0
    End Sub

    Private Sub F3_MouseEnter(sender As Object, e As EventArgs) Handles F3.MouseEnter
        F3.ForeColor = FTAbs
        F3.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F3.Focus()
    End Sub

    Private Sub F3_MouseLeave(sender As Object, e As EventArgs) Handles F3.MouseLeave
        F3.ForeColor = FTAbi
        F3.Font = FTAf0

    End Sub

    Private Sub F5_MouseEnter(sender As Object, e As EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        F5.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F5.Focus()
    End Sub

    Private Sub F5_MouseLeave(sender As Object, e As EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        F5.Font = FTAf0
    End Sub

    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub

    ''' <summary>
    ''' KABKA111 is shown modally while this form is disabled. Finally re-enables the form on both
    ''' paths. On an exception, Fehlermeldung is created and Exit Sub skips L_HOLE_KA; Dispose is
    ''' reached only when ShowDialog returns normally.
    ''' </summary>
    Private Sub B_KA_Click(sender As Object, e As EventArgs) Handles B_KA.Click
        Dim frmBDT As New KABKA111
        frmBDT.ShowInTaskbar = False
        Try
            Enabled = False
            frmBDT.ShowDialog()
            frmBDT.Dispose()
        Catch ex As Exception
            Dim stTrace = New StackTrace()
            Dim fm As New Fehlermeldung(stTrace, ex, False, "")
            Exit Sub
        Finally
            Enabled = True
        End Try

        ' Reloads the data after the dialog closes, so changes made in KABKA111 become visible
        ' here.
        L_HOLE_KA()
    End Sub

    ''' <summary>
    ''' Same behaviour as B_KA_Click: KABKA111 is opened modally, then L_HOLE_KA reloads the data.
    ''' </summary>
    Private Sub B_KN_Click(sender As Object, e As EventArgs) Handles B_KN.Click
        Dim frmBDT As New KABKA111
        frmBDT.ShowInTaskbar = False
        Try
            Enabled = False
            frmBDT.ShowDialog()
            frmBDT.Dispose()
        Catch ex As Exception
            Dim stTrace = New StackTrace()
            Dim fm As New Fehlermeldung(stTrace, ex, False, "")
            Exit Sub
        Finally
            Enabled = True
        End Try

        L_HOLE_KA()
    End Sub

    ''' <summary>
    ''' Writes a cleaned copy of file OFD next to it and returns its path through _pfadneu.
    ''' DollarStatus is 0 on success and -1 when writing fails. If the extension is rejected, the
    ''' method returns after the warning without setting _pfadneu.
    ''' </summary>
    Private Sub L_XML_NEU(OFD As String, ByRef _pfadneu As String)
        DollarStatus = 0
        Dim _pfadk As String = OFD
        Dim _sfile As String = ""
        Dim _ext As String = ""
        Try
            ' The third- and second-last characters must be "X8" or "x8". For "C:\LV\Projekt.X83"
            ' this yields _sfile "C:\LV\Projekt" and _ext "X83", which gives
            ' "C:\LV\Projekt_NEU.X83". This assumes a dot and a three-letter extension at the end.
            If _pfadk.Substring(_pfadk.Length - 3, 2) = "X8" Or _pfadk.Substring(_pfadk.Length - 3, 2) = "x8" Then
                _sfile = _pfadk.Substring(0, _pfadk.Length - 4)
                _ext = _pfadk.Substring(_pfadk.Length - 3, 3)
            Else
                ASKText = ""
                UFModule.PutItemID(ASKText, "T0", "Die Datei:")
                UFModule.PutItemID(ASKText, "T1", OFD)
                UFModule.PutItemID(ASKText, "T2", "hat keine korrekte Dateiendung (weder X83...)!)")
                UFModule.PutItemID(ASKText, "T3", "")
                UFModule.PutItemID(ASKText, "T4", "")
                UFModule.PutItemID(ASKText, "T5", "")
                UFModule.PutItemID(ASKText, "B0", "OK")
                UFModule.PutItemID(ASKText, "B1", "")
                UFModule.PutItemID(ASKText, "B2", "")
                UFModule.PutItemID(ASKText, "B3", "")
                UFModule.PutItemID(ASKText, "B4", "")
                UFModule.PutItemID(ASKText, "B5", "")
                UFModule.PutItemID(ASKText, "BI", "W")
                ASK()
                Return
            End If
        Catch ex As Exception
        End Try
        _pfadneu = _sfile & "_NEU." & _ext
        ' Any existing output from an earlier run is removed before the new copy is created.
        If System.IO.File.Exists(_pfadneu) Then System.IO.File.Delete(_pfadneu)
        Dim sbText As StringBuilder = New StringBuilder
        ' The whole file is loaded into memory so it can be edited as one string.
        sbText.Append(System.IO.File.ReadAllText(OFD))
        Dim sw As StreamWriter = System.IO.File.CreateText(_pfadneu)
        Try

            Dim tmp As String = ""
            ' Removes every image block. Each pass finds the first "<image" and the first
            ' "</image>" in a lowercased copy and cuts from the tag start through the 8 characters
            ' of "</image>". For example, "a<image x>d</image>b" becomes "ab". Positions from the
            ' lowercased copy match the original because lowercasing keeps the length the same.
            If sbText.ToString.ToLower.IndexOf("<image") >= 0 Then
                Dim imgst As Integer = 0
                Dim imgsp As Integer = 0
                While sbText.ToString.ToLower.IndexOf("<image") >= 0
                    imgst = sbText.ToString.ToLower.IndexOf("<image")
                    imgsp = sbText.ToString.ToLower.IndexOf("</image>")
                    ' This check ends the loop when the closing-tag position is not beyond the
                    ' opening one, instead of cutting a negative range.
                    If imgsp + 6 > imgst Then
                        tmp = sbText.ToString.Substring(0, imgst) & sbText.ToString.Substring(imgsp + 8, sbText.Length - imgsp - 8)
                        sbText.Clear()
                        sbText.Append(tmp)
                    Else
                        Exit While
                    End If
                End While
            End If
        Catch ex As Exception
        End Try

        Dim n As Integer = sbText.Length
        ' Puts a line break between every pair of adjacent tags, so "<a><b>" becomes "<a>" CRLF
        ' "<b>". The length n is taken beforehand so the range covers the whole text.
        sbText.Replace("><", ">" & vbCrLf & "<", 0, n)
        Try
            ' Literal replacements on the text after the line breaks have been inserted. An umlaut
            ' directly followed by "</span>" loses the "/span>", and ß in that position becomes
            ' "ss".
            sbText.Replace(">Ä</span>", ">Ä<")
            sbText.Replace(">ä</span>", ">ä<")
            sbText.Replace(">Ö</span>", ">Ö<")
            sbText.Replace(">ö</span>", ">ö<")
            sbText.Replace(">Ü</span>", ">Ü<")
            sbText.Replace(">ü</span>", ">ü<")
            sbText.Replace(">ß</span>", ">ss<")
        Catch ex As Exception
        End Try
        Try
            ' On a write error the user gets a message and DollarStatus becomes -1. Because the
            ' error is caught, the writer is still closed afterwards.
            sw.Write(sbText.ToString)
        Catch ex As Exception
            MessageBox.Show("Fehler beim Schreiben der neuen XML Datei!?", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            DollarStatus = -1
        End Try
        sw.Close()
    End Sub

    ''' <summary>
    ''' After a click has toggled the box, an unchecked state is turned back on so one of CB_EPZ,
    ''' CB_EPF and CB_TL always stays checked. Checking one of them clears the other two; the two
    ''' handlers below do the same for their own box.
    ''' </summary>
    Private Sub CB_EPZ_Click(sender As Object, e As EventArgs) Handles CB_EPZ.Click
        If CB_EPZ.Checked = False Then
            CB_EPZ.Checked = True
            Exit Sub
        End If
        CB_TL.Checked = False
        CB_EPF.Checked = False
    End Sub

    Private Sub CB_EPF_Click(sender As Object, e As EventArgs) Handles CB_EPF.Click
        If CB_EPF.Checked = False Then
            CB_EPF.Checked = True
            Exit Sub
        End If
        CB_TL.Checked = False
        CB_EPZ.Checked = False
    End Sub

    Private Sub CB_TL_Click(sender As Object, e As EventArgs) Handles CB_TL.Click
        If CB_TL.Checked = False Then
            CB_TL.Checked = True
            Exit Sub
        End If
        CB_EPZ.Checked = False
        CB_EPF.Checked = False
    End Sub

    ''' <summary>
    ''' Reads the global settings row from KAVOR (PROGRAMM "GLOBAL", BENUTZER "ALLE") and builds
    ''' PROGRAMM_INFO. ODBC binds the "?" markers by position, so the order of the Parameters.Add
    ''' calls must match the SQL text.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim ANVZ As String = ""
            If dtKAVOR.Rows.Count = 0 Then
                ASKText = ""
                UFModule.PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
                UFModule.PutItemID(ASKText, "T1", "")
                UFModule.PutItemID(ASKText, "T2", "")
                UFModule.PutItemID(ASKText, "T3", "")
                UFModule.PutItemID(ASKText, "T4", "")
                UFModule.PutItemID(ASKText, "T5", "")
                UFModule.PutItemID(ASKText, "B0", "OK")
                UFModule.PutItemID(ASKText, "B1", "")
                UFModule.PutItemID(ASKText, "B2", "")
                UFModule.PutItemID(ASKText, "B3", "")
                UFModule.PutItemID(ASKText, "B4", "")
                UFModule.PutItemID(ASKText, "B5", "")
                UFModule.PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                Exit Sub
            Else
                ' Only the first matching row is used. Its DRVOR column holds an item list from
                ' which GetItemID takes "INFO".
                ANVZ = dtKAVOR.Rows(0)("DRVOR")
            End If
            ' The form caption is cut at the first "[" and trimmed, then appended to the INFO
            ' directory. For example, INFO "D:\Info" and caption "Kalkulation [x]" give
            ' "D:\Info\Kalkulation". A caption without "[" is used whole.
            Dim splitt() As String = Me.Text.Split("[")
            PROGRAMM_INFO = GLModule.iBSStr(UFModule.GetItemID(ANVZ, "INFO")).Trim & "\" & GLModule.iBSStr(splitt(0)).Trim
        Catch ex As Exception
            Dim stTrace = New StackTrace()
            Dim fm As New Fehlermeldung(stTrace, ex, False, "")
            Exit Sub
        Finally
            ' The command is disposed here on every path, including both early Exit Sub branches.
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
        ' ANZINFO is shown modelessly as an owned form, so it is minimized and closed together
        ' with this form while the user can keep working here.
        Dim NextForm As New ANZINFO
        AddOwnedForm(NextForm)
        NextForm.ShowInTaskbar = True
        NextForm.Text = Me.Text
        Try
            NextForm.Show()
            NextForm.Activate()
        Catch ex As Exception
            Dim stTrace = New StackTrace()
            Dim fm As New Fehlermeldung(stTrace, ex, False, "")
        Finally
        End Try
    End Sub
End Class
