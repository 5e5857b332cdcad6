' Adds working actions to the KABGO115 form. A toggle shows a tab-separated overview of the KABGOZ
' rows for the current firm and project. A GEWERK value or a SUB number can be renamed across
' those rows. The GOANZ grid can be exported to an .xls file that is then opened in Excel, the F
' buttons are highlighted on hover, and info menu items open a web address. The overview and both
' renames share the tsbOZMerker flag: 1 while NOTIZ shows the overview, 0 while it is hidden. Each
' rename forces the overview on, validates its two inputs, asks for confirmation, runs one
' parameterized UPDATE, reports the affected row count, then hides the overview and reloads
' through L_HOLE_PG or L_HOLE_BI.
Imports iBS.GL
Imports CYLARIA.ENTW.iBS.iBSGLModule
Imports TB.GL
Imports System.IO
Imports CYLARIA.ENTW.iBS
Imports System.Data.Odbc
Imports GL
Partial Public Class KABGO115
    Inherits iBSForm

    ' Application Variables 

    Private Sub tsb_OZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_OZ.Click

        ' tsbOZMerker acts as a toggle: 1 means NOTIZ currently shows the overview, so this click
        ' hides it and clears the status hint; any other value loads and shows the overview.
        If tsbOZMerker = 1 Then
            NOTIZ.Visible = False
            tsbOZMerker = 0
            iBS_SetStatusText("")
        Else

            ' The flag is set only once the overview is shown, so it stays 0 when no rows are found
            ' or the query throws.

            Dim myCommand As New System.Data.Odbc.OdbcCommand
            myCommand.Parameters.Clear()

            Try
                myCommand.Connection = cnnPGMKAIBS
                ' ODBC binds the ? placeholders by position, not by name, so the parameters below
                ' must be added in the same order as the placeholders appear in this text.
                myCommand.CommandText = "SELECT * FROM KABGOZ WHERE FIRMA = ? AND PROJEKT = ? ORDER BY OZ, GEWERK, SUB"

                myCommand.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                myCommand.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
                myCommand.CommandType = CommandType.Text

                ' The command stays attached as the adapter's SelectCommand, and a fresh DataTable
                ' replaces dtKABGOZ on every load, so rows from an earlier display never
                ' accumulate.
                daKABGOZ.SelectCommand = myCommand
                dtKABGOZ = New DataTable
                daKABGOZ.Fill(dtKABGOZ)

                ' With no rows the method returns before NOTIZ is made visible, so nothing on the
                ' form changes apart from the message box.
                If dtKABGOZ.Rows.Count = 0 Then
                    MessageBox.Show("Keine Gewerkedaten gefunden!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    Exit Sub

                End If
                NOTIZ.Visible = True
                tsbOZMerker = 1
                NOTIZ.Dock = DockStyle.Fill
                ' The heading puts two tabs after its first column, while each data row puts one
                ' tab between OZ, GEWERK and SUB, and every line ends with vbNewLine. A row with
                ' OZ 01.02, GEWERK 300 and SUB 5 appends 01.02, tab, 300, tab, 5.
                NOTIZ.Value = "Ordnungszahl" & ControlChars.Tab & ControlChars.Tab & "Gewerk" & ControlChars.Tab & "Sub" & vbNewLine
                For i As Integer = 0 To dtKABGOZ.Rows.Count - 1
                    ' NOTIZ.Value is read and reassigned for every row, so the text grows by
                    ' concatenation in the OZ, GEWERK, SUB order of the query.
                    NOTIZ.Value = NOTIZ.Value & dtKABGOZ.Rows(i).Item("OZ") & ControlChars.Tab & dtKABGOZ.Rows(i).Item("GEWERK") & ControlChars.Tab & dtKABGOZ.Rows(i).Item("SUB") & vbNewLine
                Next
                iBS_SetStatusText("Zum Deaktivieren der Anzeige nochmals auf den Infobutton klicken!")
            Catch ex As Exception

                Dim neuerfehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

            End Try
        End If

    End Sub
    Private Sub tsm_GEWERK_Click(sender As System.Object, e As System.EventArgs) Handles tsm_GEWERK.Click

        ' When the overview is hidden, a simulated click on tsb_OZ shows it first, so the existing
        ' values are visible while the dialogs are open. If that load finds no rows, the flag
        ' stays 0 and the rename still goes on.
        If tsbOZMerker = 0 Then tsb_OZ.PerformClick()

        ' Both inputs must be non-empty; the raw text is compared, so a value made only of spaces
        ' passes this check.
        If tst_GEWERK_ALT.Text = "" Or tst_GEWERK_NEU.Text = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie müssen zuerst das 'alte' und das 'neue' Gewerk eingeben!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            Exit Sub
        End If

        ' Equal old and new values would make the UPDATE change nothing, so they are refused
        ' before the confirmation dialog.
        If tst_GEWERK_ALT.Text = tst_GEWERK_NEU.Text Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Gewerkenummern dürfen nicht identisch sein!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            Exit Sub
        End If

        ASKText = ""
        ' The confirmation offers OK and Abbruch. Any DollarStatus above 1 after ASK ends the
        ' method before the database is touched, and the overview then stays visible.
        PutItemID(ASKText, "T0", "Soll das Gewerk '" & tst_GEWERK_ALT.Text & "'" & " in das Gewerk '" & tst_GEWERK_NEU.Text & "' umbenannt werden?")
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

        Dim myCommand As New System.Data.Odbc.OdbcCommand

        Try
            myCommand.Connection = cnnPGMKAIBS
            myCommand.Parameters.Clear()
            ' Renames every KABGOZ row of the current firm and project whose GEWERK equals the old
            ' value. Parameters follow placeholder order: new value, firm, project, old value. The
            ' repeated name GEWERK does no harm because binding is positional.
            myCommand.CommandText = ("UPDATE KABGOZ SET GEWERK = ?  WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ?")
            myCommand.Parameters.Add("GEWERK", OdbcType.Char).Value = tst_GEWERK_NEU.Text
            myCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            myCommand.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
            myCommand.Parameters.Add("GEWERK", OdbcType.Char).Value = tst_GEWERK_ALT.Text
            myCommand.CommandType = CommandType.Text

            ' ExecuteNonQuery returns the number of changed rows. It is 0 when no row held the old
            ' value, and that count is still reported to the user.
            Dim newCount As Integer = myCommand.ExecuteNonQuery()

            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurdenn '" & newCount & "' Gewerkepositionen umbenannt!")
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

        Catch ex As Exception

            Dim neuerfehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

        Finally
            If Not myCommand Is Nothing Then
                myCommand.Dispose()

            End If
        End Try

        ' These steps run after the Try block whether the update succeeded or failed, so on both
        ' paths the overview is hidden, the flag reset and the data reloaded through L_HOLE_PG
        ' with an empty argument.
        NOTIZ.Visible = False
        tsbOZMerker = 0
        iBS_SetStatusText("")
        L_HOLE_PG("")

    End Sub
    Private Sub tsm_SUB_Click(sender As System.Object, e As System.EventArgs) Handles tsm_SUB.Click


        If tsbOZMerker = 0 Then tsb_OZ.PerformClick()

        ' Both inputs are converted with iBSInt and a result of 0 counts as missing, so 0 can be
        ' neither the old nor the new number.
        If (iBSInt(tst_SUB_ALT.Text) = 0 Or iBSInt(tst_SUB_NEU.Text) = 0) Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie müssen die Identnummer zuerst für die 'alte' und die 'neue' Bieternummer eingeben!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            Exit Sub
        End If

        ' The comparison uses the converted integers, so two different texts that iBSInt maps to
        ' the same number count as identical.
        If (iBSInt(tst_SUB_ALT.Text) = iBSInt(tst_SUB_NEU.Text)) Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Bieternummern dürfen nicht identisch sein!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            Exit Sub
        End If

        ASKText = ""
        PutItemID(ASKText, "T0", "Soll der Bieter '" & iBSInt(tst_SUB_ALT.Text) & "' in die Bieternummer '" & iBSInt(tst_SUB_NEU.Text) & "' umbenannt werden?")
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

        Dim myCommand As New System.Data.Odbc.OdbcCommand

        Try
            myCommand.Connection = cnnPGMKAIBS
            myCommand.Parameters.Clear()
            ' Same positional binding as the GEWERK rename: new SUB, firm, project, old SUB. Both
            ' SUB values are passed as integers and the project as text.
            myCommand.CommandText = "UPDATE KABGOZ SET SUB = ? WHERE FIRMA = ? AND PROJEKT = ? AND SUB = ?"
            myCommand.Parameters.Add("SUB", OdbcType.Int).Value = iBSInt(tst_SUB_NEU.Text)
            myCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            myCommand.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
            myCommand.Parameters.Add("SUB", OdbcType.Int).Value = iBSInt(tst_SUB_ALT.Text)
            myCommand.CommandType = CommandType.Text

            ' The affected row count is shown as is, including 0 when no row carried the old
            ' number.
            Dim newCount As Integer = myCommand.ExecuteNonQuery()

            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurdenn '" & newCount & "' Bieterpositionen umbenannt!")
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

        Catch ex As Exception

            Dim neuerfehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

        Finally
            If Not myCommand Is Nothing Then
                myCommand.Dispose()

            End If
        End Try

        ' As in the GEWERK rename, this cleanup runs after success or failure, but here the data
        ' is reloaded through L_HOLE_BI.
        NOTIZ.Visible = False
        tsbOZMerker = 0
        iBS_SetStatusText("")
        L_HOLE_BI()

    End Sub

#Region "Farbe wechslen"

    ''' <summary>
    ''' One bold font shared by whichever F button is under the mouse; it is built on demand and
    ''' released again when the mouse leaves.
    ''' </summary>
    Private fntFett As Font

    ''' <summary>
    ''' Creates the bold font in family FTAfx at size 8 only when the field is empty, and otherwise
    ''' returns the same instance until L_FettFont_Frei clears it.
    ''' </summary>
    Private Function L_FettFont() As Font
        If fntFett Is Nothing Then fntFett = New Font(FTAfx, 8, FontStyle.Bold)
        Return fntFett
    End Function

    ''' <summary>
    ''' Disposes the shared font and sets the field to Nothing, so the next MouseEnter builds a new
    ''' one. Callers must switch their control to another font first, or the control would keep a
    ''' disposed font.
    ''' </summary>
    Private Sub L_FettFont_Frei()
        If fntFett IsNot Nothing Then fntFett.Dispose()
        fntFett = Nothing
    End Sub

    ''' <summary>
    ''' Every F button uses the same pair of handlers: on enter it gets colour FTAbs, the bold font
    ''' and focus; on leave it gets colour FTAbi and font FTAf0, and the bold font is freed.
    ''' </summary>
    Private Sub F1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F1.MouseEnter
        F1.ForeColor = FTAbs
        F1.Font = L_FettFont()
        F1.Focus()
    End Sub

    Private Sub F1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F1.MouseLeave
        F1.ForeColor = FTAbi
        ' FTAf0 is assigned before L_FettFont_Frei runs, so the button no longer uses the bold
        ' font at the moment it is disposed.
        F1.Font = FTAf0
        L_FettFont_Frei()
    End Sub

    Private Sub F2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F2.MouseEnter
        F2.ForeColor = FTAbs
        F2.Font = L_FettFont()
        F2.Focus()
    End Sub

    Private Sub F2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F2.MouseLeave
        F2.ForeColor = FTAbi
        F2.Font = FTAf0
        L_FettFont_Frei()
    End Sub

    Private Sub F3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F3.MouseEnter
        F3.ForeColor = FTAbs
        F3.Font = L_FettFont()
        F3.Focus()
    End Sub

    Private Sub F3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F3.MouseLeave
        F3.ForeColor = FTAbi
        F3.Font = FTAf0
        L_FettFont_Frei()
    End Sub

    Private Sub F4_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F4.MouseEnter
        F4.ForeColor = FTAbs
        F4.Font = L_FettFont()
        F4.Focus()
    End Sub

    Private Sub F4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F4.MouseLeave
        F4.ForeColor = FTAbi
        F4.Font = FTAf0
        L_FettFont_Frei()
    End Sub

    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = L_FettFont()
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
        L_FettFont_Frei()
    End Sub

    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = L_FettFont()
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
        L_FettFont_Frei()
    End Sub

    Private Sub F12_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.MouseEnter
        F12.ForeColor = FTAbs
        F12.Font = L_FettFont()
        F12.Focus()
    End Sub

    Private Sub F12_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.MouseLeave
        F12.ForeColor = FTAbi
        F12.Font = FTAf0
        L_FettFont_Frei()
    End Sub

#End Region

#Region "Excel Ausgabe"

    Private Sub tsm_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXCEL.Click

        L_EXCEL()

    End Sub

    Private Sub L_EXCEL()

        ' Only an empty TMPDIR is rejected here, so the message shows the directory as empty
        ' quotes.
        If TMPDIR = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das 'TMP' Verzeichnis '" & TMPDIR & "' existiert nicht!")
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

        ' TMPDIR and the user name are joined with no separator, so TMPDIR must already end with
        ' one. For example, TMPDIR C:\Temp\ and user ABC give C:\Temp\ABC.xls.
        Dim excelPath As String = TMPDIR & AppVar.BENUTZER
        Dim excelPathxls As String = ""
        Dim zeile As String = ""

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        excelPathxls = excelPath & ".xls"

        Try
            ' An older export with the same name is removed first. If deleting fails, for example
            ' because the file is open, a message is shown, but the export below is still
            ' attempted.
            If System.IO.File.Exists(excelPathxls) = True Then
                System.IO.File.Delete(excelPathxls)
            End If
        Catch ex As Exception

            ASKText = ""
            PutItemID(ASKText, "T0", "Die Datei '" & excelPathxls & "' kann nicht geöffnet werden!")
            PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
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

        Try
            ' Refresh repaints the form so the status text and the wait cursor are visible before
            ' the synchronous export starts.
            iBS_SetStatusText("Starten von Excel aktiv...[-->" & excelPathxls & "]")
            Me.Refresh()

            ' Any error from the export or from starting Excel is shown in the error dialog. The
            ' status text and cursor are reset afterwards.
            Me.UltraGridExcelExporter.Export(Me.GOANZ, excelPathxls)
            ' The path is wrapped in double quotes so Excel receives it as a single argument even
            ' when it contains spaces.
            Process.Start("excel.exe", """" & excelPathxls & """")

        Catch ex As Exception

            Dim neuerfehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

        End Try

        ' This reset runs after both success and error, clearing the status text and restoring the
        ' arrow cursor set at the start.
        iBS_SetStatusText("")
        Me.Refresh()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow

    End Sub

#End Region

#Region "Infos"

    Private Sub tsm_INFO_I_Click(sender As Object, e As System.EventArgs) Handles tsm_INFO_I.Click

        ' Forwards to the tsm_INFO menu item, so both entries run the same handler.
        tsm_INFO.PerformClick()

    End Sub

    Private Sub tsm_I_Valnolio_Click(sender As Object, e As System.EventArgs) Handles tsm_I_Valnolio.Click
        ' Each of these info menu handlers passes the same fixed web address to Process.Start,
        ' which opens it with the system's default handler.
        Process.Start("http://www.software-partner.example/")
    End Sub

    Private Sub tsm_I_Miberen_Click(sender As Object, e As System.EventArgs) Handles tsm_I_Miberen.Click
        Process.Start("http://www.software-partner.example/")
    End Sub

    Private Sub tsm_I_Fenrivia_Click(sender As Object, e As System.EventArgs) Handles tsm_I_Fenrivia.Click
        Process.Start("http://www.software-partner.example/")
    End Sub

    Private Sub tsm_I_Galdavel_Click(sender As Object, e As System.EventArgs) Handles tsm_I_Galdavel.Click
        Process.Start("http://www.software-partner.example/")
    End Sub
    ''' <summary>
    ''' Same behaviour as the handlers above, only called through the fully qualified
    ''' System.Diagnostics.Process.
    ''' </summary>
    Private Sub tsm_I_Beck_Click(sender As Object, e As EventArgs) Handles tsm_I_Beck.Click
        System.Diagnostics.Process.Start("http://www.software-partner.example/")
    End Sub
    Private Sub tsm_I_Breukel_Click(sender As Object, e As EventArgs) Handles tsm_I_Breukel.Click
        System.Diagnostics.Process.Start("http://www.software-partner.example/")
    End Sub
    Private Sub tsm_I_Bumb_Click(sender As Object, e As EventArgs) Handles tsm_I_Bumb.Click
        System.Diagnostics.Process.Start("http://www.software-partner.example/")
    End Sub
    Private Sub tsm_I_Höhne_Click(sender As Object, e As EventArgs) Handles tsm_I_Höhne.Click
        System.Diagnostics.Process.Start("http://www.software-partner.example/")
    End Sub

#End Region

End Class
