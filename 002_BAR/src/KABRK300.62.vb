' Holds menu and evaluation handlers for the KABRK300 form, against ODBC tables on cnnPGMDBIBS and
' cnnPGMKAIBS. The payment-terms item checks the company row in GLFIRMA before it opens
' GL.FIZAHLUNGSBED. L_EP_PRO reads invoice headers (KABRKO), then each header's lines (KABRDA),
' computes a price per line and binds the rows to the EPANZ grid. The import handler sends
' text-file lines to L_IMPORT_KABRKO or L_IMPORT_KABRDA by their prefix. Prompts are built into
' ASKText with PutItemID and shown by ASK, errors go to GL.Fehlermeldung, and DollarStatus is the
' shared status field the import checks after each header line.
Imports System.IO
Imports System.Data.Odbc
Imports GL

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Opens the payment-terms dialog only when the company row for AppVar.FIRMA does not mark
    ''' KZ_FIBU as "E". If no GLFIRMA row exists, the dialog opens anyway.
    ''' </summary>
    Private Sub tsm_FIZahlungsbed_Click(sender As Object, e As EventArgs) Handles tsm_FIZahlungsbed.Click
        Using CMD As New OdbcCommand

            Try
                CMD.Parameters.Clear()
                CMD.Connection = cnnPGMDBIBS

                ' ODBC binds "?" placeholders by position, so the order of Parameters.Add must
                ' match the order of the placeholders.
                CMD.CommandText = "SELECT * FROM GLFIRMA WHERE FIRMA = ?"
                CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = Me.AppVar.FIRMA

                CMD.CommandType = CommandType.Text

                daGLFIRMA.SelectCommand = CMD
                dtGLFIRMA = New System.Data.DataTable
                dtGLFIRMA.Clear()
                daGLFIRMA.Fill(dtGLFIRMA)

                If dtGLFIRMA.Rows.Count > 0 Then
                    ' KZ_FIBU "E" blocks the program: a single-button message is shown and the
                    ' handler returns before the dialog is created.
                    If iBSStr(dtGLFIRMA.Rows(0).Item("KZ_FIBU")).Trim = "E" Then
                        ASKText = ""
                        ' Only T0 and B0 carry content here. The other T and B keys are set to
                        ' empty strings, so each prompt fills every key the same way.
                        PutItemID(ASKText, "T0", "Sie können dieses Programm nicht aufrufen, da Sie eine angeschlossene Fianzbuchhaltung haben [-->GLFIRMA]!" + vbNewLine + vbNewLine _
                                                   + "Wenden Sie sich bitte an die Finanzbuchhaltung.")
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
                        ' DollarStatus is cleared before ASK. The import handler reads the same
                        ' field after each header line as its stop signal.
                        DollarStatus = 0
                        ASK()
                        Exit Sub
                    End If
                End If

            Catch ex As Exception
                Dim ST As StackTrace
                Dim EX_T As Exception
                Dim ShowMSG As Boolean
                Dim VorhText As String
                Dim MSG As GL.Fehlermeldung

                ' The error is recorded with ShowMSG False and no extra text, and Exit Sub then
                ' makes sure the dialog never opens after a failed lookup.
                ST = New StackTrace
                EX_T = ex
                ShowMSG = False
                VorhText = ""

                MSG = New GL.Fehlermeldung(ST, EX_T, ShowMSG, VorhText)
                Exit Sub
            End Try
        End Using

        Cursor.Current = Cursors.WaitCursor

        Dim FIZAHLUNGSBED As New GL.FIZAHLUNGSBED

        With FIZAHLUNGSBED
            .ShowInTaskbar = False

            Try
                ' The form stays disabled while the modal dialog is open. Finally re-enables it
                ' even when ShowDialog throws.
                Me.Enabled = False
                .ShowDialog()
                ' Dispose runs only if ShowDialog returns normally. On an exception the catch
                ' block exits without it.
                .Dispose()
            Catch ex As Exception
                Dim ST As StackTrace
                Dim EX_T As Exception
                Dim ShowMSG As Boolean
                Dim VorhText As String
                Dim MSG As GL.Fehlermeldung

                ST = New StackTrace
                EX_T = ex
                ShowMSG = False
                VorhText = ""

                MSG = New GL.Fehlermeldung(ST, EX_T, ShowMSG, VorhText)
                Exit Sub

            Finally
                Me.Enabled = True
            End Try
        End With

        ' Focus goes back to H_RNR after the dialog closes or the block message is shown. It is
        ' skipped when an exception made the handler exit early.
        H_RNR.Focus()

    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' While StartMerker is True, changes to the check state are ignored and L_SCHRIST is not
        ' called.
        If StartMerker Then Exit Sub
        L_SCHRIST()
        ' Re-opens the options menu so it stays visible after the item is toggled.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Builds the per-project line evaluation: headers matching type, year/BKR, project and date
    ''' range, then their lines with a computed price, shown as text in EPANZ.
    ''' </summary>
    Private Sub L_EP_PRO()
        Dim Ex_JAHR As Integer = 0
        Dim Ex_BKR As Integer = 0
        Dim PXArr() As String

        ' For type "R", DD_BKR must hold "year.BKR" separated by a dot. For example, "15.3" gives
        ' Ex_JAHR 15 and Ex_BKR 3. Without a dot, PXArr(1) throws. Any other type queries with 0
        ' for both values.
        If DD_TYP.Value = "R" Then
            PXArr = DD_BKR.Value.split("."c)
            Ex_JAHR = iBSInt(PXArr(0))
            Ex_BKR = iBSInt(PXArr(1))
        End If

        ' Unbinds the grid first, so an early exit below leaves it empty rather than showing the
        ' previous result.
        EPANZ.DataSource = Nothing

        Me.iBS_SetStatusText("Datenbankabfrage aktiv...")
        Me.Refresh()

        Using CMD As New OdbcCommand
            Try
                CMD.Parameters.Clear()
                CMD.Connection = cnnPGMKAIBS

                CMD.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND PROJEKT = ? AND RDATUM >= ? AND RDATUM <= ? ORDER BY NUMMER"

                CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
                CMD.Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
                CMD.Parameters.Add("JAHR", OdbcType.Char).Value = Ex_JAHR
                CMD.Parameters.Add("BKR", OdbcType.Char).Value = Ex_BKR

                CMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = iBSStr(PR_VON.Value).Trim

                ' Both parameters are named RDATUM. Because binding is positional, the first is
                ' the inclusive lower bound (DA_VON) and the second the inclusive upper bound
                ' (DA_BIS).
                CMD.Parameters.Add("RDATUM", OdbcType.Date).Value = DA_VON.Value
                CMD.Parameters.Add("RDATUM", OdbcType.Date).Value = DA_BIS.Value

                CMD.CommandType = CommandType.Text

                daKABRKO.SelectCommand = CMD
                dtKABRKO = New DataTable
                dtKABRKO.Clear()
                daKABRKO.Fill(dtKABRKO)

            Catch ex As Exception
                Dim ST As StackTrace
                Dim EX_T As Exception
                Dim ShowMSG As Boolean
                Dim VorhText As String
                Dim MSG As GL.Fehlermeldung

                ST = New StackTrace
                EX_T = ex
                ShowMSG = False
                VorhText = ""

                MSG = New GL.Fehlermeldung(ST, EX_T, ShowMSG, VorhText)
                Exit Sub
            End Try
        End Using

        ' No header in range: the user is told, focus returns to the project field, and nothing
        ' else runs.
        If dtKABRKO.Rows.Count = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine Rechnungen mit dem Projekt '" & PR_VON.Value & "' im angegebenen Datumsbereich gefunden!")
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
            PR_VON.Focus()
            Exit Sub
        End If

        ' Every column is a string, so the grid shows the preformatted numbers, and sorting
        ' compares text, not values. MEA, SUA and SUG are always added empty.
        Dim EPDT As New DataTable

        EPDT.Columns.Add("KNR", GetType(String))
        EPDT.Columns.Add("KTX", GetType(String))
        EPDT.Columns.Add("ANR", GetType(String))
        EPDT.Columns.Add("ATX", GetType(String))
        EPDT.Columns.Add("DAT", GetType(String))
        EPDT.Columns.Add("MEN", GetType(String))
        EPDT.Columns.Add("ME_", GetType(String))
        EPDT.Columns.Add("EP_", GetType(String))
        EPDT.Columns.Add("PRO", GetType(String))
        EPDT.Columns.Add("GP_", GetType(String))
        EPDT.Columns.Add("RNR", GetType(String))
        EPDT.Columns.Add("MEA", GetType(String))
        EPDT.Columns.Add("SUA", GetType(String))
        EPDT.Columns.Add("SUG", GetType(String))

        Dim xARTIKEL As String = ""
        Dim xRECHNUNG As String = ""
        Dim xANR As String = ""

        Dim xPROJEKT As String = iBSStr(PR_VON.Value).Trim

        EP_AUS_PNR = xPROJEKT
        ' L_LESE_PR loads dtKABPRO for the project. The first row's KUBEZ1 is used as the customer
        ' text, so that table must have at least one row here.
        L_LESE_PR(xPROJEKT)

        Dim xKUNDE As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim

        EP_AUS_PTX = xKUNDE

        Dim xDATUM As String = ""
        Dim xMENGE As String = ""
        Dim xFAKTOR As String = ""
        Dim xPROZENT As String = ""
        Dim xPROI As String = ""
        Dim xEINHEIT As String = ""

        Dim xXMENGE As Decimal = 0.0
        Dim xXFAKTOR As Decimal = 0.0
        Dim xXPROI As Decimal = 0.0
        Dim xXPROZ As Decimal = 0.0

        Dim xXSUAR As Decimal = 0.0
        Dim xXSUGE As Decimal = 0.0

        Dim CMP_OK As Boolean = True

        Dim Z_ANZ As Integer = 0

        Me.iBS_SetStatusText("Sortierung aktiv...")
        Me.Refresh()

        ' The progress bar is sized to the header count and advances one step per header at the
        ' top of the loop.
        L_PB_ANZ("EIN", dtKABRKO.Rows.Count)

        Using DACMD As New OdbcCommand
            Try
                For i As Integer = 0 To dtKABRKO.Rows.Count - 1

                    UPB.PerformStep()

                    Me.iBS_SetStatusText("Auswertung Rechnungsnummer '" + iBSStr(dtKABRKO.Rows(i).Item("NUMMER")).Trim + "' aktiv...")
                    Me.Refresh()

                    Try
                        DACMD.Parameters.Clear()
                        DACMD.Connection = cnnPGMKAIBS

                        DACMD.CommandText = "SELECT * FROM KABRDA WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER = ?"

                        DACMD.Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
                        DACMD.Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
                        DACMD.Parameters.Add("JAHR", OdbcType.Char).Value = Ex_JAHR
                        DACMD.Parameters.Add("BKR", OdbcType.Char).Value = Ex_BKR
                        ' Lines are fetched one header at a time with the same key fields plus the
                        ' header's NUMMER.
                        DACMD.Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(dtKABRKO.Rows(i).Item("NUMMER")).Trim

                        DACMD.CommandType = CommandType.Text

                        daKABRDA.SelectCommand = DACMD
                        dtKABRDA = New DataTable
                        dtKABRDA.Clear()
                        daKABRDA.Fill(dtKABRDA)

                        If dtKABRDA.Rows.Count > 0 Then

                            Try
                                For k As Integer = 0 To dtKABRDA.Rows.Count - 1
                                    CMP_OK = True

                                    ' A line with both ARTIKEL and POS empty is skipped and not
                                    ' counted in Z_ANZ.
                                    If iBSStr(dtKABRDA.Rows(k).Item("ARTIKEL")).Trim = "" And iBSStr(dtKABRDA.Rows(k).Item("POS")).Trim = "" Then CMP_OK = False

                                    If CMP_OK Then
                                        Z_ANZ += 1
                                        xARTIKEL = iBSStr(dtKABRDA.Rows(k).Item("ARTIKEL")).Trim
                                        xRECHNUNG = iBSStr(dtKABRKO.Rows(i).Item("NUMMER")).Trim

                                        ' When ARTIKEL is empty but POS is set, KAS113_RSHIFT is
                                        ' called with xARTIKEL and the ST5 to ST1, POS and IND
                                        ' fields, in that order.
                                        If xARTIKEL = "" Then
                                            KAS113_RSHIFT(xARTIKEL, "", iBSStr(dtKABRDA.Rows(k).Item("ST5")), iBSStr(dtKABRDA.Rows(k).Item("ST4")), iBSStr(dtKABRDA.Rows(k).Item("ST3")), iBSStr(dtKABRDA.Rows(k).Item("ST2")), iBSStr(dtKABRDA.Rows(k).Item("ST1")), iBSStr(dtKABRDA.Rows(k).Item("POS")), iBSStr(dtKABRDA.Rows(k).Item("IND")))
                                        End If

                                        xANR = iBSStr(dtKABRDA.Rows(k).Item("TEXT")).Trim

                                        Try
                                            ' Keeps the first 10 characters of DATUM's string
                                            ' form. An empty or shorter value makes Substring
                                            ' throw, and the date cell is then left empty.
                                            xDATUM = dtKABRDA.Rows(k).Item("DATUM").ToString.Substring(0, 10)
                                        Catch ex As Exception
                                            xDATUM = Nothing
                                        End Try

                                        xMENGE = iBSDec(dtKABRDA.Rows(k).Item("MENGE")).ToString("###,###,##0.000")
                                        xEINHEIT = iBSStr(dtKABRDA.Rows(k).Item("ME")).Trim

                                        xFAKTOR = iBSDec(dtKABRDA.Rows(k).Item("FAKTOR")).ToString("###,###,##0.00")
                                        xPROZENT = iBSDec(dtKABRDA.Rows(k).Item("PROZENT")).ToString("###,###,##0.00")

                                        xXMENGE = iBSDec(dtKABRDA.Rows(k).Item("MENGE"))
                                        ' A zero quantity counts as 1 only in the computation. The
                                        ' MEN column still shows the formatted stored value,
                                        ' 0.000.
                                        If xXMENGE = 0 Then xXMENGE = 1
                                        xXFAKTOR = iBSDec(dtKABRDA.Rows(k).Item("FAKTOR"))
                                        xXPROZ = iBSDec(dtKABRDA.Rows(k).Item("PROZENT"))

                                        ' The price is MENGE × (FAKTOR plus PROZENT percent of
                                        ' FAKTOR), rounded to 2 places with halves away from zero.
                                        ' For example, MENGE 2, FAKTOR 10.50 and PROZENT 20 give 2
                                        ' × (10.50 + 2.10) = 25.20.
                                        xXPROI = Math.Round(xXMENGE * (xXFAKTOR + (xXFAKTOR * xXPROZ) / 100), 2, MidpointRounding.AwayFromZero)

                                        xPROI = xXPROI.ToString("###,###,##0.00")

                                        ' The values follow the column order of EPDT: project,
                                        ' customer, article, text, date, quantity, unit, factor,
                                        ' percent, computed price, invoice number, and three
                                        ' empties.
                                        EPDT.Rows.Add(xPROJEKT, xKUNDE, xARTIKEL, xANR, xDATUM, xMENGE, xEINHEIT, xFAKTOR, xPROZENT, xPROI, xRECHNUNG, "", "", "")

                                    End If

                                Next


                            Catch ex As Exception

                            End Try
                        End If
                    Catch ex As Exception
                        ' A failure while reading one header's lines stops the whole evaluation.
                        ' The grid stays unbound and the progress bar is not reset.
                        Dim ST As New StackTrace
                        Dim EX_T As Exception = ex
                        Dim ShowMSG As Boolean = False
                        Dim VorhText As String = ""
                        Dim MSG As New GL.Fehlermeldung(ST, EX_T, ShowMSG, VorhText)
                        Exit Sub
                    End Try
                Next
            Catch ex As Exception
                Dim ST As New StackTrace
                Dim EX_T As Exception = ex
                Dim ShowMSG As Boolean = False
                Dim VorhText As String = ""
                Dim MSG As New GL.Fehlermeldung(ST, EX_T, ShowMSG, VorhText)
                Exit Sub
            End Try
        End Using

        ' Z_ANZ counts only lines that passed the ARTIKEL/POS check, so headers whose lines were
        ' all skipped still end here with no data.
        If Z_ANZ = 0 Then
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
            AR_VON.Focus()
            Exit Sub
        End If

        ' Sorts the view by the ANR column as text, ascending. Rows with equal ANR keep no
        ' guaranteed order.
        EPDT.DefaultView.Sort = "ANR ASC"
        EPANZ.DataSource = EPDT.DefaultView

        EPANZ.Location = New Point(0, 0)
        ' The grid sits at the top-left of MBANZ, uses its full width and leaves 50 pixels of
        ' height free below.
        EPANZ.Height = MBANZ.Height - 50
        EPANZ.Width = MBANZ.Width

        ' All range inputs are hidden so that only the result grid remains visible.
        LB_AR.Hide()
        AR_VON.Hide()
        AR_BIS.Hide()
        CB_ARS.Hide()

        LB_KS.Hide()
        KS_VON.Hide()
        KS_BIS.Hide()
        CB_KOS.Hide()

        LB_PR.Hide()
        PR_VON.Hide()

        LB_DA.Hide()
        DA_VON.Hide()
        DA_BIS.Hide()
        CB_SOA.Hide()
        CB_SOK.Hide()

        EPANZ.Show()

        ' Hides the progress display once the grid is shown.
        L_PB_ANZ("AUS", 0)

        ' B_OK is relabeled once a result is shown.
        B_OK.Text = "-->Excel"

    End Sub

    Private Sub tsm_EXPORT_EIN_Click(sender As Object, e As EventArgs) Handles tsm_EXPORT_EIN.Click
        ' Re-opens the parent menu and the export submenu so the menu stays visible after the
        ' click.
        tsm_FUNKTIONEN.ShowDropDown()
        tsm_EXPORT.ShowDropDown()
    End Sub

    Private Sub tsm_IMPORT_DEL_Click(sender As Object, e As EventArgs) Handles tsm_IMPORT_DEL.Click
        ' Re-opens the parent menu and the import submenu so the menu stays visible after the
        ' click.
        tsm_FUNKTIONEN.ShowDropDown()
        tsm_IMPORT.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Imports a text file whose lines start with "IBS_RKO" (header) or "IBS_RDA" (line data).
    ''' Lines with any other start are ignored.
    ''' </summary>
    Private Sub tsm_IMPORT_Click(sender As Object, e As EventArgs) Handles tsm_IMPORT.Click
        tsm_FUNKTIONEN.HideDropDown()

        Dim Datei As String = ""

        OFD.Filter = "Alle Dateien(*.*)|*.*"
        OFD.FileName = ""

        ' Cancelling the file dialog ends the handler before anything is read.
        If OFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            Datei = OFD.FileName
        Else
            Exit Sub
        End If

        Me.iBS_SetStatusText("Importdatei einlesen aktiv... ")
        Me.Refresh()

        Dim ImportDatei As String = Datei

        ' Encoding.Default reads the file in the system's default code page, not as UTF-8 by rule.
        Dim StreamReader As New StreamReader(ImportDatei, System.Text.Encoding.Default)
        Dim CI_ANZ As Integer = 0
        Dim SR_LINE As String = ""

        Dim lTABART As String = ""

        Try
            ' Peek returns -1 at end of stream, which ends the loop after the last line.
            Do Until StreamReader.Peek < 0

                SR_LINE = StreamReader.ReadLine

                If SR_LINE.StartsWith("IBS_RKO", StringComparison.Ordinal) Then

                    ' The status text changes only when the record kind changes, not on every
                    ' line.
                    If lTABART <> "KABRKO" Then
                        lTABART = "KABRKO"

                        Me.iBS_SetStatusText("Import 'Kopfdaten' aktiv... ")
                        Me.Refresh()
                    End If

                    L_IMPORT_KABRKO(SR_LINE)

                    ' A negative DollarStatus after a header line stops the whole import. The
                    ' field is reset, the file is closed, and no count message is shown.
                    If DollarStatus < 0 Then
                        DollarStatus = 0
                        StreamReader.Close()
                        Exit Sub
                    End If

                    ' Only header lines are counted. Line-data records are passed on, but their
                    ' outcome is not checked.
                    CI_ANZ += 1
                ElseIf SR_LINE.StartsWith("IBS_RDA", StringComparison.Ordinal) Then

                    If lTABART <> "KABRDA" Then
                        lTABART = "KABRDA"
                        Me.iBS_SetStatusText("Import 'Daten' aktiv... ")
                        Me.Refresh()
                    End If

                    L_IMPORT_KABRDA(SR_LINE)

                End If

            Loop
        Finally
            StreamReader.Close()
        End Try

        ASKText = ""
        ' Reports the number of header records read before any stop.
        PutItemID(ASKText, "T0", "Es wurden '" + CStr(CI_ANZ) + "' Rechnungen|Angebote importiert.")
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

        ' Clicks B_ALLES in code after the user closes the message.
        B_ALLES.PerformClick()

    End Sub


End Class
