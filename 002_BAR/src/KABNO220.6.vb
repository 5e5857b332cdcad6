' Handles the menu, button and control events of the KABNO220 form. It opens an info window once a
' global settings row has been read, runs two bulk updates of target unit prices in KABPOS for the
' current company and project, and styles four checkboxes and the F7/F8 buttons on focus and
' hover. Every dialog is built the same way: T0–T5 text slots, B0–B5 button slots and a BI value
' are written into ASKText, DollarStatus is reset to 0, and ASK is called. The update methods read
' DollarStatus afterwards. All database work uses cnnPGMKAIBS with positional ODBC parameters.
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Friend Class KABNO220
    Inherits iBSForm

    ''' <summary>
    ''' Looks up the KAVOR row for PROGRAMM "GLOBAL" and BENUTZER "ALLE" and builds PROGRAMM_INFO
    ''' from its DRVOR field. Only then does it open ANZINFO. If no row exists or an exception
    ''' occurs, the method returns and no window is shown.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As System.Object, e As System.EventArgs) Handles tsm_INFO.Click
        Dim cmdPROVOR As New Odbc.OdbcCommand
        Dim DRVOR As String

        cmdPROVOR.Parameters.Clear()
        Try
            With cmdPROVOR
                .Connection = cnnPGMKAIBS
                ' ODBC binds the ? markers by position, not by parameter name, so the two Add
                ' calls must stay in this order.
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
                .CommandType = CommandType.Text
            End With
            daKAVOR.SelectCommand = cmdPROVOR
            ' Fill appends rows to a table, so dtKAVOR is cleared first to drop rows left over
            ' from an earlier call.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            DRVOR = ""

            ' When several rows match, only the first one is used below.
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
                UFModule.PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                Exit Sub
            Else
                ' Assigning a DBNull field to a String throws here; the Catch block handles that
                ' case like any other failure.
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' DRVOR holds several keyed items, and GetItemID extracts the INFO entry. For example,
            ' an INFO entry of "C:\Info " becomes "C:\Info\Nachtragsoptimierung". PROGRAMM_INFO is
            ' set before ANZINFO is created.
            PROGRAMM_INFO = GLModule.iBSStr(UFModule.GetItemID(DRVOR, "INFO")).Trim & "\Nachtragsoptimierung"

        Catch ex As Exception
            Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            ' Finally also runs on both Exit Sub paths above, so the command is disposed whether
            ' the lookup returns early, fails or succeeds.
            cmdPROVOR.Dispose()
        End Try

        Dim info As New ANZINFO()
        ' As an owned form, info stays above this form and is minimized and closed together with
        ' it.
        AddOwnedForm(info)
        info.ShowInTaskbar = True
        info.Text = Me.Text
        Try
            info.Show()
            info.Activate()
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally

        End Try
    End Sub

    Private Sub tsm_FAVI_Click(sender As System.Object, e As System.EventArgs) Handles tsm_FAVI.Click
        KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' While StartMerker is true, checkbox changes are ignored, so setting the state from code
        ' during that phase does not run L_SCHRIST.
        If StartMerker Then Exit Sub
        L_SCHRIST()
        ' Reopens the options dropdown after the change has been applied.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_EP_ZIEL_Click(sender As System.Object, e As System.EventArgs) Handles tsm_EP_ZIEL.Click
        ' The menu item raises the button's click, so both entry points run the same L_EP_KALK
        ' path.
        B_EP_ZIEL.PerformClick()
    End Sub

    Private Sub B_EP_ZIEL_Click(sender As System.Object, e As System.EventArgs) Handles B_EP_ZIEL.Click
        L_EP_KALK()
    End Sub

    ''' <summary>
    ''' Asks for confirmation and then copies EP_KAL into EP_ZIEL for every KABPOS row with company
    ''' PR_FIRMA, project PROJEKT_NR and a false KZ_STUFE. It then reports how many rows were
    ''' changed.
    ''' </summary>
    Private Sub L_EP_KALK()
        Dim cmdKTDEF As New Odbc.OdbcCommand
        Dim anzahl As Integer

        ASKText = ""
        UFModule.PutItemID(ASKText, "T0", "Sollen die kalkulierten EP's in die Ziel EP's übertragen werden?")
        UFModule.PutItemID(ASKText, "T1", "")
        UFModule.PutItemID(ASKText, "T2", "")
        UFModule.PutItemID(ASKText, "T3", "")
        UFModule.PutItemID(ASKText, "T4", "")
        UFModule.PutItemID(ASKText, "T5", "")
        UFModule.PutItemID(ASKText, "B0", "OK")
        UFModule.PutItemID(ASKText, "B1", "Abruch")
        UFModule.PutItemID(ASKText, "B2", "")
        UFModule.PutItemID(ASKText, "B3", "")
        UFModule.PutItemID(ASKText, "B4", "")
        UFModule.PutItemID(ASKText, "B5", "")
        UFModule.PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()

        ' DollarStatus was reset to 0 before ASK, so any value above 1 after the dialog cancels
        ' before the database is touched.
        If DollarStatus > 1 Then Exit Sub

        anzahl = 0

        Try
            cmdKTDEF.Parameters.Clear()
            With cmdKTDEF
                .Connection = cnnPGMKAIBS
                .CommandText = "UPDATE KABPOS SET EP_ZIEL = EP_KAL WHERE FIRMA = ? AND PROJEKT = ? AND KZ_STUFE = ?"
                ' Parameter order FIRMA, PROJEKT, KZ_STUFE must match the order of the
                ' placeholders in the statement.
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                ' The DBZugriff helper adds the KZ_STUFE parameter with False, which limits the
                ' update to rows whose flag is false.
                DBZugriff.MacheCmdParameterBool(cmdKTDEF, "KZ_STUFE", False)
                .CommandType = CommandType.Text
            End With
            ' ExecuteNonQuery returns the number of affected rows, which is 0 when no row matches.
            ' That count is shown in the closing message.
            anzahl = cmdKTDEF.ExecuteNonQuery
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            ' On failure only the error report appears; the result message is skipped.
            Exit Sub
        Finally
            cmdKTDEF.Dispose()
        End Try

        ASKText = ""
        ' With 12 affected rows, the text reads "Es wurden '12' Einheitspreise übertragen."
        UFModule.PutItemID(ASKText, "T0", "Es wurden '" & anzahl & "' Einheitspreise übertragen.")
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
        UFModule.PutItemID(ASKText, "BI", "!")
        DollarStatus = 0
        ASK()

    End Sub

    Private Sub tsm_EP_00_Click(sender As System.Object, e As System.EventArgs) Handles tsm_EP_00.Click
        L_EP_00()
    End Sub

    ''' <summary>
    ''' Follows the same confirm–update–report flow as L_EP_KALK and uses the same row filter, but
    ''' writes 0 into EP_ZIEL instead of copying EP_KAL.
    ''' </summary>
    Private Sub L_EP_00()
        Dim cmdKTDEF As New Odbc.OdbcCommand
        Dim anzahl As Integer

        ASKText = ""
        UFModule.PutItemID(ASKText, "T0", "Sollen alle Ziel EP's auf '0' gesetzt werden?")
        UFModule.PutItemID(ASKText, "T1", "")
        UFModule.PutItemID(ASKText, "T2", "")
        UFModule.PutItemID(ASKText, "T3", "")
        UFModule.PutItemID(ASKText, "T4", "")
        UFModule.PutItemID(ASKText, "T5", "")
        UFModule.PutItemID(ASKText, "B0", "OK")
        UFModule.PutItemID(ASKText, "B1", "Abruch")
        UFModule.PutItemID(ASKText, "B2", "")
        UFModule.PutItemID(ASKText, "B3", "")
        UFModule.PutItemID(ASKText, "B4", "")
        UFModule.PutItemID(ASKText, "B5", "")
        UFModule.PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()

        ' Any dialog result above 1 leaves every EP_ZIEL value unchanged.
        If DollarStatus > 1 Then Exit Sub

        anzahl = 0

        Try
            cmdKTDEF.Parameters.Clear()
            With cmdKTDEF
                .Connection = cnnPGMKAIBS
                .CommandText = "UPDATE KABPOS SET EP_ZIEL = 0 WHERE FIRMA = ? AND PROJEKT = ? AND KZ_STUFE = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                DBZugriff.MacheCmdParameterBool(cmdKTDEF, "KZ_STUFE", False)
                .CommandType = CommandType.Text
            End With
            ' The returned row count feeds the message below, for example "Es wurden '5' Ziel EP's
            ' auf '0' gesetzt."
            anzahl = cmdKTDEF.ExecuteNonQuery
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            cmdKTDEF.Dispose()
        End Try

        ASKText = ""
        UFModule.PutItemID(ASKText, "T0", "Es wurden '" & anzahl & "' Ziel EP's auf '0' gesetzt.")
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
        UFModule.PutItemID(ASKText, "BI", "!")
        DollarStatus = 0
        ASK()

    End Sub

    ''' <summary>
    ''' Each checkbox shows its hint in the status bar and takes the highlight colour on Enter; the
    ''' matching Leave handler clears both.
    ''' </summary>
    Private Sub CB_ALL_Enter(sender As Object, e As EventArgs) Handles CB_ALL.Enter
        iBS_SetStatusText("Aktiviert: Die BGK Faktoren werden für alle Kostenarten gleich gesetzt.")
        CB_ALL.BackColor = FARBE_AKT_H
    End Sub

    Private Sub CB_ALL_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_ALL.KeyDown
        ' Up, Down and Enter move focus along the chain CB_ALL, CB_FAK, CB_LEI, CB_EKT, F8. Up on
        ' CB_ALL keeps focus where it is.
        Select Case e.KeyValue
            Case 38          '39=Pfeil nach rechts   38=Pfeil nach oben
                CB_ALL.Focus()
            Case 40          '37=Pfeil nach links    40=Pfeil nach unten
                CB_FAK.Focus()
            Case 39
            Case 37
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_FAK.Focus()
            ' Left, Right, PageDown, Home, End and 127 are matched but trigger no action.
            Case 127
        End Select
    End Sub

    Private Sub CB_ALL_Leave(sender As Object, e As EventArgs) Handles CB_ALL.Leave
        iBS_SetStatusText("")
        ' Leave always restores the fixed opaque grey ARGB 255/240/240/240, not a colour stored on
        ' Enter.
        CB_ALL.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub CB_FAK_Enter(sender As Object, e As EventArgs) Handles CB_FAK.Enter
        iBS_SetStatusText("Aktiviert: Es wird 'nicht' der Kostenansatz, sondern der Ansatz für den Faktor neu ermittelt!")
        CB_FAK.BackColor = FARBE_AKT_H
    End Sub

    Private Sub CB_FAK_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_FAK.KeyDown
        Select Case e.KeyValue
            Case 38          '39=Pfeil nach rechts   38=Pfeil nach oben
                CB_ALL.Focus()
            Case 40          '37=Pfeil nach links    40=Pfeil nach unten
                CB_LEI.Focus()
            Case 39
            Case 37
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_LEI.Focus()
            Case 127
        End Select
    End Sub

    Private Sub CB_FAK_Leave(sender As Object, e As EventArgs) Handles CB_FAK.Leave
        iBS_SetStatusText("")
        CB_FAK.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub CB_LEI_Enter(sender As Object, e As EventArgs) Handles CB_LEI.Enter
        iBS_SetStatusText("Aktiviert: Es wird 'nicht' der Kostenansatz, sondern der Ansatz für die Leistung neu ermittelt!")
        CB_LEI.BackColor = FARBE_AKT_H
    End Sub

    Private Sub CB_LEI_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_LEI.KeyDown
        Select Case e.KeyValue
            Case 38          '39=Pfeil nach rechts   38=Pfeil nach oben
                CB_FAK.Focus()
            Case 40          '37=Pfeil nach links    40=Pfeil nach unten
                CB_EKT.Focus()
            Case 39
            Case 37
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_EKT.Focus()
            Case 127
        End Select
    End Sub

    Private Sub CB_LEI_Leave(sender As Object, e As EventArgs) Handles CB_LEI.Leave
        iBS_SetStatusText("")
        CB_LEI.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_EKT_Enter(sender As Object, e As EventArgs) Handles CB_EKT.Enter
        iBS_SetStatusText("Aktiviert: Der Kostenansatz wird neu ermittelt!")
        CB_EKT.BackColor = FARBE_AKT_H
    End Sub

    Private Sub CB_EKT_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_EKT.KeyDown
        Select Case e.KeyValue
            Case 38          '39=Pfeil nach rechts   38=Pfeil nach oben
                CB_LEI.Focus()
            Case 40          '37=Pfeil nach links    40=Pfeil nach unten
                ' Down or Enter on the last checkbox leaves the chain and moves to F8.
                F8.Focus()
            Case 39
            Case 37
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                F8.Focus()
            Case 127
        End Select
    End Sub

    Private Sub CB_EKT_Leave(sender As Object, e As EventArgs) Handles CB_EKT.Leave
        iBS_SetStatusText("")
        CB_EKT.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' Holds one bold font that F7 and F8 share. It exists only while the mouse is over one of
    ''' them.
    ''' </summary>
    Private fntFett As Font

    Private Function L_FettFont() As Font
        ' Creates the font on first use with family FTAfx at size 8. Later calls return the same
        ' instance until L_FettFont_Frei releases it.
        If fntFett Is Nothing Then fntFett = New Font(FTAfx, 8, FontStyle.Bold)
        Return fntFett
    End Function

    Private Sub L_FettFont_Frei()
        ' Disposing and clearing the field lets the next mouse enter create a fresh font.
        If fntFett IsNot Nothing Then fntFett.Dispose()
        fntFett = Nothing
    End Sub

    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = L_FettFont()
        ' Focus follows the mouse pointer onto the button.
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        ' The regular font must be assigned before L_FettFont_Frei runs, so the button never holds
        ' the disposed bold font while repainting.
        F7.Font = FTAf0
        L_FettFont_Frei()
    End Sub

    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = L_FettFont()
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
        ' Same order as for F7: the font is swapped back first, then the shared bold font is
        ' disposed.
        L_FettFont_Frei()
    End Sub

End Class
