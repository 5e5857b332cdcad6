' Sets up and runs a form that edits a text stored through the KASTEX table. Its Load handler runs
' L_START and then translates the form's controls. L_START first refuses access when variant "009"
' is forbidden. Otherwise it opens two ODBC connections and picks either the RTF editor or the
' plain text control from a KAVOR setting. It then calls L_HOLE_VG and L_HOLE_TX, prepares KASTEX
' with generated write commands, fills the placeholder combo and finishes with L_ANZ and
' L_SCHALTEN. The remaining members map function keys to buttons and copy values between DataRow
' fields and input controls, treating empty or zero as "no value".
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Friend Class KASTX009
    Inherits iBSForm

    ''' <summary>
    ''' Each step depends on earlier ones: the KAVOR query and the KASTEX adapter both need
    ''' cnnPGMKAIBS to be open, so any failure while opening the connections ends the setup before
    ''' the editor or the data are prepared.
    ''' </summary>
    Private Sub L_START()
        'Test "Unerlaubte Varianten
        If BAR_Global.VerboteneVarianten.IndexOf("009") >= 0 Then
            'Windows im Hauptprogramm laden
            'ASK (Anwender Soll Kenntnis nehmen)
            BAR_Global.ASKText = ""
            ' The ASK text is rebuilt from scratch as keyed items: T0 to T5 lines, B0 to B5
            ' buttons and BI. Every key is written, but only T0, B0 and BI carry content here.
            Call PutItemID(BAR_Global.ASKText, "T0", "Auf dieses Programm haben Sie leider keinen Zugriff!")
            Call PutItemID(BAR_Global.ASKText, "T1", "")
            Call PutItemID(BAR_Global.ASKText, "T2", "")
            Call PutItemID(BAR_Global.ASKText, "T3", "")
            Call PutItemID(BAR_Global.ASKText, "T4", "")
            Call PutItemID(BAR_Global.ASKText, "T5", "")
            Call PutItemID(BAR_Global.ASKText, "B0", "OK")
            Call PutItemID(BAR_Global.ASKText, "B1", "")
            Call PutItemID(BAR_Global.ASKText, "B2", "")
            Call PutItemID(BAR_Global.ASKText, "B3", "")
            Call PutItemID(BAR_Global.ASKText, "B4", "")
            Call PutItemID(BAR_Global.ASKText, "B5", "")
            Call PutItemID(BAR_Global.ASKText, "BI", "!")
            ' DollarStatus is reset before ASK so that the value read afterwards belongs to this
            ' dialog.
            BAR_Global.DollarStatus = 0
            Call BAR_Subs.ASK()
            ' Exit Sub right after Close keeps the rest of the startup from running on a form that
            ' is being closed.
            Me.Close()
            Exit Sub
        End If

        Call START_INI() 'Vom Hauptprogramm definierte Variablen setzen

        ' Fonts are applied before PALAB and before any control is shown or resized below.
        Call L_SCHRIST()

        Call BAR_Subs.PALAB(Me)


        StartMerker = True

        tscb_DADI.BackColor = BAR_Global.HeaderFarbe


        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            ' DollarStatus -999 marks the failed connection, and the error with its stack trace
            ' goes to Fehlermeldung. Startup then stops with the form still open.
            BAR_Global.DollarStatus = -999
            Dim neuer_Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
            Exit Sub
        End Try


        TXANZ.Hide()

        Me.Text = Me_Text

        Me.AutoScroll = True 'Bildlaufleisten anzeigen, falls erforderlich

        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = BAR_Global.STATUS_FARBE_V
        iBS_StatusStrip.BackColor = BAR_Global.STATUS_FARBE_H


        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi

        '-- ...Texteditor verwenden?
        If BAR_Global.RTF_AKTIV = False Then
            ' The RTF setting is read only while the global flag is still False. Once it is set to
            ' True, it stays True for later calls because it lives in BAR_Global.
            Using Daten1 As New Odbc.OdbcCommand
                Try
                    Daten1.Parameters.Clear()
                    '-- Vorgaben mit Programm auf Anwendung holen
                    Daten1.Connection = cnnPGMKAIBS
                    Daten1.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                    Daten1.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
                    Daten1.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
                    Daten1.CommandType = CommandType.Text
                    daKAVOR.SelectCommand = Daten1
                    dtKAVOR.Clear()
                    ' Only the first KAVOR row for PROGRAMM "GLOBAL" and BENUTZER "ALLE" counts.
                    ' Its DRVOR item "RTF" must trim to "T", so " T " enables RTF while "F" or a
                    ' missing item leaves it off. Any error is swallowed and the plain editor
                    ' stays.
                    daKAVOR.Fill(dtKAVOR)
                    Dim DRVOR = ""
                    If dtKAVOR.Rows.Count > 0 Then
                        DRVOR = dtKAVOR.Rows(0)("DRVOR")
                        If GL.iBSStr(GL.GetItemID(DRVOR, "RTF")).Trim = "T" Then
                            BAR_Global.RTF_AKTIV = True
                        End If
                    End If
                Catch ex As Exception
                End Try
            End Using
        End If

        ' When RTF is used, RTF_TEXT takes TEBAU's place. It copies TEBAU's size first, but the
        ' Fill docking set last makes it fill its container.
        If BAR_Global.RTF_AKTIV Then
            TEBAU.Hide()
            RTF_TEXT.Show()
            RTF_TEXT.Height = TEBAU.Height
            RTF_TEXT.Width = TEBAU.Width
            B_FONT.Hide()
            RTF_TEXT.Dock = System.Windows.Forms.DockStyle.Fill
        Else
            TEBAU.Show()
            RTF_TEXT.Hide()
        End If


        ' Defaults are loaded before the text, and both run before the KASTEX adapter is prepared.
        L_HOLE_VG()

        L_HOLE_TX()

        Dim Daten As New Odbc.OdbcCommand
        Daten.Parameters.Clear()

        Try

            Daten.Connection = cnnPGMKAIBS

            ' dtKASTEX is replaced by a fresh table holding the KASTEX columns and any rows with
            ' FIRMA = -1. The command builder below derives its statements from this SELECT.
            Daten.CommandText = "SELECT * FROM KASTEX WHERE FIRMA = -1"
            Daten.CommandType = CommandType.Text
            daKASTEX.SelectCommand = Daten
            dtKASTEX = New DataTable()
            daKASTEX.Fill(dtKASTEX)

        Catch ex As Exception

            Dim neuer_Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
            Exit Sub

        Finally

        End Try

        Try
            ' The builder needs daKASTEX.SelectCommand to be set first. Passing True names the
            ' parameters after the columns. If update or delete cannot be generated, for example
            ' because the SELECT has no key column, the exception lands in the catch and setup
            ' stops.
            cbKASTEX = New Odbc.OdbcCommandBuilder(daKASTEX)
            daKASTEX.InsertCommand = cbKASTEX.GetInsertCommand(True)
            daKASTEX.UpdateCommand = cbKASTEX.GetUpdateCommand(True)
            daKASTEX.DeleteCommand = cbKASTEX.GetDeleteCommand(True)
        Catch ex As Exception
            Dim neuer_Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
            Exit Sub
        Finally

        End Try

        ' tx_1 is only the starting number. A non-empty VerbindungsOffizier replaces it further
        ' down.
        H_NUMMER.Value = tx_1


        '2.5.2012
        UTOOLTIP.Enabled = BAR_Global.TOOLTIP_EIN
        UTOOLTIP.InitialDelay = BAR_Global.TT_DELAY

        ' Tooltips end up enabled only when both the global switch and the tsm_TT menu item are
        ' on.
        If Not BAR_Global.TOOLTIP_EIN Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If

        ' Each entry is "placeholder=description", and empty entries act as separators. The
        ' TextChanged handler copies the part before "=".
        tscb_DADI.Items.Add("$Bauherr=Adresse Bauherr")

        tscb_DADI.Items.Add("$Projektnummer=Projektnummer")
        tscb_DADI.Items.Add("$Kurzbezeichnung_1=Kurzbezeichnung 1")
        tscb_DADI.Items.Add("$Kurzbezeichnung_2=Kurzbezeichnung 2")
        tscb_DADI.Items.Add("$Kurzbezeichnung_3=Kurzbezeichnung 3")

        tscb_DADI.Items.Add("")
        tscb_DADI.Items.Add("$Unser_Zeichen=Unser Zeichen")
        tscb_DADI.Items.Add("$Druck_Datum=Druckdatum")
        tscb_DADI.Items.Add("")
        tscb_DADI.Items.Add("$Summe_Netto=Nettoangebotssumme")
        tscb_DADI.Items.Add("$Summe_Brutto=Bruttoangebotssumme")
        tscb_DADI.Items.Add("$Summe_MWST=Mehrwertsteuerbetrag")
        tscb_DADI.Items.Add("$Summe__MWST_Prozent=Prozentsatz Mehrwertsteuer")
        tscb_DADI.Items.Add("$Summe_Anzahl_Positionen=Anzahl der Positionen")

        '-- ...Verbundfunktion belegt VO
        If BAR_Global.VerbindungsOffizier <> "" Then
            ' The handed-over number is consumed and cleared so that opening the form again does
            ' not reuse it.
            H_NUMMER.Value = BAR_Global.VerbindungsOffizier
            BAR_Global.VerbindungsOffizier = ""
        End If

        Call L_ANZ()

        ' ebene is set after L_ANZ and before L_SCHALTEN.
        ebene = 2 'Level

        Call L_SCHALTEN() 'Schaltzustände anpassen

    End Sub

    ''' <summary>
    ''' The cases are checked in order: global "Bold", then the tsm_SCHRIST menu item, then global
    ''' "Regular". For example, "Bold" gives 8-pt bold to every direct child and 9-pt bold to
    ''' H_NUMMER. If none of the cases applies, the fonts stay unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()
        If BAR_Global.SCHRIST = "Bold" Then 'fette Schrift
            For Each Child As Control In Me.Controls
                Child.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
            H_NUMMER.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        Else
            If tsm_SCHRIST.Checked = True Then
                For Each Child As Control In Me.Controls
                    Child.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                Next
            Else
                If BAR_Global.SCHRIST = "Regular" Then
                    For Each Child As Control In Me.Controls
                        Child.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                    Next
                    H_NUMMER.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Choosing "$Druck_Datum=Druckdatum" puts "$Druck_Datum" on the clipboard. Empty separator
    ''' entries copy nothing, and text without "=" is copied whole.
    ''' </summary>
    Private Sub tscb_DADI_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscb_DADI.TextChanged
        If tscb_DADI.Text <> "" Then
            Dim a_DADI As String()

            a_DADI = tscb_DADI.Text.Split("="c)
            Clipboard.SetText(a_DADI(0))
        End If
    End Sub

    ''' <summary>
    ''' The note appears only when the item is checked after the click. The dropdown is reopened so
    ''' the options menu stays visible either way.
    ''' </summary>
    Private Sub tsm_SW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SW.Click
        If tsm_SW.Checked = True Then
            BAR_Global.ASKText = ""
            Call PutItemID(BAR_Global.ASKText, "T0", "Beim Export erfolgt die Ausgabe in Schwarz/Weiß")
            Call PutItemID(BAR_Global.ASKText, "T1", "")
            Call PutItemID(BAR_Global.ASKText, "T2", "")
            Call PutItemID(BAR_Global.ASKText, "T3", "")
            Call PutItemID(BAR_Global.ASKText, "T4", "")
            Call PutItemID(BAR_Global.ASKText, "T5", "")
            Call PutItemID(BAR_Global.ASKText, "B0", "OK")
            Call PutItemID(BAR_Global.ASKText, "B1", "")
            Call PutItemID(BAR_Global.ASKText, "B2", "")
            Call PutItemID(BAR_Global.ASKText, "B3", "")
            Call PutItemID(BAR_Global.ASKText, "B4", "")
            Call PutItemID(BAR_Global.ASKText, "B5", "")
            Call PutItemID(BAR_Global.ASKText, "BI", "I")
            BAR_Global.DollarStatus = 0
            Call BAR_Subs.ASK()
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Each function key focuses and clicks the button with the same name, and Escape acts like F7.
    ''' Ctrl+F, End and all other keys fall through to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = (System.Windows.Forms.Keys.F Or System.Windows.Forms.Keys.Control) Then
            'erst mal nix

        ElseIf keyData = System.Windows.Forms.Keys.F1 Then
            F1.Focus()
            F1.PerformClick()
            Return True

        ElseIf keyData = System.Windows.Forms.Keys.F5 Then
            F5.Focus()
            F5.PerformClick()
            Return True

        ElseIf keyData = System.Windows.Forms.Keys.F6 Then
            F6.Focus()
            F6.PerformClick()
            Return True

        ElseIf keyData = System.Windows.Forms.Keys.F7 OrElse keyData = System.Windows.Forms.Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True

        ElseIf keyData = System.Windows.Forms.Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True

        ElseIf keyData = System.Windows.Forms.Keys.F11 Then
            F11.Focus()
            F11.PerformClick()
            Return True

        ElseIf keyData = System.Windows.Forms.Keys.F12 Then
            F12.Focus()
            F12.PerformClick()
            Return True

        ElseIf keyData = System.Windows.Forms.Keys.End Then

        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Return Then
            ' Return becomes a Tab only when LParam equals this exact value. Every other Return
            ' goes to the base handling.
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Function InitPGM() As Boolean
        InitPGM = True
    End Function

    '--------Datenbankfelder in Eingabefeldern anzeigen-------------

    Private Sub DB2UCBOInteger(ByVal ue_dr As System.Data.DataRow, _
                               ByVal ue_FeldName As String, _
                                 ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)

        ' A DBNull field gives "" from ToString, so both null and empty clear the combo, while
        ' "12" sets it to 12.
        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Empty and zero both show 0 here, whereas the Integer and Long variants leave the editor
    ''' empty (Nothing) for those cases.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As System.Data.DataRow, _
                       ByVal ue_FeldName As String, _
                         ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" Then
            If CDbl(ue_dr(ue_FeldName)) <> 0.0 Then
                ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = 0
            End If

        Else
            ue_UNE.Value = 0
        End If

    End Sub

    Private Sub DB2UNEInteger(ByVal ue_dr As System.Data.DataRow, _
                       ByVal ue_FeldName As String, _
                         ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        ' A field holding 0 leaves the editor empty, so writing the value back through
        ' UNE2DBInteger stores DBNull or the fallback, never 0.
        If ue_dr(ue_FeldName).ToString <> "" Then
            If CInt(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CInt(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    Private Sub DB2UNELong(ByVal ue_dr As System.Data.DataRow,
                       ByVal ue_FeldName As String,
                         ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" Then
            If CLng(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CLng(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    '--------Datenbankfelder aus den Eingabefeldern bestücken-------------

    Private Sub UCBO2DBInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, _
                      ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        ' An empty combo stores DBNull when ue_DBNull is True and ue_Wert otherwise.
        If ue_UCBO.Value IsNot Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub

    Private Sub UNE2DBDouble(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, _
                      ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        ' Zero counts as "no value". For example, with ue_DBNull False and ue_Wert 5, an editor
        ' showing 0 writes 5.
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0.0 Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub
    Private Sub UNE2DBInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, _
                     ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        ' Zero is tested as Double, but the stored value goes through CInt, which rounds half to
        ' even: 2.5 becomes 2 and 3.5 becomes 4.
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0.0 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub

    Private Sub UNE2DBLong(ByVal ue_dr As System.Data.DataRow,
               ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor,
                     ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)

        ' The test and the stored value both use CLng, so 0.4 rounds to 0 and is treated as empty.
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub

    Private Sub KASTX009_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.L_START()
        ' Translation runs even when L_START returned early, including after it closed the form.
        Call GL.iBSTranslate.iBSTranslateControl(Me)
    End Sub

End Class
