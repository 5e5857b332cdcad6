' Handles input, focus and status-bar text for a block of fields on the KAL250 form, and runs
' three actions: storing a picked address in the project row, filling the start or end text box
' from a stored text, and swapping the PLANER and BAUHERR texts. Most fields follow the same pair
' of handlers: Enter calls L_SCHALTEN, sets the FARBE_AKT colours and a status hint, and Leave
' restores the display colours and clears the hint. KeyDown handlers move focus by hand with the
' arrow keys and Enter. The actions share form-wide state: the data adapters and tables,
' DollarStatus as set by ASK, and VerbindungsOffizier, which is cleared before the KAL250TX dialog
' and read after it closes.
Imports System.Data.Odbc
Imports GL.UFModule
Imports GL.GLModule

Partial Public Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Variablen"

#End Region

#Region "Tasteneingaben"
    ''' <summary>
    ''' Up jumps back to H_FAK, while Down, Enter and Tab all go to BAUHERR; any other key keeps its
    ''' default handling.
    ''' </summary>
    Private Sub H_UZEI1_KeyDown(sender As Object, e As KeyEventArgs) Handles H_UZEI1.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_FAK.Focus()
            Case Keys.Down, Keys.Enter, Keys.Tab
                BAUHERR.Focus()
        End Select
    End Sub
#End Region
#Region "Checkboxen"


#End Region


#Region "H_SEITE"
    ''' <summary>
    ''' Builds a copy of the text one character at a time, turning each ordinary space into
    ''' Chr(160), then runs it through iBSStr and Trim; for example "A B" becomes "A", Chr(160),
    ''' "B". If anything throws, the exception is swallowed and the text is left as it was.
    ''' </summary>
    Private Sub H_UZEI1_Leave(sender As Object, e As EventArgs) Handles H_UZEI1.Leave
        Try
            Dim X As String = ""

            ' An empty text skips the loop, so X stays "" and the field ends up empty.
            For i As Integer = 0 To H_UZEI1.Text.Length - 1

                '' Leerzeichen durch chr(160) ersetzen.
                If H_UZEI1.Text.Substring(i, 1) = " " Then
                    X = X & Chr(160)
                Else
                    X = X & H_UZEI1.Text.Substring(i, 1)
                End If

            Next

            H_UZEI1.Text = GL.GLModule.iBSStr(X).Trim

        Catch ex As Exception

        End Try
        ' The colours are reset outside the Try, so they are restored even when the conversion
        ' failed.
        H_UZEI1.ForeColor = FARBE_ANZ_V
        H_UZEI1.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        ' When the tsm_WIF_UNZ menu item is checked, the Appearance back colour is set to WIFFarbe
        ' after the plain BackColor.
        If tsm_WIF_UNZ.Checked Then
            H_UZEI1.Appearance.BackColor = WIFFarbe
        End If
    End Sub

    Private Sub H_SEITE_Enter(sender As Object, e As EventArgs) Handles H_SEITE.Enter
        L_SCHALTEN()

        H_SEITE.ForeColor = FARBE_AKT_V
        H_SEITE.BackColor = FARBE_AKT_H

        ' The hint tells the user that leaving the field empty means the default page count
        ' starting at 1; H_SEITE_Leave turns a zero into an empty field for this.
        iBS_SetStatusText("Eventuell abweichender Seitenzähler [Keine Eingabe: Standard von '1' beginnend.].")
        If tsm_WIF_SEI.Checked Then
            H_SEITE.Appearance.BackColor = WIFFarbe
        End If
    End Sub

    ''' <summary>
    ''' When CB_ABSEITE is checked, Down and Enter leave focus on H_SEITE itself; otherwise they
    ''' move on to BAUHERR. Tab is not handled here, unlike in H_UZEI1.
    ''' </summary>
    Private Sub H_SEITE_KeyDown(sender As Object, e As KeyEventArgs) Handles H_SEITE.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_FAK.Focus()
            Case Keys.Down
                If CB_ABSEITE.Checked Then
                    H_SEITE.Focus()
                Else
                    BAUHERR.Focus()
                End If
            Case Keys.Enter
                If CB_ABSEITE.Checked Then
                    H_SEITE.Focus()
                Else
                    BAUHERR.Focus()
                End If
        End Select
    End Sub

    Private Sub H_SEITE_Leave(sender As Object, e As EventArgs) Handles H_SEITE.Leave
        H_SEITE.ForeColor = FARBE_ANZ_V
        H_SEITE.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        If tsm_WIF_SEI.Checked Then
            H_SEITE.Appearance.BackColor = WIFFarbe
        End If

        ' Normalises the value through iBSInt and the custom format "###". Zero becomes "" because
        ' # placeholders show no insignificant zero, 7 stays "7", and 1234 still gives "1234"
        ' because extra digits are not cut off.
        H_SEITE.Value = iBSInt(H_SEITE.Value).ToString("###")

    End Sub

#End Region

#Region "BAUHERR"
    ''' <summary>
    ''' Swaps the two text boxes through the temporary X; nothing is written to the database here.
    ''' </summary>
    Private Sub B_TAUSCHEN_Click(sender As Object, e As EventArgs) Handles B_TAUSCHEN.Click
        Dim X As String

        X = PLANER.Text

        PLANER.Text = BAUHERR.Text

        BAUHERR.Text = X

    End Sub

    ''' <summary>
    ''' Nothing runs while StartMerker is set. L_GLADRES returns the picked address number through
    ''' its argument, and 0 means nothing was picked. After L_LESE_AD with "BH", a non-empty
    ''' AdressAuswahl(1) ends the method; an exception while reading it is ignored and the save
    ''' prompt follows.
    ''' </summary>
    Private Sub B_BAUHERR_Click(sender As Object, e As EventArgs) Handles B_BAUHERR.Click
        If StartMerker Then Exit Sub

        Dim GLADRESNR As Integer = 0

        L_GLADRES(GLADRESNR)

        If GLADRESNR = 0 Then
            Exit Sub
        End If

        L_LESE_AD(GLADRESNR, "BH")

        Try
            If AdressAuswahl(1) <> "" Then
                Exit Sub
            End If
        Catch ex As Exception
            ' nix zu tun 

        End Try

        ' ASKText is cleared and then filled key by key. T0 holds the question, B0 to B2 hold the
        ' button captions, and T1 to T5 and B3 to B5 are set to empty, so no stale entry from an
        ' earlier prompt stays in the string.
        ASKText = ""

        PutItemID(ASKText, "T0", "Soll die gewählte Adresse im Projekt gespeichert werden?")

        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")

        PutItemID(ASKText, "B0", "Als Bauherradresse")
        PutItemID(ASKText, "B1", "Als Planungsadresse")
        PutItemID(ASKText, "B2", "Nein")

        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")

        PutItemID(ASKText, "BI", "?")

        ' Reset before ASK so that a value left by an earlier dialog is not read. Only 1 and 2
        ' later change the row; anything above 2 ends the method here.
        DollarStatus = 0

        Call ASK()

        If DollarStatus > 2 Then
            Exit Sub
        End If

        ' The ODBC provider binds the ? placeholders by position, so the parameters must stay in
        ' the order FIRMA, then NUMMER.
        Dim l_CMD As New OdbcCommand

        Try
            l_CMD.Connection = cnnPGMKAIBS
            l_CMD.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"

            l_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            l_CMD.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR

            l_CMD.CommandType = CommandType.Text
            daKABPRO.SelectCommand = l_CMD

            ' Rows(0) below needs the project row; without it the method ends here. dtKABPRO is not
            ' recreated before Fill.
            daKABPRO.Fill(dtKABPRO)

            If dtKABPRO.Rows.Count = 0 Then
                Exit Sub
            End If

        Catch myException As System.Exception
            ' A failed query is reported through GL.Fehlermeldung, and then the whole form is
            ' closed instead of going on.
            Dim myTrace As New StackTrace()

            Dim myFehler As New GL.Fehlermeldung(myTrace, myException, False, "")

            Me.Close()
            Exit Sub

        Finally

        End Try

        Dim AdressBez As String = ""

        Try
            ' The name comes from the first row of dtGLADRES. If there is no row or the column
            ' cannot be read, AdressBez stays "", and that empty string is what goes into BAUHERR.
            AdressBez = GL.GLModule.iBSStr(dtGLADRES.Rows(0)("NAME1")).Trim
        Catch ex As Exception

        End Try

        ' Choice 1 stores both the number (BAUHERR1) and the name (BAUHERR). Choice 2 stores only
        ' the number in BAUHERR2. With any other value no column changes, but Update below still
        ' runs.
        If DollarStatus = 1 Then
            dtKABPRO.Rows(0)("BAUHERR1") = GLADRESNR
            dtKABPRO.Rows(0)("BAUHERR") = AdressBez
        ElseIf DollarStatus = 2 Then
            dtKABPRO.Rows(0)("BAUHERR2") = GLADRESNR
        End If


        Try
            ' Writes the changed project row back through daKABPRO. An error is reported but,
            ' unlike a failed read, the form stays open. The Finally disposes the command on every
            ' path through this block.
            daKABPRO.Update(dtKABPRO)
        Catch myException As System.Exception
            Dim myTrace As New StackTrace()

            Dim myFehler As New GL.Fehlermeldung(myTrace, myException, False, "")

            Exit Sub
        Finally
            l_CMD.Dispose()

        End Try

    End Sub

    Private Sub BAUHERR_Enter(sender As Object, e As EventArgs) Handles BAUHERR.Enter
        L_SCHALTEN()
        BAUHERR.ForeColor = FARBE_AKT_V
        BAUHERR.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Adresse des Bauherrn, Auftraggebers.")
        ' Refresh repaints at once, so the new colours and status text show before the user types.
        Me.Refresh()
    End Sub

    Private Sub BAUHERR_Leave(sender As Object, e As EventArgs) Handles BAUHERR.Leave
        BAUHERR.ForeColor = FARBE_ANZ_V
        BAUHERR.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
#End Region

#Region "PLANER"
    ''' <summary>
    ''' Uses the same address pick as B_BAUHERR_Click but passes "PL" to L_LESE_AD and has no save
    ''' prompt. AdressAuswahl(1) is reset to Nothing afterwards even when no address was picked.
    ''' </summary>
    Private Sub B_PLANER_Click(sender As Object, e As EventArgs) Handles B_PLANER.Click
        If StartMerker Then Exit Sub

        Dim GLADRESNR As Integer = 0

        L_GLADRES(GLADRESNR)

        If GLADRESNR > 0 Then
            L_LESE_AD(GLADRESNR, "PL")
        End If

        AdressAuswahl(1) = Nothing

    End Sub

    Private Sub PLANER_Enter(sender As Object, e As EventArgs) Handles PLANER.Enter
        L_SCHALTEN()
        PLANER.ForeColor = FARBE_AKT_V
        PLANER.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Adresse des Planungsbüros.")
        Me.Refresh()
    End Sub

    Private Sub PLANER_Leave(sender As Object, e As EventArgs) Handles PLANER.Leave
        PLANER.ForeColor = FARBE_ANZ_V
        PLANER.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()


    End Sub
#End Region

#Region "H_ANFANG"
    ''' <summary>
    ''' Empties the start text; any exception from Clear is ignored.
    ''' </summary>
    Private Sub B_ALOE_Click(sender As Object, e As EventArgs) Handles B_ALOE.Click
        Try
            H_ANFANG.Clear()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Shows a wait cursor and clears VerbindungsOffizier, so only a value set while KAL250TX is
    ''' open triggers a load. The form is disabled during the modal dialog and re-enabled in the
    ''' Finally, even if the dialog throws. If the value is still "" afterwards, nothing is loaded.
    ''' </summary>
    Private Sub B_ANFANG_Click(sender As Object, e As EventArgs) Handles B_ANFANG.Click
        Cursor.Current = Cursors.WaitCursor
        VerbindungsOffizier = ""
        Dim TXForm As New KAL250TX
        TXForm.ShowInTaskbar = False
        Try
            Me.Enabled = False
            TXForm.ShowDialog()
            TXForm.Dispose()

        Catch myException As System.Exception
            Dim myTrace As New StackTrace()
            Dim myFehler As New GL.Fehlermeldung(myTrace, myException, False, "")
        Finally
            Me.Enabled = True
        End Try

        If VerbindungsOffizier <> "" Then

            ' RTF_AKTIV chooses the source. When set, the row in GLRTFTEXT with PROGRAMM "BAR-"
            ' plus the key and LFDNR 0 is read over cnnPGMDBIBS, so key "A1" looks up "BAR-A1",
            ' and it goes in as RTF. Otherwise KASTEX is read over cnnPGMKAIBS with FIRMA 0 and
            ' the plain key, and the result goes in as trimmed text.
            If RTF_AKTIV Then


                Dim l_CMD As New OdbcCommand
                Try
                    l_CMD.Connection = cnnPGMDBIBS
                    l_CMD.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM = ? AND LFDNR = ?"

                    l_CMD.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "BAR-" & VerbindungsOffizier
                    l_CMD.Parameters.Add("LFDNR", Odbc.OdbcType.Int).Value = 0

                    l_CMD.CommandType = CommandType.Text
                    daGLRTFTEXT.SelectCommand = l_CMD

                    ' A new table for each lookup, because Fill adds rows to an existing table and
                    ' Rows(0) would then find an older text.
                    dtGLRTFTEXT = New DataTable

                    daGLRTFTEXT.Fill(dtGLRTFTEXT)

                    ' With no matching row the method ends before the reset at its end, so
                    ' VerbindungsOffizier keeps the key until the next click clears it.
                    If dtGLRTFTEXT.Rows.Count = 0 Then

                        Exit Sub
                    End If


                Catch myException As System.Exception
                    ' In the RTF branch an error does not end the method. Because the table was
                    ' recreated before Fill, it is then empty, and the guarded Rows(0) read below
                    ' fails quietly, leaving H_ANFANG unchanged.
                    Dim myTrace As New StackTrace()

                    Dim myFehler As New GL.Fehlermeldung(myTrace, myException, False, "")


                Finally
                    l_CMD.Dispose()

                End Try


                Try
                    H_ANFANG.Rtf = dtGLRTFTEXT.Rows(0)("RTFTEXT")
                Catch ex As Exception

                End Try

            Else

                Dim l_CMD As New OdbcCommand
                Try
                    l_CMD.Connection = cnnPGMKAIBS
                    l_CMD.CommandText = "SELECT * FROM KASTEX WHERE FIRMA = ? AND NUMMER = ?"

                    l_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 0
                    l_CMD.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = VerbindungsOffizier

                    l_CMD.CommandType = CommandType.Text
                    daKASTEX.SelectCommand = l_CMD

                    dtKASTEX = New DataTable

                    daKASTEX.Fill(dtKASTEX)

                    If dtKASTEX.Rows.Count = 0 Then

                        Exit Sub
                    End If


                Catch myException As System.Exception
                    Dim myTrace As New StackTrace()

                    Dim myFehler As New GL.Fehlermeldung(myTrace, myException, False, "")
                    ' In the plain-text branch an error must end the method, because the Rows(0)
                    ' read below has no Try of its own.
                    Exit Sub

                Finally
                    l_CMD.Dispose()

                End Try

                H_ANFANG.Text = GL.GLModule.iBSStr(dtKASTEX.Rows(0)("TEXT")).Trim
            End If

            ' Cleared only after a text was loaded successfully.
            VerbindungsOffizier = ""

        End If
    End Sub

    ''' <summary>
    ''' Unlike the other fields, the text boxes change no colours on Enter or Leave; they only set
    ''' and clear the status hint.
    ''' </summary>
    Private Sub H_ANFANG_Enter(sender As Object, e As EventArgs) Handles H_ANFANG.Enter
        L_SCHALTEN()
        iBS_SetStatusText("Anfangstexte der Angebotsschreibung.")
        Me.Refresh()

    End Sub

    Private Sub H_ANFANG_Leave(sender As Object, e As EventArgs) Handles H_ANFANG.Leave

        iBS_SetStatusText("")
        Me.Refresh()

    End Sub
#End Region

#Region "H_ENDE"
    Private Sub B_ELOE_Click(sender As Object, e As EventArgs) Handles B_ELOE.Click
        Try
            H_ENDE.Clear()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Works exactly like B_ANFANG_Click, with the same dialog, sources, keys and exit paths, but
    ''' fills H_ENDE. Any change to the lookup has to be made in both handlers.
    ''' </summary>
    Private Sub B_ENDE_Click(sender As Object, e As EventArgs) Handles B_ENDE.Click
        Cursor.Current = Cursors.WaitCursor
        VerbindungsOffizier = ""
        Dim TXForm As New KAL250TX
        TXForm.ShowInTaskbar = False
        Try
            Me.Enabled = False
            TXForm.ShowDialog()
            TXForm.Dispose()

        Catch myException As System.Exception
            Dim myTrace As New StackTrace()
            Dim myFehler As New GL.Fehlermeldung(myTrace, myException, False, "")
        Finally
            Me.Enabled = True
        End Try

        If VerbindungsOffizier <> "" Then

            If RTF_AKTIV Then


                Dim l_CMD As New OdbcCommand
                Try
                    l_CMD.Connection = cnnPGMDBIBS
                    l_CMD.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM = ? AND LFDNR = ?"

                    l_CMD.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "BAR-" & VerbindungsOffizier
                    l_CMD.Parameters.Add("LFDNR", Odbc.OdbcType.Int).Value = 0

                    l_CMD.CommandType = CommandType.Text
                    daGLRTFTEXT.SelectCommand = l_CMD

                    dtGLRTFTEXT = New DataTable

                    daGLRTFTEXT.Fill(dtGLRTFTEXT)

                    ' As in the start-text handler, an empty result ends the method and leaves
                    ' VerbindungsOffizier set.
                    If dtGLRTFTEXT.Rows.Count = 0 Then

                        Exit Sub
                    End If


                Catch myException As System.Exception
                    Dim myTrace As New StackTrace()

                    Dim myFehler As New GL.Fehlermeldung(myTrace, myException, False, "")


                Finally
                    l_CMD.Dispose()

                End Try


                Try
                    ' A missing row or a failed query ends up here as a swallowed exception, and
                    ' H_ENDE keeps its old content.
                    H_ENDE.Rtf = dtGLRTFTEXT.Rows(0)("RTFTEXT")
                Catch ex As Exception

                End Try

            Else

                Dim l_CMD As New OdbcCommand
                Try
                    l_CMD.Connection = cnnPGMKAIBS
                    l_CMD.CommandText = "SELECT * FROM KASTEX WHERE FIRMA = ? AND NUMMER = ?"

                    l_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 0
                    l_CMD.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = VerbindungsOffizier

                    l_CMD.CommandType = CommandType.Text
                    daKASTEX.SelectCommand = l_CMD

                    dtKASTEX = New DataTable

                    daKASTEX.Fill(dtKASTEX)

                    If dtKASTEX.Rows.Count = 0 Then

                        Exit Sub
                    End If


                Catch myException As System.Exception
                    Dim myTrace As New StackTrace()

                    Dim myFehler As New GL.Fehlermeldung(myTrace, myException, False, "")
                    Exit Sub

                Finally
                    l_CMD.Dispose()

                End Try

                ' Only reached when KASTEX returned a row; on a query error the Catch above has
                ' already left the method.
                H_ENDE.Text = GL.GLModule.iBSStr(dtKASTEX.Rows(0)("TEXT")).Trim
            End If

            VerbindungsOffizier = ""

        End If
    End Sub

    Private Sub H_ENDE_Enter(sender As Object, e As EventArgs) Handles H_ENDE.Enter
        L_SCHALTEN()
        iBS_SetStatusText("Schlußtexte der Angebotsschreibung.")
        Me.Refresh()
    End Sub

    Private Sub H_ENDE_Leave(sender As Object, e As EventArgs) Handles H_ENDE.Leave
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
#End Region

#Region "CB_PDF"
    ''' <summary>
    ''' The check boxes mark focus only through their back colour. Leave sets a fixed light grey,
    ''' ARGB 255, 240, 240, 240, instead of FARBE_ANZ_H.
    ''' </summary>
    Private Sub CB_PDF_Enter(sender As Object, e As EventArgs) Handles CB_PDF.Enter
        L_SCHALTEN()
        iBS_SetStatusText("Aktiviert: Es wird eine PDF Datei erzeugt.")
        CB_PDF.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up goes to H_ANFANG when it is enabled and to PLANER otherwise. Down and Enter start the
    ''' chain CB_DRD, CB_DRW, CB_VOR, CB_BA and F8, which the handlers below follow in both
    ''' directions.
    ''' </summary>
    Private Sub CB_PDF_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_PDF.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                If H_ANFANG.Enabled Then
                    H_ANFANG.Focus()
                Else
                    PLANER.Focus()
                End If
            Case Keys.Down, Keys.Enter
                CB_DRD.Focus()
        End Select
    End Sub

    Private Sub CB_PDF_Leave(sender As Object, e As EventArgs) Handles CB_PDF.Leave
        iBS_SetStatusText("")
        CB_PDF.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

#End Region
#Region "CB_DRD"
    Private Sub CB_DRD_Enter(sender As Object, e As EventArgs) Handles CB_DRD.Enter
        L_SCHALTEN()
        iBS_SetStatusText("Aktiviert: Der Druck wird sofort auf dem Drucker ausgegeben.")
        CB_DRD.BackColor = FARBE_AKT_H
    End Sub

    Private Sub CB_DRD_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_DRD.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_PDF.Focus()
            Case Keys.Down, Keys.Enter
                CB_DRW.Focus()
        End Select
    End Sub

    Private Sub CB_DRD_Leave(sender As Object, e As EventArgs) Handles CB_DRD.Leave
        iBS_SetStatusText("")
        CB_DRD.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
#End Region
#Region "CB_DRW"
    ''' <summary>
    ''' Unlike CB_PDF, CB_DRD and CB_BA, this handler and CB_VOR_Enter do not call L_SCHALTEN.
    ''' </summary>
    Private Sub CB_DRW_Enter(sender As Object, e As EventArgs) Handles CB_DRW.Enter
        iBS_SetStatusText("Aktiviert: Der Druck wird  auf einen noch zu wählenden Drucker ausgegeben.")
        CB_DRW.BackColor = FARBE_AKT_H
    End Sub

    Private Sub CB_DRW_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_DRW.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_DRD.Focus()
            Case Keys.Down, Keys.Enter
                CB_VOR.Focus()
        End Select
    End Sub

    Private Sub CB_DRW_Leave(sender As Object, e As EventArgs) Handles CB_DRW.Leave
        iBS_SetStatusText("")
        CB_DRW.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
#End Region
#Region "CB_VOR"
    Private Sub CB_VOR_Enter(sender As Object, e As EventArgs) Handles CB_VOR.Enter
        iBS_SetStatusText("Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben.")
        CB_VOR.BackColor = FARBE_AKT_H
    End Sub

    Private Sub CB_VOR_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_VOR.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_DRW.Focus()
            Case Keys.Down, Keys.Enter
                CB_BA.Focus()
        End Select
    End Sub

    Private Sub CB_VOR_Leave(sender As Object, e As EventArgs) Handles CB_VOR.Leave
        iBS_SetStatusText("")
        CB_VOR.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
#End Region

#Region "CB_BA"
    ''' <summary>
    ''' The hint includes the current BAUAKTE value. When tsm_WIF_MBA is checked, WIFFarbe is set
    ''' both here and on Leave, so that marking stays after focus moves on; otherwise the usual
    ''' active colour and grey are used.
    ''' </summary>
    Private Sub CB_BA_Enter(sender As Object, e As EventArgs) Handles CB_BA.Enter
        L_SCHALTEN()

        iBS_SetStatusText("Aktiviert: Die PDF Datei wird in der Bauakte: " & BAUAKTE & "gespeichert.")
        If tsm_WIF_MBA.Checked Then
            CB_BA.BackColor = WIFFarbe
        Else
            CB_BA.BackColor = FARBE_AKT_H
        End If

    End Sub

    Private Sub CB_BA_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_BA.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_VOR.Focus()
            Case Keys.Down, Keys.Enter
                F8.Focus()
        End Select
    End Sub

    Private Sub CB_BA_Leave(sender As Object, e As EventArgs) Handles CB_BA.Leave
        iBS_SetStatusText("")
        If tsm_WIF_MBA.Checked Then
            CB_BA.BackColor = WIFFarbe
        Else
            CB_BA.BackColor = Color.FromArgb(255, 240, 240, 240)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' The menu item only calls KAS111_FASTVIEWER_CLIENT.
    ''' </summary>
    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111_FASTVIEWER_CLIENT()
    End Sub
End Class
