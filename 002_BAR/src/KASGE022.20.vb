' Menu, toolbar and key handlers for the KASGE022 form, working on the KASGER rows held in
' dtKASGER. Most menu items open another form as a modal dialog with this form disabled, re-enable
' it in Finally, and only after a dialog that did not throw reload a lookup list and refocus
' H_NUMMER. The search box filters dvKASGER through SS.SUCHEN, and B_NEU steps H_NUMMER by SCHRITT
' and either shows the existing row for that number or starts a new one from the previous row.
' Copy and rename share the H_COPY and H_COPY_KAT fields, with CB_LOE telling the two modes apart.
' Every user message fills the shared ASKText with PutItemID items, zeroes DollarStatus and then
' calls SS.ASK.
Imports System.Data.Odbc
Imports VS.FORM.KAS.KASGR001
Imports SS = BAR.BAR_Subs
Imports MB = BAR.BAR_MimeBehandlung
Imports ET = BAR.BAR_Express_Tool
Imports BAR.OutlookGrid
Imports ZUG = BAR.ZugFerd
Imports SF = BAR.SpezialFunktions
Imports GL

Partial Class KASGE022
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Menüs und Quicky"
    ''' <summary>
    ''' Finally runs before the Exit Sub in Catch takes effect, so the form is re-enabled on every
    ''' path, but L_HOLE_KA and the refocus happen only when the dialog closed without an exception.
    ''' </summary>
    Private Sub tsm_KASKA010_Click(sender As Object, e As EventArgs) Handles tsm_KASKA010.Click
        Dim KASKA010_PRG As New KASKA010
        KASKA010_PRG.ShowInTaskbar = False

        Try
            ' The dialog is disposed right after ShowDialog returns; if ShowDialog throws, the
            ' Dispose line is skipped.
            Me.Enabled = False
            KASKA010_PRG.ShowDialog()
            KASKA010_PRG.Dispose()
        Catch ex As System.Exception
            Dim st As New StackTrace(True)
            Dim Fm As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try


        L_HOLE_KA()
        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' Same modal pattern as above, ending with L_HOLE_GR instead of L_HOLE_KA.
    ''' </summary>
    Private Sub tsm_KASGW006_Click(sender As Object, e As EventArgs) Handles tsm_KASGW006.Click
        Dim KASGW006_PRG As New KASGW006
        KASGW006_PRG.ShowInTaskbar = False
        ' Gerätegruppen
        KASGW006_PRG.GRUPPEN_TYP = "G"

        ' GRUPPEN_TYP is set before ShowDialog so the dialog has it from the start; "G" is also
        ' the TYP value used for the KASKAT catalog lookup in H_COPY_KAT_Leave.
        Try
            Me.Enabled = False
            KASGW006_PRG.ShowDialog()
            KASGW006_PRG.Dispose()
        Catch ex As System.Exception
            Dim st As New StackTrace(True)
            Dim Fm As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        L_HOLE_GR()
        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' Unlike the other dialogs, this one leaves ShowInTaskbar at its default and does not move
    ''' focus back to H_NUMMER after L_HOLE_SM.
    ''' </summary>
    Private Sub tsm_KASSM025_Click(sender As Object, e As EventArgs) Handles tsm_KASSM025.Click
        Dim KASSM025_PRG As New KASSM025

        Try
            Me.Enabled = False
            KASSM025_PRG.ShowDialog()
            KASSM025_PRG.Dispose()
        Catch ex As System.Exception
            Dim st As New StackTrace(True)
            Dim Fm As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        L_HOLE_SM()
    End Sub

    Private Sub tsm_KASMA020_Click(sender As Object, e As EventArgs) Handles tsm_KASMA020.Click
        Dim KASMA020_PRG As New KASMA020
        KASMA020_PRG.ShowInTaskbar = False

        Try
            Me.Enabled = False
            KASMA020_PRG.ShowDialog()
            KASMA020_PRG.Dispose()
        Catch ex As System.Exception
            Dim st As New StackTrace(True)
            Dim Fm As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        ' No list is reloaded here; a negative DollarStatus after the dialog only skips the
        ' refocus of H_NUMMER.
        If DollarStatus < 0 Then Exit Sub
        H_NUMMER.Focus()
    End Sub

    Private Sub tsm_KASLO024_Click(sender As Object, e As EventArgs) Handles tsm_KASLO024.Click
        Dim KASLO024_PRG As New KASLO024
        KASLO024_PRG.ShowInTaskbar = False

        Try
            Me.Enabled = False
            KASLO024_PRG.ShowDialog()
            KASLO024_PRG.Dispose()
        Catch ex As System.Exception
            Dim st As New StackTrace(True)
            Dim Fm As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        ' Same rule as in tsm_KASMA020_Click: a negative DollarStatus skips the refocus.
        If DollarStatus < 0 Then Exit Sub
        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' Reads the global settings row from KAVOR, builds PROGRAMM_INFO from its DRVOR value and then
    ''' opens ANZINFO as a modeless owned window. When no settings row exists, the user gets a
    ''' message and no window opens.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click

        ' >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
        ' Hier sind alle Texte für ASK
        Dim KAVORRead As New OdbcCommand
        KAVORRead.Parameters.Clear()
        Dim INFORead As OdbcCommand
        Try

            KAVORRead.Connection = cnnPGMKAIBS
            KAVORRead.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            KAVORRead.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            KAVORRead.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            KAVORRead.CommandType = Data.CommandType.Text
            daKAVOR.SelectCommand = KAVORRead
            ' DataAdapter.Fill adds rows to an existing table, so the table is cleared first to
            ' keep rows from an earlier click out of the row count below.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)


            Dim INFORead_Pfad As String = ""
            If dtKAVOR.Rows.Count = 0 Then
                BAR_Global.ASKText = ""
                ' ASKText is emptied first and then every T and B item is set, so the message
                ' carries no text from an earlier message; the same block recurs for every message
                ' in this form.
                PutItemID(BAR_Global.ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "F")
                BAR_Global.DollarStatus = 0
                SS.ASK()
                Exit Sub
            Else
                ' Only the first matching row is used if KAVOR returns several.
                INFORead_Pfad = dtKAVOR.Rows(0).Item("DRVOR")    'Pfad als Variable
            End If

            ' Any exception in this block is reported and the window is not opened.
            ' PROGRAMM_INFO then keeps whatever value it had before.
            PROGRAMM_INFO = GL.iBSStr(GL.GetItemID(INFORead_Pfad, "INFO")).Trim  'String nur mit Pfad 

            ' A path item P from DRVOR becomes P\022 Geräte; Trim only strips whitespace, so the
            ' separator is added as is.
            PROGRAMM_INFO = PROGRAMM_INFO & "\" & "022 Geräte" 'längerer String mit Pfad & Unterverzeichnis

        Catch ex As System.Exception
            Dim st As New StackTrace(True)
            Dim Fm As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            ' This also runs for the missing-settings Exit Sub and for the error exit.
            If KAVORRead IsNot Nothing Then KAVORRead.Dispose()
        End Try
        ' <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<

        Dim NeFo As New ANZINFO
        ' As an owned form, the info window stays in front of this form and closes with it. Show,
        ' not ShowDialog, leaves this form usable while the window is open.
        Me.AddOwnedForm(NeFo)
        NeFo.ShowInTaskbar = True
        NeFo.Text = "Geräte"

        Try
            NeFo.Show()
            NeFo.Activate()

        Catch ex As System.Exception
            Dim st As New StackTrace(True)
            Dim Fm As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
        End Try
    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub
#End Region

#Region "Suchen"

    Private Sub tsm_N_Click(sender As Object, e As EventArgs) Handles tsm_N.Click
        GEANZ.Focus()
    End Sub

    ''' <summary>
    ''' SUEIN is hidden again by SUEIN_KeyDown once Down or Enter moves focus to GEANZ.
    ''' </summary>
    Private Sub tsm_F_Click(sender As Object, e As EventArgs) Handles tsm_F.Click
        SUEIN.Visible = True
        SUEIN.Focus()
    End Sub

    Private Sub tsm_X_Click(sender As Object, e As EventArgs) Handles tsm_X.Click
        H_NUMMER.Focus()
    End Sub


    ''' <summary>
    ''' The text is trimmed before the # test, so " #AB" counts as a prefix search too. Examples:
    ''' "#AB" searches "AB" with BuchstabenMerker True, "AB" searches "AB" with False, and "" or "#"
    ''' alone run no search.
    ''' </summary>
    Private Sub SUEIN_TextChanged(sender As Object, e As EventArgs) Handles SUEIN.TextChanged
        Dim StringWert As String = GL.iBSStr(SUEIN.Value).Trim
        Dim BuchstabenMerker As Boolean = True
        If StringWert = "" Then
            Exit Sub
        ElseIf StringWert.Substring(0, 1) = "#" Then
            Dim Laenge As Integer = StringWert.Length
            If Laenge = 1 Then
                Exit Sub
            Else
                BuchstabenMerker = True
                StringWert = StringWert.Substring(1, Laenge - 1)
            End If
        Else
            BuchstabenMerker = False
        End If

        SS.SUCHEN(dvKASGER, StringWert, BuchstabenMerker)
    End Sub

    Private Sub SUEIN_Enter(sender As Object, e As EventArgs) Handles SUEIN.Enter
        iBS_SetStatusText("Suchbegriff 'Buchstabenweise' eingeben, dann mit Enter oder Strg+N in der Liste navigieren. Die Eingabe '#' und Suchbegriff sucht nach dem Schema: Beginnt mit...")
        Me.Refresh()
    End Sub

    Private Sub SUEIN_KeyDown(sender As Object, e As KeyEventArgs) Handles SUEIN.KeyDown
        ' Keystrokes are ignored while StartMerker is set. Only Down and Enter act, handing focus
        ' to the list GEANZ and hiding the box; the other listed keys are matched only so they do
        ' nothing.
        If StartMerker Then Exit Sub
        Select Case e.KeyValue

            Case Keys.Up
            Case Keys.Down
                GEANZ.Focus()
                SUEIN.Visible = False
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.PageUp
            Case Keys.Home
            Case Keys.Enter
                GEANZ.Focus()
                SUEIN.Visible = False
            Case Keys.End
        End Select

    End Sub

    Private Sub SUEIN_Leave(sender As Object, e As EventArgs) Handles SUEIN.Leave
    End Sub

    ''' <summary>
    ''' Clicking a menu item closes the menu, so both dropdown levels are reopened to keep the
    ''' export options in view.
    ''' </summary>
    Private Sub tsm_EXART_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXART_EXCEL.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_QUER_Click(sender As Object, e As EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub
#End Region

#Region "Quicky"
    ''' <summary>
    ''' The toolbar button only delegates, so button and menu item always behave the same.
    ''' </summary>
    Private Sub tsb_QUICKY_Click(sender As Object, e As EventArgs) Handles tsb_QUICKY.Click
        tsm_QUICKY.PerformClick()


    End Sub

    ''' <summary>
    ''' QUICKY gets this form's Name and a caption before it opens. After it closes, an empty
    ''' FolgeProgramm moves focus to F8, and any other value clicks F7.
    ''' </summary>
    Private Sub tsm_QUICKY_Click(sender As Object, e As EventArgs) Handles tsm_QUICKY.Click
        Dim QQQ As New QUICKY
        QQQ.QUICKY_NAM = Me.Name
        QQQ.QUICKY_BEZ = "022" & vbNewLine & "G e r ä t e"

        QQQ.ShowInTaskbar = False
        Try
            Me.Enabled = False

            QQQ.AutoScroll = True
            QQQ.ShowInTaskbar = False
            QQQ.ShowDialog()

            QQQ.Dispose()
        Catch ex As System.Exception
            Dim st As New StackTrace(True)
            Dim Fm As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        If FolgeProgramm = "" Then
            F8.Focus()
        Else
            F7.PerformClick()
        End If
    End Sub
#End Region

    Private Sub F1_Click(sender As Object, e As EventArgs) Handles F1.Click
        B_NEU.PerformClick()
    End Sub

    ''' <summary>
    ''' Adds SCHRITT to the number in H_NUMMER and keeps its width by zero padding. Example: "0042"
    ''' with SCHRITT 10 gives 52 and pos 4, so "0052". Padding never truncates, so "99" plus 1
    ''' becomes "100". For lengths 0 or above 15, H_NUMMER keeps its old value.
    ''' </summary>
    Private Sub B_NEU_Click(sender As Object, e As EventArgs) Handles B_NEU.Click

        Dim pos As Integer = H_NUMMER.Value.length
        Dim Zahl As Integer = CDec(iBSInt(H_NUMMER.Value) + SCHRITT.Value)

        If pos = 1 Then
            H_NUMMER.Value = Zahl.ToString("0")
        ElseIf pos = 2 Then
            H_NUMMER.Value = Zahl.ToString("00")
        ElseIf pos = 3 Then
            H_NUMMER.Value = Zahl.ToString("000")
        ElseIf pos = 4 Then
            H_NUMMER.Value = Zahl.ToString("0000")
        ElseIf pos = 5 Then
            H_NUMMER.Value = Zahl.ToString("00000")
        ElseIf pos = 6 Then
            H_NUMMER.Value = Zahl.ToString("000000")
        ElseIf pos = 7 Then
            H_NUMMER.Value = Zahl.ToString("0000000")
        ElseIf pos = 8 Then
            H_NUMMER.Value = Zahl.ToString("00000000")
        ElseIf pos = 9 Then
            H_NUMMER.Value = Zahl.ToString("000000000")
        ElseIf pos = 10 Then
            H_NUMMER.Value = Zahl.ToString("0000000000")
        ElseIf pos = 11 Then
            H_NUMMER.Value = Zahl.ToString("00000000000")
        ElseIf pos = 12 Then
            H_NUMMER.Value = Zahl.ToString("000000000000")
        ElseIf pos = 13 Then
            H_NUMMER.Value = Zahl.ToString("0000000000000")
        ElseIf pos = 14 Then
            H_NUMMER.Value = Zahl.ToString("00000000000000")
        ElseIf pos = 15 Then
            H_NUMMER.Value = Zahl.ToString("000000000000000")
        End If

        ' >>>>> Von KASG022 Daten Neuanlage übernehmen
        Dim KASGER_Info As String = iBSStr(dtKASGER.Rows(0).Item("NUMMER")).Trim  ' Das isses

        ' KASGER_Info is read from the old dtKASGER before the query replaces that table, so it
        ' holds the NUMMER of the previously loaded record; that read needs dtKASGER to have at
        ' least one row.
        Dim cmdValue As New OdbcCommand
        cmdValue.Parameters.Clear()
        Try
            cmdValue.Connection = cnnPGMKAIBS
            cmdValue.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
            cmdValue.Parameters.Add("FIRMA", OdbcType.Int).Value = GE_FIRMA
            cmdValue.Parameters.Add("KATALOG", OdbcType.Char).Value = DD_KAT.Value
            cmdValue.Parameters.Add("NUMMER", OdbcType.Char).Value = H_NUMMER.Value
            cmdValue.CommandType = CommandType.Text
            daKASGER.SelectCommand = cmdValue
            dtKASGER = New DataTable
            dtKASGER.Clear()
            ' The query looks for a row with the stepped number in the current FIRMA and catalog.
            ' If none exists, L_ANL_NEU gets the previous number; otherwise L_ANZ runs on the row
            ' that was found.
            daKASGER.Fill(dtKASGER)
            If dtKASGER.Rows.Count = 0 Then
                L_ANL_NEU(KASGER_Info)
            Else
                L_ANZ()
            End If
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Fm As New GL.Fehlermeldung(st, ex, False)
        Finally
            If cmdValue IsNot Nothing Then cmdValue.Dispose()
        End Try

        ' This runs even when the query above failed and was reported.
        BEZ.Focus()

    End Sub

    ''' <summary>
    ''' The message only informs the user; KASOUT.SOUND is called whether or not SoundOnOff is set,
    ''' and the Options menu is then reopened.
    ''' </summary>
    Private Sub tsm_TON_Click(sender As Object, e As EventArgs) Handles tsm_TON.Click

        If Not SoundOnOff Then
            ASKText = ""

            PutItemID(ASKText, "T0", "Sie haben die Tonausgabe im Login deaktiviert!")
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

            SS.ASK()
        End If

        KASOUT.SOUND(TonProgrammEnde, 1000)
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Copy mode shows the target catalog field and hides an unchecked CB_LOE. Rename mode in
    ''' tsm_U_Click hides the catalog field and checks CB_LOE, which H_COPY_Enter reads to pick its
    ''' status text.
    ''' </summary>
    Private Sub tsm_K_Click(sender As Object, e As EventArgs) Handles tsm_K.Click
        H_COPY.Visible = True
        H_COPY_KAT.Visible = True
        CB_LOE.Visible = False
        CB_LOE.Checked = False
        H_COPY.Focus()
    End Sub

    Private Sub tsm_U_Click(sender As Object, e As EventArgs) Handles tsm_U.Click
        H_COPY.Visible = True
        H_COPY_KAT.Visible = False
        CB_LOE.Visible = True
        CB_LOE.Checked = True
        H_COPY.Focus()
    End Sub


    ''' <summary>
    ''' Enter and Leave swap between the FARBE_AKT and FARBE_ANZ colour pairs to mark the active
    ''' field.
    ''' </summary>
    Private Sub H_COPY_Enter(sender As Object, e As EventArgs) Handles H_COPY.Enter
        H_COPY.Appearance.ForeColor = FARBE_AKT_V
        H_COPY.Appearance.BackColor = FARBE_AKT_H
        If CB_LOE.Checked Then
            iBS_SetStatusText("Umbennen des angezeigten Satzes in diese hier eingegebene Nummer. Dann mit 'Enter' auslösen.")
            Me.Refresh()
        Else
            iBS_SetStatusText("Kopieren des angezeigten Satzes in diese hier eingegebene Nummer. Dann mit 'Enter' auslösen.")
            Me.Refresh()
        End If
    End Sub

    Private Sub H_COPY_KeyDown(sender As Object, e As KeyEventArgs) Handles H_COPY.KeyDown
        Dim kcode As Integer
        kcode = e.KeyValue
        Select Case kcode

            Case Keys.Enter
                ' Only a truly empty value is rejected here; otherwise Enter moves on to the
                ' catalog field.
                If H_COPY.Value = "" Then
                    BAR_Global.ASKText = ""

                    PutItemID(BAR_Global.ASKText, "T0", "Sie haben nichts eingegeben!")
                    PutItemID(BAR_Global.ASKText, "T1", "")
                    PutItemID(BAR_Global.ASKText, "T2", "")
                    PutItemID(BAR_Global.ASKText, "T3", "")
                    PutItemID(BAR_Global.ASKText, "T4", "")
                    PutItemID(BAR_Global.ASKText, "T5", "")
                    PutItemID(BAR_Global.ASKText, "B0", "OK")
                    PutItemID(BAR_Global.ASKText, "B1", "")
                    PutItemID(BAR_Global.ASKText, "B2", "")
                    PutItemID(BAR_Global.ASKText, "B3", "")
                    PutItemID(BAR_Global.ASKText, "B4", "")
                    PutItemID(BAR_Global.ASKText, "B5", "")
                    PutItemID(BAR_Global.ASKText, "BI", "?")

                    BAR_Global.DollarStatus = 0

                    SS.ASK()

                    H_COPY.Focus()
                Else
                    H_COPY_KAT.Focus()
                End If
        End Select
    End Sub

    Private Sub H_COPY_Leave(sender As Object, e As EventArgs) Handles H_COPY.Leave
        H_COPY.Appearance.ForeColor = FARBE_ANZ_V
        H_COPY.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub H_COPY_KAT_Enter(sender As Object, e As EventArgs) Handles H_COPY_KAT.Enter
        H_COPY_KAT.Appearance.ForeColor = FARBE_AKT_V
        H_COPY_KAT.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Der Datensatz wird in diesen Katalog kopiert.")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Enter calls L_COPY directly. The catalog check in H_COPY_KAT_Leave runs only when focus
    ''' leaves this field, so it does not run before this call.
    ''' </summary>
    Private Sub H_COPY_KAT_KeyDown(sender As Object, e As KeyEventArgs) Handles H_COPY_KAT.KeyDown
        Dim kcode As Integer
        kcode = e.KeyValue
        Select Case kcode

            Case Keys.Enter

                L_COPY()

        End Select
    End Sub

    ''' <summary>
    ''' An empty catalog skips the check. Otherwise the catalog number must exist in KASKAT as type
    ''' G for KT_FIRMA; KASGER is queried with GE_FIRMA instead. When the catalog is missing, the
    ''' user is warned and focus is sent back to the field.
    ''' </summary>
    Private Sub H_COPY_KAT_Leave(sender As Object, e As EventArgs) Handles H_COPY_KAT.Leave
        H_COPY_KAT.Appearance.ForeColor = FARBE_ANZ_V
        H_COPY_KAT.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        If H_COPY_KAT.Value = "" Then Exit Sub

        ' This query runs outside any Try, so an ODBC error here is not reported through
        ' Fehlermeldung, and the Dispose line is then skipped.
        Dim KASKATRead As New OdbcCommand
        KASKATRead.Parameters.Clear()
        KASKATRead.Connection = cnnPGMKAIBS
        KASKATRead.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND TYP = ? AND NUMMER = ?"
        KASKATRead.Parameters.Add("FIRMA", OdbcType.Int).Value = KT_FIRMA
        KASKATRead.Parameters.Add("TYP", OdbcType.Char).Value = "G"
        KASKATRead.Parameters.Add("NUMMER", OdbcType.Char).Value = H_COPY_KAT.Value
        KASKATRead.CommandType = CommandType.Text
        daKASKAT.SelectCommand = KASKATRead
        dtKASKAT = New DataTable
        daKASKAT.Fill(dtKASKAT)
        KASKATRead.Dispose()
        If dtKASKAT.Rows.Count = 0 Then

            BAR_Global.ASKText = ""

            PutItemID(BAR_Global.ASKText, "T0", "Der Katalog '" & H_COPY_KAT.Value & "' ist nicht vorhanden!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "W")

            DollarStatus = 0

            SS.ASK()
            H_COPY_KAT.Focus()
        End If
    End Sub

End Class
